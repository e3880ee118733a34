Imports System.IO

''' <summary>
''' Pictures read from files, and the placeholder pictures kept in the resources.
''' </summary>
Public Module modResources

    ''' <summary>
    ''' Loads a picture without keeping its file open. Throws when the file is not a picture.
    ''' </summary>
    Public Sub GetImage(ByVal strFile As String, ByRef xImage As Image)
        xImage = Image.FromStream(New MemoryStream(File.ReadAllBytes(strFile)))
    End Sub

    ''' <summary>
    ''' The placeholder picture for a file that won't load, picked by its extension.
    ''' </summary>
    Public Function get_image(ByVal strFile As String, ByVal strExtension As String) As String
        Select Case strExtension.ToLower()
            Case ".htm", ".html", ".asp", ".aspx"
                writeimagefromresource("web")
                Return App_Path() & "web.jpg"
            Case Else
                writeimagefromresource("place")
                Return App_Path() & "place.jpg"
        End Select
    End Function

    ''' <summary>
    ''' Writes the resource picture (place, web or dataonly) beside the program.
    ''' </summary>
    Public Sub writeimagefromresource(ByVal strName As String)
        Dim strFile As String = App_Path() & IIf(strName = "dataonly", "digital", strName) & ".jpg"
        If File.Exists(strFile) Then Return
        Using xImage As Image = CType(My.Resources.ResourceManager.GetObject(strName), Image)
            xImage.Save(strFile, Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

End Module
