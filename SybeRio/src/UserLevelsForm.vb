' Lets the user build, edit, store and delete sets of colour levels, each pairing a value of a
' measurement quantity (or a percentage) with a colour. Choosing a stored set in
' UserLevelsComboBox reads it into the grid. New starts an empty set, and Generate fills evenly
' spaced values across the quantity's range. Save checks the values, sorts the rows and writes
' them back as levels. Each row's colour lives both in the colour cell's background (shown) and in
' the ARGB cell (saved). LoadingSet decides whether RowsAdded gives new rows generated colours,
' and mChangesMade triggers a save prompt before another set is shown.
Imports System.ComponentModel
Class UserLevelsForm
    ''' <summary>
    ''' The set being edited. It is Nothing until a set is read or New is pressed, and again after
    ''' Delete; Save does nothing while it is Nothing.
    ''' </summary>
    Private mUserLevelSet As UserLevelSet

    ''' <summary>
    ''' Set by colour picks, deletions and changed values, and cleared by load, new, delete and
    ''' save. Only the set box's change handler reads it, to offer saving first.
    ''' </summary>
    Private mChangesMade As Boolean
    ''' <summary>
    ''' The cell value captured when an edit begins, used to undo non-numeric input and to detect a
    ''' real change.
    ''' </summary>
    Dim savedText As String

    ''' <summary>
    ''' Maximum and Minimum hold the range SetMinMax last got for the chosen quantity.
    ''' </summary>
    Private Maximum As Single
    Private Minimum As Single
    Private mMeasurement As MeasurementBase

    ''' <summary>
    ''' True from construction until Load ends, and while a stored set is read into the grid.
    ''' </summary>
    Private LoadingSet As Boolean
    ''' <summary>
    ''' Generated colours by row index. Nothing means the next user-added rows first get
    ''' CreateStandardColors.
    ''' </summary>
    Private ColorArray() As Color

    ''' <summary>
    ''' Offers the quantities the measurement holds (luminance, and the colour quantities of a
    ''' tristimulus measurement) and the stored level sets.
    ''' </summary>
    Private Sub UserLevelsForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Luminance is always offered; the list items are Quantity objects, matched later by ID.
        Dim MeasNames As New List(Of Quantity) From {New Quantity(QuantityEnum.Luminance, mMeasurement.PhotometricTermName())}

        If mMeasurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            MeasNames.AddRange(New Quantity() {New Quantity(QuantityEnum.Cx, "CIE x"), New Quantity(QuantityEnum.Cy, "CIE y"), New Quantity(QuantityEnum.u, "CIE u'"), New Quantity(QuantityEnum.v, "CIE v'"), New Quantity(QuantityEnum.CCT, "CCT")})
        End If

        QuantityComboBox.Items.Clear()
        For Each field As Quantity In MeasNames
            QuantityComboBox.Items.Add(field)
        Next
        UserLevelSet.LoadUserLevelComboBox(UserLevelsComboBox)
        ' Rows added from now on are the user's, and get generated colours.
        LoadingSet = False
    End Sub

    Private Sub SetTheColorForRow(ByVal RowNbr As Integer, ByVal NewColor As Color)
        ' Both cells must change together: the background is what the user and the colour dialog
        ' see, and the ARGB value is what Save turns back into each level's colour.
        ColorChooserDataGridView.Rows(RowNbr).Cells(ColorChooserDataGridView.Columns("ColorColumn").Index).Style.BackColor = NewColor
        ColorChooserDataGridView.Rows(RowNbr).Cells(ColorChooserDataGridView.Columns("ARGBColumn").Index).Value = NewColor.ToArgb
    End Sub


    ''' <summary>
    ''' The Color button of a row picks its colour; the Delete button removes the row.
    ''' </summary>
    Private Sub DataGridView1_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ColorChooserDataGridView.CellContentClick
        ' Header clicks arrive with row index -1 and have no row to act on.
        If e.RowIndex < 0 Then Exit Sub
        If e.ColumnIndex = ChooseColorColumn.Index Then
            ' The dialog opens on the row's current colour, so Cancel leaves it unchanged.
            ColorDialog1.Color = ColorChooserDataGridView.Rows(e.RowIndex).Cells(ColorColumn.Index).Style.BackColor
            If ColorDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                SetTheColorForRow(e.RowIndex, ColorDialog1.Color)
                mChangesMade = True
            End If
        ElseIf e.ColumnIndex = DeleteColumn.Index Then
            ColorChooserDataGridView.Rows.RemoveAt(e.RowIndex)
            mChangesMade = True
        End If
    End Sub

    ''' <summary>
    ''' Removes the set shown, with its levels, from the stored sets.
    ''' </summary>
    Private Sub DeleteToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripButton.Click
        ' A set with SetID 0 is skipped, since it has nothing to delete from the store.
        If mUserLevelSet Is Nothing OrElse mUserLevelSet.SetID = 0 Then Exit Sub
        UserLevelSet.DeleteUserLevelSet(mUserLevelSet.SetID)
        mUserLevelSet = Nothing
        mChangesMade = False
        ColorChooserDataGridView.Rows.Clear()
        UserLevelSet.LoadUserLevelComboBox(UserLevelsComboBox)
    End Sub

    ''' <summary>
    ''' Stores the set shown under the name in the set box: its quantity, whether its levels are
    ''' discrete, and one level a row, lowest value first.
    ''' </summary>
    Private Sub SaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        ' With no set started or read, Save does nothing.
        If mUserLevelSet Is Nothing Then
        Else
            Dim i As Integer
            Dim ValueToCheck As Single
            Dim NonLoggedMin, NonLoggedMax As Single
            If mMeasurement IsNot Nothing AndAlso QuantityComboBox.SelectedItem IsNot Nothing Then
                ' The quantity's current range over the measurement gives the bounds for the check
                ' below.
                mMeasurement.BuildQuantityArray(CType(QuantityComboBox.SelectedItem, Quantity).ID, NonLoggedMin, NonLoggedMax)
            End If

            For i = 0 To ColorChooserDataGridView.Rows.Count - 1
                If IsNumeric(ColorChooserDataGridView.Rows(i).Cells(ValueColumn.Name).Value) Then
                    If Not mMeasurement Is Nothing Then
                        ValueToCheck = ColorChooserDataGridView.Rows(i).Cells(ValueColumn.Name).Value
                        If Not mUserLevelSet Is Nothing Then
                            If mUserLevelSet.ColorLevelType = ColorLevelTypeEnum.PercentOfMax Then
                                If ValueToCheck < -100 Or ValueToCheck > 100 Then
                                    MsgBox("Value is out of range")
                                    ' The first out-of-range row stops the save before any level
                                    ' is replaced, so the stored set and mChangesMade stay as they
                                    ' were.
                                    Exit Sub
                                End If
                            Else
                                ' The range is widened by half a unit of the generator's last
                                ' decimal, so levels generated from its rounded ends pass.
                                Dim Tolerance As Single = CSng(0.5 * 10 ^ -MaxRiDouble.DecimalPlaces)
                                ' With two decimal places, Tolerance is 0.005, so with a maximum
                                ' of 480 a value of 480.004 passes and 480.006 fails.
                                If QuantityComboBox.SelectedItem IsNot Nothing AndAlso (ValueToCheck < NonLoggedMin - Tolerance Or ValueToCheck > NonLoggedMax + Tolerance) Then
                                    MsgBox("Value is out of range")
                                    Exit Sub
                                End If
                            End If
                        End If

                    End If

                Else
                    ' A non-numeric value becomes 0 in cell 0, the same column the sort uses, so
                    ' every row has a number to sort and save.
                    ColorChooserDataGridView.Rows(i).Cells(0).Value = 0
                End If
            Next
            ' The grid is sorted descending, so the set, which needs its levels in ascending
            ' order, takes the rows from the bottom up.
            SortButton_Click(Me, New EventArgs)
            mChangesMade = False

            ' The old levels are replaced, not merged, so deleted rows disappear from the set.
            mUserLevelSet.ColorLevels.Clear()
            For i = ColorChooserDataGridView.Rows.Count - 1 To 0 Step -1
                ' The value cell and the ARGB integer are converted implicitly to Single and to a
                ' Color.
                mUserLevelSet.ColorLevels.Add(New ColorLevel With {.Value = ColorChooserDataGridView.Rows(i).Cells(ValueColumn.Name).Value, .Color = Color.FromArgb(ColorChooserDataGridView.Rows(i).Cells(ARGBColumn.Name).Value)})
            Next
            ' The table built from the levels is made again when next asked for.
            mUserLevelSet.mFalseColorTable = Nothing

            ' This only ever turns the percentage type on and never clears it; sets of quantity
            ' values are false colour scales.
            If PercentageRadioButton.Checked Then
                mUserLevelSet.ColorLevelType = ColorLevelTypeEnum.PercentOfMax
            ElseIf mUserLevelSet.ColorLevelType <> ColorLevelTypeEnum.PercentOfMax Then
                mUserLevelSet.ColorLevelType = ColorLevelTypeEnum.FalseColor
            End If
            mUserLevelSet.Description = UserLevelsComboBox.Text
            mUserLevelSet.DiscreteLevels = DiscreteCheckBox.Checked
            If QuantityComboBox.SelectedItem IsNot Nothing Then mUserLevelSet.QuantityType = CType(QuantityComboBox.SelectedItem, Quantity).ID

            ' SetID is read only after this call, so that a newly stored set can be found in the
            ' reloaded list.
            UserLevelSet.SaveUserLevelSet(mUserLevelSet)
            mChangesMade = False

            ' The list is read again so that a new set appears in it, shown as the current one.
            Dim SavedID As Integer = mUserLevelSet.SetID
            UserLevelSet.LoadUserLevelComboBox(UserLevelsComboBox)
            ' Assigning SelectedItem raises the set box's change handler when the index changes.
            ' That handler reads the stored set back into the grid, and mChangesMade is already
            ' False, so no prompt appears.
            For Each Item As ListItem In UserLevelsComboBox.Items
                If Item.ID = SavedID Then UserLevelsComboBox.SelectedItem = Item
            Next
        End If
    End Sub

    Private Sub SortButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SortToolStripButton.Click
        ' Sorting is on column 0, the value column by the save loop's use of Cells(0), and always
        ' descending.
        ColorChooserDataGridView.Sort(ColorChooserDataGridView.Columns(0), System.ComponentModel.ListSortDirection.Descending)
    End Sub

    Protected Sub RestoreTextInfo(ByVal Column As Integer, ByVal Row As Integer)
        ' Undoes an edit by restoring the value captured in CellBeginEdit.
        ColorChooserDataGridView(Column, Row).Value = savedText
    End Sub

    Private Sub ColorChooserDataGridView_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles ColorChooserDataGridView.CellEndEdit
        If e.ColumnIndex = ColorChooserDataGridView.Columns("ValueColumn").Index Then
            ' Only the value column is checked; typing "abc" puts back the value the cell had
            ' before the edit.
            If Not IsNumeric(ColorChooserDataGridView(e.ColumnIndex, e.RowIndex).Value) Then
                ColorChooserDataGridView(e.ColumnIndex, e.RowIndex).Value = savedText
            ElseIf savedText <> ColorChooserDataGridView(e.ColumnIndex, e.RowIndex).Value Then
                mChangesMade = True
            End If
        End If

    End Sub

    Private Sub ColorChooserDataGridView_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles ColorChooserDataGridView.CellBeginEdit
        ' Captured for every column, but only the value column's end-edit check uses it.
        savedText = ColorChooserDataGridView(e.ColumnIndex, e.RowIndex).Value
    End Sub

    Private Sub UserLevelsComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles UserLevelsComboBox.SelectedIndexChanged
        If sender Is UserLevelsComboBox Then
            If mChangesMade Then
                Dim result As DialogResult
                result = MsgBox("Do you want to save your changes: ", MsgBoxStyle.YesNoCancel)
                ' Cancel returns before the newly selected set is read, so the grid keeps the
                ' edited rows.
                If result = Windows.Forms.DialogResult.Cancel Then
                    Exit Sub
                End If

                If result = Windows.Forms.DialogResult.Yes Then
                    ' The save runs before the new set is read, while mUserLevelSet still holds
                    ' the edited set.
                    SaveToolStripButton_Click(SaveToolStripButton, New EventArgs)
                End If
            End If

            If UserLevelsComboBox.SelectedItem Is Nothing Then Exit Sub
            mUserLevelSet = UserLevelSet.ReadUserLevelSet(CType(UserLevelsComboBox.SelectedItem, ListItem).ID)
            If mUserLevelSet Is Nothing Then Exit Sub
            DiscreteCheckBox.Checked = mUserLevelSet.DiscreteLevels
            ' Selecting the matching quantity raises its change handler, which refreshes the
            ' generator's range through SetMinMax.
            For Each Item As Quantity In QuantityComboBox.Items
                If Item.ID = mUserLevelSet.QuantityType Then QuantityComboBox.SelectedItem = Item
            Next

            LoadingSet = True
            ' With LoadingSet on and ColorArray Nothing, RowsAdded leaves the rows below alone, so
            ' each keeps its stored colour.
            ColorArray = Nothing
            ColorChooserDataGridView.Rows.Clear()

            ' Stored levels are ascending, so the grid shows the lowest value at the top until it
            ' is sorted.
            For i As Integer = 0 To mUserLevelSet.ColorLevels.Count - 1
                ColorChooserDataGridView.Rows.Add(1)
                ColorChooserDataGridView.Rows(ColorChooserDataGridView.Rows.Count - 1).Cells(ValueColumn.Name).Value = mUserLevelSet.ColorLevels(i).Value.ToString
                ColorChooserDataGridView.Rows(ColorChooserDataGridView.Rows.Count - 1).Cells(ARGBColumn.Name).Value = mUserLevelSet.ColorLevels(i).Color.ToArgb
                ColorChooserDataGridView.NotifyCurrentCellDirty(True)
                SetTheColorForRow((ColorChooserDataGridView.Rows.Count - 1), mUserLevelSet.ColorLevels(i).Color)
            Next
            LoadingSet = False
            ' Filling the grid is not an edit, so the freshly read set counts as unchanged.
            mChangesMade = False

        End If

    End Sub

    Private Sub StartNewSet()
        ' This order matters: QuantityTypeSelected unchecks the percentage option first, so
        ' StartWithSet creates a FalseColor set.
        QuantityTypeSelected()
        StartWithSet()

    End Sub

    Private Sub NewToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripButton.Click
        StartNewSet()
    End Sub

    Private Sub QuantityTypeSelected()
        'For Now only allow quantity to be selected
        PercentageRadioButton.Checked = False
        ' Each change of Checked raises the radio handler, which may call this method again; that
        ' pass finds nothing left to change, so no further events follow.
        PercentageRadioButton.Enabled = False
        QuantityRadioButton.Checked = True
        PctLabel1.Text = QuantityComboBox.Text
        PctLabel2.Text = QuantityComboBox.Text
    End Sub

    Private Sub PercentageTypeSelected()
        ' Once percentage is chosen, the quantity option is locked, just as QuantityTypeSelected
        ' locks the percentage option.
        QuantityRadioButton.Enabled = False
        PctLabel1.Text = "% of " & QuantityComboBox.Text
        PctLabel2.Text = "% of " & QuantityComboBox.Text
    End Sub

    Private Sub PercentageRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuantityRadioButton.CheckedChanged, PercentageRadioButton.CheckedChanged
        ' Both radio buttons share this handler, so one pass sees the final state whichever button
        ' changed.
        If PercentageRadioButton.Checked Then
            PercentageTypeSelected()
        ElseIf QuantityRadioButton.Checked Then
            QuantityTypeSelected()
        End If
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' A new, empty set, stored under the name in the set box when saved.
    ''' </summary>
    Private Sub StartWithSet()

        ColorArray = Nothing
        ' ColorArray was cleared above, so the first row added to the new set starts from
        ' CreateStandardColors.
        mUserLevelSet = New UserLevelSet()
        mUserLevelSet.ColorLevelType = If(PercentageRadioButton.Checked, ColorLevelTypeEnum.PercentOfMax, ColorLevelTypeEnum.FalseColor)
        ColorChooserDataGridView.Rows.Clear()
        mChangesMade = False

    End Sub

    Public Sub New(ByVal Measurement As MeasurementBase)
        InitializeComponent()

        ' Rows the designer or the load adds before Load ends get no generated colours.
        LoadingSet = True

        mMeasurement = Measurement
        PctLabel1.Text = Measurement.PhotometricTermName()
        PctLabel2.Text = Measurement.PhotometricTermName()
    End Sub


    Private Sub ColorChooserDataGridView_RowsAdded(sender As Object, e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles ColorChooserDataGridView.RowsAdded

        ' Rows added in this state get no generated colour. If ColorArray exists, it is sized to
        ' the new row and the row's value starts blank.
        If LoadingSet Then

            If ColorArray Is Nothing Then
            Else
                ReDim Preserve ColorArray(e.RowIndex)
                ColorChooserDataGridView.Rows(e.RowIndex).Cells(ValueColumn.Index).Value = ""
            End If


        Else

            ' Rows are often added several at once (Generate adds them all in one call), and each
            ' new row gets a colour for its position.
            If ColorArray Is Nothing Then
                CreateStandardColors()
            End If
            ' The array only grows, to cover the last new row. CreateStandardColors already sized
            ' it to the false colour table's length.
            ReDim Preserve ColorArray(Math.Max(ColorArray.GetUpperBound(0), e.RowIndex + e.RowCount - 1))
            For RowIndex As Integer = e.RowIndex To e.RowIndex + e.RowCount - 1
                AssignaColor(RowIndex)
            Next


        End If

    End Sub

    Private Sub AssignaColor(ByVal RowIndex As Integer)
        Dim newColor As Color

        ' Spreads colours by row position. Row 2 of 5 rows gives 2 / 4 = 0.5; a single row gets 0.
        newColor = CreateAutoGenColor(RowIndex / Math.Max(1, ColorChooserDataGridView.Rows.Count - 1))
        ' Rows.Count is read when each row arrives, so earlier rows keep colours from a smaller
        ' count. When the grid holds four rows after an add, row 3 gets 3 / 3 = 1, which is (255,
        ' 0, 255).
        ColorArray(RowIndex) = newColor
        ColorChooserDataGridView.NotifyCurrentCellDirty(True)
        SetTheColorForRow(RowIndex, newColor)
    End Sub

    Private Sub CreateStandardColors()
        ReDim ColorArray(FalseColorMap.FalseColorTable.Length - 1)
        ' Only the last Rows.Count entries are filled from the standard false colour table, and
        ' earlier entries stay Color.Empty. With 256 colours and 3 rows, entries 253 to 255 are
        ' filled.
        For i As Integer = Math.Max(0, FalseColorMap.FalseColorTable.Length - ColorChooserDataGridView.Rows.Count) To FalseColorMap.FalseColorTable.Length - 1
            ColorArray(i) = FalseColorMap.FalseColorTable(i)
        Next

    End Sub

    Private Function CreateaColor(ByVal LastColor As Color) As Color


        ' Numerator and denominator are equal and at least 1, so the ratio is always 1 and the
        ' result is (255, 0, 255) whatever LastColor is.
        Return CreateAutoGenColor((ColorChooserDataGridView.Rows.Count + 1) / (ColorChooserDataGridView.Rows.Count + 1))


    End Function


    Private Sub ToolStripButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        Dim dialog As New OpenFileDialog
        dialog.ShowDialog()
    End Sub

    ''' <summary>
    ''' Puts the range of the chosen quantity over the measurement into Minimum and Maximum and into
    ''' the level generator's fields, e.g. luminance from 12.5 to 480 gives levels from 12.5 to 480.
    ''' </summary>
    Private Sub SetMinMax()
        If mMeasurement Is Nothing OrElse QuantityComboBox.SelectedItem Is Nothing Then Exit Sub

        Try
            ' Minimum and Maximum become the generator's bounds, and the label texts are reset for
            ' the current option.
            mMeasurement.BuildQuantityArray(CType(QuantityComboBox.SelectedItem, Quantity).ID, Minimum, Maximum)
            MinRiDouble.Value = Minimum
            MaxRiDouble.Value = Maximum

            QuantityTypeSelected()
            If PercentageRadioButton.Checked Then
                PercentageTypeSelected()
            End If
        Catch ex As Exception
            ' A failure while getting the range or setting the generator fields is shown as a
            ' message, and the old bounds stay.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub QuantityComboBox_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles QuantityComboBox.SelectedIndexChanged

        SetMinMax()
        ' These run after SetMinMax, so the labels end with the "% of" prefix whichever option
        ' SetMinMax applied.
        PctLabel1.Text = "% of " & QuantityComboBox.Text
        PctLabel2.Text = "% of " & QuantityComboBox.Text
    End Sub

    Private Function CreateAutoGenColor(ByVal ColorIndex As Single) As Color
        Dim NewColor As Drawing.Color
        Dim blue As Integer

        ' ColorIndex is expected between 0 and 1; outside it, a channel leaves 0 to 255 and
        ' Color.FromArgb throws. Examples as (R, G, B): 0 gives (255, 0, 0), 0.4 gives (255, 0,
        ' 204), 0.5 gives (255, 255, 255) and 1 gives (255, 0, 255).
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

        ' All three generator fields must be filled, or nothing is generated and the grid is left
        ' as it is.
        If NbrLevelsRiInt.Text <> "" And MinRiDouble.Text <> "" And MaxRiDouble.Text <> "" Then

            ColorChooserDataGridView.RowCount = 0
            LevelCt = NbrLevelsRiInt.Value
            ' Minimum 10, maximum 50 and 5 levels give an interval of 10, so the values are 10,
            ' 20, 30, 40 and 50.
            Interval = (MaxRiDouble.Value - MinRiDouble.Value) / (LevelCt - 1)

            NewValue = MinRiDouble.Value
            ' Adding every row in one call raises RowsAdded once, and each row is coloured by its
            ' position.
            ColorChooserDataGridView.Rows.Add(LevelCt)
            SortButton_Click(sender, New EventArgs)

            ' Values rise from the minimum down the grid by repeated addition, so Single rounding
            ' can build up over many levels. Every generated row ends selected.
            For i = 0 To ColorChooserDataGridView.Rows.Count - 1
                ColorChooserDataGridView.Rows(i).Selected = True
                ColorChooserDataGridView.Rows(i).Cells(ValueColumn.Index).Value = NewValue
                NewValue = NewValue + Interval

            Next
        End If

    End Sub

    Private Sub UserLevelsForm_HelpButtonClicked(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        ' The help button and F1 both open the same help page through the system's default
        ' handler.
        Process.Start("http://www.support-site.example/RadiantSupport/html/Layers/ShowModelColorsJunmodelinglijlk.htm")
    End Sub

    Private Sub UserLevelsForm_HelpRequested(sender As System.Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Process.Start("http://www.support-site.example/RadiantSupport/html/Layers/ShowModelColorsJunmodelinglijlk.htm")
    End Sub

End Class
