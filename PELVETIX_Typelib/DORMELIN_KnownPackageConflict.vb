''' <summary>
''' Holds two package identifiers that are known to conflict with each other.
''' </summary>
Public Class DORMELIN_KnownPackageConflict
    Public package1 As String
    Public package2 As String

    Public Sub New(p1 As String, p2 As String)
        package1 = p1
        package2 = p2
    End Sub
End Class
