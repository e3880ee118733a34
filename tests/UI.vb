Imports System.Collections.Concurrent
Imports System.Runtime.ExceptionServices
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs all window work of the tests on one thread, pumps its messages and answers its dialogs.
''' </summary>
Public Module UI

    Private ReadOnly work As New BlockingCollection(Of Action)
    Private uiThread As Thread
    Private ReadOnly replies As New Queue(Of String)
    Private answerTimer As Windows.Forms.Timer
    Private seenDialog As Form
    Public ReadOnly Answered As New List(Of String)

    Public Sub RunUI(ByVal action As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(Sub()
                                      For Each a As Action In work.GetConsumingEnumerable()
                                          a()
                                      Next
                                  End Sub)
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.IsBackground = True
            uiThread.Start()
        End If
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            work.Add(Sub()
                         Try
                             replies.Clear()
                             Answered.Clear()
                             action()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 20) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Answers the dialogs that open next, in order, with the text of the button to press;
    ''' "=text" types the text into the dialog first and presses OK; "close" closes it. The title
    ''' and text of each answered dialog are kept in Answered.
    ''' </summary>
    Public Sub Answer(ByVal ParamArray texts() As String)
        For Each t As String In texts
            replies.Enqueue(t)
        Next
        If answerTimer Is Nothing Then
            answerTimer = New Windows.Forms.Timer With {.Interval = 250}
            AddHandler answerTimer.Tick, AddressOf answer_dialog
            answerTimer.Start()
        End If
    End Sub

    Private Sub answer_dialog(ByVal sender As Object, ByVal e As EventArgs)
        Dim dialog As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f.Modal AndAlso f.Visible)
        If dialog Is Nothing OrElse replies.Count = 0 Then Return
        If dialog IsNot seenDialog Then
            seenDialog = dialog
            Return
        End If
        seenDialog = Nothing
        Dim reply As String = replies.Dequeue()
        Dim messageText As Reflection.FieldInfo = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Answered.Add(dialog.Text & ": " & If(messageText Is Nothing, "", messageText.GetValue(dialog)))
        If reply = "close" Then
            dialog.Close()
            Return
        End If
        If reply.StartsWith("=") Then
            ' Typed into the dialog's text field (a file dialog's is a combo box), then confirmed.
            Dim field As Control = all_controls(dialog).OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
            If field Is Nothing Then field = all_controls(dialog).OfType(Of TextBox).First()
            field.Text = reply.Substring(1)
            reply = If(all_controls(dialog).OfType(Of Button).Any(Function(b) b.Text.Replace("&", "") = "Save"), "Save", "OK")
        End If
        all_controls(dialog).OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = reply).PerformClick()
    End Sub

    ''' <summary>
    ''' Whether that part of the screen shows the colour.
    ''' </summary>
    Public Function ScreenHas(ByVal rect As Rectangle, ByVal colour As Color) As Boolean
        rect.Intersect(Windows.Forms.Screen.PrimaryScreen.Bounds)
        Using screen As New Bitmap(rect.Width, rect.Height)
            Using g As Graphics = Graphics.FromImage(screen)
                g.CopyFromScreen(rect.Location, Point.Empty, rect.Size)
            End Using
            For x As Integer = 0 To rect.Width - 1
                For y As Integer = 0 To rect.Height - 1
                    If screen.GetPixel(x, y).ToArgb() = colour.ToArgb() Then Return True
                Next
            Next
        End Using
        Return False
    End Function

    Private Function all_controls(ByVal parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(all_controls(c)))
    End Function

    ''' <summary>
    ''' The main form, shown, as the program's default instance.
    ''' </summary>
    Public Function MainForm() As frmMain
        Dim f As frmMain = SOLVADEX.My.MyProject.Forms.frmMain
        If Not f.Visible Then
            ' Its handle first, as the program's start makes it (see MyApplication.OnCreateMainForm).
            Dim hMainForm As IntPtr = f.Handle
            f.Show()
        End If
        ' Under the test host Command() is the host's own command line, which the form opens as
        ' its file on load; that is let finish first.
        WaitFor(Function() Not f.Progress.Visible)
        Return f
    End Function

    ''' <summary>
    ''' Opens the file as the toolbar does, and waits until its documents and downloads are in.
    ''' </summary>
    Public Function OpenFile(ByVal strFile As String) As frmMain
        ' A file that is still being opened (after an upload or a discard) is let finish first.
        Dim f As frmMain = MainForm()
        strCurrent_File = strFile
        open_file(strFile, Path.GetFileName(strFile), f)
        Assert.True(WaitFor(Function() f.ThumbnailPanel1.Controls.Count = Docs.Length AndAlso f.picMain.Image IsNot Nothing _
                            AndAlso Not f.Progress.Visible), "the file did not open")
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Starts the main form again as the program does (its Load), waiting for what it opens.
    ''' </summary>
    Public Sub Restart(ByVal f As frmMain)
        Raise(f, "frmMain_Load", f, EventArgs.Empty)
        MainForm()
    End Sub

    Public Function Thumb(ByVal f As frmMain, ByVal nIndex As Integer) As ImageViewer
        Return CType(f.ThumbnailPanel1.Controls(nIndex), ImageViewer)
    End Function

End Module

Public Module Handlers
    ''' <summary>
    ''' Calls an event handler of the form as its control would (for events a test can't raise).
    ''' </summary>
    Public Sub Raise(ByVal target As Object, ByVal strHandler As String, ByVal sender As Object, ByVal e As EventArgs)
        target.GetType().GetMethod(strHandler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).Invoke(target, {sender, e})
    End Sub

    Public Sub ClickThumb(ByVal f As frmMain, ByVal nIndex As Integer)
        Raise(f, "imageViewer_MouseClick", Thumb(f, nIndex), New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
        Application.DoEvents()
    End Sub
End Module
