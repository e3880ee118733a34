Imports System.Drawing.Printing

''' <summary>
''' Stand-in for the outside print-preview dialog that no registry serves, with the members the
''' viewer calls (New, Document, ShowDialog(owner)): Windows Forms' own preview control with a
''' Print button that sends the document to the printer, and a Close button.
''' </summary>
Public Class CoolPrintPreviewDialog
    Inherits Form

    Private ReadOnly preview As New PrintPreviewControl With {.Dock = DockStyle.Fill}
    Private WithEvents btnPrint As New Button With {.Text = "Print", .Dock = DockStyle.Left}
    Private WithEvents btnClose As New Button With {.Text = "Close", .Dock = DockStyle.Left}
    Private documentController As PrintController

    Public Sub New()
        Dim bar As New Panel With {.Dock = DockStyle.Top, .Height = 28}
        bar.Controls.Add(btnClose)
        bar.Controls.Add(btnPrint)
        Controls.Add(preview)
        Controls.Add(bar)
        Text = "Print Preview"
        Size = New Size(800, 600)
        StartPosition = FormStartPosition.CenterParent
    End Sub

    Public Property Document() As PrintDocument
        Get
            Return preview.Document
        End Get
        Set(ByVal value As PrintDocument)
            ' Mono's preview control draws nothing while the document holds another preview's
            ' controller: here it holds none, and its own comes back when the dialog closes.
            documentController = value.PrintController
            value.PrintController = Nothing
            preview.Document = value
        End Set
    End Property

    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        ' Windows keeps a dialog centred on its parent inside the screen's working area; Mono does not.
        Dim area As Rectangle = Screen.FromControl(Me).WorkingArea
        Location = New Point(Math.Max(area.Left, Math.Min(Left, area.Right - Width)), Math.Max(area.Top, Math.Min(Top, area.Bottom - Height)))
        MyBase.OnShown(e)
    End Sub

    Protected Overrides Sub OnFormClosed(ByVal e As FormClosedEventArgs)
        preview.Document.PrintController = documentController
        MyBase.OnFormClosed(e)
    End Sub

    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPrint.Click
        preview.Document.PrintController = New StandardPrintController()
        preview.Document.Print()
        Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

End Class
