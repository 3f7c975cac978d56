Namespace My

    Partial Friend Class MyApplication

        'Form1 is the main window; closing it ends the program.
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Wav_to_Vag.Form1
        End Sub
    End Class
End Namespace
