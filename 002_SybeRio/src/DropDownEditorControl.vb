''' <summary>
''' Drop-down list for a Windows Forms design-time property editor. The constructor fills ListBox1
''' with the given items in array order. A click stores the chosen row's zero-based position in ID
''' and its text in Description, then closes the drop-down through the editor service.
''' </summary>
Public Class DropDownEditorControl
    Private mListItem() As ListItem
    Private mEditorService As System.Windows.Forms.Design.IWindowsFormsEditorService
    Private Sub SetupListBox(ByVal items() As ListItem)
        Dim i As Int32
        For i = 0 To items.Length - 1
            Me.ListBox1.Items.Add(items(i))
        Next
    End Sub

    Public Sub New(ByVal editorService As System.Windows.Forms.Design.IWindowsFormsEditorService, ByVal listItem() As ListItem)
        InitializeComponent()
        ' Store the given arguments for later use
        Me.mEditorService = editorService
        Me.mListItem = listItem
        Me.SetupListBox(Me.mListItem)
    End Sub

    Property ListItem() As ListItem()
        Get
            ListItem = mListItem
        End Get
        Set(value As ListItem())
            mListItem = value
        End Set
    End Property
    Property ID() As Int32
    Property Description() As String

    Private Sub ListBox1_Click(sender As System.Object, e As System.EventArgs) Handles ListBox1.Click
        ' SelectedIndex is -1 when no row is selected. Because the rows were added in array order,
        ' any other value indexes the ListItem array directly.
        Me.ID = CInt(Me.ListBox1.SelectedIndex)
        Me.Description = CStr(Me.ListBox1.SelectedItem)
        ' End the editing process
        If Not Me.mEditorService Is Nothing Then
            Me.mEditorService.CloseDropDown()
        End If
    End Sub
End Class
