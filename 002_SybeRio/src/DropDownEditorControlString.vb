''' <summary>
''' Drop-down picker for a design-time property editor whose choices carry string keys. The
''' constructor loads ListItemString entries into ListBox1. A click copies the selected entry's ID
''' string into ID and closes the drop-down through the editor service, and the caller reads ID
''' afterwards. ListItemString pairs that key with a Description, which is what the list box shows.
''' </summary>
Public Class DropDownEditorControlString
    Private mListItem() As ListItemString
    Private mSelectedID As String
    Private mEditorService As System.Windows.Forms.Design.IWindowsFormsEditorService
    Private Sub SetupListBox(ByVal items() As ListItemString)
        Dim i As Int32

        For i = 0 To items.Length - 1
            Me.ListBox1.Items.Add(items(i))
        Next
    End Sub

    Public Sub New(ByVal editorService As System.Windows.Forms.Design.IWindowsFormsEditorService, ByVal listItem() As ListItemString)
        InitializeComponent()
        ' Store the given arguments for later use
        Me.mEditorService = editorService
        Me.mListItem = listItem
        Me.SetupListBox(Me.mListItem)
    End Sub


    Property ListItem() As ListItemString()
        Get
            ListItem = mListItem
        End Get
        Set(value As ListItemString())
            mListItem = value
        End Set
    End Property
    Property ID() As String
        Get
            Return mSelectedID
        End Get
        Set(ByVal value As String)
            mSelectedID = value
        End Set
    End Property

    Private Sub ListBox1_Click(sender As System.Object, e As System.EventArgs) Handles ListBox1.Click
        ' With nothing selected, ID keeps its earlier value, yet the drop-down still closes below.
        If Me.ListBox1.SelectedItem IsNot Nothing Then
            ' Every row must be a ListItemString for this cast to succeed.
            Me.ID = CType(Me.ListBox1.SelectedItem, ListItemString).ID
        End If
        ' End the editing process
        If Not Me.mEditorService Is Nothing Then
            Me.mEditorService.CloseDropDown()
        End If
    End Sub
End Class

Public Class ListItemString
    Private mID As String
    Private mDescription As String

    Public Property ID() As String
        Get
            Return mID
        End Get
        Set(ByVal value As String)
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

    Public Sub New()

    End Sub
    Public Sub New(ByVal ID As String, ByVal Description As String)
        mID = ID
        mDescription = Description
    End Sub

    ''' <summary>
    ''' The list box displays each row through ToString, so users see the description while the ID
    ''' key stays hidden.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mDescription
    End Function

End Class
