Namespace My

    Partial Friend Class MyApplication

        ' The login form is the main form. It stays open, hidden, while usrClient is shown.
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.ElviVio.usrLogin1
        End Sub
    End Class
End Namespace
