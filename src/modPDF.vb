Imports System.IO
Imports System.Net
Imports System.Runtime.InteropServices
Imports BitMiracle.LibTiff.Classic
Imports Docnet.Core
Imports Docnet.Core.Converters
Imports Docnet.Core.Models
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp.Pdf.IO

''' <summary>
''' Printing, PDF and e-mail of documents: their pages as pictures, PDFs made of them, G4 TIFFs.
''' </summary>
Public Module modPDF

    ''' <summary>
    ''' Every page (frame) of a picture file, each as PNG bytes.
    ''' </summary>
    Public Function image_pages(ByVal strFile As String) As List(Of Byte())
        Dim pages As New List(Of Byte())
        Dim img As Image = Nothing
        GetImage(strFile, img)
        Using img
            ' A single-page picture gives a count of 1.
            Dim nFrames As Integer = img.GetFrameCount(Imaging.FrameDimension.Page)
            For i As Integer = 0 To nFrames - 1
                ' Save writes only the active frame, so each frame is selected in turn before it
                ' is saved.
                img.SelectActiveFrame(Imaging.FrameDimension.Page, i)
                Using ms As New MemoryStream
                    img.Save(ms, Imaging.ImageFormat.Png)
                    pages.Add(ms.ToArray())
                End Using
            Next
        End Using
        Return pages
    End Function

    ''' <summary>
    ''' Renders each page of a PDF into a picture (PNG bytes) for printing.
    ''' </summary>
    Public Function CreateImagesFromPDF(ByVal pdfBytes As Byte()) As List(Of Byte())
        Dim pages As New List(Of Byte())
        If pdfBytes Is Nothing Then Return pages
        ' Each page is rendered to fit the given PageDimensions.
        Using reader = DocLib.Instance.GetDocReader(pdfBytes, New PageDimensions(1275, 1650))
            For i As Integer = 0 To reader.GetPageCount() - 1
                Using page = reader.GetPageReader(i)
                    ' The transparency remover blends transparent pixels onto white (255, 255,
                    ' 255), so pages do not print with a transparent background.
                    Dim raw As Byte() = page.GetImage(New NaiveTransparencyRemover(255, 255, 255))
                    Using bmp As New Bitmap(page.GetPageWidth(), page.GetPageHeight(), Imaging.PixelFormat.Format32bppArgb)
                        Dim data As Imaging.BitmapData = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), Imaging.ImageLockMode.WriteOnly, bmp.PixelFormat)
                        ' The bytes are copied in one block. This relies on a 32bpp bitmap's rows
                        ' having no padding, so the stride equals width * 4.
                        Marshal.Copy(raw, 0, data.Scan0, raw.Length)
                        bmp.UnlockBits(data)
                        Using ms As New MemoryStream
                            bmp.Save(ms, Imaging.ImageFormat.Png)
                            pages.Add(ms.ToArray())
                        End Using
                    End Using
                End Using
            Next
        End Using
        Return pages
    End Function

    ''' <summary>
    ''' Brings every selected document into the cache, and the PDF of each one with a print URL.
    ''' </summary>
    Public Sub GetallNeededImages(ByVal xPanel As ThumbnailPanel)
        For Each ViewOne As ImageViewer In xPanel.Controls
            If Not ViewOne.Selected Then Continue For
            ' Uses the same "IMAGE" plus index tag form as showThumbImage.
            Dim nIndex As Integer = CInt(ViewOne.Tag.ToString().Substring(5))
            Dim xDoc As Documents = Docs(nIndex)
            ' A document with a print URL gets the bytes from that URL, downloaded only once and
            ' kept in bPrintOther. Its own file is not fetched.
            If xDoc.sprintURL.Trim().Length > 0 Then
                If xDoc.bPrintOther Is Nothing Then
                    Using client As New WebClient
                        xDoc.bPrintOther = client.DownloadData(xDoc.sprintURL)
                    End Using
                End If
            ElseIf fetch_document(xDoc, True) Then
                reloadTHumb(ViewOne, nIndex)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Makes one PDF of the files in the list, in order: every page of each picture and of each
    ''' PDF. Returns the PDF's path, or an empty string when it could not be made.
    ''' </summary>
    Public Function CreatePDFFromList(ByVal xList As ListBox, ByVal strOutFile As String, ByVal bAnnotations As Boolean, ByVal nIndex As Integer, ByVal bEncrypt As Boolean, ByVal bReplace As Boolean) As String
        Dim strPassword As String = ""
        If bEncrypt Then
            strPassword = InputBox("Enter the password for this PDF:", "System Prompt")
            ' A cancelled or empty prompt returns "" before anything is made.
            If strPassword.Length = 0 Then Return ""
        End If
        Try
            Using pdf As New PdfDocument
                For Each xItem As Object In xList.Items
                    Dim strFile As String = xItem.ToString()
                    If Path.GetExtension(strFile).ToLower() = ".pdf" Then
                        ' Pages can only be added to another document from one opened in Import
                        ' mode. Reading through a MemoryStream of the bytes leaves the file itself
                        ' open only for that read.
                        Using source As PdfDocument = PdfReader.Open(New MemoryStream(File.ReadAllBytes(strFile)), PdfDocumentOpenMode.Import)
                            For Each page As PdfPage In source.Pages
                                pdf.AddPage(page)
                            Next
                        End Using
                    Else
                        For Each pageBytes As Byte() In image_pages(strFile)
                            Using xImg As XImage = XImage.FromStream(New MemoryStream(pageBytes))
                                Dim page As PdfPage = pdf.AddPage()
                                ' The page takes the picture's size in points, so the drawing
                                ' fills it without scaling.
                                page.Width = XUnit.FromPoint(xImg.PointWidth)
                                page.Height = XUnit.FromPoint(xImg.PointHeight)
                                Using gfx As XGraphics = XGraphics.FromPdfPage(page)
                                    gfx.DrawImage(xImg, 0, 0, xImg.PointWidth, xImg.PointHeight)
                                End Using
                            End Using
                        Next
                    End If
                Next
                ' The password is set just before saving, so it applies to the whole PDF.
                If bEncrypt Then pdf.SecuritySettings.UserPassword = strPassword
                pdf.Save(strOutFile)
            End Using
            Return strOutFile
        Catch ex As Exception
            ' Any failure, including a file that cannot be read, yields "" instead of a path.
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The picture as a bilevel TIFF with CCITT G4 compression.
    ''' </summary>
    Public Function SaveImageToG4Tiff(ByVal xImage As Image) As Byte()
        Dim nWidth As Integer = xImage.Width
        Dim nHeight As Integer = xImage.Height
        Dim pixels(nWidth * nHeight - 1) As Integer
        Using bmp As New Bitmap(xImage)
            Dim data As Imaging.BitmapData = bmp.LockBits(New Rectangle(0, 0, nWidth, nHeight), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format32bppArgb)
            For y As Integer = 0 To nHeight - 1
                ' Rows are copied one at a time because Stride may include padding after each
                ' row's pixels.
                Marshal.Copy(New IntPtr(data.Scan0.ToInt64() + y * data.Stride), pixels, y * nWidth, nWidth)
            Next
            bmp.UnlockBits(data)
        End Using
        Using ms As New MemoryStream
            Using tif As Tiff = Tiff.ClientOpen("G4", "w", ms, New TiffStream())
                tif.SetField(TiffTag.IMAGEWIDTH, nWidth)
                tif.SetField(TiffTag.IMAGELENGTH, nHeight)
                tif.SetField(TiffTag.BITSPERSAMPLE, 1)
                tif.SetField(TiffTag.SAMPLESPERPIXEL, 1)
                tif.SetField(TiffTag.PHOTOMETRIC, Photometric.MINISWHITE)
                tif.SetField(TiffTag.COMPRESSION, Compression.CCITTFAX4)
                ' All rows go into a single strip.
                tif.SetField(TiffTag.ROWSPERSTRIP, nHeight)
                tif.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
                ' One bit per pixel, rounded up to whole bytes: a width of 10 needs 2 bytes.
                Dim row((nWidth + 7) \ 8 - 1) As Byte
                For y As Integer = 0 To nHeight - 1
                    ' Only dark pixels set bits, so the row must start at zero each time.
                    Array.Clear(row, 0, row.Length)
                    For x As Integer = 0 To nWidth - 1
                        Dim c As Color = Color.FromArgb(pixels(y * nWidth + x))
                        ' With MINISWHITE, a set bit is black. Pixels with brightness below 0.5
                        ' are black. For x = 10 the bit goes into byte 1 with mask &H80 >> 2 =
                        ' &H20.
                        If c.GetBrightness() < 0.5 Then row(x \ 8) = row(x \ 8) Or CByte(&H80 >> (x Mod 8))
                    Next
                    tif.WriteScanline(row, y)
                Next
            End Using
            Return ms.ToArray()
        End Using
    End Function

    ''' <summary>
    ''' E-mails the selected documents' files, or with bPdf the user.pdf made of them.
    ''' </summary>
    Public Sub sendEmail(ByVal xPanel As ThumbnailPanel, ByVal bPdf As Boolean)
        Dim mEmail As New MAPI
        If bPdf Then
            ' user.pdf is attached as it stands; this routine does not make it.
            mEmail.AddAttachment(App_Path() & "user.pdf")
        Else
            ' http documents are brought into the cache first, so the cache paths below point at
            ' files that were downloaded.
            GetallNeededImages(xPanel)
            For Each ViewOne As ImageViewer In xPanel.Controls
                If Not ViewOne.Selected Then Continue For
                Dim xDoc As Documents = Docs(CInt(ViewOne.Tag.ToString().Substring(5)))
                ' Web-only and data-only documents have no file to attach.
                If isWebOnly(xDoc) OrElse isDataType(xDoc, "dataonly") Then Continue For
                If xDoc.strFullPath.ToLower().StartsWith("http") Then
                    mEmail.AddAttachment(Path.Combine(strCache, xDoc.strFileName))
                Else
                    mEmail.AddAttachment(xDoc.strFullPath)
                End If
            Next
        End If
        ' The message has an empty body, and the MAPI result code is not checked.
        mEmail.SendMailPopup("User Access Viewer - Email", "")
    End Sub

End Module
