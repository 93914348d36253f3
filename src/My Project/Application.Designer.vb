Namespace My

    ' The compiler's My template holds Sub Main, which runs My.Application; this names its main
    ' form.
    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.HM_IOSImageCreator.Form1
        End Sub

    End Class

End Namespace
