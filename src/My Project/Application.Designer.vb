Namespace My

    ' Starts the program with Form1 as its main form.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CallsReport.Form1
        End Sub
    End Class
End Namespace
