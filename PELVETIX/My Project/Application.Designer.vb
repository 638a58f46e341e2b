Namespace My
    ''' <summary>
    ''' The start: PELVETIX_Main is the main form.
    ''' </summary>
    Partial Friend Class MyApplication
        <Global.System.Diagnostics.DebuggerStepThroughAttribute()> _
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.PELVETIX.PELVETIX_Main
        End Sub
    End Class
End Namespace
