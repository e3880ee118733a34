Imports System.IO
Imports System.Net

''' <summary>
''' Downloads the http documents that are not yet in the cache, on the download thread.
''' </summary>
Public Class Background

    Public Delegate Sub OnStartEventHandler(ByVal minvalue As Integer, ByVal maxvalue As Integer)
    Public Delegate Sub OnProgressEventHandler(ByVal value As Integer)

    Public Event OnStart As OnStartEventHandler
    Public Event OnProgress As OnProgressEventHandler
    Public Event OnDownload As BackgroundEventHandler
    Public Event OnEnd As BackgroundEventHandler

    Private m_Docs() As Documents

    Public Sub New(ByVal xPanel As ThumbnailPanel, ByVal xDocs() As Documents, ByVal xProgress As ToolStripProgressBar)
        m_Docs = xDocs
    End Sub

    Public Sub Run()
        RaiseEvent OnStart(0, m_Docs.GetUpperBound(0))
        For i As Integer = 0 To m_Docs.GetUpperBound(0)
            If fetch_document(m_Docs(i), False) Then
                RaiseEvent OnDownload(Me, New BackgroundEventArgs(False, "IMAGE" & i))
            End If
            RaiseEvent OnProgress(i)
        Next
        RaiseEvent OnEnd(Me, New BackgroundEventArgs(False, ""))
    End Sub

End Class

Public Class BackgroundEventArgs
    Inherits EventArgs

    ' True when the node is in a tree view rather than the thumbnail pane.
    Public m_btree As Boolean
    Public sNode As String

    Public Sub New(ByVal bTree As Boolean, ByVal strNode As String)
        m_btree = bTree
        sNode = strNode
    End Sub
End Class

''' <summary>
''' Fetches one document over http into the cache, through the proxy that the settings name.
''' </summary>
Public Class Download
    Public location As String
    Public uri As String

    Public Function DoDownload(ByVal bShowError As Boolean) As Boolean
        Dim strPart As String = location & ".part"
        Try
            Using client As New WebClient
                If Not bUseProxy Then
                    client.Proxy = Nothing
                ElseIf bUseProxyDef Then
                    client.Proxy.Credentials = CredentialCache.DefaultCredentials
                End If
                client.DownloadFile(uri, strPart)
            End Using
            If File.Exists(location) Then File.Delete(location)
            File.Move(strPart, location)
            Return True
        Catch ex As Exception
            If File.Exists(strPart) Then File.Delete(strPart)
            If bShowError Then MsgBox("Unable to download document - " & ex.Message, MsgBoxStyle.Exclamation, "System Message")
            Return False
        End Try
    End Function
End Class
