Imports System.IO
Imports System.Threading
Imports Microsoft.Win32


Partial Public Class frmMain


    ''' <summary>
    ''' Set to True elsewhere in this form only in no path shown here; it is read nowhere in this
    ''' class.
    ''' </summary>
    Dim bSummary As Boolean = False
    ''' <summary>
    ''' Created in init_thumbnail, which wires its OnStart, OnAdd and OnEnd events to this form.
    ''' Every reload path sets CancelScanning on it first, so an older scan stops adding thumbnails.
    ''' </summary>
    Public m_Controller As ThumbnailController
    ''' <summary>
    ''' The thumbnail currently shown as active. Each path that replaces it clears IsActive on the
    ''' previous viewer first, so these paths keep at most one thumbnail marked active.
    ''' </summary>
    Dim m_ActiveImageViewer As ImageViewer
    Dim inZoom As Boolean
    ''' <summary>
    ''' Set by frmMain_Load when a file path arrives on the command line. frmMain_Activated then
    ''' calls mnuFlowOpen_Click, which sees the flag, skips the Open dialog, resets the flag and
    ''' opens strCurrent_File directly.
    ''' </summary>
    Dim bSomethingtoLoad As Boolean = False
    Dim bEncPDF As Boolean = False
    Dim nOCRCoordsLayer As Integer = 0
    Dim nLastVerticalScrollpos As Integer = 0
    Dim bmousewheel As Boolean = False
    Dim nLastImage As Integer = 0

    Dim start As Point = Point.Empty
    Dim rct As Rectangle
    Dim xLayer As Integer = -1

    Dim nHMouseScroll As Integer = 0
    ''' <summary>
    ''' Target page count for the print job. The menu handlers seed it, but ImagetoPrint_BeginPrint
    ''' overwrites it with the real number of rendered pages before any page is drawn.
    ''' </summary>
    Dim nPagestoPrint As Integer = 0
    ''' <summary>
    ''' True when printing the selected thumbnails, False when printing only the image in picMain.
    ''' ImagetoPrint_BeginPrint reads it to choose which images to render.
    ''' </summary>
    Dim bPrintMulti As Boolean = False
    ''' <summary>
    ''' Pages drawn so far in the current job. ImagetoPrint_PrintPage compares it with nPagestoPrint
    ''' to decide HasMorePages.
    ''' </summary>
    Dim _page As Integer = 0
    ''' <summary>
    ''' Index of the last entry of imagesToPrint that was drawn. It starts at -1 so the first
    ''' PrintPage call increments it to 0.
    ''' </summary>
    Dim nLastIndexPrinted As Integer = -1
    ''' <summary>
    ''' One PNG or page image per printed page, as raw bytes. It is built in BeginPrint, consumed
    ''' one entry per PrintPage call and released in EndPrint.
    ''' </summary>
    Dim imagesToPrint As Generic.List(Of Byte()) = Nothing


#Region "Thumbnail ImageSize"

    ''' <summary>
    ''' Signature shared by the form's OnImageSizeChanged event and each thumbnail's
    ''' ImageSizeChanged handler.
    ''' </summary>
    Public Delegate Sub ThumbnailImageEventHandler(ByVal sender As Object, ByVal e As ThumbnailImageEventArgs)

    ''' <summary>
    ''' AddImage subscribes each new thumbnail's ImageSizeChanged to this event, so a single raise
    ''' resizes every thumbnail currently in the panel.
    ''' </summary>
    Public Event OnImageSizeChanged As ThumbnailImageEventHandler

    ''' <summary>
    ''' Raised after the settings dialog reports a change. It broadcasts the size from ImageSize,
    ''' which is recomputed from strThumbSize at the moment of the call.
    ''' </summary>
    Public Sub changeThumbSize()
        RaiseEvent OnImageSizeChanged(Me, New ThumbnailImageEventArgs(ImageSize))
    End Sub

    Public ReadOnly Property ImageSize() As Integer
        Get
            ' Thumbnail edge in pixels is 64 times one more than the stored size setting. The
            ' default setting "2" gives 64*3 = 192, and "0" gives 64. A non-numeric strThumbSize
            ' makes CInt throw.
            Return 64 * (CInt(strThumbSize) + 1)
        End Get
    End Property

#End Region

    Private Sub m_Controller_OnStart(ByVal sender As Object, ByVal e As ThumbnailControllerEventArgs)
    End Sub

    ''' <summary>
    ''' Click handler attached to every thumbnail in AddImage. It moves the active highlight to the
    ''' clicked viewer and shows its document through showThumbImage. Unless the document is
    ''' data-only, it then closes any open web data form and updates nCurrentGroup from
    ''' Docs(nCurrentImgIndex).
    ''' </summary>
    Private Sub imageViewer_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If Not m_ActiveImageViewer Is Nothing Then
            m_ActiveImageViewer.IsActive = False
        End If

        m_ActiveImageViewer = CType(sender, ImageViewer)

        m_ActiveImageViewer.IsActive = True

        If Docs(nCurrentImgIndex).sISViewURL.Trim() = "0" Then


            showThumbImage(m_ActiveImageViewer, False)


        ElseIf Docs(nCurrentImgIndex).sISViewURL.Trim() = "1" Then


            showThumbImage(m_ActiveImageViewer, False)


        Else
            showThumbImage(m_ActiveImageViewer, False)

        End If

        ' Data-only documents stop here, so the web form stays open and nCurrentGroup is not
        ' updated for them.
        If isDataType(Docs(nCurrentImgIndex), "dataonly") Then
            Return
        End If

        ' After disposal the reference is cleared, so the Nothing/IsDisposed checks in
        ' ViewOnlineData treat the form as absent.
        If Not xWebForm Is Nothing AndAlso Not xWebForm.IsDisposed Then
            xWebForm.Dispose()
            xWebForm = Nothing
        End If

        ' Both branches store the same group. The only difference is that a group change also lets
        ' pending window messages run through DoEvents.
        If Not nCurrentGroup = Docs(nCurrentImgIndex).nGroup Then
            nCurrentGroup = Docs(nCurrentImgIndex).nGroup
            Application.DoEvents()
        Else
            nCurrentGroup = Docs(nCurrentImgIndex).nGroup
        End If


    End Sub

    ''' <summary>
    ''' Built once in init_thumbnail. AddImage uses it to re-invoke itself on the UI thread when
    ''' called from another thread.
    ''' </summary>
    Dim m_AddImageDelegate As DelegateAddImage

    ''' <summary>
    ''' The controller raises OnAdd off the UI thread. The handler re-enters itself through Invoke,
    ''' and on the UI thread it adds one thumbnail and advances the progress bar by one.
    ''' </summary>
    Private Sub m_Controller_OnAdd(ByVal sender As Object, ByVal e As ThumbnailControllerEventArgs)
        If Me.InvokeRequired Then
            Dim d As New delOnAdd(AddressOf m_Controller_OnAdd)
            Me.Invoke(d, New Object() {sender, e})
        Else
            Me.AddImage(e.ImageFilename, e.ImageTag, e.DisplayName, e.URI, e.bLoaded, e.sSTBID, e.nGroup)
            ' Adds one step per added thumbnail. The handler does no range check here, so the
            ' progress range must already cover the number of thumbnails added.
            Progress.Value += 1
            Me.Invalidate()
        End If
    End Sub

    Public Delegate Sub delOnAdd(ByVal sender As Object, ByVal e As ThumbnailControllerEventArgs)

    ''' <summary>
    ''' Runs once the controller has finished adding thumbnails. On the UI thread, if at least one
    ''' thumbnail exists, it activates and shows the first one, syncs nCurrentGroup, hides the
    ''' progress bar and, when threading is on, starts the background download thread.
    ''' </summary>
    Private Sub m_Controller_OnEnd(ByVal sender As Object, ByVal e As ThumbnailControllerEventArgs)
        Try

            If Me.InvokeRequired Then
                Dim d As New ThumbnailControllerEventHandler(AddressOf m_Controller_OnEnd)
                Me.Invoke(d, New Object() {sender, e})
            Else
                ' With an empty panel nothing is selected, the progress bar stays as it was and no
                ' download thread starts.
                If Me.ThumbnailPanel1.Controls.Count > 0 Then

                    ToolStripButton4.Enabled = True
                    Application.DoEvents()

                    ' Controls(0) is the first thumbnail added, because AddImage appends to the
                    ' panel in the order the controller reports them.
                    m_ActiveImageViewer = CType(Me.ThumbnailPanel1.Controls(0), ImageViewer)

                    m_ActiveImageViewer.IsActive = True


                    showThumbImage(m_ActiveImageViewer, False)

                    If Not nCurrentGroup = Docs(nCurrentImgIndex).nGroup Then
                        nCurrentGroup = Docs(nCurrentImgIndex).nGroup
                        Application.DoEvents()
                    Else
                        nCurrentGroup = Docs(nCurrentImgIndex).nGroup

                    End If

                    Application.DoEvents()

                    Progress.Visible = False

                    ' The download thread starts only after all thumbnails exist. The Background
                    ' worker receives the panel and walks its controls.
                    If bUseThreading Then start_downloadthread()
                End If

            End If

        Catch ex As Exception
            ' Any failure here is shown to the user and then handed to cleanup(Me) rather than
            ' rethrown into the controller.
            MsgBox("Error on controller <on END> - " & ex.Message, MsgBoxStyle.Exclamation, "System Error")
            cleanup(Me)
        End Try

    End Sub

    ''' <summary>
    ''' Stops background work. It sets the controller's cancel flag and, if the download thread is
    ''' still running, aborts it, then clears the reference and resets the progress bar. Pressing
    ''' Escape and closing the form both reach this.
    ''' </summary>
    Public Sub killthreads()
        If Not m_Controller.CancelScanning Then m_Controller.CancelScanning = True

        If Not down_thread Is Nothing Then
            If Not down_thread.ThreadState = Threading.ThreadState.Stopped Then
                ' Abort raises ThreadAbortException inside the worker, so any download in progress
                ' is cut off at whatever point it had reached.
                down_thread.Abort()
                down_thread = Nothing
                Progress.Value = 0
                Progress.Visible = False
            Else
                down_thread = Nothing
                Progress.Value = 0
                Progress.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Creates one thumbnail viewer sized to ImageSize, records the document's display name, id,
    ''' group, URI, tag and load state on it, hooks its click and resize handlers, and appends it to
    ''' ThumbnailPanel1. The panel order therefore follows the order of the calls.
    ''' </summary>
    Private Sub AddImage(ByVal imageFilename As String, ByVal sTag As String, ByVal sDisplay As String, ByVal sURi As String, ByVal bLoaded As Boolean, ByVal sSTBID As String, ByVal nGroup As Integer)


        ' Skips work while the form is being torn down, because a late controller callback could
        ' otherwise touch disposed controls.
        If Me.Disposing Then Exit Sub

        Try

            If Me.InvokeRequired Then
                ' When called off the UI thread, it re-enters itself synchronously through
                ' m_AddImageDelegate with the same seven arguments.
                Me.Invoke(m_AddImageDelegate, New Object() {imageFilename, sTag, sDisplay, sURi, bLoaded, sSTBID, nGroup})
            Else

                Dim newThumb As ImageViewer
                Dim nsize As Integer = ImageSize

                newThumb = New ImageViewer

                newThumb.displayname = sDisplay
                newThumb.STBID = sSTBID
                newThumb.Group = nGroup
                newThumb.ImageURI = sURi

                ' The image is loaded at 256x256 and then displayed at ImageSize, which is 192
                ' with the default setting.
                newThumb.LoadImage(imageFilename, 256, 256)

                newThumb.Width = nsize
                newThumb.Height = nsize

                newThumb.IsLoaded = bLoaded

                newThumb.IsThumbnail = True
                ' The Tag text from character 5 onward is parsed elsewhere as the index into Docs,
                ' so this value must keep that layout.
                newThumb.Tag = sTag
                newThumb.Name = imageFilename
                newThumb.Label1.Text = sDisplay

                ' Two subscriptions per thumbnail: its click activates it, and the form's size
                ' event reaches it through ImageSizeChanged.
                AddHandler newThumb.MouseClick, New MouseEventHandler(AddressOf imageViewer_MouseClick)
                AddHandler OnImageSizeChanged, AddressOf newThumb.ImageSizeChanged
                Me.ThumbnailPanel1.Controls.Add(newThumb)

            End If


        Catch ex As Exception
            MsgBox("Error adding thumbnail - " & ex.Message, MsgBoxStyle.Exclamation, "System Error")
        End Try

    End Sub


    ''' <summary>
    ''' Must run before any scan starts, because it creates m_Controller and the AddImage delegate
    ''' used for cross-thread calls. frmMain_Load calls it once.
    ''' </summary>
    Private Sub init_thumbnail()

        m_AddImageDelegate = New DelegateAddImage(AddressOf AddImage)

        m_Controller = New ThumbnailController()
        AddHandler m_Controller.OnStart, New ThumbnailControllerEventHandler(AddressOf m_Controller_OnStart)
        AddHandler m_Controller.OnAdd, New ThumbnailControllerEventHandler(AddressOf m_Controller_OnAdd)
        AddHandler m_Controller.OnEnd, New ThumbnailControllerEventHandler(AddressOf m_Controller_OnEnd)

    End Sub

    Public Delegate Sub DelegateAddImage(ByVal imageFilename As String, ByVal sTag As String, ByVal sDisplay As String, ByVal sURi As String, ByVal bLoaded As Boolean, ByVal sSTBID As String, ByVal nGroup As Integer)

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        End

    End Sub

    ''' <summary>
    ''' Opens a document. Normally it asks for a file through the Open dialog; when bSomethingtoLoad
    ''' is set it uses the command-line path already in strCurrent_File. It then stops the current
    ''' scan and download thread before calling open_file.
    ''' </summary>
    Private Sub mnuFlowOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim openFileDlg As OpenFileDialog = New OpenFileDialog()

        ' Display an Open File Dialog
        If bSomethingtoLoad = False Then
            ' Filter order puts IIF documents first, then common image types, then all files. The
            ' first entry is the default selection.
            openFileDlg.Multiselect = False

            openFileDlg.Filter = "IIF Documents (*.iif)|*.iif|Common Image Files (*.tif;*.tiff;*.jpg;*.gif;*.cal;*.bmp;*.png)|*.tif;*.tiff;*.jpg;*.gif;*.cal;*.bmp;*.png|All Files (*.*)|*.*"
            ' Display the dialog
            If openFileDlg.ShowDialog() = DialogResult.OK Then
                strCurrent_File = openFileDlg.FileName
            Else
                ' Cancelling the dialog leaves strCurrent_File and the current document unchanged.
                openFileDlg.Dispose()
                Return
            End If
        Else
            ' Clearing the flag ensures that the next Activated event does not reopen the
            ' command-line file.
            bSomethingtoLoad = False
        End If

        Cursor.Current = Cursors.WaitCursor

        ' Cancellation and thread abort happen before open_file, so the old scan and downloads do
        ' not write into the newly loaded document's thumbnails.
        If Not m_Controller.CancelScanning Then m_Controller.CancelScanning = True

        If Not down_thread Is Nothing Then
            If Not down_thread.ThreadState = Threading.ThreadState.Stopped Then
                down_thread.Abort()
                down_thread = Nothing
            Else
                down_thread = Nothing
            End If
        End If

        ' Finally open the selected file
        Application.DoEvents()


        ' Passes the full path plus just the file name, for example "C:\docs\a.iif" and "a.iif".
        ' GetFileInfo does not require the file to exist.
        open_file(strCurrent_File, My.Computer.FileSystem.GetFileInfo(strCurrent_File).Name, Me)
        Application.DoEvents()
        Cursor.Current = Cursors.Default
        openFileDlg.Dispose()
        openFileDlg = Nothing
    End Sub

    ''' <summary>
    ''' Refreshes an already open web data form for the given index and user. The user id is
    ''' URI-escaped and the index id is not. The readonly flag is 1 when either the read-only
    ''' setting or bROData is on. If no live form exists it does nothing.
    ''' </summary>
    Public Sub ViewOnlineData(ByVal strINdexID As String, ByVal strUserID As String)
        If Not xWebForm Is Nothing AndAlso Not xWebForm.IsDisposed Then
            If bUseReadOnly OrElse bROData Then
                ' For index 42 and user "a b", the query runs ?indexid=42&userid=a%20b, then
                ' whatever get_index_Value appends, then &readonly=1.
                xWebForm.WebBrowser1.Url = New Uri(sODataUrl & "?indexid=" & strINdexID & "&userid=" & Uri.EscapeUriString(strUserID) & get_index_Value() & "&readonly=1")
            Else
                xWebForm.WebBrowser1.Url = New Uri(sODataUrl & "?indexid=" & strINdexID & "&userid=" & Uri.EscapeUriString(strUserID) & get_index_Value() & "&readonly=0")
            End If

        End If
    End Sub

    ''' <summary>
    ''' Replaces any running download worker with a new Background worker over the current
    ''' thumbnails and Docs. Its events are routed to the UI-marshalling handlers below, and the
    ''' worker runs on its own background thread.
    ''' </summary>
    Public Sub start_downloadthread()
        If Not down_thread Is Nothing Then
            If Not down_thread.ThreadState = Threading.ThreadState.Stopped Then
                stop_downloadthread()
            End If
        End If

        down_thread = Nothing

        Progress.Minimum = 0
        ' The maximum is the highest Docs index, not the count. Ten documents give a range of 0 to
        ' 9. The worker's OnStart event can later reset both bounds.
        Progress.Maximum = Docs.GetUpperBound(0)
        Progress.Value = 0
        Progress.Visible = True

        ' The worker gets the panel, the Docs array and the progress bar itself. Each of the four
        ' events is wired before Start, so no early event is lost.
        Dim downloadsNavi As New Background(Me.ThumbnailPanel1, Docs, Progress)

        AddHandler downloadsNavi.OnDownload, New BackgroundEventHandler(AddressOf changenode)
        AddHandler downloadsNavi.OnEnd, New BackgroundEventHandler(AddressOf enddownload)
        AddHandler downloadsNavi.OnStart, New Background.OnStartEventHandler(AddressOf startdownload)
        AddHandler downloadsNavi.OnProgress, New Background.OnProgressEventHandler(AddressOf progressdownload)

        down_thread = New Thread(New ThreadStart(AddressOf downloadsNavi.Run))

        ' As a background thread it does not keep the process alive after the form ends.
        down_thread.IsBackground = True
        down_thread.Start()

    End Sub

    Public Delegate Sub DelegateStartDownload(ByVal min As Integer, ByVal max As Integer)

    ''' <summary>
    ''' Called from the worker thread. It resets the progress bar to the worker's own range and
    ''' shows it. Value is zeroed before the bounds change, so the bar's own Value-within-range rule
    ''' is not hit with the old value.
    ''' </summary>
    Private Sub startdownload(ByVal minvalue As Integer, ByVal maxvalue As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New DelegateStartDownload(AddressOf startdownload), New Object() {minvalue, maxvalue})
        Else
            Progress.Value = 0
            Progress.Minimum = minvalue
            Progress.Maximum = maxvalue
            Progress.Visible = True
        End If

    End Sub

    Public Delegate Sub DelegateProgressDownload(ByVal value As Integer)

    ''' <summary>
    ''' Worker progress arrives off the UI thread and is forwarded through Invoke.
    ''' </summary>
    Private Sub progressdownload(ByVal value As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(New DelegateProgressDownload(AddressOf progressdownload), New Object() {value})
        Else
            Try
                Progress.Value = value

            Catch ex As Exception
                ' A value outside Minimum..Maximum makes the ProgressBar throw, and the bar is
                ' then pinned at its maximum instead.
                Progress.Value = Progress.Maximum
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Worker notification for one finished download. In the non-tree case it finds the thumbnail
    ''' whose Tag equals e.sNode and reloads it using the Docs index parsed from the Tag. Failures
    ''' are written to the debug output only.
    ''' </summary>
    Private Sub changenode(ByVal sender As Object, ByVal e As BackgroundEventArgs)

        If e.m_btree Then

            Try
                If Me.InvokeRequired Then
                    Me.Invoke(New BackgroundEventHandler(AddressOf changenode), New Object() {sender, e})
                End If

            Catch ex As Exception
                Debug.Write(ex.Message)
            End Try

        Else

            Try
                If Me.InvokeRequired Then
                    Me.Invoke(New BackgroundEventHandler(AddressOf changenode), New Object() {sender, e})
                Else
                    For Each ViewOne As ImageViewer In Me.ThumbnailPanel1.Controls
                        If ViewOne.Tag.ToString() = e.sNode Then

                            ' Only the first matching thumbnail is reloaded, because the loop
                            ' exits on a match.
                            reloadTHumb(ViewOne, CInt(ViewOne.Tag.ToString().Substring(5)))

                            Exit For
                        End If
                    Next
                End If

            Catch ex As Exception
                Debug.Write(ex.Message)
            End Try

        End If

    End Sub

    Public Delegate Sub DelegateEndDownload(ByVal sender As Object, ByVal e As BackgroundEventArgs)

    ''' <summary>
    ''' Hides and zeroes the progress bar when the worker finishes, marshalled to the UI thread.
    ''' </summary>
    Private Sub enddownload(ByVal sender As Object, ByVal e As BackgroundEventArgs)

        If Me.InvokeRequired Then

            Me.Invoke(New DelegateEndDownload(AddressOf enddownload), New Object() {sender, e})
        Else
            Progress.Value = 0
            Progress.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Each time the form gains focus it enables the upload and discard commands only if
    ''' need_upload reports pending changes. It also opens a pending command-line file. The approve
    ''' and remove handlers call it directly to refresh the same state.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If need_upload() Then

            ToolStripButton5.Enabled = True
            UploadDocumentChangesToolStripMenuItem.Enabled = True
            DiscardDocumentChangesToolStripMenuItem.Enabled = True
        Else
            ToolStripButton5.Enabled = False
            UploadDocumentChangesToolStripMenuItem.Enabled = False
            DiscardDocumentChangesToolStripMenuItem.Enabled = False


        End If

        If bSomethingtoLoad Then
            mnuFlowOpen_Click(Nothing, Nothing)
        End If

    End Sub


    ''' <summary>
    ''' After disposal the cached bitmap is released. If an update is pending, a helper copied to
    ''' the temp folder is launched with the new and current executable paths plus its prompt texts.
    ''' End then terminates the process.
    ''' </summary>
    Private Sub frmMain_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        If Not bmpCacheBmp Is Nothing Then
            bmpCacheBmp.Dispose()
        End If

        If bRunUpdate Then
            Dim strtoCopy As String = My.Computer.FileSystem.SpecialDirectories.Temp & "\UACCopy3.exe"
            System.Diagnostics.Process.Start(strtoCopy, """" & My.Computer.FileSystem.SpecialDirectories.Temp & "\useraccess.exe"" """ & AppDomain.CurrentDomain.BaseDirectory & "useraccess.exe"" ""Press the UPDATE button below:"" ""Update User Access Viewer"" ""Update Complete!"" ""User Access Viewer, NOT successfully updated.""")
        End If

        End
    End Sub

    ''' <summary>
    ''' Closing is refused while a request is processing. If uploads are allowed and changes are
    ''' pending, the user either discards them or the close is cancelled; when bCBIZ is set,
    ''' cancelling is the only outcome. Otherwise the window geometry is saved, background work is
    ''' stopped, a temp info file is removed and the cache is optionally cleared.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If bProcessing Then
            MsgBox("This application is currently processing a request - Please Wait ...", MsgBoxStyle.OkOnly, "System Message")
            e.Cancel = True
        Else

            If bCanUpload Then

                If need_upload() Then
                    ' With bCBIZ set, pending changes always block the exit until they are
                    ' uploaded. Without it, the user may discard them and leave.
                    If Not bCBIZ Then
                        If MsgBox("You have made changes that need to be uploaded.  Discard Changes and Exit?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "System Prompt") = MsgBoxResult.Yes Then
                            discard_changes()
                        Else
                            e.Cancel = True
                            Return
                        End If
                    Else
                        MsgBox("You have made changes that need to be uploaded.  Please upload changes before exiting?", MsgBoxStyle.OkOnly, "System Prompt")
                        e.Cancel = True
                        Return
                    End If
                End If

            End If

        End If

        Application.DoEvents()

        ' A minimized window has no useful bounds, so fixed normal-state defaults are stored in
        ' its place.
        If WindowState = FormWindowState.Minimized Then
            WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowState", "Normal")
            WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowTop", "10")
            WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowLeft", "10")
            WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowWidth", "750")
            WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowHeight", "500")
            WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Splitter", "33")
        Else
            WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowState", WindowState)
            WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowTop", Me.Top)
            WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowLeft", Me.Left)
            WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowWidth", Me.Width)
            WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowHeight", Me.Height)
            ' The splitter is saved as a percentage of the split container's width. A distance of
            ' 300 in a 900-pixel container stores CInt(33.33) = 33. frmMain_Load converts it back
            ' with getSplitterValue.
            WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Splitter", CInt(Split.SplitterDistance / Split.Width * 100))
        End If

        ' Sending a synthetic Escape runs killthreads, so no scan or download thread outlives the
        ' form.
        frmMain_KeyDown(sender, New KeyEventArgs(Keys.Escape))
        Application.DoEvents()

        Try

            ' Failure to delete the temp info file is ignored, so closing is never blocked by it.
            If My.Computer.FileSystem.FileExists(My.Computer.FileSystem.SpecialDirectories.Temp & "\iifinfo.fig") Then
                My.Computer.FileSystem.DeleteFile(My.Computer.FileSystem.SpecialDirectories.Temp & "\iifinfo.fig")
            End If


        Catch ex As Exception

        End Try

        If bClearCache Then
            wait(Me, "", "")
            clear_cache(True)

            Application.DoEvents()
            nowait(Me)

        End If

    End Sub

    ''' <summary>
    ''' Escape stops the thumbnail scan and the download thread. F10 has no action.
    ''' </summary>
    Private Sub frmMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then

            killthreads()

        ElseIf e.KeyCode = Keys.F10 Then
        End If
    End Sub

    ''' <summary>
    ''' Restores the user's settings from the registry, including thumbnail size, window bounds,
    ''' display, threading, proxy, fax and zoom options. It reads any document path given on the
    ''' command line, creates the thumbnail controller and, if a path was given, triggers its
    ''' opening.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dt As Date = Today
        Dim strTime As String = ""

        bOfficeLoaded = False
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()


        ' The call with False runs at every start. The call with True is used when the user clears
        ' the cache.
        clear_cache(False)


        strBPP = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "BPP", "4 BPP")
        strThumbSize = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "ThumbSize", "2")

        ' The window is maximized unless the stored state text is something other than MAXIMIZED;
        ' missing values fall back to MAXIMIZED.
        If GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowState", "MAXIMIZED").ToUpper() = "MAXIMIZED" Then
            Me.WindowState = FormWindowState.Maximized
        Else

            Me.Top = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowTop", 100)
            ' Negative stored coordinates or sizes are replaced by the defaults. Each value is
            ' checked right after it is applied.
            If Me.Top < 0 Then Me.Top = 100
            Me.Left = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowLeft", 100)
            If Me.Left < 0 Then Me.Left = 100
            Me.Width = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowWidth", 3000)
            If Me.Width < 0 Then Me.Width = 3000
            Me.Height = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "WindowHeight", 3000)
            If Me.Height < 0 Then Me.Height = 3000
            Me.WindowState = FormWindowState.Normal
        End If

        bUseThumbNail = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Thumb", 0)

        bUseReadOnly = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "ReadOnly", 0)

        bShowOCR = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "ShowOCR", 0)
        nShowOCRColor = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "ShowOCRColor", &HFFFFFF00)


        bUseThreading = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Thread", 1)

        bUseProxy = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Proxy", 0)
        bUseProxyDef = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "ProxyDef", 0)
        bClearCache = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "ClearCache", 0)

        Dim strZoom As String
        strZoom = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Zoom", "100")
        ' Only a non-blank numeric value is used. Anything else, such as "abc", falls back to 100
        ' percent.
        If strZoom.Trim().Length > 0 AndAlso IsNumeric(strZoom) Then
            nZoom = CInt(strZoom)
        Else
            nZoom = 100
        End If

        bAutoOffice = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "AutoOffice", 0)

        bUseFax = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Fax", 0)
        bUseRemoteFax = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "RemoteFax", 0)
        strFaxConn = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "FaxConn", "")
        strFaxDir = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "FaxDir", "")

        strRemoteFax = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "RemoteFaxUrl", "")

        RubberBandActive = False
        ' Are we going to start with a document

        strCurrent_File = Command()


        ' Surrounding quotes are stripped from the command line, so "C:\a b.iif" in quotes becomes
        ' C:\a b.iif. Index closing is turned off for this start.
        If Not strCurrent_File = "" Then
            bCloseIndex = False
            strCurrent_File = Trim(Replace(strCurrent_File, """", ""))
            bSomethingtoLoad = True
        Else
            bSomethingtoLoad = False
        End If

        ' The stored percentage, default 33, is turned back into a pixel distance for the current
        ' width.
        Split.SplitterDistance = getSplitterValue(CInt(GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Splitter", "33")), Split.Width)

        nAnnotations = 0
        init_thumbnail()

        Application.DoEvents()

        Cursor.Current = Cursors.Default


        ' Calling Activated here opens the command-line document during load rather than waiting
        ' for the first activation.
        If bSomethingtoLoad Then frmMain_Activated(Nothing, Nothing)

    End Sub


    Private Sub ThumbnailPanel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub mnuImage_Fit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImage_Fit.Click
        ' Zero stands for fit-to-window, both here and in frmMain_Resize, which refits only while
        ' nZoom is 0.
        nZoom = 0
        zoom_image()
    End Sub

    Private Sub mnuImage_25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImage_25.Click
        nZoom = 25
        zoom_image()
    End Sub

    Private Sub mnuImage_50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImage_50.Click
        nZoom = 50
        zoom_image()
    End Sub

    Private Sub mnuImage_100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImage_100.Click
        nZoom = 100
        zoom_image()
    End Sub

    Private Sub mnuImage_150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImage_150.Click
        nZoom = 150
        zoom_image()
    End Sub
    ''' <summary>
    ''' The image menu is suppressed when no image is shown. Otherwise exactly one zoom entry is
    ''' checked to match nZoom, and approval is enabled only for users with bCanApprove.
    ''' </summary>
    Private Sub mnuImage_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuImage.Opening

        If picMain.Image Is Nothing Then
            e.Cancel = True
            Return
        Else


            ' A stored zoom other than 0, 25, 50, 100 or 150, such as 75 read from the registry,
            ' leaves the check marks as they were.
            Select Case nZoom

                Case 0
                    mnuImage_Fit.Checked = True
                    mnuImage_25.Checked = False
                    mnuImage_50.Checked = False
                    mnuImage_100.Checked = False
                    mnuImage_150.Checked = False
                Case 25
                    mnuImage_Fit.Checked = False
                    mnuImage_25.Checked = True
                    mnuImage_50.Checked = False
                    mnuImage_100.Checked = False
                    mnuImage_150.Checked = False
                Case 50
                    mnuImage_Fit.Checked = False
                    mnuImage_25.Checked = False
                    mnuImage_50.Checked = True
                    mnuImage_100.Checked = False
                    mnuImage_150.Checked = False
                Case 100
                    mnuImage_Fit.Checked = False
                    mnuImage_25.Checked = False
                    mnuImage_50.Checked = False
                    mnuImage_100.Checked = True
                    mnuImage_150.Checked = False
                Case 150
                    mnuImage_Fit.Checked = False
                    mnuImage_25.Checked = False
                    mnuImage_50.Checked = False
                    mnuImage_100.Checked = False
                    mnuImage_150.Checked = True


            End Select

            If bCanApprove Then
                mnuImage_Approve.Enabled = True
            Else
                mnuImage_Approve.Enabled = False
            End If

        End If
    End Sub

    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' Only fit mode tracks the window size. Fixed percentages keep their scale on resize.
        If nZoom = 0 Then ZoomToFit(Me)

    End Sub

    Private Sub SelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectAllToolStripMenuItem.Click

        For Each ViewOne As ImageViewer In Me.ThumbnailPanel1.Controls
            If Not ViewOne.Selected Then
                ViewOne.Selected = True
            End If
        Next

    End Sub

    Private Sub DeSeelctAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeSeelctAllToolStripMenuItem.Click
        For Each ViewOne As ImageViewer In Me.ThumbnailPanel1.Controls
            If ViewOne.Selected Then
                ViewOne.Selected = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' Each rotate or flip redraws picMain and records the turn through SetCurrentRotation: -90 for
    ''' left, 90 for right and 180 for flip.
    ''' </summary>
    Private Sub mnuImage_Left_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImage_Left.Click
        RotateImageCounterclockwise(picMain)
        SetCurrentRotation(-90)

        picMain.Refresh()
    End Sub

    Private Sub mnuImage_Right_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImage_Right.Click
        RotateImageClockwise(picMain)
        SetCurrentRotation(90)

        picMain.Refresh()

    End Sub

    Private Sub mnuImage_Flip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImage_Flip.Click
        FlipImage(picMain)
        SetCurrentRotation(180)
        picMain.Refresh()

    End Sub

    ''' <summary>
    ''' Prints just the image in picMain. bPrintMulti is False, so BeginPrint renders one PNG, and
    ''' the preview dialog drives the ImagetoPrint events.
    ''' </summary>
    Private Sub mnuImage_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImage_Print.Click
        nPagestoPrint = 0
        bPrintMulti = False
        nPagestoPrint = 1

        Using dlg As New CoolPrintPreviewDialog()
            dlg.Document = ImagetoPrint
            ' Zero margins make MarginBounds cover the whole page, so PrintPage stretches each
            ' image edge to edge.
            dlg.Document.DefaultPageSettings.Margins.Left = 0
            dlg.Document.DefaultPageSettings.Margins.Right = 0
            dlg.Document.DefaultPageSettings.Margins.Top = 0
            dlg.Document.DefaultPageSettings.Margins.Bottom = 0
            dlg.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Prints every selected thumbnail. GetallNeededImages is called first so the selected
    ''' documents can be rendered. With nothing selected the user is told and no dialog opens.
    ''' </summary>
    Private Sub PrintSelectedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSelectedToolStripMenuItem.Click
        nPagestoPrint = 0
        bPrintMulti = True

        nPagestoPrint = areSOMEselected(ThumbnailPanel1)

        If nPagestoPrint > 0 Then
            GetallNeededImages(ThumbnailPanel1)
            Cursor.Current = Cursors.Default
            Using dlg As New CoolPrintPreviewDialog()
                dlg.Document = ImagetoPrint
                dlg.Document.DefaultPageSettings.Margins.Left = 0
                dlg.Document.DefaultPageSettings.Margins.Right = 0
                dlg.Document.DefaultPageSettings.Margins.Top = 0
                dlg.Document.DefaultPageSettings.Margins.Bottom = 0

                dlg.ShowDialog(Me)
            End Using
        Else
            MsgBox("Nothing to print - please select documents before printing ...", MsgBoxStyle.OkOnly, "System Prompt")
        End If
    End Sub

    ''' <summary>
    ''' Builds the full page list before printing starts and resets the page counters. Multi mode
    ''' walks the thumbnails in panel order, so pages follow that order. nPagestoPrint ends up as
    ''' the real page count.
    ''' </summary>
    Private Sub ImagetoPrint_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles ImagetoPrint.BeginPrint

        nLastIndexPrinted = -1
        _page = 0

        imagesToPrint = New Generic.List(Of Byte())

        If bPrintMulti Then

            For Each ViewOne As ImageViewer In Me.ThumbnailPanel1.Controls


                ' Documents without a print URL are printed from their local image file, one entry
                ' per page. Documents with one are printed from their bPrintOther bytes through
                ' CreateImagesFromPDF.
                If Docs(ViewOne.Tag.ToString.Substring(5)).sprintURL Is Nothing OrElse Docs(ViewOne.Tag.ToString.Substring(5)).sprintURL.Trim().Length = 0 Then

                    If ViewOne.Selected AndAlso ViewOne.IsLoaded Then

                        ' A loaded thumbnail whose file is missing adds no page.
                        If File.Exists(ViewOne.ImageLocation) Then

                            imagesToPrint.AddRange(image_pages(ViewOne.ImageLocation))


                        End If

                    ElseIf ViewOne.Selected AndAlso Not ViewOne.IsLoaded Then

                        ' A selected thumbnail whose document is not yet loaded prints the bundled
                        ' placeholder image as one page.
                        Using imageToPrintStream As New MemoryStream()
                            My.Resources.print.Save(imageToPrintStream, Imaging.ImageFormat.Png)
                            imagesToPrint.Add(imageToPrintStream.ToArray())
                        End Using

                    End If

                Else

                    If ViewOne.Selected Then


                        ' Every page image returned is appended. A Nothing or empty result adds no
                        ' pages.
                        Dim paths As List(Of Byte()) = CreateImagesFromPDF(Docs(ViewOne.Tag.ToString.Substring(5)).bPrintOther)
                        If Not paths Is Nothing AndAlso paths.Count > 0 Then
                            For pages As Integer = 0 To paths.Count - 1

                                imagesToPrint.Add(paths(pages))


                            Next
                        End If
                        If Not paths Is Nothing Then paths.Clear()
                        paths = Nothing
                    End If

                End If
            Next

        Else 'Single Image print

            Using imageToPrintStream As New MemoryStream()

                picMain.Image.Save(imageToPrintStream, Imaging.ImageFormat.Png)
                imagesToPrint.Add(imageToPrintStream.ToArray())

            End Using
        End If

        ' Replaces the count seeded by the menu handlers, so HasMorePages matches what was
        ' actually rendered.
        nPagestoPrint = imagesToPrint.Count

    End Sub

    ''' <summary>
    ''' The page bytes are released once the job ends, and BeginPrint rebuilds them for the next
    ''' job.
    ''' </summary>
    Private Sub ImagetoPrint_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles ImagetoPrint.EndPrint
        If Not imagesToPrint Is Nothing Then
            imagesToPrint.Clear()
            imagesToPrint = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Draws the next image stretched into the margin bounds. With 3 images, pages 1 and 2 set
    ''' HasMorePages True and page 3 sets it False. An empty list draws nothing and ends the job
    ''' after one blank page, because 0 &lt; 0 is false.
    ''' </summary>
    Private Sub ImagetoPrint_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles ImagetoPrint.PrintPage

        If Not imagesToPrint Is Nothing AndAlso imagesToPrint.Count > 0 Then

            nLastIndexPrinted += 1

            Using imageToPrintStream As New MemoryStream(imagesToPrint.Item(nLastIndexPrinted))

                Using imageToPrint As Image = Image.FromStream(imageToPrintStream)
                    e.Graphics.DrawImage(imageToPrint, e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
                    _page += 1
                End Using

                imageToPrintStream.Close()

            End Using


        End If

        If _page < nPagestoPrint Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

    End Sub

    ''' <summary>
    ''' Commands that act on a selection are enabled only when at least one thumbnail is selected,
    ''' and select/deselect only when thumbnails exist. The approve item is then overridden by
    ''' bCanApprove alone, whatever the selection.
    ''' </summary>
    Private Sub mnuFlow_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mnuFlow.Opening
        Dim nSelected As Integer = 0
        Dim partialCount As Integer = 0


        nSelected = areSOMEselected(ThumbnailPanel1)

        If nSelected = 0 Then
            PrintSelectedToolStripMenuItem.Enabled = False
            EMailSelectedDocumentsToolStripMenuItem.Enabled = False
            EmailPDfToolStripMenuItem5.Enabled = False
            PDFSelectedDocumentsToolStripMenuItem.Enabled = False
            PDFwAnnotationsSelectedDocumentsToolStripMenuItem.Enabled = False
            ApproveToolStripMenuItem1.Enabled = False
            RemoveDocumentToolStripMenuItem.Enabled = False
        Else
            PrintSelectedToolStripMenuItem.Enabled = True
            EMailSelectedDocumentsToolStripMenuItem.Enabled = True
            EmailPDfToolStripMenuItem5.Enabled = True
            PDFSelectedDocumentsToolStripMenuItem.Enabled = True
            PDFwAnnotationsSelectedDocumentsToolStripMenuItem.Enabled = True
            ApproveToolStripMenuItem1.Enabled = True
            RemoveDocumentToolStripMenuItem.Enabled = True
        End If

        If areThumbs(ThumbnailPanel1) = 0 Then
            DeSeelctAllToolStripMenuItem.Enabled = False
            SelectAllToolStripMenuItem.Enabled = False
        Else
            SelectAllToolStripMenuItem.Enabled = True
            DeSeelctAllToolStripMenuItem.Enabled = True
        End If

        ' Runs last, so an approver sees approve enabled even with nothing selected, and a
        ' non-approver never does.
        If bCanApprove Then
            ApproveToolStripMenuItem1.Enabled = True
        Else
            ApproveToolStripMenuItem1.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Opens the current document in the program Windows associates with it. Web documents open
    ''' from their cached copy, and only if getCachedFilePath accepts the name. Local ones open from
    ''' strFullPath. Documents whose bLoaded is set are skipped.
    ''' </summary>
    Private Sub picMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles picMain.DoubleClick
        ' Goto Realfile if It Exists

        If Docs(nCurrentImgIndex).bLoaded Then Return

        If Docs(nCurrentImgIndex).strFullPath.ToLower().StartsWith("http") Then
            Dim strCachedFile As String = getCachedFilePath(Docs(nCurrentImgIndex).strFileName)
            If strCachedFile Is Nothing Then Return
            Process.Start(strCachedFile)
        Else
            Process.Start(Docs(nCurrentImgIndex).strFullPath)
        End If
    End Sub

    ''' <summary>
    ''' Returns strCache\strFileName only when the fully resolved path lies strictly inside the
    ''' cache folder, otherwise Nothing. "a.tif" passes. "..\a.tif" resolves outside and fails. An
    ''' empty name resolves to the folder itself and fails the length test.
    ''' </summary>
    Private Function getCachedFilePath(ByVal strFileName As String) As String
        Dim strTarget As String = strCache & "\" & strFileName
        Dim strRoot As String = Path.GetFullPath(strCache & "\")
        Dim strFull As String = Path.GetFullPath(strTarget)
        ' The root is resolved with a trailing separator, so a sibling folder whose name merely
        ' begins with the cache folder's name does not pass the prefix test.
        If strFull.Length <= strRoot.Length OrElse Not strFull.StartsWith(strRoot, StringComparison.OrdinalIgnoreCase) Then
            Return Nothing
        End If
        Return strTarget
    End Function

    Private Sub picMain_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picMain.MouseMove


        ' Hovering moves focus to the scrolling panel, so mouse-wheel input, which WinForms sends
        ' to the focused control, scrolls the image. The thumbnail panel does the same below.
        If Not Panel1.Focused Then Panel1.Focus()
    End Sub

    Private Sub Panel1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Panel1.Scroll
    End Sub

    Private Sub ThumbnailPanel1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ThumbnailPanel1.MouseMove

        If Not ThumbnailPanel1.Focused Then ThumbnailPanel1.Focus()
    End Sub


    Private Sub ThumbnailPanel1_Paint_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ThumbnailPanel1.Paint

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        ' Toolbar and duplicate menu entries forward to the main handlers with Nothing arguments.
        ' Those handlers never read sender or e.
        mnuFlowOpen_Click(Nothing, Nothing)
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        SelectAllToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub DeSelectAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeSelectAllToolStripMenuItem.Click
        DeSeelctAllToolStripMenuItem_Click(Nothing, Nothing)

    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        PrintSelectedToolStripMenuItem_Click(Nothing, Nothing)
    End Sub

    Private Sub mnuImage_Partial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImage_Partial.Click
        ' Opens the composite dialog modally on the current picMain image and disposes it on
        ' return.
        Dim frmDimage As New frmComposite
        frmDimage.setImage = picMain.Image
        frmDimage.ShowDialog(Me)
        frmDimage.Dispose()
        frmDimage = Nothing
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        Dim frmSettings As New frmSetup
        frmSettings.ShowDialog(Me)

        ' Any non-blank needtochange from the settings dialog triggers a thumbnail resize
        ' broadcast with the new ImageSize.
        If Not frmSettings.needtochange Is Nothing AndAlso frmSettings.needtochange.Trim.Length > 0 Then
            changeThumbSize()
        End If

        frmSettings.Close()

    End Sub

    ''' <summary>
    ''' After confirmation it clears the document cache, stops the scan and the download thread, and
    ''' reopens the current file so thumbnails and images are fetched again. It then refits if zoom
    ''' is in fit mode.
    ''' </summary>
    Public Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        If MsgBox("Are you sure you want to clear the document cache?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "System Prompt") = MsgBoxResult.Yes Then

            Cursor.Current = Cursors.WaitCursor
            wait(Me, "", "")
            clear_cache(True)

            Application.DoEvents()

            ' Background work is stopped after the cache is cleared and before reopening, so no
            ' old thread writes into the reloaded document.
            If Not m_Controller.CancelScanning Then m_Controller.CancelScanning = True

            If Not down_thread Is Nothing Then
                If Not down_thread.ThreadState = Threading.ThreadState.Stopped Then
                    down_thread.Abort()
                    down_thread = Nothing
                Else
                    down_thread = Nothing
                End If
            End If

            Application.DoEvents()
            If Not strCurrent_File Is Nothing AndAlso strCurrent_File.Trim.Length > 0 Then

                picMain.Image = Nothing
                open_file(strCurrent_File, My.Computer.FileSystem.GetFileInfo(strCurrent_File).Name, Me)
                Application.DoEvents()
                Panel1.Visible = True
                Application.DoEvents()
            End If

            frmMain_Resize(sender, e)

            nowait(Me)
            Cursor.Current = Cursors.Default
            Application.DoEvents()

        End If


    End Sub

    ''' <summary>
    ''' Emails the selected documents, then re-activates the thumbnail that was current beforehand.
    ''' </summary>
    Private Sub EMailSelectedDocumentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EMailSelectedDocumentsToolStripMenuItem.Click

        If areSOMEselected(ThumbnailPanel1) > 0 Then

            Dim nIndex As Integer = nCurrentImgIndex


            sendEmail(ThumbnailPanel1, False)

            If Not m_ActiveImageViewer Is Nothing Then
                m_ActiveImageViewer.IsActive = False

                ' The Docs index is used directly as a panel position, which relies on the panel
                ' holding one thumbnail per document in Docs order.
                m_ActiveImageViewer = CType(Me.ThumbnailPanel1.Controls(nIndex), ImageViewer)

                m_ActiveImageViewer.IsActive = True
                showThumbImage(m_ActiveImageViewer, False)

            End If


        Else

            MsgBox("No documents selected -- Please select documents and try again ...", MsgBoxStyle.Exclamation, "System Message")
        End If

    End Sub

    ''' <summary>
    ''' Merges the selected documents into create.pdf and opens it. Each source is either the cached
    ''' or local image file, or a temp PDF written from bPrintOther for documents with a print URL.
    ''' The temp PDFs are deleted after the merge, and the previously current document is
    ''' reselected.
    ''' </summary>
    Private Sub PDFSelectedDocumentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PDFSelectedDocumentsToolStripMenuItem.Click
        List1.Items.Clear()

        ' areSOMEselected returns a count, and any nonzero count converts to True here.
        If areSOMEselected(ThumbnailPanel1) Then
            Dim strTemp As String
            Dim nIndex As Integer = nCurrentImgIndex

            If MsgBox("Do you want to encrypt this PDF with a password?", MsgBoxStyle.YesNo, "System Prompt") = MsgBoxResult.Yes Then
                bEncPDF = True
            Else
                bEncPDF = False

            End If

            GetallNeededImages(ThumbnailPanel1)


            Try
                My.Computer.FileSystem.DeleteFile(App_Path() & "create.pdf")
            Catch ex As Exception

            End Try


            Application.DoEvents()


            Dim listallFiles As New Generic.List(Of String)

            For Each ViewOne As ImageViewer In Me.ThumbnailPanel1.Controls

                ' The loop reuses nCurrentImgIndex as its cursor over every thumbnail. The
                ' original value saved in nIndex is restored at the end.
                nCurrentImgIndex = CInt(ViewOne.Tag.ToString.Substring(5))

                If ViewOne.Selected Then


                    ' Documents without a print URL contribute their image file. A web document is
                    ' downloaded through showThumbImage first if it is not yet in the cache.
                    If Docs(ViewOne.Tag.ToString.Substring(5)).sprintURL Is Nothing OrElse Docs(ViewOne.Tag.ToString.Substring(5)).sprintURL.Length = 0 Then

                        If UCase(Mid(Docs(nCurrentImgIndex).strFullPath, 1, 4)) = "HTTP" Then

                            ' Doesnt exist download it from file service
                            If Not My.Computer.FileSystem.FileExists(strCache & "\" & Docs(nCurrentImgIndex).strFileName) Then
                                ' Launch Window and Wait until we are done

                                showThumbImage(ViewOne, False)

                            End If

                            List1.Items.Add(strCache & "\" & Docs(nCurrentImgIndex).strFileName)

                        Else

                            List1.Items.Add(Docs(nCurrentImgIndex).strFullPath)

                        End If

                    Else

                        ' The temp PDF is named after the document file name plus .pdf in the temp
                        ' folder, replacing any file left there from before.
                        strTemp = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, Docs(ViewOne.Tag.ToString.Substring(5)).strFileName & ".pdf")
                        If My.Computer.FileSystem.FileExists(strTemp) Then
                            My.Computer.FileSystem.DeleteFile(strTemp)
                        End If
                        My.Computer.FileSystem.WriteAllBytes(strTemp, Docs(ViewOne.Tag.ToString.Substring(5)).bPrintOther, False)
                        If My.Computer.FileSystem.FileExists(strTemp) Then
                            List1.Items.Add(strTemp)
                            listallFiles.Add(strTemp)
                        End If


                    End If

                End If


            Next

            ' CreatePDFFromList returns the output path, or a blank string on failure. Temp PDFs
            ' are deleted whatever the outcome.
            strTemp = CreatePDFFromList(List1, App_Path() & "create.pdf", False, nIndex, bEncPDF, False)
            If Not listallFiles Is Nothing AndAlso listallFiles.Count > 0 Then
                For Each strPDFFile As String In listallFiles
                    Try
                        If My.Computer.FileSystem.FileExists(strPDFFile) Then
                            My.Computer.FileSystem.DeleteFile(strPDFFile)
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If
            ' The result is opened only if a non-blank path came back and the file really exists.
            If Not strTemp.Trim().Length <= 0 AndAlso My.Computer.FileSystem.FileExists(strTemp) Then

                Process.Start(strTemp)

            Else
                MsgBox("System could not create PDF - please try again ...", MsgBoxStyle.Information, "System Message")

            End If

            ' Reselect thumb

            If Not m_ActiveImageViewer Is Nothing Then
                m_ActiveImageViewer.IsActive = False

                m_ActiveImageViewer = CType(Me.ThumbnailPanel1.Controls(nIndex), ImageViewer)

                m_ActiveImageViewer.IsActive = True
                showThumbImage(m_ActiveImageViewer, False)

            End If

            nCurrentImgIndex = nIndex

        Else

            MsgBox("No documents selected -- Please select documents and try again ...", MsgBoxStyle.Exclamation, "System Message")
        End If

    End Sub

    ''' <summary>
    ''' Same collection steps as the PDF command, but it writes user.pdf, passes True as the last
    ''' argument to CreatePDFFromList and, on success, emails the selection instead of opening the
    ''' file. Missing cached files are fetched with showThumbImage's second argument True.
    ''' </summary>
    Private Sub EmailPDfToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailPDfToolStripMenuItem5.Click
        List1.Items.Clear()

        If areSOMEselected(ThumbnailPanel1) Then
            Dim strTemp As String
            Dim nIndex As Integer = nCurrentImgIndex

            If MsgBox("Do you want to encrypt this PDF with a password?", MsgBoxStyle.YesNo, "System Prompt") = MsgBoxResult.Yes Then
                bEncPDF = True
            Else
                bEncPDF = False

            End If

            GetallNeededImages(ThumbnailPanel1)


            Try
                My.Computer.FileSystem.DeleteFile(App_Path() & "user.pdf")
            Catch ex As Exception

            End Try


            Application.DoEvents()

            Dim listallFiles As New Generic.List(Of String)

            For Each ViewOne As ImageViewer In Me.ThumbnailPanel1.Controls

                nCurrentImgIndex = CInt(ViewOne.Tag.ToString.Substring(5))

                If ViewOne.Selected Then


                    If Docs(ViewOne.Tag.ToString.Substring(5)).sprintURL Is Nothing OrElse Docs(ViewOne.Tag.ToString.Substring(5)).sprintURL.Length = 0 Then

                        If UCase(Mid(Docs(nCurrentImgIndex).strFullPath, 1, 4)) = "HTTP" Then

                            ' Doesnt exist download it from file service
                            If Not My.Computer.FileSystem.FileExists(strCache & "\" & Docs(nCurrentImgIndex).strFileName) Then
                                ' Launch Window and Wait until we are done

                                showThumbImage(ViewOne, True)

                            End If

                            List1.Items.Add(strCache & "\" & Docs(nCurrentImgIndex).strFileName)

                        Else

                            List1.Items.Add(Docs(nCurrentImgIndex).strFullPath)

                        End If

                    Else

                        strTemp = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, Docs(ViewOne.Tag.ToString.Substring(5)).strFileName & ".pdf")
                        If My.Computer.FileSystem.FileExists(strTemp) Then
                            My.Computer.FileSystem.DeleteFile(strTemp)
                        End If

                        My.Computer.FileSystem.WriteAllBytes(strTemp, Docs(ViewOne.Tag.ToString.Substring(5)).bPrintOther, False)
                        If My.Computer.FileSystem.FileExists(strTemp) Then
                            List1.Items.Add(strTemp)
                            listallFiles.Add(strTemp)
                        End If


                    End If

                End If


            Next

            ' The final True argument and the user.pdf name are what separate this output from the
            ' create.pdf used by the other two PDF commands.
            strTemp = CreatePDFFromList(List1, App_Path() & "user.pdf", False, nIndex, bEncPDF, True)

            If Not listallFiles Is Nothing AndAlso listallFiles.Count > 0 Then
                For Each strPDFFile As String In listallFiles
                    Try
                        If My.Computer.FileSystem.FileExists(strPDFFile) Then
                            My.Computer.FileSystem.DeleteFile(strPDFFile)
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If


            ' Email is sent only when the PDF was produced. Otherwise the user is told it could
            ' not be created.
            If Not strTemp.Trim().Length <= 0 AndAlso My.Computer.FileSystem.FileExists(strTemp) Then

                sendEmail(ThumbnailPanel1, True)

            Else
                MsgBox("System could not create PDF - please try again ...", MsgBoxStyle.Information, "System Message")

            End If

            ' Reselect thumb

            If Not m_ActiveImageViewer Is Nothing Then
                m_ActiveImageViewer.IsActive = False

                m_ActiveImageViewer = CType(Me.ThumbnailPanel1.Controls(nIndex), ImageViewer)

                m_ActiveImageViewer.IsActive = True
                showThumbImage(m_ActiveImageViewer, False)

            End If

            nCurrentImgIndex = nIndex

        End If

    End Sub

    ''' <summary>
    ''' Collects the selected documents in the same way and builds create.pdf with the same
    ''' CreatePDFFromList arguments as the plain PDF command. It then opens the result and restores
    ''' the previous current document.
    ''' </summary>
    Private Sub PDFwAnnotationsSelectedDocumentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PDFwAnnotationsSelectedDocumentsToolStripMenuItem.Click
        List1.Items.Clear()

        If areSOMEselected(ThumbnailPanel1) Then
            Dim strTemp As String
            Dim nIndex As Integer = nCurrentImgIndex

            If MsgBox("Do you want to encrypt this PDF with a password?", MsgBoxStyle.YesNo, "System Prompt") = MsgBoxResult.Yes Then
                bEncPDF = True
            Else
                bEncPDF = False

            End If

            GetallNeededImages(ThumbnailPanel1)


            Try
                My.Computer.FileSystem.DeleteFile(App_Path() & "create.pdf")
            Catch ex As Exception

            End Try


            Application.DoEvents()


            Dim listAllFiles As New Generic.List(Of String)

            For Each ViewOne As ImageViewer In Me.ThumbnailPanel1.Controls

                nCurrentImgIndex = CInt(ViewOne.Tag.ToString.Substring(5))

                If ViewOne.Selected Then

                    If Docs(ViewOne.Tag.ToString.Substring(5)).sprintURL Is Nothing OrElse Docs(ViewOne.Tag.ToString.Substring(5)).sprintURL.Length = 0 Then

                        If UCase(Mid(Docs(nCurrentImgIndex).strFullPath, 1, 4)) = "HTTP" Then

                            ' Doesnt exist download it from file service
                            If Not My.Computer.FileSystem.FileExists(strCache & "\" & Docs(nCurrentImgIndex).strFileName) Then
                                ' Launch Window and Wait until we are done

                                showThumbImage(ViewOne, False)


                            End If

                            List1.Items.Add(strCache & "\" & Docs(nCurrentImgIndex).strFileName)

                        Else

                            List1.Items.Add(Docs(nCurrentImgIndex).strFullPath)

                        End If


                    Else

                        strTemp = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, Docs(ViewOne.Tag.ToString.Substring(5)).strFileName & ".pdf")
                        If My.Computer.FileSystem.FileExists(strTemp) Then
                            My.Computer.FileSystem.DeleteFile(strTemp)
                        End If
                        My.Computer.FileSystem.WriteAllBytes(strTemp, Docs(ViewOne.Tag.ToString.Substring(5)).bPrintOther, False)

                        If My.Computer.FileSystem.FileExists(strTemp) Then
                            List1.Items.Add(strTemp)
                            listAllFiles.Add(strTemp)
                        End If
                    End If


                End If

            Next


            strTemp = CreatePDFFromList(List1, App_Path() & "create.pdf", False, nIndex, bEncPDF, False)

            'Delete the files listed in the List
            If Not listAllFiles Is Nothing AndAlso listAllFiles.Count > 0 Then
                For Each strPDFFile As String In listAllFiles
                    Try
                        If My.Computer.FileSystem.FileExists(strPDFFile) Then
                            My.Computer.FileSystem.DeleteFile(strPDFFile)
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If


            If Not strTemp.Trim().Length <= 0 AndAlso My.Computer.FileSystem.FileExists(strTemp) Then

                Process.Start(strTemp)

            Else
                MsgBox("System could not create PDF - please try again ...", MsgBoxStyle.Information, "System Message")

            End If

            ' Reselect thumb

            If Not m_ActiveImageViewer Is Nothing Then
                m_ActiveImageViewer.IsActive = False

                m_ActiveImageViewer = CType(Me.ThumbnailPanel1.Controls(nIndex), ImageViewer)

                m_ActiveImageViewer.IsActive = True
                showThumbImage(m_ActiveImageViewer, False)

            End If

            nCurrentImgIndex = nIndex
        Else

            MsgBox("No documents selected -- Please select documents and try again ...", MsgBoxStyle.Exclamation, "System Message")
        End If

    End Sub


    ''' <summary>
    ''' Marks the current document approved, together with every document that has the same approval
    ''' string, and updates each one's thumbnail indicator. Already approved documents are only
    ''' reported.
    ''' </summary>
    Private Sub mnuImage_Approve_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImage_Approve.Click
        Dim strAppID As String = ""
        Dim nLoop As Integer
        Dim thumbView As ImageViewer
        If Not Docs(nCurrentImgIndex).bApproved Then

            strAppID = Docs(nCurrentImgIndex).sApprovalString

            If MsgBox("Are you sure you want to mark this document as approved?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "System Message") = MsgBoxResult.Yes Then

                For nLoop = 0 To Docs.Length - 1

                    If Docs(nLoop).sApprovalString = strAppID Then

                        Docs(nLoop).bApproved = True

                        ' nLoop indexes both Docs and the panel controls, so this depends on the
                        ' panel holding one thumbnail per document in Docs order.
                        thumbView = CType(Me.ThumbnailPanel1.Controls(nLoop), ImageViewer)
                        thumbView.indicator.Visible = True
                        thumbView.indicator.Image = My.Resources.documentApprove
                        thumbView.Invalidate()
                        ToolStripButton5.Enabled = True
                    End If

                Next

            End If

        Else
            MsgBox("This document has already been marked as approved and the change request has been initiated ...", MsgBoxStyle.Information, "System Message")

        End If
    End Sub

    ''' <summary>
    ''' Approves each selected thumbnail's document, clears its removal mark and extends the
    ''' approval to every document sharing a non-blank approval string. If anything changed, it
    ''' refreshes the upload and discard commands.
    ''' </summary>
    Private Sub ApproveToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApproveToolStripMenuItem1.Click
        Dim nLoop As Integer
        Dim bChange As Boolean = False
        Dim thumbView As ImageViewer
        Dim strAppID As String = ""

        If areSOMEselected(ThumbnailPanel1) <= 0 Then

        Else
            For Each ViewOne As ImageViewer In Me.ThumbnailPanel1.Controls
                nCurrentImgIndex = CInt(ViewOne.Tag.ToString.Substring(5))


                If ViewOne.Selected Then
                    Docs(nCurrentImgIndex).bApproved = True
                    Docs(nCurrentImgIndex).bRemove = False
                    bChange = True



                    thumbView = CType(Me.ThumbnailPanel1.Controls(nCurrentImgIndex), ImageViewer)
                    thumbView.indicator.Visible = True
                    thumbView.indicator.Image = My.Resources.documentApprove
                    thumbView.Invalidate()
                    ToolStripButton5.Enabled = True

                    strAppID = Docs(nCurrentImgIndex).sApprovalString

                    ' A blank approval string does not spread, because every document with a blank
                    ' string would otherwise match.
                    If strAppID.Trim.Length > 0 Then

                        For nLoop = 0 To Docs.Length - 1
                            If Docs(nLoop).sApprovalString = strAppID Then
                                Docs(nLoop).bApproved = True
                                Docs(nLoop).bRemove = False

                                thumbView = CType(Me.ThumbnailPanel1.Controls(nLoop), ImageViewer)
                                thumbView.indicator.Visible = True
                                thumbView.indicator.Image = My.Resources.documentApprove
                                thumbView.Invalidate()
                            End If
                        Next
                    End If


                End If
            Next



            ' Calling Activated directly re-evaluates need_upload, so the upload and discard
            ' commands reflect the new marks at once.
            If bChange Then
                frmMain_Activated(Nothing, Nothing)
            End If

        End If
    End Sub

    ''' <summary>
    ''' After confirmation, pending changes are thrown away and the last opened file is reopened
    ''' from strLastFile, so the view drops the discarded marks.
    ''' </summary>
    Private Sub DiscardDocumentChangesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiscardDocumentChangesToolStripMenuItem.Click
        If Not need_upload() Then

            MsgBox("No changes have been made - no need to discard ...", MsgBoxStyle.Information, "System Message")

        Else

            If MsgBox("You have made changes that need to be uploaded.  Discard Changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "System Prompt") = MsgBoxResult.Yes Then
                WaitWindow(Me, "Discarding Changes - Please Wait ...")

                discard_changes()

                Application.DoEvents()
                picMain.Image = Nothing
                ' open_file gets the full path strLastFile and the bare name derived from it.
                ' strCurrent_File keeps only the name here, unlike the other open paths.
                strCurrent_File = My.Computer.FileSystem.GetFileInfo(strLastFile).Name

                open_file(strLastFile, strCurrent_File, Me)


                nowaitwindow(Me)

            End If

        End If


    End Sub

    ''' <summary>
    ''' After confirmation, pending changes are sent through upload_changes. The last opened file is
    ''' then reopened so the view reflects what was uploaded, and the window is brought back to the
    ''' front.
    ''' </summary>
    Private Sub UploadDocumentChangesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadDocumentChangesToolStripMenuItem.Click

        If Not need_upload() Then

            MsgBox("No changes have been made - no need to upload ...", MsgBoxStyle.Information, "System Message")

        Else

            If MsgBox("Are you sure you want to upload the changes?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "System Prompt") = MsgBoxResult.Yes Then
                WaitWindow(Me, "Update Processing - Please Wait ...")
                upload_changes(Me)

                Cursor.Current = Cursors.WaitCursor

                Application.DoEvents()


                picMain.Image = Nothing
                ' A blank strLastFile skips the reopen and leaves picMain empty.
                strCurrent_File = strLastFile

                wait(Me, "", "")


                Application.DoEvents()

                If strCurrent_File.Trim.Length > 0 Then

                    open_file(strCurrent_File, My.Computer.FileSystem.GetFileInfo(strCurrent_File).Name, Me)

                End If

                nowait(Me)

                Me.BringToFront()
                Me.Select()
                Me.Focus()

                nowaitwindow(Me)


                Application.DoEvents()

            End If

        End If
    End Sub

    ''' <summary>
    ''' Marks the selected documents for removal, along with every document in the same group as a
    ''' selected one when that group is above zero. Each mark clears approval and shows the remove
    ''' indicator. Answering No clears bRemove on the current document only.
    ''' </summary>
    Private Sub RemoveDocumentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveDocumentToolStripMenuItem.Click

        Dim thumbAppView As ImageViewer
        Dim thumbView As ImageViewer
        Dim bChange As Boolean = False

        If areSOMEselected(ThumbnailPanel1) <= 0 Then

        Else

            If MsgBox("Are you sure you want to mark selected document(s) for deletion?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "System Message") = MsgBoxResult.Yes Then

                Dim listApprovedIds As New Generic.List(Of Integer)


                For Each thumbAppView In ThumbnailPanel1.Controls


                    If thumbAppView.Selected Then
                        ' Group 0 never spreads, so ungrouped documents are marked one at a time.
                        If thumbAppView.Group > 0 Then
                            If Not listApprovedIds.Contains(thumbAppView.Group) Then listApprovedIds.Add(thumbAppView.Group)
                        End If
                    End If
                Next


                    For Each thumbAppView In ThumbnailPanel1.Controls


                        ' The second pass marks both the selected thumbnails and the members of
                        ' their groups. For example, selecting one page of group 3 marks every
                        ' group-3 page.
                        If thumbAppView.Selected OrElse listApprovedIds.Contains(thumbAppView.Group) Then

                            ' Mark Thumbnail for Delete
                            nCurrentImgIndex = CInt(thumbAppView.Tag.ToString.Substring(5))
                            thumbView = CType(Me.ThumbnailPanel1.Controls(nCurrentImgIndex), ImageViewer)
                            thumbView.indicator.Visible = True
                            thumbView.indicator.Image = My.Resources.Remove
                            thumbView.Invalidate()
                            ToolStripButton5.Enabled = True
                            bChange = True
                            Docs(nCurrentImgIndex).bRemove = True
                            Docs(nCurrentImgIndex).bApproved = False
                        End If

                    Next


            Else
                ' On No, nCurrentImgIndex still holds the document that was current before the
                ' prompt, since neither pass has run.
                Docs(nCurrentImgIndex).bRemove = False
            End If

            If bChange Then
                frmMain_Activated(Nothing, Nothing)
            End If


        End If
    End Sub

    ''' <summary>
    ''' Selects the current document's thumbnail and reuses the selection-based removal, so its
    ''' group members are marked as well.
    ''' </summary>
    Private Sub mnuImage_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImage_Remove.Click
        Dim thumbView As ImageViewer
        thumbView = CType(Me.ThumbnailPanel1.Controls(nCurrentImgIndex), ImageViewer)
        thumbView.Selected = True
        thumbView.Invalidate()

        RemoveDocumentToolStripMenuItem_Click(sender, e)


    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click

        ' The toolbar upload button runs the same confirm, upload and reload sequence as the menu
        ' command.
        UploadDocumentChangesToolStripMenuItem_Click(sender, e)

    End Sub

    Private Sub picMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picMain.Click

    End Sub
End Class
