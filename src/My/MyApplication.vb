Namespace My

    Partial Friend Class MyApplication

        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            ' Main is the default instance of the form, the same one that SDDetect reaches through
            ' Main.InsertDetected.
            Me.MainForm = Global.MK_GPXTool.Main
        End Sub

    End Class

End Namespace
