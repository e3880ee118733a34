Imports System.Windows.Forms
''' <summary>
''' Handler shape for background notifications. The sender is the raising object and e carries the
''' BackgroundEventArgs.
''' </summary>
Public Delegate Sub BackgroundEventHandler(ByVal sender As Object, ByVal e As BackgroundEventArgs)

''' <summary>
''' Same shape, used for thumbnail controller events.
''' </summary>
Public Delegate Sub ThumbnailControllerEventHandler(ByVal sender As Object, ByVal e As ThumbnailControllerEventArgs)

''' <summary>
''' Zoom mode.
''' </summary>
Friend Enum ZoomMode
     ''' <summary>
     ''' Current zoom mode is 100% ("actual size").
     ''' </summary>
     ActualSize

     ''' <summary>
     ''' Zoom to fit full page.
     ''' </summary>
     FullPage

     ''' <summary>
     ''' Zoom to fit page width.
     ''' </summary>
     PageWidth

     ''' <summary>
     ''' Zoom to fit two pages in the control.
     ''' </summary>
     TwoPages

     ''' <summary>
     ''' Custom zoom mode is used after a user explicitly sets a zoom other than
     ''' 100% or 150% or if current zoom mode is FullPage and the user continues
     ''' zooming in/out using the the control itself.
     ''' </summary>
     Custom

End Enum
