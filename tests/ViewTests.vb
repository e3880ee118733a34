Imports System.Diagnostics

''' <summary>
''' Each test writes its pictures, and often a list file, then opens them through OpenFile on the UI
''' thread. It drives frmMain with ClickThumb, Raise and menu items. It then checks the program-wide
''' values (nCurrentImgIndex, Docs, xWebForm, strCache) together with what the controls show. The
''' form is the shared default instance returned by MainForm, so its zoom and turn settings carry
''' over from one test to the next.
''' </summary>
Public Class ViewTests

    <Fact>
    Public Sub ClickingAThumbnailShowsItsDocument()
        StartServer()
        ' The data line carries "dataonly" in its last field and the web line a 1 in its third,
        ' and the clicks below expect these to pick the data window and the browser.
        Dim strFile As String = Iif("click.iif", False,
            Picture("c1.png", 100, 50) & "|One|0|1|0|||",
            Picture("c2.png", 70, 90) & "|Two|0|2|0|||",
            ServerUrl & "data1|Data|0|3|0|||dataonly",
            ServerUrl & "page.html|Web|1|4|0|||")
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  ClickThumb(f, 1)
                  Assert.Equal(1, nCurrentImgIndex)
                  ' c2's own 70 by 90 size tells it apart from c1's 100 by 50.
                  Assert.Equal(New Size(70, 90), f.picMain.Image.Size)
                  Assert.True(Thumb(f, 1).IsActive)
                  Assert.False(Thumb(f, 0).IsActive)
                  ' A data-only document opens the data window on its index.
                  ClickThumb(f, 2)
                  Assert.NotNull(xWebForm)
                  Assert.Equal("DATA", xWebForm.type)
                  Assert.True(xWebForm.Visible)
                  ' The data window is closed before the next click.
                  xWebForm.Close()
                  ' A web-only document shows its page in the browser beside its placeholder.
                  ClickThumb(f, 3)
                  Assert.True(f.WebMain.Visible)
                  Assert.True(Docs(3).bLoaded)
              End Sub)
    End Sub

    <Fact>
    Public Sub DoubleClickOpensTheDocumentInTheDesktopsProgram()
        StartServer()
        ' The served picture must exist before the file is opened, or its download would fail.
        Picture("opened.png", 30, 30, Served)
        Dim strLocal As String = Picture("local.png", 30, 30)
        Dim strFile As String = Iif("open.iif", False, strLocal & "|Local|0|1|0|||", ServerUrl & "opened.png|Served|0|2|0|||")
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  Raise(f, "picMain_DoubleClick", f.picMain, EventArgs.Empty)
                  ClickThumb(f, 1)
                  Raise(f, "picMain_DoubleClick", f.picMain, EventArgs.Empty)
                  ' The local document opens from its own path, but the served one opens from its
                  ' downloaded copy in strCache.
                  Assert.Equal({strLocal, Path.Combine(strCache, "opened.png")}, Opened(2))
              End Sub)
    End Sub

    <Fact>
    Public Sub ZoomItemsScaleTheDocumentAndFitFollowsTheWindow()
        ' A single picture is opened directly, without a list file.
        Dim strFile As String = Picture("zoom.png", 400, 200)
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  ' The window must be normal, not maximized, for the width change below to resize
                  ' the panel.
                  f.WindowState = FormWindowState.Normal
                  f.mnuImage_25.PerformClick()
                  ' 25 percent of 400 by 200 is 100 by 50.
                  Assert.Equal(New Size(100, 50), f.picMain.Image.Size)
                  f.mnuImage_150.PerformClick()
                  ' 150 percent gives 600 by 300.
                  Assert.Equal(New Size(600, 300), f.picMain.Image.Size)
                  f.mnuImage_Fit.PerformClick()
                  Assert.Equal(f.Panel1.ClientSize.Width, f.picMain.Image.Width)
                  f.Width -= 100
                  ' The fitted width is only recomputed once the resize messages are pumped.
                  Application.DoEvents()
                  Assert.Equal(f.Panel1.ClientSize.Width, f.picMain.Image.Width)
                  ' Zoom is set back so later tests on the same form start at 100 percent.
                  f.mnuImage_100.PerformClick()
              End Sub)
    End Sub

    <Fact>
    Public Sub RotationTurnsThePageAndStaysWithTheDocument()
        Dim strFile As String = Iif("turn.iif", False, Picture("wide.png", 400, 200) & "|Wide|0|1|0|||", Picture("other.png", 50, 50) & "|Other|0|2|0|||")
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  ' At 100 percent the shown size equals the picture's own pixels.
                  f.mnuImage_100.PerformClick()
                  f.mnuImage_Right.PerformClick()
                  ' A right turn swaps 400 by 200 into 200 by 400.
                  Assert.Equal(New Size(200, 400), f.picMain.Image.Size)
                  ' The black corner of the page went from top left to top right.
                  Assert.Equal(Color.Black.ToArgb(), CType(f.picMain.Image, Bitmap).GetPixel(190, 10).ToArgb())
                  ClickThumb(f, 1)
                  ClickThumb(f, 0)
                  ' Going to another document and back keeps the turn.
                  Assert.Equal(New Size(200, 400), f.picMain.Image.Size)
                  f.mnuImage_Left.PerformClick()
                  f.mnuImage_Flip.PerformClick()
                  Assert.Equal(New Size(400, 200), f.picMain.Image.Size)
                  ' The left turn undoes the right one, and the flip then moves the black corner
                  ' from top left to bottom right, across both axes.
                  Assert.Equal(Color.Black.ToArgb(), CType(f.picMain.Image, Bitmap).GetPixel(390, 190).ToArgb())
              End Sub)
    End Sub

    <Fact>
    Public Sub SelectAllAndDeselectAll()
        ' The title and other fields are left empty, and selection still works.
        Dim strFile As String = Iif("select.iif", False, Picture("s1.png", 20, 20) & "|||1||||", Picture("s2.png", 20, 20) & "|||2||||")
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  ' ToolStripMenuItem4 is the select-all item this test drives.
                  f.ToolStripMenuItem4.PerformClick()
                  Assert.Equal(2, areSOMEselected(f.ThumbnailPanel1))
                  f.DeSelectAllToolStripMenuItem.PerformClick()
                  Assert.Equal(0, areSOMEselected(f.ThumbnailPanel1))
              End Sub)
    End Sub

    <Fact>
    Public Sub ThumbnailPaneScrollsToTheLastDocument()
        Dim strPage As String = Picture("scroll.png", 20, 20)
        ' Sixty copies of one page give the thumbnail pane more than it can show.
        Dim strFile As String = Iif("scroll.iif", False, Enumerable.Repeat(strPage & "|Page|0|1|0|||", 60).ToArray())
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  Assert.True(Thumb(f, 59).Bottom > f.ThumbnailPanel1.ClientSize.Height)
                  ' Asking to scroll to the last thumbnail's bottom is capped at the furthest
                  ' scroll, which brings it into view.
                  f.ThumbnailPanel1.AutoScrollPosition = New Point(0, Thumb(f, 59).Bottom)
                  Assert.InRange(Thumb(f, 59).Bottom, 0, f.ThumbnailPanel1.ClientSize.Height)
              End Sub)
    End Sub

    <Fact>
    Public Sub EscapeStopsTheLoadingThreads()
        ' Forty large pictures keep loading busy long enough for Escape to arrive mid-way.
        Dim lines As String() = Enumerable.Range(1, 40).Select(Function(i) Picture("many" & i & ".png", 800, 800) & "|Page " & i & "|0|" & i & "|0|||").ToArray()
        Dim strFile As String = Iif("many.iif", False, lines)
        RunUI(Sub()
                  Dim f As frmMain = MainForm()
                  ' open_file is called directly, because OpenFile would wait for every document
                  ' to load.
                  open_file(strFile, "many.iif", f)
                  Raise(f, "frmMain_KeyDown", f, New KeyEventArgs(Keys.Escape))
                  ' The condition is always false, so this only pumps messages for 3 seconds.
                  WaitFor(Function() False, 3)
                  ' Fewer than 40 thumbnails shows that loading stopped early.
                  Assert.InRange(f.ThumbnailPanel1.Controls.Count, 0, 39)
              End Sub)
    End Sub

    <Fact>
    Public Sub ClearCacheEmptiesItAndOpensTheFileAgain()
        StartServer()
        Picture("cached.png", 30, 30, Served)
        Dim strFile As String = Iif("cache.iif", False, ServerUrl & "cached.png|Cached|0|1|0|||")
        RunUI(Sub()
                  Dim f As frmMain = OpenFile(strFile)
                  Dim strJunk As String = Path.Combine(strCache, "junk.bin")
                  ' A stray file in the cache proves the whole folder is emptied, not only
                  ' downloaded documents.
                  File.WriteAllText(strJunk, "x")
                  Answer("Yes")
                  f.ToolStripButton4.PerformClick()
                  Assert.False(File.Exists(strJunk))
                  ' The served picture reappearing in the cache shows the file was opened again.
                  Assert.True(WaitFor(Function() File.Exists(Path.Combine(strCache, "cached.png"))))
                  Assert.Equal(1, f.ThumbnailPanel1.Controls.Count)
              End Sub)
    End Sub

End Class
