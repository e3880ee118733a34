''' <summary>
''' Stand-in for the outside print-preview dialog that no registry serves: Windows Forms' own
''' preview, with the members the viewer calls (New, Document, ShowDialog(owner)).
''' </summary>
Public Class CoolPrintPreviewDialog
    Inherits PrintPreviewDialog
End Class
