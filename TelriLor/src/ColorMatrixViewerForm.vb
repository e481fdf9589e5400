' Shows a color calibration's description and its 3-by-4 coefficient matrix, and lists the
' calibration's channels in four filter combo boxes. The constructor stores the calibration. Load
' fills the combo boxes, preselects each one's channel and then copies the matrix into the numeric
' fields. Both help events open the same help topic.
Imports SybeRio

Friend Class ColorMatrixViewerForm

    Dim mColorCal As ColorCalibration

    Dim mLoading As Boolean
    Dim mSingleFilter As Boolean
    Dim mSelectedSingleFilter As Integer

    ''' <summary>
    ''' The calibration is only stored here; Load reads it, so it must not be Nothing when the form
    ''' is shown.
    ''' </summary>
    Public Sub New(ByVal ColorCal As ColorCalibration)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        mColorCal = ColorCal

    End Sub

    ''' <summary>
    ''' Despite the name, this enables all four filter combo boxes.
    ''' </summary>
    Private Sub EnableFourthFilter()
        With Me
            .NDFilterComboBox1.Enabled = True
            .NDFilterComboBox2.Enabled = True
            .NDFilterComboBox3.Enabled = True
            .NDFilterComboBox4.Enabled = True
        End With
    End Sub

    Private Sub ColorMatrixViewerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim tChannel As PMUtilsChannel

        ' The flag stays True while the lists and values are filled, and is cleared only after
        ' ShowMatrixValues has run.
        mLoading = True
        With Me
            .NDFilterComboBox1.Items.Clear()
            .NDFilterComboBox2.Items.Clear()
            .NDFilterComboBox3.Items.Clear()
            .NDFilterComboBox4.Items.Clear()

            ' Each channel name goes into all four lists in the same order, so a given index means
            ' the same channel in every box.
            With mColorCal.Channels
                For Each tChannel In .Collection
                    Me.NDFilterComboBox1.Items.Add(tChannel.name)
                    Me.NDFilterComboBox2.Items.Add(tChannel.name)
                    Me.NDFilterComboBox3.Items.Add(tChannel.name)
                    Me.NDFilterComboBox4.Items.Add(tChannel.name)
                Next tChannel
            End With

            ' Setting the second box's selection raises its SelectedIndexChanged handler, so the
            ' matrix is first drawn here and then drawn again by Load.
            .NDFilterComboBox1.SelectedItem = mColorCal.Cal1ChId
            .NDFilterComboBox2.SelectedItem = mColorCal.Cal2ChId
            .NDFilterComboBox3.SelectedItem = mColorCal.Cal3ChId
            .NDFilterComboBox4.SelectedItem = mColorCal.Cal4ChId
        End With
        Me.EnableFourthFilter()
        ShowMatrixValues()
        mLoading = False

    End Sub

    ''' <summary>
    ''' Coefficient rows map to X, Y and Z, and columns 0 to 3 map to filters 1 to 4; for example,
    ''' Coeffs(1, 2) fills Y3.
    ''' </summary>
    Private Sub ShowMatrixValues()

        With Me
            .CalDescriptionTextBox.Text = mColorCal.Description
            .X1RiDouble.Value = CDbl(mColorCal.Coeffs(0, 0))
            .X2RiDouble.Value = CDbl(mColorCal.Coeffs(0, 1))
            .X3RiDouble.Value = CDbl(mColorCal.Coeffs(0, 2))
            .X4RiDouble.Value = CDbl(mColorCal.Coeffs(0, 3))
            .Y1RiDouble.Value = CDbl(mColorCal.Coeffs(1, 0))
            .Y2RiDouble.Value = CDbl(mColorCal.Coeffs(1, 1))
            .Y3RiDouble.Value = CDbl(mColorCal.Coeffs(1, 2))
            .Y4RiDouble.Value = CDbl(mColorCal.Coeffs(1, 3))
            .Z1RiDouble.Value = CDbl(mColorCal.Coeffs(2, 0))
            .Z2RiDouble.Value = CDbl(mColorCal.Coeffs(2, 1))
            .Z3RiDouble.Value = CDbl(mColorCal.Coeffs(2, 2))
            .Z4RiDouble.Value = CDbl(mColorCal.Coeffs(2, 3))
        End With

    End Sub

    ''' <summary>
    ''' This always redraws the fields from the stored calibration.
    ''' </summary>
    Private Sub NDFilterComboBox2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NDFilterComboBox2.SelectedIndexChanged
        ShowMatrixValues()
    End Sub

    Private Sub ColorMatrixViewerForm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & "\PMEngineUserHelp.chm", HelpNavigator.Topic, "Color_Matrix_Viewer_dialog_box.htm")
        ' Cancelling stops the form from switching to the question-mark context-help cursor after
        ' the help file opens.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' F1 opens the same help topic as the title-bar help button.
    ''' </summary>
    Private Sub ColorMatrixViewerForm_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        System.Windows.Forms.Help.ShowHelp(Me, Application.StartupPath & "\PMEngineUserHelp.chm", HelpNavigator.Topic, "Color_Matrix_Viewer_dialog_box.htm")
    End Sub

End Class
