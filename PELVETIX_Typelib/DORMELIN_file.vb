' Holds one file's name, length and cab file number behind plain get/set properties that store
' values unchanged, with no validation or derived state.
Option Strict On
Option Explicit On
Public Class DORMELIN_file
	Private myFileName As String
	''' <summary>
	''' Long holds lengths above Integer's 2,147,483,647 limit.
	''' </summary>
	Private myFileLength As Long
	Private myCabFileNumber As Integer

	Public Sub New()

		MyBase.New()

	End Sub

	Public Property FileName() As String
		Get
			FileName = myFileName
		End Get
		Set(ByVal value As String)
			myFileName = value
		End Set
	End Property

	Public Property FileLength() As Long
		Get
			FileLength = myFileLength
		End Get
		Set(ByVal value As Long)
			myFileLength = value
		End Set
	End Property

	Public Property CabFileNumber() As Integer
		Get
			CabFileNumber = myCabFileNumber
		End Get
		Set(ByVal value As Integer)
			myCabFileNumber = value
		End Set
	End Property

End Class
