''' <summary>
''' Pairs an integer ID with a display text, defaulting to 0 and "None", and returns the text from
''' ToString so anything that displays the item via ToString shows the description.
''' </summary>
Public Class ListItem

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property
    Private mID As Integer
    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property
    Private mDescription As String

    Public Sub New()
        mID = 0
        mDescription = "None"
    End Sub

    Public Sub New(ByVal ID As Integer, ByVal Description As String)
        mID = ID
        mDescription = Description
    End Sub

    Public Overrides Function ToString() As String

        Return Description
    End Function

End Class
