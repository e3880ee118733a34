<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblThumbSize = New System.Windows.Forms.Label()
        Me.txtThumbSize = New System.Windows.Forms.TextBox()
        Me.lblZoom = New System.Windows.Forms.Label()
        Me.txtZoom = New System.Windows.Forms.TextBox()
        Me.chkThread = New System.Windows.Forms.CheckBox()
        Me.chkReadOnly = New System.Windows.Forms.CheckBox()
        Me.chkProxy = New System.Windows.Forms.CheckBox()
        Me.chkProxyDef = New System.Windows.Forms.CheckBox()
        Me.chkClearCache = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblThumbSize
        '
        Me.lblThumbSize.Location = New System.Drawing.Point(12, 15)
        Me.lblThumbSize.Size = New System.Drawing.Size(160, 20)
        Me.lblThumbSize.Text = "Thumbnail size (0 - 3):"
        '
        'txtThumbSize
        '
        Me.txtThumbSize.Location = New System.Drawing.Point(180, 12)
        Me.txtThumbSize.Name = "txtThumbSize"
        Me.txtThumbSize.Size = New System.Drawing.Size(60, 20)
        Me.txtThumbSize.TabIndex = 0
        '
        'lblZoom
        '
        Me.lblZoom.Location = New System.Drawing.Point(12, 43)
        Me.lblZoom.Size = New System.Drawing.Size(160, 20)
        Me.lblZoom.Text = "Zoom (%, 0 = fit):"
        '
        'txtZoom
        '
        Me.txtZoom.Location = New System.Drawing.Point(180, 40)
        Me.txtZoom.Name = "txtZoom"
        Me.txtZoom.Size = New System.Drawing.Size(60, 20)
        Me.txtZoom.TabIndex = 1
        '
        'chkThread
        '
        Me.chkThread.Location = New System.Drawing.Point(12, 70)
        Me.chkThread.Name = "chkThread"
        Me.chkThread.Size = New System.Drawing.Size(260, 20)
        Me.chkThread.TabIndex = 2
        Me.chkThread.Text = "Download documents in the background"
        '
        'chkReadOnly
        '
        Me.chkReadOnly.Location = New System.Drawing.Point(12, 94)
        Me.chkReadOnly.Name = "chkReadOnly"
        Me.chkReadOnly.Size = New System.Drawing.Size(260, 20)
        Me.chkReadOnly.TabIndex = 3
        Me.chkReadOnly.Text = "Show data read-only"
        '
        'chkProxy
        '
        Me.chkProxy.Location = New System.Drawing.Point(12, 118)
        Me.chkProxy.Name = "chkProxy"
        Me.chkProxy.Size = New System.Drawing.Size(260, 20)
        Me.chkProxy.TabIndex = 4
        Me.chkProxy.Text = "Use the proxy"
        '
        'chkProxyDef
        '
        Me.chkProxyDef.Location = New System.Drawing.Point(12, 142)
        Me.chkProxyDef.Name = "chkProxyDef"
        Me.chkProxyDef.Size = New System.Drawing.Size(260, 20)
        Me.chkProxyDef.TabIndex = 5
        Me.chkProxyDef.Text = "Proxy with default credentials"
        '
        'chkClearCache
        '
        Me.chkClearCache.Location = New System.Drawing.Point(12, 166)
        Me.chkClearCache.Name = "chkClearCache"
        Me.chkClearCache.Size = New System.Drawing.Size(260, 20)
        Me.chkClearCache.TabIndex = 6
        Me.chkClearCache.Text = "Clear the document cache on exit"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(116, 198)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(197, 198)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        '
        'frmSetup
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(284, 233)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lblThumbSize, Me.txtThumbSize, Me.lblZoom, Me.txtZoom, Me.chkThread, Me.chkReadOnly, Me.chkProxy, Me.chkProxyDef, Me.chkClearCache, Me.btnOK, Me.btnCancel})
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Program Settings"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblThumbSize As System.Windows.Forms.Label
    Friend WithEvents txtThumbSize As System.Windows.Forms.TextBox
    Friend WithEvents lblZoom As System.Windows.Forms.Label
    Friend WithEvents txtZoom As System.Windows.Forms.TextBox
    Friend WithEvents chkThread As System.Windows.Forms.CheckBox
    Friend WithEvents chkReadOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chkProxy As System.Windows.Forms.CheckBox
    Friend WithEvents chkProxyDef As System.Windows.Forms.CheckBox
    Friend WithEvents chkClearCache As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
