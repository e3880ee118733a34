Imports System.Diagnostics
Imports System.Drawing.Imaging

''' <summary>
''' Files the tests open: pictures, PDFs and IIF files, and the image-server stand-in serving them.
''' </summary>
Public Module Data

    Public ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "solvadex-tests-" & Diagnostics.Process.GetCurrentProcess().Id)).FullName
    Public ReadOnly Served As String = Directory.CreateDirectory(Path.Combine(Folder, "served")).FullName
    Public Const ServerUrl As String = "http://127.0.0.1:8087/"
    ''' <summary>
    ''' Nothing until StartServer runs, and Nothing again after StopServer; StartServer checks it so
    ''' that the server is started only once.
    ''' </summary>
    Private server As Diagnostics.Process
    ' The desktop's program for the tests: an xdg-open first on PATH that only writes down the file.
    Private ReadOnly OpenedLog As String = recording_xdg_open()

    ''' <summary>
    ''' Writes a white picture whose top-left quarter is black: for 60 by 40 the black block is 30
    ''' by 20. It is saved as JPEG when the name ends in .jpg and as PNG otherwise, in Folder unless
    ''' strFolder (Served, for example) is given.
    ''' </summary>
    Public Function Picture(ByVal strName As String, ByVal nWidth As Integer, ByVal nHeight As Integer, Optional ByVal strFolder As String = Nothing) As String
        Dim strFile As String = Path.Combine(If(strFolder, Folder), strName)
        Using bmp As New Bitmap(nWidth, nHeight)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                g.FillRectangle(Brushes.Black, 0, 0, nWidth \ 2, nHeight \ 2)
            End Using
            bmp.Save(strFile, If(strName.EndsWith(".jpg"), ImageFormat.Jpeg, ImageFormat.Png))
        End Using
        Return strFile
    End Function

    ''' <summary>
    ''' A TIFF with two pages.
    ''' </summary>
    Public Function TwoPageTiff() As String
        Dim strFile As String = Path.Combine(Folder, "two.tif")
        Using tif As BitMiracle.LibTiff.Classic.Tiff = BitMiracle.LibTiff.Classic.Tiff.Open(strFile, "w")
            ' Each page is its own directory, closed by WriteDirectory: the first is 200 wide and
            ' 100 tall, the second 100 by 200. Both are 8-bit grey in one strip, with the top 20
            ' rows black and the rest white.
            For Each pageSize As Size In {New Size(200, 100), New Size(100, 200)}
                tif.SetField(BitMiracle.LibTiff.Classic.TiffTag.IMAGEWIDTH, pageSize.Width)
                tif.SetField(BitMiracle.LibTiff.Classic.TiffTag.IMAGELENGTH, pageSize.Height)
                tif.SetField(BitMiracle.LibTiff.Classic.TiffTag.BITSPERSAMPLE, 8)
                tif.SetField(BitMiracle.LibTiff.Classic.TiffTag.SAMPLESPERPIXEL, 1)
                tif.SetField(BitMiracle.LibTiff.Classic.TiffTag.PHOTOMETRIC, BitMiracle.LibTiff.Classic.Photometric.MINISBLACK)
                tif.SetField(BitMiracle.LibTiff.Classic.TiffTag.ROWSPERSTRIP, pageSize.Height)
                tif.SetField(BitMiracle.LibTiff.Classic.TiffTag.PLANARCONFIG, BitMiracle.LibTiff.Classic.PlanarConfig.CONTIG)
                tif.SetField(BitMiracle.LibTiff.Classic.TiffTag.SUBFILETYPE, BitMiracle.LibTiff.Classic.FileType.PAGE)
                For y As Integer = 0 To pageSize.Height - 1
                    tif.WriteScanline(Enumerable.Repeat(CByte(If(y < 20, 0, 255)), pageSize.Width).ToArray(), y)
                Next
                tif.WriteDirectory()
            Next
        End Using
        Return strFile
    End Function

    ''' <summary>
    ''' A PDF with the given number of pages.
    ''' </summary>
    Public Function Pdf(ByVal strName As String, ByVal nPages As Integer, Optional ByVal strFolder As String = Nothing) As String
        ' Page i gets a black rectangle 100*i points wide, so the pages differ from each other.
        ' PdfSharp's default page size, A4, is kept.
        Dim strFile As String = Path.Combine(If(strFolder, Folder), strName)
        Using doc As New PdfSharp.Pdf.PdfDocument
            For i As Integer = 1 To nPages
                Using gfx = PdfSharp.Drawing.XGraphics.FromPdfPage(doc.AddPage())
                    gfx.DrawRectangle(PdfSharp.Drawing.XBrushes.Black, 50, 50, 100 * i, 100)
                End Using
            Next
            doc.Save(strFile)
        End Using
        Return strFile
    End Function

    Public Function PdfPages(ByVal strFile As String) As Integer
        Using doc = PdfSharp.Pdf.IO.PdfReader.Open(strFile, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
            Return doc.PageCount
        End Using
    End Function

    ''' <summary>
    ''' An IIF file with the header that the uploads need and one DOC line per document.
    ''' </summary>
    Public Function Iif(ByVal strName As String, ByVal bRights As Boolean, ByVal ParamArray docLines() As String) As String
        Dim strFile As String = Path.Combine(Folder, strName)
        File.WriteAllLines(strFile, {"ACCESS=KEY1", "USER=jdoe", "SESSION=S1", "INDEXID=42", "DATAURL=" & ServerUrl & "data",
                                     "APPROVE=" & If(bRights, "1", "0"), "UPLOAD=" & If(bRights, "1", "0")}.Concat(docLines.Select(Function(l) "DOC=" & l)))
        Return strFile
    End Function

    ''' <summary>
    ''' Runs once, when the module's fields are initialised. It writes a shell script named xdg-open
    ''' into Folder/bin that appends its first argument to opened.txt, waits for chmod to make it
    ''' executable, and puts bin first on PATH, so the program's xdg-open calls find it before the
    ''' system's.
    ''' </summary>
    Private Function recording_xdg_open() As String
        Dim strBin As String = Directory.CreateDirectory(Path.Combine(Folder, "bin")).FullName
        Dim strLog As String = Path.Combine(Folder, "opened.txt")
        File.WriteAllText(Path.Combine(strBin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & strLog & """" & vbLf)
        Diagnostics.Process.Start("chmod", "+x """ & Path.Combine(strBin, "xdg-open") & """").WaitForExit()
        Environment.SetEnvironmentVariable("PATH", strBin & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return strLog
    End Function

    ''' <summary>
    ''' The files handed to the desktop's program since the last call, once there are nFiles of them.
    ''' </summary>
    Public Function Opened(ByVal nFiles As Integer) As String()
        ' The result of the wait is ignored: if it ends without nFiles lines, whatever was logged
        ' (or an empty array) is returned so that the assertion shows the difference. Deleting the
        ' log restarts the count for the next call.
        UI.WaitFor(Function() File.Exists(OpenedLog) AndAlso File.ReadAllLines(OpenedLog).Length >= nFiles)
        Dim files As String() = If(File.Exists(OpenedLog), File.ReadAllLines(OpenedLog), New String() {})
        File.Delete(OpenedLog)
        Return files
    End Function

    Public Sub StopServer()
        ' Waiting for the exit means the process has ended before StartServer may start another
        ' one; clearing server is what lets StartServer run again.
        server.Kill()
        server.WaitForExit()
        server = Nothing
    End Sub

    ''' <summary>
    ''' Starts the image-server stand-in on the address of the program's setting, once.
    ''' </summary>
    Public Sub StartServer()
        If server IsNot Nothing Then Return
        server = Diagnostics.Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ImageServer.exe") & """ """ & Served & """ 8087") With {.UseShellExecute = False})
        ' Kills the server when the test domain unloads, so that it doesn't outlive the run.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() If server IsNot Nothing Then server.Kill()
        ' Any HTTP answer means ready: the request for a missing file gets a 404, which WebClient
        ' throws as a WebException carrying a response. Failures without a response keep the wait
        ' going. The process must also still be running, because another program holding 8087
        ' would answer too.
        Assert.True(UI.WaitFor(Function()
                       Try
                           Using client As New Net.WebClient
                               client.DownloadString(ServerUrl & "none")
                           End Using
                       Catch ex As Net.WebException When ex.Response IsNot Nothing
                           Return True
                       Catch ex As Exception
                       End Try
                       Return False
                   End Function, 20) AndAlso Not server.HasExited, "the image server did not start (is port 8087 taken?)")
    End Sub

End Module
