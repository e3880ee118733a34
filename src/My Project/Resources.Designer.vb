Namespace My.Resources

    ''' <summary>
    ''' The pictures the viewer draws itself: marks on thumbnails, the print placeholder and the
    ''' placeholders written beside the program.
    ''' </summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("SOLVADEX.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Private Function GetBitmap(ByVal strName As String) As Global.System.Drawing.Bitmap
            Return CType(ResourceManager.GetObject(strName), Global.System.Drawing.Bitmap)
        End Function

        Friend ReadOnly Property print() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("print")
            End Get
        End Property

        Friend ReadOnly Property documentApprove() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("documentApprove")
            End Get
        End Property

        Friend ReadOnly Property Remove() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Remove")
            End Get
        End Property

        Friend ReadOnly Property Digital() As Global.System.Drawing.Bitmap
            Get
                Return GetBitmap("Digital")
            End Get
        End Property

    End Module

End Namespace
