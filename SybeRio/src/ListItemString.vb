''' <summary>
''' String ID paired with a display text, used as a list item. ToString returns the description, so
''' a list box shows that text.
''' </summary>
Public Class ListItemString
    Private mID As String
    Private mDescription As String

    Public Property ID() As String
        Get
            Return mID
        End Get
        Set(ByVal Value As String)
            mID = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property

    ''' <summary>
    ''' A default item has an empty ID and shows "None".
    ''' </summary>
    Public Sub New()
        mID = ""
        mDescription = "None"
    End Sub

    Public Sub New(ByVal ID As String, ByVal Description As String)
        mID = ID
        mDescription = Description
    End Sub

    Public Overrides Function ToString() As String
        Return Description
    End Function

End Class
