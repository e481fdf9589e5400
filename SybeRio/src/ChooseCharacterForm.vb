' Dialog form that lets the user pick one string from a list. The caller passes an optional
' preselected value to the constructor, assigns CharacterList to fill the list box, shows the
' form, then reads SelectedCharacter. Double-click or Enter closes with OK and the current
' selection, while Escape closes with Cancel and Nothing.
Imports System.Windows.Forms

Public Class ChooseCharacterForm
    ' Give it a possibly empty set of characters and you get back the one selected...

    Dim mCharacterList As List(Of String) = Nothing
    Dim mSelectedCharacter As String = Nothing

    Sub New(Optional ByVal SelectedCharacter As String = "")
        MyBase.New()
        InitializeComponent()
        mSelectedCharacter = SelectedCharacter
    End Sub

    Property CharacterList As List(Of String)
        Get
            Return mCharacterList
        End Get
        Set(value As List(Of String))
            ' Nothing leaves the list box untouched; otherwise items are appended without
            ' clearing, so assigning twice lists every item again.
            mCharacterList = value

            If mCharacterList Is Nothing Then
                'Nothing to do
            Else
                Dim index As Integer = 0
                For Each item As String In mCharacterList
                    CharacterListBox.Items.Add(item)

                    ' The last match wins: with {"A","B","A"} and "A" preselected, index 2 ends up
                    ' selected.
                    If item = mSelectedCharacter Then CharacterListBox.SelectedIndex = index
                    index += 1

                Next
            End If
        End Set
    End Property
    ReadOnly Property SelectedCharacter As String
        Get
            Return mSelectedCharacter
        End Get
    End Property
    Private Sub CharacterListBox_DoubleClick(sender As Object, e As EventArgs) Handles CharacterListBox.DoubleClick

        ' With nothing selected the result is Nothing, yet the dialog still reports OK.
        If CharacterListBox.SelectedIndex < 0 Then
            mSelectedCharacter = Nothing
        Else
            mSelectedCharacter = CharacterListBox.Items(CharacterListBox.SelectedIndex)
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub
    Private Sub CharacterListBox_KeyUp(sender As Object, e As KeyEventArgs) Handles CharacterListBox.KeyUp

        Select Case e.KeyCode
            Case Keys.Enter
                ' Get what is currently selected and inform the dialog box subscriber about which one
                If CharacterListBox.SelectedIndex < 0 Then
                    mSelectedCharacter = Nothing
                Else
                    mSelectedCharacter = CharacterListBox.Items(CharacterListBox.SelectedIndex)
                End If
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Case Keys.Escape
                ' Cancelling also discards the value given to the constructor.
                mSelectedCharacter = Nothing
                Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                Me.Close()
            Case Else
                ' Do nothing!
        End Select

    End Sub
End Class
