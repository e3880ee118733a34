Imports BitMiracle.LibTiff.Classic
Imports PdfSharp.Pdf.IO

Public Class PdfMailTests

    Private ReadOnly Outbox As String = Path.Combine(Folder, "outbox")

    ''' <summary>
    ''' xUnit makes a new instance for each test, so every test points the program's outbox at
    ''' Folder/outbox through SOLVADEX_OUTBOX and starts with it emptied.
    ''' </summary>
    Public Sub New()
        Environment.SetEnvironmentVariable("SOLVADEX_OUTBOX", Outbox)
        If Directory.Exists(Outbox) Then Directory.Delete(Outbox, True)
    End Sub

    ''' <summary>
    ''' Three documents: a two-page TIFF, a JPEG, and one whose print URL gives a two-page PDF.
    ''' </summary>
    Private Function ThreeSelected() As frmMain
        StartServer()
        Pdf("mail2.pdf", 2, Served)
        Dim strFile As String = Iif("pdf.iif", False,
            TwoPageTiff() & "|Tiff|0|1|0|||",
            Picture("photo.jpg", 60, 40) & "|Photo|0|2|0|||",
            Picture("printurl.png", 40, 40) & "|Printed|0|3|0|" & ServerUrl & "mail2.pdf||")
        Dim f As frmMain = OpenFile(strFile)
        f.ToolStripMenuItem4.PerformClick()
        Return f
    End Function

    ''' <summary>
    ''' Runs a menu item that ends by opening its PDF in the desktop's program, and checks that it did.
    ''' </summary>
    Private Sub ThenOpened(ByVal menu As ToolStripMenuItem)
        menu.PerformClick()
        ' Comparing with a one-element array checks that exactly one file, create.pdf beside the
        ' program, was handed on since the last check.
        Assert.Equal({App_Path() & "create.pdf"}, Opened(1))
    End Sub

    Private Function Messages() As String()
        ' The constructor deleted the outbox, so it may not exist yet; that case counts as no
        ' messages.
        Return If(Directory.Exists(Outbox), Directory.GetDirectories(Outbox), New String() {})
    End Function

    <Fact>
    Public Sub PdfOfTheSelectedDocumentsHasEveryPageInOrder()
        RunUI(Sub()
                  Dim f As frmMain = ThreeSelected()
                  ' Answers the question asked before the PDF is made. The next test answers Yes
                  ' and then types the password secret, given with a leading =.
                  Answer("No")
                  ThenOpened(f.PDFSelectedDocumentsToolStripMenuItem)
                  Using pdf = PdfReader.Open(App_Path() & "create.pdf", PdfDocumentOpenMode.Import)
                      ' The TIFF's wide and tall pages, the photo, then the two A4 pages of the print URL's PDF.
                      Dim widths As Double() = pdf.Pages.Cast(Of PdfSharp.Pdf.PdfPage).Select(Function(p) Math.Round(p.Width.Point)).ToArray()
                      Assert.Equal(5, widths.Length)
                      ' Page widths follow pixel widths at one scale: the TIFF's pages are 200 and
                      ' 100 pixels wide and the photo 60, so the widths run 2 : 1 : 0.6, compared
                      ' in whole points.
                      Assert.Equal(widths(0), widths(1) * 2)
                      Assert.Equal(widths(1) * 0.6, widths(2), 0)
                      Assert.Equal({595.0, 595.0}, widths.Skip(3))
                  End Using
              End Sub)
    End Sub

    <Fact>
    Public Sub EncryptedPdfAsksForItsPassword()
        RunUI(Sub()
                  Dim f As frmMain = ThreeSelected()
                  Answer("Yes", "=secret")
                  ThenOpened(f.PDFwAnnotationsSelectedDocumentsToolStripMenuItem)
                  ' Opening without a password must fail, while opening with secret gives all five
                  ' pages.
                  Assert.ThrowsAny(Of Exception)(Sub() PdfReader.Open(App_Path() & "create.pdf", PdfDocumentOpenMode.Import).Dispose())
                  Assert.Equal(5, PdfReader.Open(App_Path() & "create.pdf", "secret", PdfDocumentOpenMode.Import).PageCount)
              End Sub)
    End Sub

    <Fact>
    Public Sub PdfIsNotMadeWithoutAPasswordOrFromAnUnreadableFile()
        RunUI(Sub()
                  Dim list As New ListBox
                  list.Items.Add(Picture("fine.png", 20, 20))
                  Answer("=")
                  ' With True as the fifth argument, a password is asked for; the entry here is
                  ' left empty (= with nothing after it), so the call returns "" and no file is
                  ' written.
                  Assert.Equal("", CreatePDFFromList(list, Path.Combine(Folder, "nopass.pdf"), False, 0, True, False))
                  Assert.False(File.Exists(Path.Combine(Folder, "nopass.pdf")))
                  list.Items.Add(Path.Combine(Folder, "missing.png"))
                  ' An entry naming a file that does not exist also gives "". Here the fifth
                  ' argument is False, so no password is asked.
                  Assert.Equal("", CreatePDFFromList(list, Path.Combine(Folder, "unreadable.pdf"), False, 0, False, False))
              End Sub)
    End Sub

    <Fact>
    Public Sub EmailOfTheSelectedDocumentsAttachesTheirFiles()
        RunUI(Sub()
                  Dim f As frmMain = ThreeSelected()
                  f.EMailSelectedDocumentsToolStripMenuItem.PerformClick()
                  Assert.Single(Messages())
                  ' Each message is a folder holding message.txt and the documents' own files. The
                  ' names are sorted because the order on disk isn't fixed. The print URL's PDF is
                  ' not among the attachments.
                  Assert.Equal({"message.txt", "photo.jpg", "printurl.png", "two.tif"}, Directory.GetFiles(Messages()(0)).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n))
                  Assert.Contains("Subject: User Access Viewer - Email", File.ReadAllText(Path.Combine(Messages()(0), "message.txt")))
              End Sub)
    End Sub

    <Fact>
    Public Sub EmailAsPdfAttachesUserPdf()
        RunUI(Sub()
                  Dim f As frmMain = ThreeSelected()
                  Answer("No")
                  f.EmailPDfToolStripMenuItem5.PerformClick()
                  Assert.Single(Messages())
                  Assert.Equal(5, PdfReader.Open(Path.Combine(Messages()(0), "user.pdf"), PdfDocumentOpenMode.Import).PageCount)
              End Sub)
    End Sub

    <Fact>
    Public Sub PartialDocumentIsMailedAsG4TiffAndSavedAsPdf()
        RunUI(Sub()
                  Using source As New Bitmap(120, 80), frm As New frmComposite
                      frm.setImage = source
                      frm.Show()
                      ' Messages().Single() also fails when more than one message was made.
                      frm.EmailDocumentToolStripMenuItem.PerformClick()
                      Using tif As Tiff = Tiff.Open(Path.Combine(Messages().Single(), "temp.tif"), "r")
                          Assert.Equal(Compression.CCITTFAX4, CType(tif.GetField(TiffTag.COMPRESSION)(0).ToInt(), Compression))
                          Assert.Equal(120, tif.GetField(TiffTag.IMAGEWIDTH)(0).ToInt())
                      End Using
                      Dim strSaved As String = Path.Combine(Folder, "partial.pdf")
                      ' The file dialog; an error message after it would be answered too, and counted.
                      Answer("=" & strSaved, "OK")
                      frm.SaveDocumentAsPDFToolStripMenuItem.PerformClick()
                      Assert.Equal(1, PdfReader.Open(strSaved, PdfDocumentOpenMode.Import).PageCount)
                      Assert.Equal({strSaved}, Opened(1))
                      Assert.Single(Answered)
                      frm.Close()
                  End Using
              End Sub)
    End Sub

End Class
