''' <summary>
''' Pairs a path with a Collection of files; the collection starts empty rather than Nothing, and
''' callers may replace it.
''' </summary>
Public Class DORMELIN_folder

	Public Property Path() As String
		Get
			Return myPath
		End Get
		Set(ByVal value As String)
			myPath = value
		End Set
	End Property

	Public Property Files() As Collection
		Get
			Return myFiles
		End Get
		Set(ByVal value As Collection)
			myFiles = value
		End Set
	End Property

  Private myPath As String
  Private myFiles As New Collection

End Class
