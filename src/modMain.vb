Imports System.IO
Imports System.Threading
Imports Microsoft.Win32

''' <summary>
''' Shared state of the viewer and the routines that open a file and show its documents.
''' </summary>
Public Module modMain

    ''' <summary>
    ''' Starts as an empty array, not Nothing, so Length checks such as the one in
    ''' SetCurrentRotation work before any file is opened.
    ''' </summary>
    Public Docs() As Documents = New Documents() {}

    ''' <summary>
    ''' Index into Docs of the shown document. showThumbImage sets it from the thumbnail's tag, and
    ''' open_file resets it to 0.
    ''' </summary>
    Public nCurrentImgIndex As Integer = 0
    Public nCurrentGroup As Integer = 0
    Public strCurrent_File As String = ""
    Public strLastFile As String = ""
    ''' <summary>
    ''' Set by clear_cache. Downloaded http documents are stored here under their file names.
    ''' </summary>
    Public strCache As String = ""
    Public down_thread As Thread = Nothing
    Public xWebForm As Web = Nothing
    Public sODataUrl As String = ""
    ''' <summary>
    ''' 0 means zoom to fit the pane; any other value is a percentage (see zoom_image).
    ''' </summary>
    Public nZoom As Integer = 100
    Public strThumbSize As String = "2"
    Public strBPP As String = "4 BPP"
    ''' <summary>
    ''' The shown document at full size. Only showThumbImage and cleanup replace it, and each
    ''' disposes the old one first.
    ''' </summary>
    Public bmpCacheBmp As Bitmap = Nothing

    Public bUseThreading As Boolean = True
    Public bUseReadOnly As Boolean = False
    Public bROData As Boolean = False
    Public bCanApprove As Boolean = False
    Public bCanUpload As Boolean = False
    Public bCBIZ As Boolean = False
    Public bProcessing As Boolean = False
    Public bRunUpdate As Boolean = False
    Public bClearCache As Boolean = False
    Public bOfficeLoaded As Boolean = False
    Public bCloseIndex As Boolean = False
    Public bUseThumbNail As Boolean = False
    Public bShowOCR As Boolean = False
    Public nShowOCRColor As Integer = 0
    Public bUseProxy As Boolean = False
    Public bUseProxyDef As Boolean = False
    Public bAutoOffice As Boolean = False
    Public bUseFax As Boolean = False
    Public bUseRemoteFax As Boolean = False
    Public strFaxConn As String = ""
    Public strFaxDir As String = ""
    Public strRemoteFax As String = ""
    Public RubberBandActive As Boolean = False
    Public nAnnotations As Integer = 0

    ' Header of the IIF file: what the image service needs to accept an upload.
    Public strAccess As String = ""
    Public strUserID As String = ""
    Public strSession As String = ""
    Public strIndexID As String = ""

    ''' <summary>
    ''' At most one wait window exists, because WaitWindow closes any earlier one before making a
    ''' new one.
    ''' </summary>
    Private frmWaitWindow As Form = Nothing

    Public Function App_Path() As String
        ' The folder of the assembly, with a trailing separator so callers can append a file name
        ' directly.
        Return Path.GetDirectoryName(GetType(Documents).Assembly.Location) & Path.DirectorySeparatorChar
    End Function

    Public Function GetRegValue(ByVal hive As RegistryHive, ByVal strKey As String, ByVal strName As String, ByVal oDefault As Object) As String
        Using regKey As RegistryKey = RegistryKey.OpenBaseKey(hive, RegistryView.Default).OpenSubKey(strKey)
            ' A missing key yields the default, converted to a string.
            If regKey Is Nothing Then Return CStr(oDefault)
            ' Value names are matched without regard to case, as the Windows registry does.
            Dim strFound As String = regKey.GetValueNames().FirstOrDefault(Function(n) String.Compare(n, strName, True) = 0)
            ' When no value name matches, strFound is Nothing, so the lookup falls back to strName
            ' and GetValue returns oDefault. ToString is called on the result, so oDefault must
            ' not be Nothing where the value may be absent.
            Return regKey.GetValue(If(strFound, strName), oDefault).ToString()
        End Using
    End Function

    Public Sub WriteToRegistry(ByVal hive As RegistryHive, ByVal strKey As String, ByVal strName As String, ByVal oValue As Object)
        ' CreateSubKey opens the key or creates it, so the first write also makes the key. Values
        ' are saved as strings, which GetRegValue returns exactly as written.
        Using regKey As RegistryKey = RegistryKey.OpenBaseKey(hive, RegistryView.Default).CreateSubKey(strKey)
            regKey.SetValue(strName, oValue.ToString())
        End Using
    End Sub

    Public Function isDataType(ByVal xDoc As Documents, ByVal strType As String) As Boolean
        ' Ignores case and surrounding spaces, so " DataOnly " matches "dataonly".
        Return String.Compare(xDoc.sDataType.Trim(), strType, True) = 0
    End Function

    Public Function isWebOnly(ByVal xDoc As Documents) As Boolean
        ' A document is web-only when sISViewURL holds anything other than "", "0" or Nothing. "1"
        ' means the browser shows strFullPath itself (see showThumbImage).
        Return Not (xDoc.sISViewURL Is Nothing OrElse xDoc.sISViewURL.Trim = "0" OrElse xDoc.sISViewURL.Trim = "")
    End Function

    ''' <summary>
    ''' Reads an IIF file (header lines NAME=value, then one DOC= line per document with its fields
    ''' separated by |) or takes one image file as the only document.
    ''' </summary>
    Public Function read_iif(ByVal strFile As String) As Documents()
        Dim listDocs As New List(Of Documents)
        ' The header state is reset before reading, so nothing from the previous file survives,
        ' not even when the new file is a single image.
        bCanApprove = False
        bCanUpload = False
        strAccess = "" : strUserID = "" : strSession = "" : strIndexID = "" : sODataUrl = ""

        ' The extension check ignores case. Any other file becomes one document whose description
        ' is its file name.
        If Not Path.GetExtension(strFile).ToLower() = ".iif" Then
            Dim xDoc As New Documents
            xDoc.strFullPath = strFile
            xDoc.strFileName = Path.GetFileName(strFile)
            xDoc.strDesc = xDoc.strFileName
            listDocs.Add(xDoc)
            Return listDocs.ToArray()
        End If

        For Each strLine As String In File.ReadAllLines(strFile)
            Dim nPos As Integer = strLine.IndexOf("="c)
            ' Lines without '=', or that begin with '=', are skipped. Only the first '=' splits,
            ' so "DATAURL=a?b=c" gives the value "a?b=c".
            If nPos <= 0 Then Continue For
            Dim strValue As String = strLine.Substring(nPos + 1).Trim()
            Select Case strLine.Substring(0, nPos).Trim().ToUpper()
                Case "ACCESS" : strAccess = strValue
                Case "USER" : strUserID = strValue
                Case "SESSION" : strSession = strValue
                Case "INDEXID" : strIndexID = strValue
                Case "DATAURL" : sODataUrl = strValue
                ' Only exactly "1" grants approval. Any other value, or a missing line, leaves it
                ' False.
                Case "APPROVE" : bCanApprove = (strValue = "1")
                Case "UPLOAD" : bCanUpload = (strValue = "1")
                Case "DOC"
                    ' Eight '|' are appended so fields 0 to 7 always exist. "x.tif|Desc" gives
                    ' "x.tif", "Desc" and then empty strings.
                    Dim sFields() As String = (strValue & "||||||||").Split("|"c)
                    Dim xDoc As New Documents
                    xDoc.strFullPath = sFields(0).Trim()
                    ' Takes the text after the last / or \. With neither present LastIndexOfAny
                    ' returns -1, and the whole path is the name.
                    xDoc.strFileName = xDoc.strFullPath.Substring(xDoc.strFullPath.LastIndexOfAny(New Char() {"/"c, "\"c}) + 1)
                    xDoc.strDesc = IIf(sFields(1).Trim() = "", xDoc.strFileName, sFields(1).Trim())
                    ' A blank field becomes "0", which isWebOnly treats as a normal document.
                    xDoc.sISViewURL = IIf(sFields(2).Trim() = "", "0", sFields(2).Trim())
                    xDoc.sSTBID = sFields(3).Trim()
                    ' Val reads the leading number and gives 0 for an empty or non-numeric field.
                    xDoc.nGroup = Val(sFields(4))
                    xDoc.sprintURL = sFields(5).Trim()
                    xDoc.sApprovalString = sFields(6).Trim()
                    xDoc.sDataType = sFields(7).Trim()
                    listDocs.Add(xDoc)
            End Select
        Next
        Return listDocs.ToArray()
    End Function

    Public Sub open_file(ByVal strFile As String, ByVal strName As String, ByVal xForm As frmMain)
        ' Cleanup runs before reading, so a file that fails to open still leaves the view empty.
        ' In that case Docs keeps its earlier array.
        cleanup(xForm)
        Try
            Docs = read_iif(strFile)
        Catch ex As Exception
            MsgBox("Unable to open " & strName & " - " & ex.Message, MsgBoxStyle.Exclamation, "System Message")
            Return
        End Try
        strLastFile = strFile
        nCurrentImgIndex = 0
        nCurrentGroup = 0
        xForm.Text = strName
        xForm.Progress.Minimum = 0
        ' Maximum is at least 1, so a file with no documents still gets a valid progress range.
        xForm.Progress.Maximum = Math.Max(Docs.Length, 1)
        xForm.Progress.Value = 0
        xForm.Progress.Visible = True
        xForm.m_Controller.AddIIF()
    End Sub

    ''' <summary>
    ''' Stops the loading threads and empties the thumbnail pane and the view.
    ''' </summary>
    Public Sub cleanup(ByVal xForm As frmMain)
        xForm.killthreads()
        ' ToArray copies the viewers first, so removing them from Controls does not disturb the
        ' loop.
        For Each ctrl As Control In xForm.ThumbnailPanel1.Controls.OfType(Of ImageViewer).ToArray()
            xForm.ThumbnailPanel1.Controls.Remove(ctrl)
            ctrl.Dispose()
        Next
        xForm.picMain.Image = Nothing
        xForm.WebMain.Visible = False
        xForm.Progress.Visible = False
        ' Setting bmpCacheBmp to Nothing makes zoom_image and the turn routines return early until
        ' a document is shown again.
        If Not bmpCacheBmp Is Nothing Then
            bmpCacheBmp.Dispose()
            bmpCacheBmp = Nothing
        End If
    End Sub

    Public Sub stop_downloadthread()
        ' down_thread is cleared whether or not it was running.
        If Not down_thread Is Nothing AndAlso down_thread.IsAlive Then down_thread.Abort()
        down_thread = Nothing
    End Sub

    Public Sub clear_cache(ByVal bClear As Boolean)
        strCache = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, "INETUserAccess")
        If bClear AndAlso Directory.Exists(strCache) Then
            For Each strFile As String In Directory.GetFiles(strCache)
                ' Files that cannot be deleted, for instance because they are in use, are skipped
                ' silently.
                Try
                    File.Delete(strFile)
                Catch ex As Exception
                End Try
            Next
        End If
        ' CreateDirectory does nothing when the folder exists, so the cache folder always exists
        ' afterwards.
        Directory.CreateDirectory(strCache)
    End Sub

    ''' <summary>
    ''' Makes the thumbnail's document the current one and shows it in the document pane.
    ''' </summary>
    Public Sub showThumbImage(ByVal xViewer As ImageViewer, ByVal bNoWait As Boolean)
        Dim xForm As frmMain = CType(xViewer.FindForm(), frmMain)
        ' Tags have the form "IMAGE" plus the index, as Background's events use. Substring(5)
        ' drops the five letters, so "IMAGE3" gives 3.
        nCurrentImgIndex = CInt(xViewer.Tag.ToString().Substring(5))
        Dim xDoc As Documents = Docs(nCurrentImgIndex)
        Dim src As String

        xForm.WebMain.Visible = False
        ' The checks run in order: data-only, then web-only, then http, then a local path.
        If isDataType(xDoc, "dataonly") Then
            ' One Web window is reused until the user closes it.
            If xWebForm Is Nothing OrElse xWebForm.IsDisposed Then
                xWebForm = New Web
                xWebForm.type = "DATA"
            End If
            xWebForm.Show()
            xForm.ViewOnlineData(strIndexID, strUserID)
            writeimagefromresource("dataonly")
            src = App_Path() & "digital.jpg"
        ElseIf isWebOnly(xDoc) Then
            xDoc.bLoaded = True
            xForm.WebMain.Visible = True
            ' "1" navigates to the document's own path; any other value is the URL to show.
            xForm.WebMain.Navigate(IIf(xDoc.sISViewURL.Trim() = "1", xDoc.strFullPath, xDoc.sISViewURL.Trim()))
            writeimagefromresource("web")
            src = App_Path() & "web.jpg"
        ElseIf xDoc.strFullPath.ToLower().StartsWith("http") Then
            ' The same cache path that fetch_document downloads to.
            src = strCache & "\" & xDoc.strFileName
            ' The wait cursor is shown only when a download will be needed and the caller allows
            ' waiting.
            If Not File.Exists(src) AndAlso Not bNoWait Then wait(xForm, "", "")
            ' The thumbnail is reloaded only when the document was downloaded by this call.
            If fetch_document(xDoc, False) Then reloadTHumb(xViewer, nCurrentImgIndex)
            nowait(xForm)
        Else
            src = xDoc.strFullPath
        End If

        Dim img As Image = Nothing
        ' If loading fails, the code tries once more on the path get_image returns, and finally
        ' uses the Digital resource, so img is never Nothing after this block.
        Try
            GetImage(src, img)
        Catch ex As Exception
            Try
                GetImage(get_image(src, Path.GetExtension(src)), img)
            Catch ex2 As Exception
                img = My.Resources.Digital
            End Try
        End Try
        If Not bmpCacheBmp Is Nothing Then bmpCacheBmp.Dispose()
        ' The picture is copied into a new Bitmap so img can be disposed straight away.
        bmpCacheBmp = New Bitmap(img)
        img.Dispose()
        ' SetCurrentRotation keeps nRotation in 0..359. Only 90, 180 and 270 turn the picture; any
        ' other value shows it as loaded.
        Select Case xDoc.nRotation
            Case 90 : bmpCacheBmp.RotateFlip(RotateFlipType.Rotate90FlipNone)
            Case 180 : bmpCacheBmp.RotateFlip(RotateFlipType.Rotate180FlipNone)
            Case 270 : bmpCacheBmp.RotateFlip(RotateFlipType.Rotate270FlipNone)
        End Select
        zoom_image()
    End Sub

    ''' <summary>
    ''' Downloads an http document that is not yet in the cache; True when it was downloaded now.
    ''' </summary>
    Public Function fetch_document(ByVal xDoc As Documents, ByVal bShowError As Boolean) As Boolean
        ' Returns False without any network access for non-http, web-only or data-only documents,
        ' or when the file is already cached. True therefore means the file was just downloaded.
        If Not xDoc.strFullPath.ToLower().StartsWith("http") OrElse isWebOnly(xDoc) OrElse isDataType(xDoc, "dataonly") _
            OrElse File.Exists(strCache & "\" & xDoc.strFileName) Then Return False
        Dim DownLoadThis As New Download
        DownLoadThis.location = strCache & "\" & xDoc.strFileName
        DownLoadThis.uri = xDoc.strFullPath
        Return DownLoadThis.DoDownload(bShowError)
    End Function

    Public Sub reloadTHumb(ByVal xViewer As ImageViewer, ByVal nIndex As Integer)
        xViewer.LoadImage(strCache & "\" & Docs(nIndex).strFileName, 256, 256)
        xViewer.IsLoaded = True
    End Sub

    Public Sub wait(ByVal xForm As Form, ByVal strMessage As String, ByVal strTitle As String)
        xForm.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor be painted before the caller starts blocking work.
        Application.DoEvents()
    End Sub

    Public Sub nowait(ByVal xForm As Form)
        xForm.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Any earlier wait window is closed first, keeping at most one open.
    ''' </summary>
    Public Sub WaitWindow(ByVal xForm As Form, ByVal strMessage As String)
        nowaitwindow(xForm)
        frmWaitWindow = New Form
        frmWaitWindow.FormBorderStyle = FormBorderStyle.FixedToolWindow
        frmWaitWindow.StartPosition = FormStartPosition.CenterParent
        frmWaitWindow.Size = New Size(360, 80)
        frmWaitWindow.Text = xForm.Text
        Dim lblMessage As New Label
        lblMessage.Dock = DockStyle.Fill
        lblMessage.TextAlign = ContentAlignment.MiddleCenter
        lblMessage.Text = strMessage
        frmWaitWindow.Controls.Add(lblMessage)
        ' The window is owned by xForm. Refresh paints it at once, because the caller may block
        ' the UI thread next.
        frmWaitWindow.Show(xForm)
        frmWaitWindow.Refresh()
    End Sub

    Public Sub nowaitwindow(ByVal xForm As Form)
        If Not frmWaitWindow Is Nothing Then
            frmWaitWindow.Close()
            frmWaitWindow.Dispose()
            frmWaitWindow = Nothing
        End If
    End Sub

    Public Function areSOMEselected(ByVal xPanel As ThumbnailPanel) As Integer
        Return xPanel.Controls.OfType(Of ImageViewer).Count(Function(v) v.Selected)
    End Function

    Public Function areThumbs(ByVal xPanel As ThumbnailPanel) As Integer
        Return xPanel.Controls.OfType(Of ImageViewer).Count()
    End Function

    Public Function getSplitterValue(ByVal nPercent As Integer, ByVal nWidth As Integer) As Integer
        ' For example, 30 percent of 800 gives 240.
        Return CInt(nWidth * nPercent / 100)
    End Function

    Public Function get_index_Value() As String
        ' The value is escaped so it is safe in a query string: "a b" becomes "a%20b".
        Return "&stbid=" & Uri.EscapeDataString(Docs(nCurrentImgIndex).sSTBID)
    End Function

End Module

''' <summary>
''' One document of the open file.
''' </summary>
Public Class Documents
    Public strFullPath As String = ""
    Public strFileName As String = ""
    Public strDesc As String = ""
    Public sISViewURL As String = "0"
    Public sSTBID As String = ""
    Public nGroup As Integer = 0
    Public sprintURL As String = ""
    Public bPrintOther As Byte() = Nothing
    Public bLoaded As Boolean = False
    Public bApproved As Boolean = False
    Public bRemove As Boolean = False
    Public sApprovalString As String = ""
    Public sDataType As String = ""
    Public nRotation As Integer = 0
End Class
