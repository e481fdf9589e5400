''' <summary>
''' Stores ID:Description pairs.
''' </summary>
Public Class ListItem
	Private mID As Integer
	Private mDescription As String

	Public Property ID As Integer
		Get
			Return mID

		End Get
		Set(value As Integer)
			mID = value

		End Set
	End Property

	Public Property Description As String
		Get
			Return mDescription

		End Get
		Set(value As String)
			mDescription = value

		End Set
	End Property

	Sub New()

	End Sub

	Sub New(ByVal ID As Integer, ByVal Description As String)
		mID = ID
		mDescription = Description

	End Sub

	''' <summary>
	''' Copies both fields from another item; passing Nothing throws a NullReferenceException.
	''' </summary>
	Sub New(ByVal ParamObject As ListItem)
		mID = ParamObject.ID
		mDescription = ParamObject.Description

	End Sub

	''' <summary>
	''' Returns only the description, so anything that shows items through ToString displays the
	''' text without the ID.
	''' </summary>
	Public Overrides Function ToString() As String
		Return mDescription

	End Function

	''' <summary>
	''' Returns this same instance, so code that reads a property by name can get the whole item.
	''' </summary>
	Public ReadOnly Property Self() As ListItem
		Get
			Return Me

		End Get
	End Property

End Class
