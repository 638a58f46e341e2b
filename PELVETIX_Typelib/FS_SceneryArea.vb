' Holds one scenery area entry, with an area number, title, texture id, local text, layer, and
' active and required flags. Each value sits behind a plain get/set property that stores it
' unchanged.
Option Strict On
Option Explicit On
Public Class FS_SceneryArea

	Private myArea As Integer
	Private myTitle As String
	Private myTexture_ID As Integer
	Private myLocal As String
	''' <summary>
	''' Layer is kept exactly as given; nothing here enforces order or uniqueness across areas.
	''' </summary>
	Private myLayer As Integer
	''' <summary>
	''' Boolean fields default to False, so a new area is inactive and not required until set.
	''' </summary>
	Private myActive As Boolean
	Private myRequired As Boolean

	Public Sub New()

		MyBase.New()

	End Sub

	Public Property Area() As Integer
		Get
			' Assigning to the property name sets its return value, the same as Return.
			Area = myArea
		End Get
		Set(ByVal value As Integer)
			myArea = value
		End Set
	End Property

	Public Property Title() As String
		Get
			Title = myTitle
		End Get
		Set(ByVal value As String)
			myTitle = value
		End Set
	End Property

	Public Property Texture_ID() As Integer
		Get
			Texture_ID = myTexture_ID
		End Get
		Set(ByVal value As Integer)
			myTexture_ID = value
		End Set
	End Property

	Public Property Local() As String
		Get
			Local = myLocal
		End Get
		Set(ByVal value As String)
			myLocal = value
		End Set
	End Property

	Public Property Layer() As Integer
		Get
			Layer = myLayer
		End Get
		Set(ByVal value As Integer)
			myLayer = value
		End Set
	End Property

	Public Property Active() As Boolean
		Get
			Active = myActive
		End Get
		Set(ByVal value As Boolean)
			myActive = value
		End Set
	End Property

	Public Property Required() As Boolean
		Get
			Required = myRequired
		End Get
		Set(ByVal value As Boolean)
			myRequired = value
		End Set
	End Property

End Class
