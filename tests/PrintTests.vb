Imports System.Drawing.Printing

Public Class PrintTests

    ''' <summary>
    ''' Opens the print preview through the handler and returns how many pages it was given; the
    ''' preview must lie wholly on the screen and show a page (white among its grey) when answered.
    ''' </summary>
    Private Function PreviewPages(ByVal document As PrintDocument, ByVal print As Action, ByVal ParamArray replies() As String) As Integer
        ' nPages counts PrintPage calls while print runs. On the first call only, the handler
        ' finds the single open preview dialog and hooks its FormClosing, so the screen check runs
        ' while the drawn page is still shown.
        Dim nPages As Integer = 0
        Dim bShown As Boolean = False
        Dim counter As PrintPageEventHandler = Sub(s, e)
                                                   nPages += 1
                                                   If nPages > 1 Then Return
                                                   Dim preview As Control = Application.OpenForms.OfType(Of CoolPrintPreviewDialog).Single().Controls.OfType(Of PrintPreviewControl).Single()
                                                   AddHandler preview.FindForm().FormClosing, Sub() bShown = Windows.Forms.Screen.PrimaryScreen.WorkingArea.Contains(preview.FindForm().Bounds) AndAlso ScreenHas(preview.RectangleToScreen(preview.ClientRectangle), Color.White)
                                               End Sub
        AddHandler document.PrintPage, counter
        ' The replies are queued before print() so that they are ready when the modal preview
        ' shows; with none given, the preview is just closed.
        Answer(If(replies.Length = 0, {"close"}, replies))
        print()
        ' Removed so that a later preview of the same document counts from zero.
        RemoveHandler document.PrintPage, counter
        Assert.True(bShown, "the preview was off the screen or showed no page")
        Return nPages
    End Function

    <Fact>
    Public Sub PrintTheShownDocumentPreviewsItAndPrints()
        Dim strFile As String = Picture("print.png", 120, 80)
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  ' The preview, then its print button sends the page to the printer (cups-pdf writes
                  ' each job into its output folder).
                  Dim strOut As String = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")
                  Dim nBefore As Integer = If(Directory.Exists(strOut), Directory.GetFiles(strOut).Length, 0)
                  ' The document has one page, so 2 means the preview drew it once and the Print
                  ' button printed it once; the second preview, only closed, counts 1.
                  Assert.Equal(2, PreviewPages(f.ImagetoPrint, AddressOf f.mnuImage_Print.PerformClick, "Print"))
                  ' The printed file appears only after the job is done outside the program, hence
                  ' the wait of up to 30.
                  Assert.True(WaitFor(Function() Directory.Exists(strOut) AndAlso Directory.GetFiles(strOut).Length > nBefore, 30))
                  ' A second preview of the same document shows its page too.
                  Assert.Equal(1, PreviewPages(f.ImagetoPrint, AddressOf f.mnuImage_Print.PerformClick))
              End Sub)
    End Sub

    <Fact>
    Public Sub PrintSelectedPrintsEveryPageOfEachDocument()
        StartServer()
        Pdf("print2.pdf", 2, Served)
        Dim strBroken As String = Path.Combine(Folder, "broken.tif")
        File.WriteAllText(strBroken, "not a picture")
        Dim strFile As String = Iif("printsel.iif", False,
            TwoPageTiff() & "|Tiff|0|1|0|||",
            Picture("withurl.png", 40, 40) & "|With URL|0|2|0|" & ServerUrl & "print2.pdf||",
            strBroken & "|Broken|0|3|0|||")
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  f.ToolStripMenuItem4.PerformClick()
                  ' 2 + 2 + 1: the TIFF's two pages, then the two pages of the URL's PDF printed
                  ' instead of the PNG itself, then one page for the broken file, which doesn't
                  ' stop the others.
                  Assert.Equal(2 + 2 + 1, PreviewPages(f.ImagetoPrint, AddressOf f.ToolStripButton2.PerformClick))
                  Assert.NotNull(Docs(1).bPrintOther)
              End Sub)
    End Sub

    <Fact>
    Public Sub PartialDocumentCopiesTheLassoClearsAndPrints()
        RunUI(Sub()
                  Using source As New Bitmap(200, 100)
                      Using g As Graphics = Graphics.FromImage(source)
                          g.Clear(Color.Black)
                      End Using
                      Using frm As New frmComposite
                          frm.setImage = source
                          frm.WindowState = FormWindowState.Normal
                          frm.Show()
                          frm.Size = New Size(420, 300)
                          Application.DoEvents()
                          ' Drag over the left half of the left picture.
                          Dim scale As Double = Math.Min(frm.pic1.Width / 200, frm.pic1.Height / 100)
                          Dim top As Integer = CInt((frm.pic1.Height - 100 * scale) / 2)
                          Raise(frm, "pic1_MouseDown", frm.pic1, New MouseEventArgs(MouseButtons.Left, 1, 0, top, 0))
                          Raise(frm, "pic1_MouseMove", frm.pic1, New MouseEventArgs(MouseButtons.Left, 0, CInt(100 * scale), top + CInt(100 * scale), 0))
                          Raise(frm, "pic1_MouseUp", frm.pic1, New MouseEventArgs(MouseButtons.Left, 1, CInt(100 * scale), top + CInt(100 * scale), 0))
                          frm.btnCopy.PerformClick()
                          Dim page As Bitmap = CType(frm.pic2.Image, Bitmap)
                          ' Pixel x 50 lies inside the copied half (0 to 100) and x 150 outside
                          ' it, where pic2 is still white.
                          Assert.Equal(Color.Black.ToArgb(), page.GetPixel(50, 50).ToArgb())
                          Assert.Equal(Color.White.ToArgb(), page.GetPixel(150, 50).ToArgb())
                          Assert.Equal(1, PreviewPages(frm.ImagetoPrint, AddressOf frm.PrintDocumentToolStripMenuItem.PerformClick))
                          ' Queued before the click, it answers the question btnClear asks before
                          ' emptying pic2.
                          Answer("Yes")
                          frm.btnClear.PerformClick()
                          Assert.Equal(Color.White.ToArgb(), CType(frm.pic2.Image, Bitmap).GetPixel(50, 50).ToArgb())
                          frm.Close()
                      End Using
                  End Using
              End Sub)
    End Sub

End Class
