' Loads a thumbnail for each document entry on a background thread and reports each result through
' events. AddIIF clears the cancel flag and starts AddIIFThread with Docs. The worker raises
' OnStart, runs AddIIFIntern over the entries, raises OnEnd and clears the flag again. For each
' entry the image comes from the local cache, the local path or a placeholder, depending on the
' view URL and whether the full path starts with HTTP. CancelScanning is checked before each
' entry, so setting it from another thread stops the loop before the next one. All three events
' are raised on the worker thread.
Imports System.Threading
Imports System.Drawing

Public Class ThumbnailController

    ''' <summary>
    ''' Written by callers to stop a scan and read by the worker thread before each entry.
    ''' </summary>
    Private m_CancelScanning As Boolean

    Public Event OnStart As ThumbnailControllerEventHandler
    Public bOnStart As Boolean = False
    Public Event OnAdd As ThumbnailControllerEventHandler
    Public Event OnEnd As ThumbnailControllerEventHandler
    Public bOnEnd As Boolean = False

    Public Property CancelScanning() As Boolean
        Get
            Return Me.m_CancelScanning
        End Get
        Set(ByVal value As Boolean)
            Me.m_CancelScanning = value
        End Set
    End Property

    Public Sub AddIIF()
        'Reset the cancel scanning flag
        Me.CancelScanning = False

        'Create the new thread, make it a background thread and start it
        Dim newThread As New Thread(AddressOf AddIIFThread)
        ' A background thread does not keep the process running after the foreground threads end.
        newThread.IsBackground = True

        ' Docs is handed to AddIIFThread as its single thread argument.
        newThread.Start(Docs) ' added 3/20/2012 - removed path
    End Sub

    Private Sub AddIIFThread(ByVal xDocs)
        RaiseEvent OnStart(Me, New ThumbnailControllerEventArgs(Nothing))

        AddIIFIntern(xDocs)

        RaiseEvent OnEnd(Me, New ThumbnailControllerEventArgs(Nothing))

        ' This clears any cancel request made during the run, so the flag is false once the worker
        ' finishes.
        Me.CancelScanning = False
    End Sub

    Private Sub AddIIFIntern(ByVal _xdocs)
        Dim src As String = ""
        Dim msg As String = ""
        Dim image_name_valid As Boolean = False

        If Me.CancelScanning Then
            Return
        End If

        ' An empty array has an upper bound of -1, so the loop body never runs.
        For i As Integer = 0 To _xdocs.GetUpperBound(0)
            If Me.CancelScanning Then
                Return
            End If

            Dim thumbnail As System.Drawing.Image = Nothing
            Dim File_Exists As Boolean

            Try

                ' An entry with a view URL other than blank or "0" takes the web placeholder
                ' without loading an image, so it is reported with False.
                If _xdocs(i).sISViewURL Is Nothing OrElse _xdocs(i).sISViewURL.Trim = "0" OrElse _xdocs(i).sISViewURL.Trim = "" Then 'added 3/21/2012

                    If UCase(Mid(_xdocs(i).strFullPath, 1, 4)) = "HTTP" Then
                        If Not My.Computer.FileSystem.FileExists(strCache & "\" & (_xdocs(i).strFileName)) Then
                            ' When bUseThreading is set or the entry is data-only, the download is
                            ' skipped and a placeholder is used instead.
                            File_Exists = bUseThreading OrElse isDataType(_xdocs(i), "dataonly")
                            If Not File_Exists Then

                                Dim DownLoadThis As New Download
                                DownLoadThis.location = strCache & "\" & _xdocs(i).strFileName
                                DownLoadThis.uri = _xdocs(i).strFullPath
                                If DownLoadThis.DoDownload(False) Then

                                    src = strCache & "\" & _xdocs(i).strFileName
                                    Try
                                        GetImage(src, thumbnail)
                                    Catch ex As Exception
                                        ' A downloaded file that is not a picture gets the placeholder for its extension.
                                        src = get_image(src, My.Computer.FileSystem.GetFileInfo(src).Extension)
                                        GetImage(src, thumbnail)
                                    End Try
                                    image_name_valid = False
                                Else
                                    ' The message box blocks this worker until it is closed, and
                                    ' the entry then gets the place placeholder.
                                    MsgBox("Unable to download document - please check the proxy settings and try again.", vbExclamation & vbOKOnly, "System Message")
                                    src = App_Path() & "place.jpg" '8/20/2011
                                    GetImage(src, thumbnail)
                                    image_name_valid = True
                                End If

                                DownLoadThis = Nothing
                            Else
                                If isDataType(_xdocs(i), "dataonly") Then
                                    writeimagefromresource("dataonly")

                                    src = App_Path() & "digital.jpg" '5/20/2011
                                    image_name_valid = True
                                Else

                                    writeimagefromresource("place")

                                    src = App_Path() & "place.jpg" 'place.jpg '5/20/2011
                                    image_name_valid = True
                                End If
                                GetImage(src, thumbnail)
                            End If
                        Else
                            src = strCache & "\" & _xdocs(i).strFileName

                            Try
                                GetImage(src, thumbnail)

                            Catch ex As Exception
                                ' A cached file that does not load as an image falls back to the
                                ' placeholder for its extension.
                                src = get_image(src, My.Computer.FileSystem.GetFileInfo(src).Extension)
                                GetImage(src, thumbnail)
                            End Try
                        End If
                    Else 'local
                        src = _xdocs(i).strFullPath

                        Try
                            GetImage(src, thumbnail)

                        Catch ex As Exception
                            ' An unreadable local file keeps its own path in src and is reported
                            ' with False.
                            thumbnail = Nothing
                        End Try
                    End If
                Else
                    writeimagefromresource("web")

                    src = App_Path() & "web.jpg" '5/20/2011  'web.jpg added 6/25/2009
                    image_name_valid = True
                End If


            Catch ex As Exception
                ' Any error in the branches above, including in a fallback, ends the whole scan
                ' here. No OnAdd is raised for this entry or any later one, but OnEnd still
                ' follows.
                MsgBox("Place holder image not found - contact support ...", MsgBoxStyle.Critical, "System Message")
                Return
            End Try

            If Not (thumbnail Is Nothing) Then
                ' Only the path reaches the handlers, so the image is disposed at once. The flag
                ' passed to OnAdd records whether loading worked, and the key is built from the
                ' index, so the third entry becomes "IMAGE2".
                thumbnail.Dispose()

                RaiseEvent OnAdd(Me, New ThumbnailControllerEventArgs(src, "IMAGE" & i, _xdocs(i).strDesc, _xdocs(i).strFullPath, True, _xdocs(i).sSTBID, _xdocs(i).nGroup))
            Else
                RaiseEvent OnAdd(Me, New ThumbnailControllerEventArgs(src, "IMAGE" & i, _xdocs(i).strDesc, _xdocs(i).strFullPath, False, _xdocs(i).sSTBID, _xdocs(i).nGroup))
            End If
        Next
    End Sub
End Class
