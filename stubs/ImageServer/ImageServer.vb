''' <summary>
''' Stand-in for the image server: serves the document files of one folder over http on 127.0.0.1
''' and answers the image service's SOAP operations ApproveForm (recorded in approvals.log in that
''' folder) and RemoveDocument (the document's file is deleted, so it is no longer served).
''' Usage: ImageServer.exe FOLDER [PORT]   (port 8087 by default)
''' </summary>
Module ImageServer

    Private strFolder As String

    Sub Main(ByVal args() As String)
        strFolder = Path.GetFullPath(args(0))
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & If(args.Length > 1, args(1), "8087") & "/")
        listener.Start()
        Console.WriteLine("Image server serving " & strFolder)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                If context.Request.HttpMethod = "POST" Then
                    answer_soap(context)
                Else
                    serve_file(context)
                End If
            Catch ex As IO.IOException
                ' The client went away mid-answer: its connection is dropped, and the next one served.
                context.Response.Abort()
                Continue Do
            Catch ex As Exception
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub serve_file(ByVal context As HttpListenerContext)
        Dim strFile As String = Path.Combine(strFolder, Path.GetFileName(Uri.UnescapeDataString(context.Request.Url.AbsolutePath)))
        If Not File.Exists(strFile) Then
            context.Response.StatusCode = 404
            Return
        End If
        Dim data As Byte() = File.ReadAllBytes(strFile)
        context.Response.ContentLength64 = data.Length
        context.Response.OutputStream.Write(data, 0, data.Length)
    End Sub

    Private Sub answer_soap(ByVal context As HttpListenerContext)
        Dim body As XElement = XDocument.Load(context.Request.InputStream).Root.Elements().First(Function(x) x.Name.LocalName = "Body")
        Dim operation As XElement = body.Elements().First()
        Dim value As Func(Of String, String) = Function(name) operation.Elements().First(Function(x) x.Name.LocalName = name).Value
        Dim strResult As String = "OK"
        Select Case operation.Name.LocalName
            Case "ApproveForm"
                File.AppendAllText(Path.Combine(strFolder, "approvals.log"), String.Join(vbTab, value("strAccess"), value("strUserName"), value("strSession"), value("strApprovalInfo")) & vbLf)
            Case "RemoveDocument"
                Dim strFile As String = Path.Combine(strFolder, Path.GetFileName(value("strDelImage")))
                If File.Exists(strFile) Then File.Delete(strFile) Else strResult = "NOT FOUND"
            Case Else
                context.Response.StatusCode = 500
                Return
        End Select
        Dim ns As XNamespace = operation.Name.Namespace
        Dim soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
        Dim answer As New XDocument(New XElement(soap + "Envelope", New XElement(soap + "Body",
            New XElement(ns + (operation.Name.LocalName & "Response"), New XElement(ns + (operation.Name.LocalName & "Result"), strResult)))))
        Dim data As Byte() = Text.Encoding.UTF8.GetBytes(answer.ToString())
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = data.Length
        context.Response.OutputStream.Write(data, 0, data.Length)
    End Sub

End Module
