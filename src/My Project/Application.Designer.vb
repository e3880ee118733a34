Namespace My

    ' The program starts with frmMain, the default instance that frmComposite reads.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Public Sub New()
            MyBase.New(Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.SaveMySettingsOnExit = True
            Me.ShutDownStyle = Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode.AfterMainFormCloses
        End Sub

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.SOLVADEX.frmMain
            ' Mono raises Load while it makes the window, before it records the window's thread, so
            ' the thumbnails that the loading thread adds during Load would belong to that thread
            ' and never paint. Making the handle first, while the form is hidden, prevents that.
            Dim hMainForm As IntPtr = Me.MainForm.Handle
        End Sub
    End Class

End Namespace
