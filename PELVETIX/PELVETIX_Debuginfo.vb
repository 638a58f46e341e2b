''' <summary>
''' The log window. It keeps every Log line; closing it only hides it, so it can be shown again and
''' logging goes on.
''' </summary>
Public Class PELVETIX_Debuginfo
    Public Sub ShowLogMessage(ByVal message As String)
        TextBox_log.AppendText(message & vbCrLf)
    End Sub

    Private Sub PELVETIX_Debuginfo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
End Class
