''' <summary>
''' Returning the current position stops the panel jumping when a child takes focus.
''' </summary>
Public Class ThumbnailPanel
    Inherits FlowLayoutPanel

    Protected Overrides Function ScrollToControl(ByVal activeControl As Control) As Point
        Return Me.AutoScrollPosition
    End Function

End Class
