Public Class frmComposite

    ' Pic1 is source, and pic2 is destination.
    Private lassoStart As Point = Point.Empty
    Private lassoPen As Pen
    Private lassoRect As Rectangle
    Private m_NewPic As Bitmap = Nothing
    Private m_OrigPic As Image = Nothing

    Public Sub New()
        InitializeComponent()
        AddHandler pic1.MouseMove, AddressOf pic1_MouseMove
    End Sub

    ''' <summary>
    ''' Must be set before the form loads, because Load and LoadNewImage read the image's width and
    ''' height.
    ''' </summary>
    Public Property setImage() As Image
        Get
            Return m_OrigPic
        End Get
        Set(ByVal value As Image)
            m_OrigPic = value
        End Set
    End Property


    Private Sub frmComposite_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A minimized window's Top and Left don't describe where it was shown. Fixed normal
        ' geometry is stored instead.
        If Me.WindowState = FormWindowState.Minimized Then
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CState", "Normal")
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CTop", "10")
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CLeft", "10")
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CWidth", "750")
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CHeight", "500")
        Else
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CState", Me.WindowState)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CTop", Me.Top)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CLeft", Me.Left)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CWidth", Me.Width)
            WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CHeight", Me.Height)
        End If

    End Sub

    Private Sub frmComposite_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' pic1.Image must be set before LoadNewImage, which sizes the blank page from it.
        pic1.Image = m_OrigPic
        LoadNewImage()

        'Initialize the Pen
        lassoPen = New Pen(Brushes.Blue)
        lassoPen.DashStyle = Drawing2D.DashStyle.Dash

        ' A missing value defaults to MAXIMIZED, so the first open is maximized. Only a stored
        ' value reading MAXIMIZED, in any case, restores that state.
        If GetRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CState", "MAXIMIZED").ToUpper = "MAXIMIZED" Then
            Me.WindowState = FormWindowState.Maximized
        Else
            Me.Top = GetRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CTop", 100)
            ' Negative stored positions or sizes fall back to fixed defaults.
            If Me.Top < 0 Then Me.Top = 100
            Me.Left = GetRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CLeft", 100)
            If Me.Left < 0 Then Me.Left = 100
            Me.Width = GetRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CWidth", 3000)
            If Me.Width < 0 Then Me.Width = 3000
            Me.Height = GetRegValue(Microsoft.Win32.RegistryHive.CurrentUser, "Software\Sample Vendor\INETUserAccess", "CHeight", 3000)
            If Me.Height < 0 Then Me.Height = 3000
            Me.WindowState = FormWindowState.Normal
        End If
    End Sub

    Private Sub LoadNewImage()
        ' A new white page is made only when none exists, so successive copies accumulate on the
        ' same bitmap. Its pixel size matches the source image.
        If m_NewPic Is Nothing Then
            m_NewPic = New Bitmap(pic1.Image.Width, pic1.Image.Height)
            Using g As Graphics = Graphics.FromImage(m_NewPic)
                g.FillRectangle(Brushes.White, 0, 0, m_NewPic.Width, m_NewPic.Height)
            End Using
        End If
        ' Reassigning the image makes pic2 show the bitmap after it has been drawn on.
        pic2.Image = m_NewPic
    End Sub

    'Lasso - START
    Private Sub pic1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic1.MouseDown
        lassoStart = e.Location
        ' A new press discards the previous selection.
        lassoRect = Rectangle.Empty
    End Sub

    Private Sub pic1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic1.MouseUp
        ' Only the start point is reset. lassoRect stays so Copy can still use the finished
        ' selection.
        lassoStart = Point.Empty
    End Sub

    Private Sub pic1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' While the left button is down the lasso spans from lassoStart to the pointer.
        If e.Button = MouseButtons.Left Then
            lassoRect = New Rectangle(Math.Min(lassoStart.X, e.X), Math.Min(lassoStart.Y, e.Y), Math.Abs(e.X - lassoStart.X), Math.Abs(e.Y - lassoStart.Y))
            pic1.Invalidate()
        End If
    End Sub

    Private Sub pic1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pic1.Paint
        If lassoRect <> Rectangle.Empty Then
            e.Graphics.DrawRectangle(lassoPen, lassoRect)
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click

        If MsgBox("Are you sure you want to clear this partial document?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "System Prompt") = MsgBoxResult.Yes Then
            ' The bitmap is disposed and set to Nothing so LoadNewImage creates a fresh blank
            ' page.
            m_NewPic.Dispose()
            m_NewPic = Nothing
            LoadNewImage()
        End If

    End Sub

    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        ' Rectangle.Empty means no selection, and then Copy does nothing.
        If lassoRect <> Rectangle.Empty Then
            Dim g As Graphics = Graphics.FromImage(m_NewPic)
            Dim destRect As Rectangle = GetActualSizeRect()
            'We'll draw the image and let the DrawImage calculate
            'the pixel resolution for us.
            g.DrawImage(pic1.Image, destRect, destRect, GraphicsUnit.Pixel)
            g.Dispose()
            ClearSelection()
            LoadNewImage()
        End If
    End Sub
    'Lasso - END

    'Get rectangle coordinates in terms of pixel points
    Private Function GetActualSizeRect() As Rectangle
        Dim result As New Rectangle()

        'Convert the location and selection coordinates into
        'pixel values based on the original image and the resized
        'image displayed on the screen.  These coordinates will
        'be used to extract a portion of the original image
        'based on the screen selection.
        Dim lassoPoint As New Point(lassoRect.X, lassoRect.Y)
        Dim picWidth, picHeight As Integer
        Dim imgWidth, imgHeight As Single
        Dim ratio As Single
        Dim scaledWidth, scaledHeight As Single
        Dim xOffset, yOffset As Single
        Dim pictureLocation As New Point()

        'Get the original dimension of the picturebox's image
        imgWidth = pic1.Image.Width
        imgHeight = pic1.Image.Height

        'Get the dimension of the picture box
        picWidth = pic1.Width
        ' Worked example for a 1000x2000 image in a 133x310 box. imgRatio 0.5 is at least picRatio
        ' 0.429, so ratio = 133/1000 = 0.133 and the scaled height is 266. That leaves yOffset =
        ' (310-266)/2 = 22. A lasso at (13,42) then maps to pixel (98,150).
        picHeight = pic1.Height

        'Get the ratio.  The ratio represents how much the
        'picture image was resized either horizonally or vertically
        'depending on which dimension had the largest difference.
        Dim imgRatio As Single = imgWidth / imgHeight
        Dim picRatio As Single = CSng(picWidth) / CSng(picHeight)

        'Depending on which dimension is larger, we resize the
        'original picture image to the picturebox. Then we can calculate
        'how much one was enlarged from the other.  Then perform an
        'inverse operation so that we can calculate the pixel
        'coordinates on the original image.
        If imgRatio >= picRatio Then
            'Orginal image is wider, compare widths
            ratio = picWidth / imgWidth
            scaledWidth = imgWidth * ratio
            scaledHeight = imgHeight * ratio

            'Get half the difference between the height of the
            'picturebox and the new scaled height.
            yOffset = Math.Abs(picHeight - scaledHeight) / 2.0F

            'Now convert the selection coordinates into original pixel
            'coordinates from the scaled image
            pictureLocation.X = CInt(lassoPoint.X / ratio)
            pictureLocation.Y = CInt((lassoPoint.Y - yOffset) / ratio)
        Else
            'Original image is taller, compare heights
            ratio = picHeight / imgHeight
            scaledWidth = imgWidth * ratio
            scaledHeight = imgHeight * ratio

            'Get half the difference between the width of the
            'picturebox and the new scaled width.
            xOffset = Math.Abs(picWidth - scaledWidth) / 2.0F

            'Now convert the selection coordinates into original pixel
            'coordinates from the scaled image
            pictureLocation.X = CInt((lassoPoint.X - xOffset) / ratio)
            pictureLocation.Y = CInt(lassoPoint.Y / ratio)
        End If

        'Return the new Rectangle based on the original image's pixels
        result.X = pictureLocation.X
        result.Y = pictureLocation.Y

        'We make the assumption that the selection width and height
        'will not exceed the width or height of the image.
        result.Width = CInt(lassoRect.Width / ratio)
        result.Height = CInt(lassoRect.Height / ratio)

        Return result
    End Function

    Private Sub ClearSelection()
        lassoRect = Rectangle.Empty
        pic1.Refresh()
    End Sub

    Private Sub ResizePicBoxes()
        pic1.Left = 1
        ' For a form width of 320 this gives (320-19)/2 = 150.5, stored as 150. pic2 then starts
        ' at 1+150+3 = 154.
        pic1.Width = (Me.Width - 19) / 2
        pic2.Left = pic1.Left + pic1.Width + 3
        pic2.Width = pic1.Width
    End Sub

    Private Sub frmComposite_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The lasso rectangle is in screen coordinates of the old box size. After a resize it
        ' would map to a different part of the image, so it is cleared first.
        ClearSelection()
        ResizePicBoxes()
    End Sub

    Private Sub PrintDocumentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintDocumentToolStripMenuItem.Click
        Cursor.Current = Cursors.Default
        Using ppd As New CoolPrintPreviewDialog
            ppd.Document = ImagetoPrint
            ' Zero margins make MarginBounds span the whole page for PrintPage.
            ppd.Document.DefaultPageSettings.Margins.Left = 0
            ppd.Document.DefaultPageSettings.Margins.Right = 0
            ppd.Document.DefaultPageSettings.Margins.Top = 0
            ppd.Document.DefaultPageSettings.Margins.Bottom = 0
            ppd.ShowDialog(Me)
        End Using
    End Sub

    Private Sub EmailDocumentToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailDocumentToolStripMenuItem.Click

        Dim mEmail As New MAPI
        Dim pImgs() As Byte = SaveImageToG4Tiff(pic2.Image)
        ' The fixed file name means each email overwrites the previous temp file. It is deleted
        ' after the mail popup call returns.
        My.Computer.FileSystem.WriteAllBytes(App_Path() & "\temp.tif", pImgs, False)
        mEmail.AddAttachment(App_Path() & "\temp.tif")
        mEmail.SendMailPopup("User Access Viewer - Email", "")
        mEmail = Nothing
        pImgs = Nothing
        If My.Computer.FileSystem.FileExists(App_Path() & "\temp.tif") Then
            My.Computer.FileSystem.DeleteFile(App_Path() & "\temp.tif")
        End If

    End Sub

    Private Sub SaveDocumentAsPDFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveDocumentAsPDFToolStripMenuItem.Click
        Dim tFile As String

        Dim sDlg As New SaveFileDialog
        sDlg.RestoreDirectory = True
        sDlg.Filter = "Adobe Document (*.pdf)|*.pdf"
        ' Any result other than Cancel is treated as accepting the file name.
        If sDlg.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
            tFile = sDlg.FileName
        Else
            Exit Sub
        End If
        sDlg.Dispose()
        sDlg = Nothing
        ' DoEvents lets the wait cursor appear before the conversion starts.
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        Try
            If Len(tFile) = 0 Then
                MsgBox("No file specified by user ...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "System Message")
            Else
                'We should be getting here ...
                Dim tImages() As Byte = SaveImageToG4Tiff(pic2.Image)
                My.Computer.FileSystem.WriteAllBytes(App_Path() & "temp.tif", tImages, False)
                ' The main form's list is the input to CreatePDFFromList. It is cleared before and
                ' after so only this page is converted and its previous contents are lost.
                frmMain.List1.Items.Clear()
                frmMain.List1.Items.Add(App_Path() & "temp.tif")
                tImages = Nothing
                CreatePDFFromList(frmMain.List1, tFile, False, 0, False, True)
                My.Computer.FileSystem.DeleteFile(App_Path() & "temp.tif")
                ' The output file's existence is the only success check.
                If My.Computer.FileSystem.FileExists(tFile) Then
                    Process.Start(tFile)
                Else
                    MsgBox("Error generating PDF - Please contact technical support ...", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "System Message")
                End If
                frmMain.List1.Items.Clear()
            End If
        Catch ex As Exception
            MsgBox("Error processing PDF request - " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "System Error")
        End Try
        Cursor.Current = Cursors.Default
        Application.DoEvents()

    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening

        If pic2.Image Is Nothing Then
            PrintDocumentToolStripMenuItem.Enabled = False
            EmailDocumentToolStripMenuItem.Enabled = False
            SaveDocumentAsPDFToolStripMenuItem.Enabled = False
        Else
            PrintDocumentToolStripMenuItem.Enabled = True
            EmailDocumentToolStripMenuItem.Enabled = True
            SaveDocumentAsPDFToolStripMenuItem.Enabled = True
        End If

    End Sub

    Private Sub ImagetoPrint_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles ImagetoPrint.PrintPage
        ' The page image is stretched to the margin bounds without keeping its aspect ratio, and
        ' is always a single page.
        e.Graphics.DrawImage(pic2.Image, e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        e.HasMorePages = False
    End Sub

End Class
