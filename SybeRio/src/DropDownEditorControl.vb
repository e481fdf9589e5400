' Shows an array of ListItem entries in a list box inside a drop-down editor and keeps the ID of
' the entry the user clicks. The constructor stores the editor service and fills the list. A click
' copies the selected item's ID into ID and then asks the service to close the drop-down, so ID
' holds the choice once the drop-down has closed.
Imports System.Windows.Forms.Design

Partial Public Class DropDownEditorControl

    Private mListItem As ListItem()
    Private mSelectedID As Integer

    Private mEditorService As IWindowsFormsEditorService
    Public Sub New(editorService As IWindowsFormsEditorService, ByVal listItem As ListItem())
        InitializeComponent()
        mEditorService = editorService
        SetupListBox(listItem)
    End Sub

    Private Sub SetupListBox(ByVal listItem As ListItem())
        mListItem = listItem
        Dim Index As Integer
        Me.ListBox1.Items.Clear()
        ' GetUpperBound(0) is -1 for an empty array, so nothing is added; a Nothing array throws
        ' here.
        For Index = 0 To listItem.GetUpperBound(0)
            Me.ListBox1.Items.Add(listItem(Index))
        Next
        Me.ListBox1.HorizontalScrollbar = True
    End Sub

    Public Property ListItem() As ListItem()
        Get
            Return mListItem
        End Get
        Set(ByVal Value As ListItem())
            SetupListBox(Value)
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return mSelectedID
        End Get
        Set(ByVal Value As Integer)
            mSelectedID = Value
        End Set
    End Property

    Private Sub ListBox1_Click(sender As Object, e As EventArgs) Handles ListBox1.Click
        ' A click on empty space still closes the drop-down but leaves ID at its previous value,
        ' e.g. one set through the ID property.
        If Me.ListBox1.SelectedItem IsNot Nothing Then
            mSelectedID = CType(Me.ListBox1.SelectedItem, ListItem).ID
        End If
        mEditorService.CloseDropDown()
    End Sub

End Class
