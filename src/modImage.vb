''' <summary>
''' Zoom and turn of the shown document. bmpCacheBmp holds it at full size; the document pane shows
''' a copy at the current zoom.
''' </summary>
Public Module modImage

    Public Sub zoom_image()
        If bmpCacheBmp Is Nothing Then Return
        If nZoom = 0 Then
            ZoomToFit(frmMain)
        Else
            show_scaled(frmMain.picMain, nZoom / 100)
        End If
    End Sub

    Public Sub ZoomToFit(ByVal xForm As frmMain)
        If bmpCacheBmp Is Nothing Then Return
        Dim xSize As Size = xForm.Panel1.ClientSize
        show_scaled(xForm.picMain, Math.Min(xSize.Width / bmpCacheBmp.Width, xSize.Height / bmpCacheBmp.Height))
    End Sub

    Private Sub show_scaled(ByVal pic As PictureBox, ByVal dScale As Double)
        Dim bmp As New Bitmap(Math.Max(1, CInt(bmpCacheBmp.Width * dScale)), Math.Max(1, CInt(bmpCacheBmp.Height * dScale)))
        Using g As Graphics = Graphics.FromImage(bmp)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(bmpCacheBmp, 0, 0, bmp.Width, bmp.Height)
        End Using
        Dim oldImage As Image = pic.Image
        pic.Image = bmp
        If Not oldImage Is Nothing Then oldImage.Dispose()
    End Sub

    Public Sub RotateImageClockwise(ByVal pic As PictureBox)
        turn_image(pic, RotateFlipType.Rotate90FlipNone)
    End Sub

    Public Sub RotateImageCounterclockwise(ByVal pic As PictureBox)
        turn_image(pic, RotateFlipType.Rotate270FlipNone)
    End Sub

    Public Sub FlipImage(ByVal pic As PictureBox)
        turn_image(pic, RotateFlipType.Rotate180FlipNone)
    End Sub

    Private Sub turn_image(ByVal pic As PictureBox, ByVal xTurn As RotateFlipType)
        If bmpCacheBmp Is Nothing OrElse pic.Image Is Nothing Then Return
        bmpCacheBmp.RotateFlip(xTurn)
        zoom_image()
    End Sub

    ''' <summary>
    ''' Records the turn on the current document, so it is shown turned the same way next time.
    ''' </summary>
    Public Sub SetCurrentRotation(ByVal nDegrees As Integer)
        If Docs.Length = 0 Then Return
        Docs(nCurrentImgIndex).nRotation = (Docs(nCurrentImgIndex).nRotation + nDegrees + 360) Mod 360
    End Sub

End Module
