Imports Microsoft.Win32

''' <summary>
''' Program settings: shows the values frmMain_Load reads and saves them under the same names.
''' </summary>
Public Class frmSetup

    ''' <summary>
    ''' What the saved settings still need from the caller: "THUMB" when the thumbnails must be
    ''' resized.
    ''' </summary>
    Public needtochange As String = ""

    ''' <summary>
    ''' Most controls are filled from the shared settings in modMain. Zoom is read back from the
    ''' registry instead, with "100" when the key or value is missing.
    ''' </summary>
    Private Sub frmSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtThumbSize.Text = strThumbSize
        txtZoom.Text = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Zoom", "100")
        chkThread.Checked = bUseThreading
        chkReadOnly.Checked = bUseReadOnly
        chkProxy.Checked = bUseProxy
        chkProxyDef.Checked = bUseProxyDef
        chkClearCache.Checked = bClearCache
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Both fields must parse before any setting changes. On bad input nothing is saved, and
        ' because DialogResult is not set the dialog stays open.
        If Not IsNumeric(txtThumbSize.Text) OrElse Not IsNumeric(txtZoom.Text) Then
            MsgBox("Thumbnail size and zoom must be numbers - please correct them ...", MsgBoxStyle.Exclamation, "System Message")
            Return
        End If
        ' The comparison uses the normalised number, so "02" against a saved "2" does not ask for
        ' a resize. needtochange is only ever set here, never cleared.
        If CInt(txtThumbSize.Text).ToString() <> strThumbSize Then needtochange = "THUMB"

        ' CInt rounds, so an entry of "2.6" is stored as "3".
        strThumbSize = CInt(txtThumbSize.Text).ToString()
        nZoom = CInt(txtZoom.Text)
        bUseThreading = chkThread.Checked
        bUseReadOnly = chkReadOnly.Checked
        bUseProxy = chkProxy.Checked
        bUseProxyDef = chkProxyDef.Checked
        bClearCache = chkClearCache.Checked

        WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "ThumbSize", strThumbSize)
        WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Zoom", nZoom)
        ' CInt of a Boolean gives -1 for True and 0 for False. WriteToRegistry then stores these
        ' as the strings "-1" and "0".
        WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Thread", CInt(bUseThreading))
        WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "ReadOnly", CInt(bUseReadOnly))
        WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Proxy", CInt(bUseProxy))
        WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "ProxyDef", CInt(bUseProxyDef))
        WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "ClearCache", CInt(bClearCache))
        ' Setting DialogResult closes the modal dialog and returns OK to the caller.
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
