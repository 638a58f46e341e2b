''' <summary>
''' Shows a caller-supplied message: SetText copies the string straight into Label1.
''' </summary>
Public Class NL2000V4_LibraryWarning
    Public Sub SetText(tekst As String)
        Label1.Text = tekst
    End Sub
End Class
