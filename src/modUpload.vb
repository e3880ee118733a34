''' <summary>
''' The approve and remove marks, and their upload to the image service.
''' </summary>
Public Module modUpload

    ''' <summary>
    ''' True when at least one document carries an approve or remove mark, that is, when
    ''' upload_changes would have something to send.
    ''' </summary>
    Public Function need_upload() As Boolean
        Return Docs.Any(Function(xDoc) xDoc.bApproved OrElse xDoc.bRemove)
    End Function

    ''' <summary>
    ''' Clears both marks on every document, so need_upload returns False afterwards.
    ''' </summary>
    Public Sub discard_changes()
        For Each xDoc As Documents In Docs
            xDoc.bApproved = False
            xDoc.bRemove = False
        Next
    End Sub

    ''' <summary>
    ''' Sends one approval per approval string and one removal per marked document.
    ''' </summary>
    Public Sub upload_changes(ByVal xForm As frmMain)
        ' bProcessing stays True for the whole upload, and the Finally block clears it even when a
        ' service call throws.
        bProcessing = True
        Try
            Using service As New IW_ImageService.ImageService
                Dim listApproved As New List(Of String)
                For Each xDoc As Documents In Docs
                    ' Documents that share one approval string cause only one ApproveForm call.
                    ' The list remembers which strings were already sent, so a second document
                    ' with the same string is skipped.
                    If xDoc.bApproved AndAlso Not listApproved.Contains(xDoc.sApprovalString) Then
                        listApproved.Add(xDoc.sApprovalString)
                        service.ApproveForm(strAccess, strUserID, strSession, xDoc.sApprovalString)
                    End If
                    If xDoc.bRemove Then
                        service.RemoveDocument(strAccess, strUserID, strIndexID, xDoc.strFileName, strSession)
                    End If
                Next
            End Using
        Catch ex As Exception
            MsgBox("Unable to upload the changes - " & ex.Message, MsgBoxStyle.Exclamation, "System Message")
        Finally
            bProcessing = False
        End Try
    End Sub

End Module
