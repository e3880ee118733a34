<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmComposite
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmComposite))
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PrintDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmailDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveDocumentAsPDFToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.pic2 = New System.Windows.Forms.PictureBox()
        Me.pic1 = New System.Windows.Forms.PictureBox()
        Me.ImagetoPrint = New System.Drawing.Printing.PrintDocument()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.pic2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pic1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PrintDocumentToolStripMenuItem, Me.EmailDocumentToolStripMenuItem, Me.SaveDocumentAsPDFToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(209, 70)
        '
        'PrintDocumentToolStripMenuItem
        '
        Me.PrintDocumentToolStripMenuItem.Image = CType(resources.GetObject("PrintDocumentToolStripMenuItem.Image"), System.Drawing.Image)
        Me.PrintDocumentToolStripMenuItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.PrintDocumentToolStripMenuItem.Name = "PrintDocumentToolStripMenuItem"
        Me.PrintDocumentToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.PrintDocumentToolStripMenuItem.Text = "&Print Document"
        '
        'EmailDocumentToolStripMenuItem
        '
        Me.EmailDocumentToolStripMenuItem.Image = CType(resources.GetObject("EmailDocumentToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EmailDocumentToolStripMenuItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.EmailDocumentToolStripMenuItem.Name = "EmailDocumentToolStripMenuItem"
        Me.EmailDocumentToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.EmailDocumentToolStripMenuItem.Text = "&Email Document"
        '
        'SaveDocumentAsPDFToolStripMenuItem
        '
        Me.SaveDocumentAsPDFToolStripMenuItem.Image = CType(resources.GetObject("SaveDocumentAsPDFToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveDocumentAsPDFToolStripMenuItem.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.SaveDocumentAsPDFToolStripMenuItem.Name = "SaveDocumentAsPDFToolStripMenuItem"
        Me.SaveDocumentAsPDFToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.SaveDocumentAsPDFToolStripMenuItem.Text = "Save Document as &PDF"
        '
        'btnCopy
        '
        Me.btnCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCopy.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCopy.Image = CType(resources.GetObject("btnCopy.Image"), System.Drawing.Image)
        Me.btnCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCopy.Location = New System.Drawing.Point(7, 317)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(101, 31)
        Me.btnCopy.TabIndex = 2
        Me.btnCopy.Text = "&Copy"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnClear.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClear.Image = CType(resources.GetObject("btnClear.Image"), System.Drawing.Image)
        Me.btnClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.Location = New System.Drawing.Point(114, 317)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(119, 31)
        Me.btnClear.TabIndex = 3
        Me.btnClear.Text = "Clea&r"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'pic2
        '
        Me.pic2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pic2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic2.ContextMenuStrip = Me.ContextMenuStrip1
        Me.pic2.Location = New System.Drawing.Point(146, 1)
        Me.pic2.Name = "pic2"
        Me.pic2.Size = New System.Drawing.Size(134, 310)
        Me.pic2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic2.TabIndex = 5
        Me.pic2.TabStop = False
        '
        'pic1
        '
        Me.pic1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pic1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pic1.Location = New System.Drawing.Point(7, 1)
        Me.pic1.Name = "pic1"
        Me.pic1.Size = New System.Drawing.Size(133, 310)
        Me.pic1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pic1.TabIndex = 4
        Me.pic1.TabStop = False
        '
        'frmComposite
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(302, 360)
        Me.Controls.Add(Me.pic2)
        Me.Controls.Add(Me.pic1)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnCopy)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.MinimizeBox = False
        Me.Name = "frmComposite"
        Me.Text = "Partial Document"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.pic2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pic1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PrintDocumentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EmailDocumentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveDocumentAsPDFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pic2 As System.Windows.Forms.PictureBox
    Friend WithEvents pic1 As System.Windows.Forms.PictureBox
    Friend WithEvents ImagetoPrint As System.Drawing.Printing.PrintDocument
End Class
