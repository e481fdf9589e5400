''' <summary>
''' One entry of the engine's lists (filters, digitizing speeds, exposure limits, cameras,
''' measurements): the text shown and the value it stands for. A structure, so a freshly sized
''' array already holds an entry at every index. List controls show Label and return Item, through
''' LIST_LABEL_PROPERTY_NAME and LIST_ITEM_PROPERTY_NAME.
''' </summary>
Public Structure ListItem

    Private mLabel As String
    Private mItem As Object

    ''' <summary>
    ''' An entry labelled Label whose value is the first element of Items (Nothing for an empty
    ''' array). The callers pass no tags, and none are kept.
    ''' </summary>
    Public Sub New(ByVal Label As String, ByVal Tags() As Object, ByVal Items() As Object)
        mLabel = Label
        If Items IsNot Nothing AndAlso Items.Length > 0 Then mItem = Items(0)
    End Sub

    Public Property Label As String
        Get
            Return mLabel
        End Get
        Set(ByVal value As String)
            mLabel = value
        End Set
    End Property

    Public Property Item As Object
        Get
            Return mItem
        End Get
        Set(ByVal value As Object)
            mItem = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mLabel
    End Function

End Structure
