Imports Microsoft.Win32

Public Class SetupTests

    Private Const RegKey As String = "Software\Integrated Imaging\INETUserAccess"

    <Fact>
    Public Sub SettingsAreSavedAndANewThumbnailSizeResizesTheThumbnails()
        Dim strFile As String = Iif("setup.iif", False, Picture("set1.png", 40, 40) & "|S1|0|1|0|||")
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  ' Size 2 is applied first so that the later change to size 0 is visible:
                  ' thumbnails of size 0 come out 64 wide.
                  strThumbSize = "2"
                  f.changeThumbSize()
                  ' The setup dialog is modal, so the toolbar click below doesn't return until it
                  ' closes. A timer polls every 200 ms for the dialog and runs the queued actions
                  ' on it one at a time.
                  Dim dialogs As New Queue(Of Action(Of frmSetup))
                  ' A wrong value is refused and the dialog stays; then thumbnail size 0 and zoom 50.
                  dialogs.Enqueue(Sub(s)
                                      s.txtThumbSize.Text = "big"
                                      ' Queued before OK is clicked, so that the "must be numbers"
                                      ' message box is answered and counted in Answered.
                                      Answer("OK")
                                      s.btnOK.PerformClick()
                                      Assert.True(s.Visible)
                                      s.txtThumbSize.Text = "0"
                                      s.txtZoom.Text = "50"
                                      s.chkClearCache.Checked = True
                                      s.btnOK.PerformClick()
                                  End Sub)
                  Dim watcher As New Timer With {.Interval = 200}
                  AddHandler watcher.Tick, Sub()
                                               Dim s As frmSetup = Application.OpenForms.OfType(Of frmSetup).FirstOrDefault()
                                               If s Is Nothing OrElse dialogs.Count = 0 Then Return
                                               dialogs.Dequeue()(s)
                                           End Sub
                  watcher.Start()
                  f.ToolStripButton3.PerformClick()
                  watcher.Stop()
                  Assert.Contains(Answered, Function(a) a.Contains("must be numbers"))
                  Assert.Equal(64, Thumb(f, 0).Width)
                  Assert.Equal("0", GetRegValue(RegistryHive.CurrentUser, RegKey, "ThumbSize", ""))
                  Assert.Equal("50", GetRegValue(RegistryHive.CurrentUser, RegKey, "Zoom", ""))
                  Assert.True(CBool(GetRegValue(RegistryHive.CurrentUser, RegKey, "ClearCache", "")))
                  ' At the next start the values come back.
                  bClearCache = False
                  ' bClearCache was cleared just before this, so True afterwards shows the value
                  ' was read back at the start and not left over.
                  Restart(f)
                  Assert.Equal(50, nZoom)
                  Assert.Equal("0", strThumbSize)
                  Assert.True(bClearCache)
                  ' The registry and the shared settings go back to thumbnail size 2, zoom 100 and
                  ' no cache clearing, so later tests start from the same values.
                  WriteToRegistry(RegistryHive.CurrentUser, RegKey, "ClearCache", 0)
                  WriteToRegistry(RegistryHive.CurrentUser, RegKey, "Zoom", 100)
                  WriteToRegistry(RegistryHive.CurrentUser, RegKey, "ThumbSize", 2)
                  strThumbSize = "2"
                  bClearCache = False
                  nZoom = 100
              End Sub)
    End Sub

End Class
