''' <summary>
''' Shows step text and a picture above one full-width button whose clicks are raised as
''' ButtonPressed. ResizeMe recomputes the layout from the parent's size on GetData, on each resize
''' and on each show or hide.
''' </summary>
Friend Class cwPushButton

    Public Event UpdateData(ByVal NewData As Boolean)
    Public Event ButtonPressed()
    Public Event EntryField(ByVal Text As String, ByVal FieldValidator As EntryFieldValidator, ByVal Success As Boolean)


    Private mPushButtonText As String

    Public Sub GetData()
        ResizeMe()
    End Sub

    Public Property PushButtonText() As String
        Get
            PushButtonText = mPushButtonText
        End Get
        Set(ByVal Value As String)
            mPushButtonText = Value
            Me.RIPushButton.Text = mPushButtonText
        End Set
    End Property

    Private Sub RIPushButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RIPushButton.Click
        RaiseEvent ButtonPressed()
    End Sub

    Public Function IsDataValid() As Boolean
        Return True 'Buttons are always valid, because no data is entered.
    End Function


    Private Sub cwPushButton_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ResizeMe()
    End Sub

    Private Sub ResizeMe()

        RIPushButton.Left = StepRichTextBox.Left
        ' Pins the button to the bottom, with a bottom gap one pixel larger than the side margin;
        ' e.g. parent height 300, button height 30 and Left 8 give Top 261.
        RIPushButton.Top = RIPushButton.Parent.Height - RIPushButton.Height - RIPushButton.Left - 1
        RIPushButton.Width = RIPushButton.Parent.Width - (2 * RIPushButton.Left)
        ' With those numbers the text box becomes 230 pixels tall (261 - 16 - 15).
        StepRichTextBox.Height = RIPushButton.Top - (2 * RIPushButton.Left) - 15

        SplitContainer1.SplitterDistance = StepPictureBox.Height + 1


    End Sub


    Private Sub cwPushButton_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.VisibleChanged
        ResizeMe()
    End Sub

End Class
