Imports System.ComponentModel

''' <summary>
''' Each test builds a four-document list file with Changes, opens it on the UI thread with
''' OpenFile, and drives the main form through its menus, with Raise standing in for the menu
''' Opening events. Mark is the common setup: it approves a document through the image menu and
''' removes one through the flow menu. Every click that opens a confirmation is preceded by Answer,
''' which queues its reply. The assertions read the Docs flags, menu state, the served folder and
''' the dialog texts collected in Answered.
''' </summary>
Public Class UploadTests

    ''' <summary>
    ''' Two documents approved together (APP1), and two served ones of group 7 removed together.
    ''' </summary>
    Private Function Changes(ByVal bRights As Boolean) As String
        ' The server is started before the served pictures are written and their file names are
        ' joined to ServerUrl.
        StartServer()
        ' bRights is passed straight to Iif, and the tests without rights pass False here.
        Return Iif("upload.iif", bRights,
            Picture("ap1.png", 30, 30) & "|A1|0|1|0||APP1|",
            Picture("ap2.png", 30, 30) & "|A2|0|2|0||APP1|",
            ServerUrl & Path.GetFileName(Picture("rm1.png", 30, 30, Served)) & "|R1|0|3|7||APP2|",
            ServerUrl & Path.GetFileName(Picture("rm2.png", 30, 30, Served)) & "|R2|0|4|7||APP3|")
    End Function

    ''' <summary>
    ''' The callers expect A1 and A2 approved and R1 and R2 marked for removal after this runs.
    ''' </summary>
    Private Sub Mark(ByVal f As frmMain)
        ' Each context menu is opened first, as its Opening handler enables the items.
        Raise(f, "mnuImage_Opening", f.mnuImage, New CancelEventArgs())
        ' The reply is queued before the click because the click opens a modal dialog and does not
        ' return until the dialog closes; only the answer timer, ticking inside that dialog's
        ' loop, can close it.
        Answer("Yes")
        f.mnuImage_Approve.PerformClick()
        ' Thumbnail 2 is R1, and R2 follows it only through their shared group 7.
        Thumb(f, 2).Selected = True
        Raise(f, "mnuFlow_Opening", f.mnuFlow, New CancelEventArgs())
        Answer("Yes")
        f.RemoveDocumentToolStripMenuItem.PerformClick()
    End Sub

    <Fact>
    Public Sub ApproveAndRemoveMarkTheirWholeGroups()
        Dim strFile As String = Changes(True)
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  Mark(f)
                  ' Docs keeps the order of the lines in the file, so the four flags are A1, A2,
                  ' R1 and R2.
                  Assert.Equal({True, True, False, False}, Docs.Select(Function(d) d.bApproved))
                  Assert.Equal({False, False, True, True}, Docs.Select(Function(d) d.bRemove))
                  ' A2 is only approved through the APP1 it shares with A1, so its indicator shows
                  ' the mark reached the whole group.
                  Assert.True(Thumb(f, 1).indicator.Visible)
                  Assert.True(f.ToolStripButton5.Enabled)
              End Sub)
    End Sub

    <Fact>
    Public Sub SelectedDocumentsApproveWithTheirApprovalStringsAndRemoveWithTheirGroupIfAny()
        Dim strFile As String = Changes(True)
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  Thumb(f, 1).Selected = True
                  Raise(f, "mnuFlow_Opening", f.mnuFlow, New CancelEventArgs())
                  ' No reply is queued, so this approval must open no dialog, or the test would
                  ' wait on it.
                  f.ApproveToolStripMenuItem1.PerformClick()
                  Assert.Equal({True, True, False, False}, Docs.Select(Function(d) d.bApproved))
                  Assert.True(f.UploadDocumentChangesToolStripMenuItem.Enabled)
                  ' A selected document of no group is removed alone.
                  Answer("Yes")
                  f.RemoveDocumentToolStripMenuItem.PerformClick()
                  ' Thumbnail 1 is still selected, and A2's group is 0, so only it is marked.
                  Assert.Equal({False, True, False, False}, Docs.Select(Function(d) d.bRemove))
                  discard_changes()
              End Sub)
    End Sub

    <Fact>
    Public Sub UploadSendsTheChangesAndOpensTheFileAgain()
        Dim strFile As String = Changes(True)
        Dim strLog As String = Path.Combine(Served, "approvals.log")
        ' The log is removed so that ReadAllLines below sees only this upload's lines.
        If File.Exists(strLog) Then File.Delete(strLog)
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  Mark(f)
                  Answer("Yes")
                  f.UploadDocumentChangesToolStripMenuItem.PerformClick()
                  ' Two documents were approved but one line is expected, as both carry the same
                  ' approval string APP1.
                  Assert.Equal({"KEY1" & vbTab & "jdoe" & vbTab & "S1" & vbTab & "APP1"}, File.ReadAllLines(strLog))
                  Assert.False(File.Exists(Path.Combine(Served, "rm1.png")))
                  Assert.False(File.Exists(Path.Combine(Served, "rm2.png")))
                  ' The file is opened again after the upload, so the test polls until the four
                  ' thumbnails are back and nothing is left to upload.
                  Assert.True(WaitFor(Function() f.ThumbnailPanel1.Controls.Count = 4 AndAlso Not need_upload()))
              End Sub)
    End Sub

    <Fact>
    Public Sub UploadToAServiceThatIsNotRunningIsToldToTheUser()
        Dim strFile As String = Changes(True)
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  Mark(f)
                  ' The server is stopped only after the file is open, so opening succeeds and
                  ' only the upload fails.
                  StopServer()
                  Try
                      ' "Yes" confirms the upload, and "OK" dismisses the error message, whose
                      ' text is then kept in Answered.
                      Answer("Yes", "OK")
                      f.UploadDocumentChangesToolStripMenuItem.PerformClick()
                      Assert.Contains(Answered, Function(a) a.Contains("Unable to upload the changes"))
                      Assert.False(bProcessing)
                  Finally
                      ' Tests never run in parallel and share one server, so it is started again
                      ' even when an assertion fails.
                      StartServer()
                  End Try
              End Sub)
    End Sub

    <Fact>
    Public Sub DiscardPutsTheMarksBackAndClosingWithChangesAsks()
        Dim strFile As String = Changes(True)
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  Mark(f)
                  Answer("No")
                  f.Close()
                  ' "No" to the exit question cancels the close, and the form stays shown.
                  Assert.True(f.Visible)
                  Assert.Contains(Answered, Function(a) a.Contains("Discard Changes and Exit?"))
                  Answer("Yes")
                  f.DiscardDocumentChangesToolStripMenuItem.PerformClick()
                  Assert.False(need_upload())
                  ' Discarding opens the file again, so the thumbnails are waited for.
                  Assert.True(WaitFor(Function() f.ThumbnailPanel1.Controls.Count = 4))
              End Sub)
    End Sub

    <Fact>
    Public Sub WithoutUploadRightsApprovingIsDisabled()
        Dim strFile As String = Changes(False)
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  Raise(f, "mnuImage_Opening", f.mnuImage, New CancelEventArgs())
                  Assert.False(f.mnuImage_Approve.Enabled)
                  Thumb(f, 0).Selected = True
                  Raise(f, "mnuFlow_Opening", f.mnuFlow, New CancelEventArgs())
                  Assert.False(f.ApproveToolStripMenuItem1.Enabled)
                  ' Removal needs no rights and stays enabled.
                  Assert.True(f.RemoveDocumentToolStripMenuItem.Enabled)
              End Sub)
    End Sub

End Class
