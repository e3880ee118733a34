Imports System.Diagnostics
Imports Microsoft.Win32

Public Class StartTests

    Private Const RegKey As String = "Software\Integrated Imaging\INETUserAccess"

    <Fact>
    Public Sub ProgramStartsWithItsArgumentOpen()
        Dim strFile As String = Iif("start.iif", False, Picture("start.png", 60, 40) & "|Start Page|0|1|0|||")
        Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SOLVADEX.exe")
        ' The tests' own windows are hidden, so that only the program's window can be seen there.
        RunUI(Sub()
                  For Each window As Form In Application.OpenForms.Cast(Of Form).ToArray()
                      window.Hide()
                  Next
              End Sub)
        ' The program runs as its own mono process, with the IIF file as its only argument.
        Using program As Diagnostics.Process = Diagnostics.Process.Start(New ProcessStartInfo("mono", """" & exe & """ """ & strFile & """") With {.UseShellExecute = False})
            Try
                ' open_file names the main window after the file it opened.
                Assert.True(UI.WaitFor(Function() xdotool("search --name start.iif").Length > 0, 30))
                ' Its thumbnail, made current, is drawn with its blue frame (the picture is black and white).
                Dim geometry As Dictionary(Of String, Integer) = xdotool("search --name start.iif getwindowgeometry --shell").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries) _
                    .Where(Function(l) l.Contains("=")).ToDictionary(Function(l) l.Split("="c)(0), Function(l) CInt(l.Split("="c)(1)))
                ' The rectangle comes from xdotool's --shell lines (NAME=number for X, Y, WIDTH
                ' and HEIGHT). Any blue inside it is enough, since the picture itself has none.
                Assert.True(UI.WaitFor(Function() ScreenHas(New Rectangle(geometry("X"), geometry("Y"), geometry("WIDTH"), geometry("HEIGHT")), Color.Blue), 30))
            Finally
                ' Killed in Finally, so the program stops even when an assertion fails.
                program.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The output is read to its end before WaitForExit, so that a full pipe can't stall xdotool.
    ''' It is trimmed, so a search with no match gives an empty string.
    ''' </summary>
    Private Function xdotool(ByVal strArgs As String) As String
        Using p As Diagnostics.Process = Diagnostics.Process.Start(New ProcessStartInfo("xdotool", strArgs) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim strOut As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return strOut.Trim()
        End Using
    End Function

    <Fact>
    Public Sub WindowLayoutComesBackAtTheNextStart()
        RunUI(Sub()
                  Dim f As frmMain = MainForm()
                  f.WindowState = FormWindowState.Normal
                  f.SetBounds(40, 50, 700, 500)
                  ' What closing does before the window goes (it ends the program, so it is called directly).
                  Docs = {}
                  ' frmMain_FormClosing is private, so it is called through reflection with a
                  ' UserClosing event; Docs is emptied before the call.
                  GetType(frmMain).GetMethod("frmMain_FormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                      .Invoke(f, {f, New FormClosingEventArgs(CloseReason.UserClosing, False)})
                  Assert.Equal("Normal", GetRegValue(RegistryHive.CurrentUser, RegKey, "WindowState", ""))

                  ' The bounds are changed before Restart, so getting 40, 50, 700, 500 back shows
                  ' they came from the saved settings.
                  f.SetBounds(0, 0, 300, 300)
                  Restart(f)
                  Assert.Equal(New Rectangle(40, 50, 700, 500), f.Bounds)

                  ' The partial document and data windows keep theirs too.
                  For Each makeWindow As Func(Of Form) In New Func(Of Form)() {Function() New frmComposite With {.setImage = New Bitmap(10, 10)}, Function() New Web With {.type = "DATA"}}
                      ' The first window of each kind is given bounds 60, 70, 500, 400 and closed,
                      ' which saves them; a second, new window of that kind must open at them. A
                      ' factory is used because Using disposes each window.
                      Using window As Form = makeWindow()
                          window.Show()
                          window.WindowState = FormWindowState.Normal
                          window.SetBounds(60, 70, 500, 400)
                          window.Close()
                      End Using
                      Using window As Form = makeWindow()
                          window.Show()
                          Assert.Equal(New Rectangle(60, 70, 500, 400), window.Bounds)
                          window.Close()
                      End Using
                  Next
              End Sub)
    End Sub

End Class
