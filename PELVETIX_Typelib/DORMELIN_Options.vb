''' <summary>
''' Holds two activation settings, stored as text rather than Boolean.
''' </summary>
Public Class DORMELIN_Options

	Public WinterWonderlandActive As String
	Public XmasActive As String
End Class
