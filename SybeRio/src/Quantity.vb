''' <summary>
''' This class holds the description of a quanity and is intended to be used where
''' descriptions of quantity are dynamic, like in a DataGridView.
''' </summary>
Public Class Quantity

  ''' <summary>
  ''' The fields are public too, so callers can bypass the properties; both routes write the same
  ''' storage.
  ''' </summary>
  Public mID As QuantityEnum
  Public mDescription As String

  Public Property ID() As QuantityEnum
    Get
      Return mID
    End Get
    Set(ByVal value As QuantityEnum)
      mID = value
    End Set
  End Property

  Public Property Description() As String
    Get
      Return mDescription
    End Get
    Set(ByVal value As String)
      mDescription = value
    End Set
  End Property

#Region "New"
  Public Sub New()
  End Sub

  Public Sub New(ByVal ID As QuantityEnum, ByVal Description As String)
    Me.ID = ID
    Me.Description = Description
  End Sub

  ''' <summary>
  ''' Bound lists display ToString, so Description is what the user sees. It stays Nothing if the
  ''' empty constructor is used and it is never set.
  ''' </summary>
  Public Overrides Function ToString() As String
    Return Me.Description
  End Function

#End Region

End Class
