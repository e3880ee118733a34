<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.Split = New System.Windows.Forms.SplitContainer()
        Me.mnuFlow = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeSeelctAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.PrintSelectedToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EMailSelectedDocumentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmailPDfToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PDFSelectedDocumentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PDFwAnnotationsSelectedDocumentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.UploadDocumentChangesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiscardDocumentChangesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ApproveToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.Progress = New System.Windows.Forms.ToolStripProgressBar()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeSelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.mnuImage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuImage_Print = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImage_Left = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImage_Right = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImage_Flip = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImage_Fit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImage_25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImage_50 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImage_100 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImage_150 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImage_Partial = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImage_Approve = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImage_Remove = New System.Windows.Forms.ToolStripMenuItem()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.picMain = New System.Windows.Forms.PictureBox()
        Me.WebMain = New System.Windows.Forms.WebBrowser()
        Me.ImagetoPrint = New System.Drawing.Printing.PrintDocument()
        Me.ThumbnailPanel1 = New SOLVADEX.ThumbnailPanel()
        CType(Me.Split, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Split.Panel1.SuspendLayout()
        Me.Split.Panel2.SuspendLayout()
        Me.Split.SuspendLayout()
        Me.mnuFlow.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.mnuImage.SuspendLayout()
        CType(Me.picMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Split
        '
        Me.Split.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Split.Location = New System.Drawing.Point(0, 0)
        Me.Split.Name = "Split"
        '
        'Split.Panel1
        '
        Me.Split.Panel1.ContextMenuStrip = Me.mnuFlow
        Me.Split.Panel1.Controls.Add(Me.ToolStrip1)
        Me.Split.Panel1.Controls.Add(Me.ThumbnailPanel1)
        '
        'Split.Panel2
        '
        Me.Split.Panel2.Controls.Add(Me.Panel1)
        Me.Split.Size = New System.Drawing.Size(912, 700)
        Me.Split.SplitterDistance = 304
        Me.Split.TabIndex = 0
        '
        'mnuFlow
        '
        Me.mnuFlow.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.mnuFlow.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.SelectAllToolStripMenuItem, Me.DeSeelctAllToolStripMenuItem, Me.ToolStripSeparator3, Me.PrintSelectedToolStripMenuItem, Me.EMailSelectedDocumentsToolStripMenuItem, Me.EmailPDfToolStripMenuItem5, Me.PDFSelectedDocumentsToolStripMenuItem, Me.PDFwAnnotationsSelectedDocumentsToolStripMenuItem, Me.ToolStripSeparator8, Me.UploadDocumentChangesToolStripMenuItem, Me.DiscardDocumentChangesToolStripMenuItem, Me.ToolStripSeparator7, Me.ApproveToolStripMenuItem1, Me.RemoveDocumentToolStripMenuItem})
        Me.mnuFlow.Name = "mnuFlow"
        Me.mnuFlow.Size = New System.Drawing.Size(317, 270)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(313, 6)
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Image = CType(resources.GetObject("SelectAllToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SelectAllToolStripMenuItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.SelectAllToolStripMenuItem.Text = "Select &All"
        '
        'DeSeelctAllToolStripMenuItem
        '
        Me.DeSeelctAllToolStripMenuItem.Image = CType(resources.GetObject("DeSeelctAllToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DeSeelctAllToolStripMenuItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DeSeelctAllToolStripMenuItem.Name = "DeSeelctAllToolStripMenuItem"
        Me.DeSeelctAllToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.DeSeelctAllToolStripMenuItem.Text = "De-Select All"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(313, 6)
        '
        'PrintSelectedToolStripMenuItem
        '
        Me.PrintSelectedToolStripMenuItem.Image = CType(resources.GetObject("PrintSelectedToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintSelectedToolStripMenuItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PrintSelectedToolStripMenuItem.Name = "PrintSelectedToolStripMenuItem"
        Me.PrintSelectedToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.PrintSelectedToolStripMenuItem.Text = "&Print Selected Document(s)"
        '
        'EMailSelectedDocumentsToolStripMenuItem
        '
        Me.EMailSelectedDocumentsToolStripMenuItem.Image = CType(resources.GetObject("EMailSelectedDocumentsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EMailSelectedDocumentsToolStripMenuItem.Name = "EMailSelectedDocumentsToolStripMenuItem"
        Me.EMailSelectedDocumentsToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.EMailSelectedDocumentsToolStripMenuItem.Text = "&E-Mail Selected Document(s)"
        '
        'EmailPDfToolStripMenuItem5
        '
        Me.EmailPDfToolStripMenuItem5.Image = CType(resources.GetObject("EmailPDfToolStripMenuItem5.Image"), System.Drawing.Image)
        Me.EmailPDfToolStripMenuItem5.ImageTransparentColor = System.Drawing.Color.Black
        Me.EmailPDfToolStripMenuItem5.Name = "EmailPDfToolStripMenuItem5"
        Me.EmailPDfToolStripMenuItem5.Size = New System.Drawing.Size(316, 22)
        Me.EmailPDfToolStripMenuItem5.Text = "E-Mail Selected Document(s) /w PDF"
        '
        'PDFSelectedDocumentsToolStripMenuItem
        '
        Me.PDFSelectedDocumentsToolStripMenuItem.Image = CType(resources.GetObject("PDFSelectedDocumentsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PDFSelectedDocumentsToolStripMenuItem.Name = "PDFSelectedDocumentsToolStripMenuItem"
        Me.PDFSelectedDocumentsToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.PDFSelectedDocumentsToolStripMenuItem.Text = "PDF Selected Document(s)"
        '
        'PDFwAnnotationsSelectedDocumentsToolStripMenuItem
        '
        Me.PDFwAnnotationsSelectedDocumentsToolStripMenuItem.Image = CType(resources.GetObject("PDFwAnnotationsSelectedDocumentsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PDFwAnnotationsSelectedDocumentsToolStripMenuItem.Name = "PDFwAnnotationsSelectedDocumentsToolStripMenuItem"
        Me.PDFwAnnotationsSelectedDocumentsToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.PDFwAnnotationsSelectedDocumentsToolStripMenuItem.Text = "PDF Selected Document(s) /w Annotations"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(313, 6)
        '
        'UploadDocumentChangesToolStripMenuItem
        '
        Me.UploadDocumentChangesToolStripMenuItem.Image = CType(resources.GetObject("UploadDocumentChangesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UploadDocumentChangesToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.UploadDocumentChangesToolStripMenuItem.Name = "UploadDocumentChangesToolStripMenuItem"
        Me.UploadDocumentChangesToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.UploadDocumentChangesToolStripMenuItem.Text = "&Upload Document Change(s)"
        '
        'DiscardDocumentChangesToolStripMenuItem
        '
        Me.DiscardDocumentChangesToolStripMenuItem.Image = CType(resources.GetObject("DiscardDocumentChangesToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DiscardDocumentChangesToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DiscardDocumentChangesToolStripMenuItem.Name = "DiscardDocumentChangesToolStripMenuItem"
        Me.DiscardDocumentChangesToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.DiscardDocumentChangesToolStripMenuItem.Text = "&Discard Document Change(s)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(313, 6)
        '
        'ApproveToolStripMenuItem1
        '
        Me.ApproveToolStripMenuItem1.Image = CType(resources.GetObject("ApproveToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ApproveToolStripMenuItem1.Name = "ApproveToolStripMenuItem1"
        Me.ApproveToolStripMenuItem1.Size = New System.Drawing.Size(316, 22)
        Me.ApproveToolStripMenuItem1.Text = "Approve Selected Document(s)"
        '
        'RemoveDocumentToolStripMenuItem
        '
        Me.RemoveDocumentToolStripMenuItem.Image = CType(resources.GetObject("RemoveDocumentToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RemoveDocumentToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RemoveDocumentToolStripMenuItem.Name = "RemoveDocumentToolStripMenuItem"
        Me.RemoveDocumentToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.RemoveDocumentToolStripMenuItem.Text = "Remove Selected Document(s)"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.Progress, Me.ToolStripButton2, Me.ToolStripSplitButton1, Me.ToolStripButton4, Me.ToolStripButton3, Me.ToolStripButton5})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(304, 25)
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "Progress"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "Open Project"
        '
        'Progress
        '
        Me.Progress.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.Progress.Name = "Progress"
        Me.Progress.Size = New System.Drawing.Size(100, 22)
        Me.Progress.Visible = False
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Print Document(s)"
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem4, Me.DeSelectAllToolStripMenuItem})
        Me.ToolStripSplitButton1.Image = CType(resources.GetObject("ToolStripSplitButton1.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Black
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(32, 22)
        Me.ToolStripSplitButton1.Text = "Selection(s)"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Image = CType(resources.GetObject("ToolStripMenuItem4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(152, 22)
        Me.ToolStripMenuItem4.Text = "&Select All"
        '
        'DeSelectAllToolStripMenuItem
        '
        Me.DeSelectAllToolStripMenuItem.Image = CType(resources.GetObject("DeSelectAllToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DeSelectAllToolStripMenuItem.Name = "DeSelectAllToolStripMenuItem"
        Me.DeSelectAllToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DeSelectAllToolStripMenuItem.Text = "&De-Select All"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton4.Text = "Clear Cache"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton3.Text = "Program Settings"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Enabled = False
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton5.Text = "Upload Changes"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.ContextMenuStrip = Me.mnuImage
        Me.Panel1.Controls.Add(Me.List1)
        Me.Panel1.Controls.Add(Me.picMain)
        Me.Panel1.Controls.Add(Me.WebMain)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(604, 700)
        Me.Panel1.TabIndex = 1
        '
        'mnuImage
        '
        Me.mnuImage.Font = New System.Drawing.Font("Verdana", 8.0!)
        Me.mnuImage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuImage_Print, Me.ToolStripSeparator2, Me.mnuImage_Left, Me.mnuImage_Right, Me.mnuImage_Flip, Me.ToolStripSeparator4, Me.mnuImage_Fit, Me.mnuImage_25, Me.mnuImage_50, Me.mnuImage_100, Me.mnuImage_150, Me.ToolStripSeparator5, Me.mnuImage_Partial, Me.ToolStripSeparator6, Me.mnuImage_Approve, Me.mnuImage_Remove})
        Me.mnuImage.Name = "mnuImage"
        Me.mnuImage.Size = New System.Drawing.Size(185, 314)
        '
        'mnuImage_Print
        '
        Me.mnuImage_Print.Image = CType(resources.GetObject("mnuImage_Print.Image"), System.Drawing.Image)
        Me.mnuImage_Print.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuImage_Print.Name = "mnuImage_Print"
        Me.mnuImage_Print.Size = New System.Drawing.Size(184, 22)
        Me.mnuImage_Print.Text = "&Print Document"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(181, 6)
        '
        'mnuImage_Left
        '
        Me.mnuImage_Left.Name = "mnuImage_Left"
        Me.mnuImage_Left.Size = New System.Drawing.Size(184, 22)
        Me.mnuImage_Left.Text = "Rotate &Left"
        '
        'mnuImage_Right
        '
        Me.mnuImage_Right.Name = "mnuImage_Right"
        Me.mnuImage_Right.Size = New System.Drawing.Size(184, 22)
        Me.mnuImage_Right.Text = "Rotate &Right"
        '
        'mnuImage_Flip
        '
        Me.mnuImage_Flip.Name = "mnuImage_Flip"
        Me.mnuImage_Flip.Size = New System.Drawing.Size(184, 22)
        Me.mnuImage_Flip.Text = "&Flip"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(181, 6)
        '
        'mnuImage_Fit
        '
        Me.mnuImage_Fit.Name = "mnuImage_Fit"
        Me.mnuImage_Fit.Size = New System.Drawing.Size(184, 22)
        Me.mnuImage_Fit.Text = "Fit"
        '
        'mnuImage_25
        '
        Me.mnuImage_25.Name = "mnuImage_25"
        Me.mnuImage_25.Size = New System.Drawing.Size(184, 22)
        Me.mnuImage_25.Text = "25%"
        '
        'mnuImage_50
        '
        Me.mnuImage_50.Name = "mnuImage_50"
        Me.mnuImage_50.Size = New System.Drawing.Size(184, 22)
        Me.mnuImage_50.Text = "50%"
        '
        'mnuImage_100
        '
        Me.mnuImage_100.Name = "mnuImage_100"
        Me.mnuImage_100.Size = New System.Drawing.Size(184, 22)
        Me.mnuImage_100.Text = "100%"
        '
        'mnuImage_150
        '
        Me.mnuImage_150.Name = "mnuImage_150"
        Me.mnuImage_150.Size = New System.Drawing.Size(184, 22)
        Me.mnuImage_150.Text = "150%"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(181, 6)
        '
        'mnuImage_Partial
        '
        Me.mnuImage_Partial.Image = CType(resources.GetObject("mnuImage_Partial.Image"), System.Drawing.Image)
        Me.mnuImage_Partial.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.mnuImage_Partial.Name = "mnuImage_Partial"
        Me.mnuImage_Partial.Size = New System.Drawing.Size(184, 22)
        Me.mnuImage_Partial.Text = "&Partial Document"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(181, 6)
        '
        'mnuImage_Approve
        '
        Me.mnuImage_Approve.Image = CType(resources.GetObject("mnuImage_Approve.Image"), System.Drawing.Image)
        Me.mnuImage_Approve.Name = "mnuImage_Approve"
        Me.mnuImage_Approve.Size = New System.Drawing.Size(184, 22)
        Me.mnuImage_Approve.Text = "Approve Document"
        '
        'mnuImage_Remove
        '
        Me.mnuImage_Remove.Image = CType(resources.GetObject("mnuImage_Remove.Image"), System.Drawing.Image)
        Me.mnuImage_Remove.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.mnuImage_Remove.Name = "mnuImage_Remove"
        Me.mnuImage_Remove.Size = New System.Drawing.Size(184, 22)
        Me.mnuImage_Remove.Text = "Remove Document"
        '
        'List1
        '
        Me.List1.FormattingEnabled = True
        Me.List1.Location = New System.Drawing.Point(210, 324)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(254, 95)
        Me.List1.TabIndex = 2
        Me.List1.Visible = False
        '
        'picMain
        '
        Me.picMain.Location = New System.Drawing.Point(0, 0)
        Me.picMain.Name = "picMain"
        Me.picMain.Size = New System.Drawing.Size(64, 24)
        Me.picMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picMain.TabIndex = 1
        Me.picMain.TabStop = False
        '
        'WebMain
        '
        Me.WebMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebMain.Location = New System.Drawing.Point(0, 0)
        Me.WebMain.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebMain.Name = "WebMain"
        Me.WebMain.Size = New System.Drawing.Size(604, 700)
        Me.WebMain.TabIndex = 3
        Me.WebMain.Visible = False
        '
        'ThumbnailPanel1
        '
        Me.ThumbnailPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ThumbnailPanel1.AutoScroll = True
        Me.ThumbnailPanel1.BackColor = System.Drawing.Color.White
        Me.ThumbnailPanel1.Location = New System.Drawing.Point(3, 28)
        Me.ThumbnailPanel1.Name = "ThumbnailPanel1"
        Me.ThumbnailPanel1.Size = New System.Drawing.Size(298, 669)
        Me.ThumbnailPanel1.TabIndex = 0
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(912, 700)
        Me.Controls.Add(Me.Split)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KeyPreview = True
        Me.Name = "frmMain"
        Me.Text = "Main"
        Me.Split.Panel1.ResumeLayout(False)
        Me.Split.Panel1.PerformLayout()
        Me.Split.Panel2.ResumeLayout(False)
        CType(Me.Split, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Split.ResumeLayout(False)
        Me.mnuFlow.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.mnuImage.ResumeLayout(False)
        CType(Me.picMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Split As System.Windows.Forms.SplitContainer
    Friend WithEvents mnuFlow As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents picMain As System.Windows.Forms.PictureBox
    Friend WithEvents mnuImage As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuImage_Fit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImage_25 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImage_50 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImage_100 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImage_150 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeSeelctAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuImage_Left As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImage_Right As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImage_Flip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuImage_Print As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents PrintSelectedToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImagetoPrint As System.Drawing.Printing.PrintDocument
    Friend WithEvents ThumbnailPanel1 As SOLVADEX.ThumbnailPanel
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Progress As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeSelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuImage_Partial As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents EMailSelectedDocumentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PDFSelectedDocumentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PDFwAnnotationsSelectedDocumentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmailPDfToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents List1 As System.Windows.Forms.ListBox
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuImage_Approve As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ApproveToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents UploadDocumentChangesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DiscardDocumentChangesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveDocumentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImage_Remove As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents WebMain As System.Windows.Forms.WebBrowser
End Class
