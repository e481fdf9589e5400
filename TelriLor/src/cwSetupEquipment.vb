''' <summary>
''' Shows step text and a picture above a panel of check boxes, laid out by ResizeMe on GetData, on
''' resize and on each show or hide. The check boxes never keep focus, because each one that gains
''' it passes focus on to the main dialog's txtYesNo. IsDataValid always reports true.
''' </summary>
Friend Class cwSetupEquipment

    Public Event UpdateData(ByVal NewData As Boolean)
    Public Event EntryField(ByVal Text As String, ByVal FieldValidator As EntryFieldValidator, ByVal Success As Boolean)

    Public Sub GetData()
        ResizeMe()
    End Sub

    Private Sub cwSetupEquipment_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub butCameraVideo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butCameraVideo.Click
    End Sub

    Public Function IsDataValid() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Keyboard input therefore goes to txtYesNo, not to the check box that was clicked or tabbed
    ''' into.
    ''' </summary>
    Private Sub Checkbox_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles chkULS.GotFocus, chkCameraLum.GotFocus, chkCalLamp.GotFocus, chkDUT.GotFocus, chkCameraIllumNS.GotFocus, chkCameraIllum.GotFocus, chkDUTNS.GotFocus
        cwGlobal.MainDialog.txtYesNo.Focus()
    End Sub

    Private Sub cwSetupEquipment_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ResizeMe()
    End Sub

    Private Sub ResizeMe()

        Panel1.Left = StepRichTextBox.Left
        Panel1.Top = Panel1.Parent.Height - Panel1.Height - Panel1.Left - 1
        Panel1.Width = Panel1.Parent.Width - (2 * Panel1.Left)
        StepRichTextBox.Height = Panel1.Top - (2 * Panel1.Left) - 15

        SplitContainer1.SplitterDistance = StepPictureBox.Height + 1

        ' Runs after the width is set, so the panel's vertical scroll bar stays hidden after each
        ' relayout.
        Panel1.VerticalScroll.Visible = False

    End Sub

    Private Sub cwSetupEquipment_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.VisibleChanged
        ResizeMe()
    End Sub
End Class
