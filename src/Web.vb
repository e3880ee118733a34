' Hosts WebBrowser1 in a window that keeps its size, position and window state between runs in
' values under the current user's INETUserAccess registry key. The type property selects one of
' four sets of values: DATA uses names starting with "web", NOTES with "Nweb", INDEX with "Iweb"
' and OTHER with "Oweb". Web_Load reads the chosen set when the form loads and Web_FormClosing
' writes it back when it closes, so type must be set before the form is shown for the right set to
' be restored.
Imports Microsoft.Win32

Public Class Web
    '***sType variable used to read/write registry values
    '***corresponding to the webBrowser window 
    Dim sType As String

    ''' <summary>
    ''' This property tells us which webBrowser this is:
    ''' Where it was Invoked.
    ''' </summary>
    ''' <value>DATA, NOTES or INDEX</value>
    Public Property type() As String
        Get
            ' Returns the upper-cased value last assigned, or Nothing if type was never set, which
            ' sends Web_Load to its Case Else branch and makes Web_FormClosing save nothing.
            Return sType
        End Get
        Set(ByVal value As String)
            ' Upper-casing lets "notes" or "Notes" select the same set as "NOTES"; value must not
            ' be Nothing, because ToUpper is called on it unconditionally.
            sType = value.ToUpper
        End Set
    End Property

    ''' <summary>
    ''' Here we save the Location and State (maximized, minimized or normal)
    ''' of the WebBrowser window
    ''' </summary>
    Private Sub Web_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Each recognized type writes the same five values, width, height, left, top and
        ' WindowState, under its own name prefix; any other type matches no case, so nothing is
        ' written.
        Select Case sType
            Case "DATA"
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webWidth", Me.Width)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webHeight", Me.Height)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webLeft", Me.Left)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webTop", Me.Top)
                ' The bounds are written whatever the current state, so a window closed while
                ' maximized or minimized stores those bounds, which can be negative; Web_Load
                ' clamps negative Top and Left to 0.
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webState", Me.WindowState)
            Case "NOTES"
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "NwebWidth", Me.Width)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "NwebHeight", Me.Height)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "NwebLeft", Me.Left)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "NwebTop", Me.Top)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "NwebState", Me.WindowState)
            Case "INDEX"
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "IwebWidth", Me.Width)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "IwebHeight", Me.Height)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "IwebLeft", Me.Left)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "IwebTop", Me.Top)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "IwebState", Me.WindowState)
            ' Adding a new type needs a case here and one in Web_Load using the same value names,
            ' or the layout saved on close is never read back.
            Case "OTHER"
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "OwebWidth", Me.Width)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "OwebHeight", Me.Height)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "OwebLeft", Me.Left)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "OwebTop", Me.Top)
                WriteToRegistry(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "OwebState", Me.WindowState)
        End Select

    End Sub

    ''' <summary>
    ''' The window opens maximized only when the stored state, upper-cased, reads "MAXIMIZED", and
    ''' the saved bounds are then not read at all; any other stored state opens the window as Normal
    ''' at the saved bounds.
    ''' </summary>
    Private Sub Web_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Select Case sType
            Case "DATA"
                If GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webState", "MAXIMIZED").ToUpper = "MAXIMIZED" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    ' Names are read in lower case, "webtop", but written as "webTop"; registry
                    ' value names are not case-sensitive, so both refer to the same value.
                    Me.Top = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webtop", 100)
                    ' A negative coordinate, for example a stored Top of -20, becomes 0 so the
                    ' window does not start above or left of the screen origin.
                    If Me.Top < 0 Then Me.Top = 0
                    Me.Left = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webleft", 100)
                    If Me.Left < 0 Then Me.Left = 0
                    ' Width and Height are applied as read, with no range check, unlike Top and
                    ' Left.
                    Me.Width = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webwidth", 7000)
                    Me.Height = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webheight", 7000)
                    ' Setting Normal last means a stored minimized state, or any state other than
                    ' "MAXIMIZED", opens as a normal window at the restored bounds.
                    Me.WindowState = FormWindowState.Normal
                End If
            ' NOTES, INDEX and OTHER repeat the DATA logic with their own prefixes, so any change
            ' to the restore rules has to be made in all five branches.
            Case "NOTES"
                If GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "NwebState", "MAXIMIZED").ToUpper = "MAXIMIZED" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    Me.Top = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Nwebtop", 100)
                    If Me.Top < 0 Then Me.Top = 0
                    Me.Left = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Nwebleft", 100)
                    If Me.Left < 0 Then Me.Left = 0
                    Me.Width = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Nwebwidth", 7000)
                    Me.Height = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Nwebheight", 7000)
                    Me.WindowState = FormWindowState.Normal
                End If
            Case "INDEX"
                If GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "IwebState", "MAXIMIZED").ToUpper = "MAXIMIZED" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    Me.Top = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Iwebtop", 100)
                    If Me.Top < 0 Then Me.Top = 0
                    Me.Left = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Iwebleft", 100)
                    If Me.Left < 0 Then Me.Left = 0
                    Me.Width = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Iwebwidth", 7000)
                    Me.Height = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Iwebheight", 7000)
                    Me.WindowState = FormWindowState.Normal
                End If
            Case "OTHER"
                If GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "OwebState", "MAXIMIZED").ToUpper = "MAXIMIZED" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    Me.Top = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Owebtop", 100)
                    If Me.Top < 0 Then Me.Top = 0
                    Me.Left = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Owebleft", 100)
                    If Me.Left < 0 Then Me.Left = 0
                    Me.Width = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Owebwidth", 7000)
                    Me.Height = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "Owebheight", 7000)
                    Me.WindowState = FormWindowState.Normal
                End If
            ' An unset or unrecognized type restores from the DATA values, but because
            ' Web_FormClosing has no matching case, closing such a window never updates them.
            Case Else
                'this should never be the case
                If GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webState", "MAXIMIZED").ToUpper = "MAXIMIZED" Then
                    Me.WindowState = FormWindowState.Maximized
                Else
                    Me.Top = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webtop", 100)
                    If Me.Top < 0 Then Me.Top = 0
                    Me.Left = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webleft", 100)
                    If Me.Left < 0 Then Me.Left = 0
                    Me.Width = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webwidth", 7000)
                    Me.Height = GetRegValue(RegistryHive.CurrentUser, "Software\Integrated Imaging\INETUserAccess", "webheight", 7000)
                    Me.WindowState = FormWindowState.Normal
                End If
        End Select
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
    End Sub
End Class
