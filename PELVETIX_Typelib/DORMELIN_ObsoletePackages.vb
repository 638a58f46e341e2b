''' <summary>
''' Reports whether a package name exactly matches one of a fixed list of obsolete package names,
''' returning True at the first match.
''' </summary>
Public Class DORMELIN_ObsoletePackages
	''' <summary>
	''' Any unlisted name, including Nothing, yields False.
	''' </summary>
	Public Shared Function IsObsolete(ByVal packagename As String, ByVal packagetitle As String) As Boolean

		' Each check compares the whole name, not a prefix, so the Prepar3D variant below needs
		' its own line.
		If packagename = "DORMELIN v4.0 libraries" Then Return True

		If packagename = "DORMELIN v4.0 3D" Then Return True

		If packagename = "DORMELIN v4.0 Traffic Prepar3D" Then Return True

		If packagename = "DORMELIN v4.0 Traffic" Then Return True

		Return False

	End Function

End Class
