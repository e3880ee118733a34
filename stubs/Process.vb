''' <summary>
''' Stand-in for the desktop's way of opening a document in its program, which Mono 6.8 refuses
''' ("Access denied": its shell-execute gives up before it runs xdg-open). The viewer's unqualified
''' Process.Start(file) calls bind to this class of the program's root namespace and hand the file
''' to Debian's xdg-open, with backslashes read as separators as MONO_IOMAP=all reads them.
''' </summary>
Public Class Process

    Public Shared Function Start(ByVal fileName As String) As System.Diagnostics.Process
        Return System.Diagnostics.Process.Start("xdg-open", """" & fileName.Replace("\", "/") & """")
    End Function

End Class
