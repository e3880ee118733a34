' Shows one image as a scaled, framed tile in a user control with a selection checkbox and a
' progress bar. A caller loads an image from a file or from an Image object, and LoadImage scales
' it to fit the given width and height, keeps the aspect ratio, and stores that copy in m_Image.
' OnPaint then fits the stored copy again to the control's size minus a 4-pixel margin, centres
' it, and draws the frame, shadow and selection borders. Setting IsActive or Selected, or resizing
' through ImageSizeChanged, triggers a repaint. The two EventArgs classes carry a tile size and
' per-image data matching the viewer's properties.
Imports System.Runtime.InteropServices
Public Class ThumbnailImageEventArgs
    Inherits EventArgs

    ''' <summary>
    ''' Edge length in pixels; ImageSizeChanged applies it to both width and height, so tiles come
    ''' out square.
    ''' </summary>
    Public Size As Integer
    Sub New(ByVal size As Integer)
        Me.Size = size
    End Sub

End Class

Friend Class PageImageList
    Inherits List(Of Image)
End Class
Public Class ImageViewer
   
    ''' <summary>
    ''' Scaled copy owned by this control; each successful LoadImage disposes it and replaces it.
    ''' </summary>
    Private m_Image As Image
    Private m_ImageLocation As String
    Private m_DisplayName As String
    Private m_URI As String
    Private m_IsThumbnail As Boolean = False
    Private m_IsActive As Boolean = False
    ''' <summary>
    ''' LoadImage only ever sets this to False, when it falls back to the placeholder; True comes
    ''' only through IsLoaded.
    ''' </summary>
    Private m_loaded As Boolean = False
    Private m_STBID As String

    Private m_nGroup As Integer
    Public Property STBID() As String
        Get
            Return m_STBID
        End Get
        Set(ByVal value As String)
            m_STBID = value
        End Set
    End Property
    Public Property displayname() As String
        Get
            Return m_DisplayName
        End Get
        Set(ByVal value As String)
            m_DisplayName = value
        End Set
    End Property

    ''' <summary>
    ''' The state lives in CheckBox1, so setting it fires CheckStateChanged, which repaints the
    ''' selection border.
    ''' </summary>
    Public Property Selected() As Boolean
        Get
            Return Me.CheckBox1.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.CheckBox1.Checked = value
        End Set
    End Property

    Public Property Image() As Image
        Get
            Return m_Image
        End Get
        Set(ByVal value As Image)
            m_Image = value
        End Set
    End Property

    Public Property ImageLocation() As String
        Get
            Return m_ImageLocation
        End Get
        Set(ByVal value As String)
            m_ImageLocation = value
        End Set
    End Property
    Public Property ImageURI() As String
        Get
            Return m_URI
        End Get
        Set(ByVal value As String)
            m_URI = value
        End Set
    End Property
    Public Property Group() As Integer
        Get
            Return m_nGroup
        End Get
        Set(ByVal value As Integer)
            m_nGroup = value
        End Set
    End Property

    Public Property IsActive() As Boolean
        Get
            Return Me.m_IsActive
        End Get
        Set(ByVal value As Boolean)
            m_IsActive = value
            ' OnPaint draws the active border from this flag, so the control must repaint when it
            ' changes.
            Me.Invalidate()
        End Set
    End Property
    Public Property IsLoaded() As Boolean
        Get
            Return Me.m_loaded
        End Get
        Set(ByVal value As Boolean)
            ' No repaint here, because OnPaint does not read this flag.
            m_loaded = value

        End Set
    End Property

    Public Property IsThumbnail() As Boolean
        Get
            Return Me.m_IsThumbnail
        End Get
        Set(ByVal value As Boolean)
            m_IsThumbnail = value
        End Set
    End Property

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub


    ''' <summary>
    ''' For example, a size of 120 makes the control 120x120, and OnPaint then fits the image into
    ''' 112x112.
    ''' </summary>
    Public Sub ImageSizeChanged(ByVal sender As Object, ByVal e As ThumbnailImageEventArgs)

        Me.Width = e.Size
        Me.Height = e.Size
     
        Me.Invalidate()
    End Sub
    Public Sub LoadImage(ByVal imageFilename As String, ByVal width As Integer, ByVal height As Integer)
       
        ' A missing file only causes a repaint, so any previously loaded image stays on show.
        If My.Computer.FileSystem.FileExists(imageFilename) Then
            Dim imageFile As Image = Nothing

            Try
                ' If reading the file directly throws, the file is read again through
                ' modResources.get_image using its extension. An exception from that second attempt
                ' propagates to the caller.
                Call GetImage(imageFilename, imageFile)
            Catch ex As Exception

                Call GetImage(get_image(imageFilename, My.Computer.FileSystem.GetFileInfo(imageFilename).Extension), imageFile)
            End Try

            ' If neither attempt produced an image, the Digital resource is shown instead and the
            ' viewer is marked not loaded.
            If imageFile Is Nothing Then
                imageFile = My.Resources.Digital
                Me.m_loaded = False
            End If
            Me.m_ImageLocation = imageFilename

            Dim imageWidth As Integer = imageFile.Width
            Dim imageHeight As Integer = imageFile.Height

            Dim originalImageWidth As Integer = width
            Dim originalImageHeight As Integer = height

            ' The smaller ratio wins so that both sides fit inside the box. For example, an
            ' 800x600 file into 100x100 gives ratios 0.125 and 0.167, so the scale is 0.125 and
            ' the result is 100x75.
            Dim scaleWidth As Double = originalImageWidth / Convert.ToDouble(imageWidth)
            Dim scaleHeight As Double = originalImageHeight / Convert.ToDouble(imageHeight)
            Dim scale As Double = IIf(scaleWidth <= scaleHeight, scaleWidth,  _
             scaleHeight)

            imageWidth = imageWidth * scale
            imageHeight = imageHeight * scale

            ' The old scaled bitmap is released before the field is overwritten, so it is not
            ' leaked.
            If Not Me.m_Image Is Nothing Then Me.m_Image.Dispose()
            Me.m_Image = New Bitmap(imageWidth, imageHeight)
            Dim g As Graphics = Graphics.FromImage(Me.m_Image)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(imageFile, 0, 0, imageWidth, imageHeight)

            g.Dispose()
            ' The source is disposed once it has been drawn, so only the control's own scaled copy
            ' remains.
            imageFile.Dispose()
        End If
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' Uses the same fit-inside scaling as the file overload, but the passed image is disposed at
    ''' the end, so the caller must not use it afterwards. ImageLocation becomes "resources", and
    ''' passing Nothing only causes a repaint.
    ''' </summary>
    Public Sub LoadImage(ByVal imageFile As Image, ByVal width As Integer, ByVal height As Integer)


        If Not imageFile Is Nothing Then
            Dim img As Image = imageFile
            If img Is Nothing Then
                img = My.Resources.Digital
                Me.m_loaded = False
            End If
            Me.m_ImageLocation = "resources"


            Dim imageWidth As Integer = img.Width
            Dim imageHeight As Integer = img.Height


            Dim originalImageWidth As Integer = width
            Dim originalImageHeight As Integer = height

            Dim scaleWidth As Double = originalImageWidth / Convert.ToDouble(imageWidth)
            Dim scaleHeight As Double = originalImageHeight / Convert.ToDouble(imageHeight)
            Dim scale As Double = IIf(scaleWidth <= scaleHeight, scaleWidth, scaleHeight)

            imageWidth = imageWidth * scale
            imageHeight = imageHeight * scale

            If Not Me.m_Image Is Nothing Then Me.m_Image.Dispose()
            Me.m_Image = New Bitmap(imageWidth, imageHeight)
            Dim g As Graphics = Graphics.FromImage(Me.m_Image)

            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g.DrawImage(img, 0, 0, imageWidth, imageHeight)

            g.Dispose()
            img.Dispose()

        End If
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics
        If (g Is Nothing) Then Return
        ' Nothing is drawn until a LoadImage call has produced a bitmap.
        If (Me.m_Image Is Nothing) Then

            Return
        End If

        Dim imageWidth As Integer = Me.m_Image.Width
        Dim imageHeight As Integer = Me.m_Image.Height

        ' A 4-pixel margin on each side leaves room for the frame, the 3-pixel shadow and the
        ' 2-pixel active border.
        Dim originalImageWidth As Integer = Me.Width - 8
        Dim originalImageHeight As Integer = Me.Height - 8

        Dim scaleWidth As Double = originalImageWidth / Convert.ToDouble(imageWidth)
        Dim scaleHeight As Double = originalImageHeight / Convert.ToDouble(imageHeight)
        Dim scale As Double = IIf(scaleWidth <= scaleHeight, scaleWidth, scaleHeight)

        imageWidth = imageWidth * scale
        imageHeight = imageHeight * scale

        ' This centres the image in the margin box. For example, a 108x108 control gives a 100x100
        ' box; a 100x75 image gets scale 1, left 4 and top 4+12.5, which is 16.5 and becomes 16
        ' because VB rounds halves to even.
        Dim left As Integer = 4 + (originalImageWidth - imageWidth) / 2
        Dim top As Integer = 4 + (originalImageHeight - imageHeight) / 2

        g.DrawRectangle(New Pen(Color.Gray), left, top, imageWidth, imageHeight)

        ' In thumbnail mode, three dark lines offset by 3 pixels form a drop shadow below and to
        ' the right. The bitmap itself is drawn only in this mode; otherwise just the gray frame
        ' and the selection border appear.
        If Me.m_IsThumbnail = True Then

            For i As Integer = 0 To 2

                g.DrawLine(New Pen(Color.DarkGray), New Point(left + 3, top + imageHeight + 1 + i), New Point(left + imageWidth + 3, top + imageHeight + 1 + i))
                g.DrawLine(New Pen(Color.DarkGray), New Point(left + imageWidth + 1 + i, top + 3), New Point(left + imageWidth + 1 + i, top + imageHeight + 3))
            Next

            g.DrawImage(Me.m_Image, left, top, imageWidth, imageHeight)

            ' The active border is 2 pixels wide, which tells it apart from the 1-pixel checked
            ' border drawn below.
            If Me.m_IsActive = True Then
                g.DrawRectangle(New Pen(Color.White, 1), left, top, imageWidth, imageHeight)
                g.DrawRectangle(New Pen(Color.Blue, 2), left - 2, top - 2, imageWidth + 4, imageHeight + 4)
            End If
        End If
        If Me.CheckBox1.Checked = True Then
            g.DrawRectangle(New Pen(Color.White, 1), left, top, imageWidth, imageHeight)
            g.DrawRectangle(New Pen(Color.Blue, 1), left - 2, top - 2, imageWidth + 4, imageHeight + 4)
        End If
        ' The progress bar is redrawn right after the tile, so it shows over the fresh painting.
        If m_Progress.Visible = True Then
            m_Progress.Refresh()

        End If
    End Sub

    Private Sub CheckBox1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckStateChanged
        Me.Invalidate()
    End Sub


    Private Sub ImageViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

    End Sub

    Private Sub ImageViewer_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' This keeps the progress bar directly above Label1 with a 10-pixel gap and the same
        ' width. For example, with Label1.Top at 90 and a bar height of 20, the bar's Top becomes
        ' 60.
        m_Progress.Left = Label1.Left
        m_Progress.Top = Label1.Top - (m_Progress.Height + 10)
        m_Progress.Width = Label1.Width
    End Sub
End Class
Public Class ThumbnailControllerEventArgs
    Inherits EventArgs
    Public ImageFilename As String = ""
    Public ImageTag As String = ""
    Public DisplayName As String = ""
    Public URI As String = ""
    Public bLoaded As Boolean

    Public sSTBID As String = ""
    Public nGroup As Integer = 0

    ''' <summary>
    ''' DisplayName and nGroup keep their field initializers here, "" and 0.
    ''' </summary>
    Sub New(ByVal imageFilename As String)
        Me.ImageFilename = imageFilename
        Me.ImageTag = ""
        Me.URI = ""
        Me.sSTBID = ""

        Me.bLoaded = False
    End Sub
    ''' <summary>
    ''' Sets every field from the arguments; _bLoaded maps to bLoaded, sTag to ImageTag and sDisplay
    ''' to DisplayName.
    ''' </summary>
    Sub New(ByVal imageFilename As String, ByVal sTag As String, ByVal sDisplay As String, ByVal URI As String, ByVal _bLoaded As Boolean, ByVal sSTBID As String, ByVal nGroup As Integer)
        Me.ImageFilename = imageFilename
        Me.ImageTag = sTag
        Me.DisplayName = sDisplay
        Me.URI = URI
        Me.sSTBID = sSTBID
        Me.bLoaded = _bLoaded
        Me.nGroup = nGroup
    End Sub
End Class
