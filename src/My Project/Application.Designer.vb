Namespace My

    'The start: the compiler's My template supplies Sub Main, which runs this application with Form1
    'as its main form.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.WindowsApp1.Form1
        End Sub
    End Class
End Namespace
