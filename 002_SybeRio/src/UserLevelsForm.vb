Imports System.ComponentModel
''' <summary>
''' Edits one user-defined level set as rows of value and colour. mChangesMade tracks unsaved edits
''' so switching sets can offer to save them.
''' </summary>
Class UserLevelsForm
    Private mUserLevelSet As UserLevelSet

    Private mChangesMade As Boolean
    Dim savedText As String

    Private Maximum As Single
    Private Minimum As Single
    Private mMeasurement As MeasurementBase

    Private LoadingSet As Boolean
    Private ColorArray() As Color

    Private Sub UserLevelsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MeasNames As List(Of String)
        Dim i As Integer
        Dim field As String

        QuantityComboBox.Items.Clear()
        For i = 0 To MeasNames.Count - 1

            For k As Integer = 0 To PollutantMeasurementList.GetPollutantMeasurementList.Count - 1

                If field = PollutantMeasurementList.Item(i).miTableName Then
                    QuantityComboBox.Items.Add(PollutantMeasurementList.Item(i).miDescription)
                    Exit For
                End If

            Next
        Next
        If QuantityComboBox.Items.Count > 0 Then
            ColorChooserDataGridView_RowsAdded(New Object, New DataGridViewRowsAddedEventArgs(0, 0))
        End If
    End Sub

    ''' <summary>
    ''' Keeps the visible swatch and the hidden ARGB integer in step, because Save rebuilds each
    ''' colour from the ARGB cell.
    ''' </summary>
    Private Sub SetTheColorForRow(ByVal RowNbr As Integer, ByVal NewColor As Color)
        ColorChooserDataGridView.Rows(RowNbr).Cells(ColorChooserDataGridView.Columns("ColorColumn").Index).Style.BackColor = NewColor
        ColorChooserDataGridView.Rows(RowNbr).Cells(ColorChooserDataGridView.Columns("ARGBColumn").Index).Value = NewColor.ToArgb
    End Sub


    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub SaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        If mUserLevelSet Is Nothing Then
        Else
            Dim i As Integer
            Dim ValueToCheck As Single

            For i = 0 To ColorChooserDataGridView.Rows.Count - 1
                If IsNumeric(ColorChooserDataGridView.Rows(i).Cells(ValueColumn.Name).Value) Then
                    If Not mMeasurement Is Nothing Then
                        ValueToCheck = ColorChooserDataGridView.Rows(i).Cells(ValueColumn.Name).Value
                        If Not mUserLevelSet Is Nothing Then
                            If mUserLevelSet.PercentOf Then
                                ' Percentage sets accept -100 to 100, and other sets accept the
                                ' measurement's non-logged range. The first value out of range
                                ' stops the save before anything is written to the set.
                                If ValueToCheck < -100 Or ValueToCheck > 100 Then
                                    MsgBox("Value is out of range")
                                    Exit Sub
                                End If
                            Else
                                If ValueToCheck < mMeasurement.NonLoggedMin Or ValueToCheck > mMeasurement.NonLoggedMax Then
                                    MsgBox("Value is out of range")
                                    Exit Sub
                                End If
                            End If
                        End If

                    End If

                Else
                    ' Non-numeric values are saved as 0.
                    ColorChooserDataGridView.Rows(i).Cells(0).Value = 0
                End If
            Next
            ' The set receives its values in the grid's descending order.
            SortButton_Click(Me, New EventArgs)
            mChangesMade = False

            For i = 0 To ColorChooserDataGridView.Rows.Count - 1
                mUserLevelSet.SetNewValue(ColorChooserDataGridView.Rows(i).Cells(ValueColumn.Name).Value, Color.FromArgb(ColorChooserDataGridView.Rows(i).Cells(ARGBColumn.Name).Value))
            Next

            ' This only ever turns PercentOf on and never clears it.
            If PercentageRadioButton.Checked Then
                mUserLevelSet.PercentOf = True
            End If

            mUserLevelSet.Save()
            mChangesMade = False
        End If
    End Sub

    Private Sub SortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SortToolStripButton.Click
        ColorChooserDataGridView.Sort(ColorChooserDataGridView.Columns(0), System.ComponentModel.ListSortDirection.Descending)
    End Sub

    Protected Sub RestoreTextInfo(ByVal Column As Integer, ByVal Row As Integer)
        ColorChooserDataGridView(Column, Row).Value = savedText
    End Sub

    Private Sub ColorChooserDataGridView_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles ColorChooserDataGridView.CellEndEdit
        ' An edit counts as a change only when it is numeric and differs from the captured value.
        If e.ColumnIndex = ColorChooserDataGridView.Columns("ValueColumn").Index Then
            If Not IsNumeric(ColorChooserDataGridView(e.ColumnIndex, e.RowIndex).Value) Then
                ColorChooserDataGridView(e.ColumnIndex, e.RowIndex).Value = savedText
            ElseIf savedText <> ColorChooserDataGridView(e.ColumnIndex, e.RowIndex).Value Then
                mChangesMade = True
            End If
        End If

    End Sub

    Private Sub ColorChooserDataGridView_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles ColorChooserDataGridView.CellBeginEdit
        ' Captures the value before editing so CellEndEdit can put it back when the new text is
        ' not numeric.
        savedText = ColorChooserDataGridView(e.ColumnIndex, e.RowIndex).Value
    End Sub

    Private Sub UserLevelsComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles UserLevelsComboBox.SelectedIndexChanged
        If sender Is UserLevelsComboBox Then
            If mChangesMade Then
                Dim result As DialogResult
                result = MsgBox("Do you want to save your changes: ", MsgBoxStyle.YesNoCancel)
                ' Cancel leaves the current set and grid as they are.
                If result = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If

                If result = Windows.Forms.DialogResult.Yes Then
                    ' Save can stop at an out-of-range value without saving, and the switch below
                    ' still goes ahead.
                    SaveToolStripButton_Click(SaveToolStripButton, New EventArgs)
                End If
            End If

            mUserLevelSet = New UserLevelSet(MCUserDefinedList.GetMCUserDefinedList.Item(UserLevelsComboBox.SelectedItem))
            DiscreteCheckBox.Checked = mUserLevelSet.Discrete

            ' While LoadingSet is True, a Nothing ColorArray makes RowsAdded leave each new row
            ' alone. Otherwise it would blank the Value cell of every row added below.
            ColorArray = Nothing
            ColorChooserDataGridView.Rows.Clear()

            For i As Integer = 0 To mUserLevelSet.ValuesAsFloat.Count - 1
                ColorChooserDataGridView.Rows.Add(1)
                ColorChooserDataGridView.Rows(ColorChooserDataGridView.Rows.Count - 1).Cells(ValueColumn.Name).Value = mUserLevelSet.ValuesAsString(i)
                ColorChooserDataGridView.Rows(ColorChooserDataGridView.Rows.Count - 1).Cells(ARGBColumn.Name).Value = mUserLevelSet.Colors(i).ToArgb
                ColorChooserDataGridView.NotifyCurrentCellDirty(True)
                SetTheColorForRow((ColorChooserDataGridView.Rows.Count - 1), mUserLevelSet.Colors(i))
            Next

        End If

    End Sub

    Private Sub StartNewSet()
        QuantityTypeSelected()
        StartWithSet()

    End Sub

    Private Sub NewToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click
        StartNewSet()
    End Sub

    Private Sub QuantityTypeSelected()
        'For Now only allow quantity to be selected
        PercentageRadioButton.Checked = False
        ' Disabling the percentage option keeps the radio pair on quantity until this is enabled
        ' again.
        PercentageRadioButton.Enabled = False
        QuantityRadioButton.Checked = True
        PctLabel1.Text = QuantityComboBox.Text
        PctLabel2.Text = QuantityComboBox.Text
    End Sub

    Private Sub PercentageTypeSelected()
        QuantityRadioButton.Enabled = False
        PctLabel1.Text = "% of " & QuantityComboBox.Text
        PctLabel2.Text = "% of " & QuantityComboBox.Text
    End Sub

    Private Sub PercentageRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuantityRadioButton.CheckedChanged, PercentageRadioButton.CheckedChanged
        If PercentageRadioButton.Checked Then
            PercentageTypeSelected()
        ElseIf QuantityRadioButton.Checked Then
            QuantityTypeSelected()
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub StartWithSet()

        ColorArray = Nothing

    End Sub

    Public Sub New(ByVal Measurement As MeasurementBase)
        InitializeComponent()

        ' RowsAdded checks this flag to choose between keeping the loaded values and assigning
        ' generated colours.
        LoadingSet = True

        mMeasurement = Measurement
        ' Measurement must not be Nothing because its DisplayName is read here.
        PctLabel1.Text = Measurement.DisplayName
        PctLabel2.Text = Measurement.DisplayName
    End Sub


    Private Sub ColorChooserDataGridView_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles ColorChooserDataGridView.RowsAdded

        If LoadingSet Then

            If ColorArray Is Nothing Then
            Else
                ' ReDim Preserve grows the array to RowIndex + 1 entries and keeps the colours
                ' already stored.
                ReDim Preserve ColorArray(e.RowIndex)
                ColorChooserDataGridView.Rows(e.RowIndex).Cells(ValueColumn.Index).Value = ""
            End If


        Else

            If ColorArray Is Nothing Then
                CreateStandardColors()
                If mUserLevelSet Is Nothing Then
                    AssignaColor(e.RowIndex)
                End If
            Else
                ReDim Preserve ColorArray(e.RowIndex)
                AssignaColor(e.RowIndex)

            End If


        End If

    End Sub

    Private Sub AssignaColor(ByVal RowIndex As Integer)
        Dim newColor As Color

        ' Spreads colours by row position. Row 2 of 5 rows gives 2 / 4 = 0.5.
        newColor = CreateAutoGenColor(RowIndex / (ColorChooserDataGridView.Rows.Count - 1))
        ColorArray(RowIndex) = newColor
        ColorChooserDataGridView.NotifyCurrentCellDirty(True)
        SetTheColorForRow(RowIndex, newColor)
    End Sub

    Private Sub CreateStandardColors()
        ReDim ColorArray(UserDefinedLevels.GetUserDefinedLevels.Count - 1)
        ' Only the last Rows.Count entries are filled from the level list, and earlier entries
        ' stay Color.Empty. With 10 levels and 3 rows, entries 7 to 9 are filled.
        For i As Integer = UserDefinedLevels.GetUserDefinedLevels.Count - ColorChooserDataGridView.Rows.Count To UserDefinedLevels.GetUserDefinedLevels.Count - 1
            ColorArray(i) = UserDefinedLevels.GetUserDefinedLevels.Item(i).Color
        Next

    End Sub

    Private Function CreateaColor(ByVal LastColor As Color) As Color


        ' The numerator and divisor are equal, so this always asks for index 1, which is (255, 0,
        ' 255).
        Return CreateAutoGenColor((ColorChooserDataGridView.Rows.Count + 1) / (ColorChooserDataGridView.Rows.Count + 1))


    End Function


    Private Sub ToolStripButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim dialog As New OpenFileDialog
        dialog.ShowDialog()
    End Sub

    Private Sub SetMinMax()
        Dim ErrorStage As Integer
        Dim i As Integer
        Dim minValueFound As Boolean
        Dim minValue, maxValue As Single
        Dim Value As Single
        Dim Color As System.Drawing.Color

        Try

            Dim frm As UserLevels
            ErrorStage = 0

            frm = New UserLevels(, Minimum, Maximum)

            ErrorStage = 10
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ErrorStage = 15
                ColorChooserDataGridView.Rows.Clear()
                For i = 0 To MCUserDefinedList.GetMCUserDefinedList.Item(frm.UserLevelsComboBox.SelectedIndex).Values.Count - 1
                    minValueFound = True
                    Value = MCUserDefinedList.GetMCUserDefinedList.Item(frm.UserLevelsComboBox.SelectedIndex).Values.Item(i)
                    Color = MCUserDefinedList.GetMCUserDefinedList.Item(frm.UserLevelsComboBox.SelectedIndex).Colors.Item(i)
                    ColorChooserDataGridView.Rows.Add(1)
                    ColorChooserDataGridView.Rows(ColorChooserDataGridView.Rows.Count - 1).Cells(0).Value = Value
                    ColorChooserDataGridView.Rows(ColorChooserDataGridView.Rows.Count - 1).Cells(2).Value = Color.ToArgb
                    SetTheColorForRow((ColorChooserDataGridView.Rows.Count - 1), Color)
                    If minValueFound Then
                        If i = 0 Then
                            minValue = Value
                        End If

                        maxValue = Value
                    End If

                Next i
                ErrorStage = 20
                QuantityTypeSelected()
                If PercentageRadioButton.Checked Then
                    PercentageTypeSelected()
                End If

                mChangesMade = True


            End If


        Catch ex As Exception
            ' ErrorStage shows which step failed: 0 is creating the dialog, 10 is showing it, 15
            ' is copying levels and 20 is updating the labels.
            MsgBox(ErrorStage & " " + ex.Message)
        End Try
    End Sub

    Private Sub QuantityComboBox_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles QuantityComboBox.SelectedIndexChanged

        ' Each quantity change opens the UserLevels dialog, and the labels are then set to "% of"
        ' the quantity.
        SetMinMax()
        PctLabel1.Text = "% of " & QuantityComboBox.Text
        PctLabel2.Text = "% of " & QuantityComboBox.Text
    End Sub

    ''' <summary>
    ''' Maps ColorIndex from 0 to 1 onto RGB. Below 0.5 red stays 255 and blue rises: 0.2 gives
    ''' (255, 0, 102). From 0.5 up green falls with blue at 255: 0.5 gives white and 0.8 gives (255,
    ''' 102, 255). Keep ColorIndex within 0 to 1, because Color.FromArgb throws for any component
    ''' outside 0 to 255.
    ''' </summary>
    Private Function CreateAutoGenColor(ByVal ColorIndex As Single) As Color
        Dim NewColor As Drawing.Color
        Dim blue As Integer

        If ColorIndex >= 0.5 Then
            blue = 510 * (ColorIndex - 0.5)
            NewColor = Drawing.Color.FromArgb(255, 255 - blue, 255)
        Else
            NewColor = Drawing.Color.FromArgb(255, 0, 510 * ColorIndex)
        End If

        Return NewColor

    End Function

    Private Sub Generate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateButton.Click
        Dim LevelCt As Integer
        Dim i As Integer
        Dim NewValue As Single
        Dim Interval As Single

        ' Nothing is generated unless the count, minimum and maximum are all filled in.
        If NbrLevelsRiInt.EditText <> "" And MinRiDouble.EditText <> "" And MaxRiDouble.EditText <> "" Then

            ' Setting RowCount to 0 removes every existing row before the new levels are added.
            ColorChooserDataGridView.RowCount = 0
            LevelCt = NbrLevelsRiInt.NumberValue
            ' Evenly spaced steps with both ends included. For example, 5 levels from 0 to 100
            ' give an interval of 25, so the values are 0, 25, 50, 75, 100.
            Interval = (MaxRiDouble.NumberValue - MinRiDouble.NumberValue) / (LevelCt - 1)

            NewValue = MinRiDouble.NumberValue
            ColorChooserDataGridView.Rows.Add(LevelCt)
            ' The sort runs on the still-empty rows, so the loop below leaves values ascending
            ' from the minimum.
            SortButton_Click(sender, New EventArgs)

            For i = 0 To ColorChooserDataGridView.Rows.Count - 1
                ColorChooserDataGridView.Rows(i).Selected = True
                ColorChooserDataGridView.Rows(i).Cells(ValueColumn.Index).Value = NewValue
                NewValue = NewValue + Interval

            Next
        End If

    End Sub

    ''' <summary>
    ''' The help button and F1 open the same page.
    ''' </summary>
    Private Sub UserLevelsForm_HelpButtonClicked(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        Process.Start("http://www.support-site.example/RadiantSupport/html/Layers/ShowModelColorsJunmodelinglijlk.htm")
    End Sub

    Private Sub UserLevelsForm_HelpRequested(sender As System.Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Process.Start("http://www.support-site.example/RadiantSupport/html/Layers/ShowModelColorsJunmodelinglijlk.htm")
    End Sub

End Class
