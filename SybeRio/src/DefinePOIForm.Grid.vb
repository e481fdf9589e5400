' Keeps the point-of-interest grid and the bitmap control in step for the current POI set. The
' tool buttons behave like a radio group: each click unchecks the others, then sets the bitmap
' control's drag mode and the template region used to draw a new POI. FilltheGridwiththePOISet
' rebuilds every row from CurrentPOISet.POIs. It first hides all result columns so
' PutEvaluationsintoRow can show only those some POI reports, then restores the current cell,
' sends the set's ROIs to the bitmap and lets colorGrid shade the rows. New and edited sets go
' through DefinePOIPropertiesForm and, on OK only, are saved and reselected in the set combo box
' by ID.
Partial Public Class DefinePOIForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Measurement that supplies units for new sets, resolves POI geometry into ROIs, and computes
    ''' the evaluations and areas shown in the grid.
    ''' </summary>
    Private mMeasurement As Measurement
    ''' <summary>
    ''' True only while the marker tool is checked; cleared when the marker is unchecked or the move
    ''' tool is clicked.
    ''' </summary>
    Private CreatingPoint As Boolean
    Private CurrentPOISet As POISet
    Private CurrentPOISets As POISets
    ''' <summary>
    ''' Row and column of the cell reselected after each refill; used only when both fall inside the
    ''' rebuilt grid.
    ''' </summary>
    Private CurrentRow As Integer
    Private CurrentColumn As Integer
    ''' <summary>
    ''' True only while FilltheGridwiththePOISet is writing cell values, so those writes can be told
    ''' apart from edits typed by the user.
    ''' </summary>
    Private GridFilling As Boolean
    ''' <summary>
    ''' Cleared when a focus-mode set is created through the NoPrompt path of CreateNewPOISet.
    ''' </summary>
    Private FromFocusMode As Boolean
    ''' <summary>
    ''' True once the POI set on screen differs from the one in the database.
    ''' </summary>
    Private ChangesMade As Boolean
    Private CurrentIndex As Integer
    ''' <summary>
    ''' Sort mode given to the grid's sortable columns (SetSortMode); Automatic leaves them as the
    ''' designer set them.
    ''' </summary>
    Friend SortMode As DataGridViewColumnSortMode = DataGridViewColumnSortMode.Automatic

    ''' <summary>
    ''' The last POI of the current set with the given geometry type, or Nothing; a new region of
    ''' that type starts as a copy of it.
    ''' </summary>
    Private Function FindLastGeometryROITypeMatch(ByVal GeometryType As POISets.GeometryROIType) As POI
        ' With no set or no POI list there is nothing to copy, so the caller falls back to a fresh
        ' region.
        If CurrentPOISet Is Nothing OrElse CurrentPOISet.POIs Is Nothing Then Return Nothing
        ' Scans backwards so the newest match wins, e.g. markers at indexes 1 and 4 return the POI
        ' at 4.
        For i As Integer = CurrentPOISet.POIs.Count - 1 To 0 Step -1
            If CurrentPOISet.POIs(i).GeometryROIType = GeometryType Then Return CurrentPOISet.POIs(i)
        Next
        Return Nothing
    End Function

#Region "Tools"
    ''' <summary>
    ''' The branch follows the marker button's Checked state as it stands when this handler runs, so
    ''' the same click either arms or disarms marker drawing.
    ''' </summary>
    Private Sub MarkerToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkerToolStripButton.Click
        CrossHairsToolStripButton.Checked = False
        EllipseToolStripButton.Checked = False
        RectangleToolStripButton.Checked = False
        PolygonToolStripButton.Checked = False
        CircleToolStripButton.Checked = False
        MoveToolStripButton.Checked = False
        If MarkerToolStripButton.Checked = True Then
            CreatingPoint = True
            RiBitmapCtl1.DragMode = RiBitmapDragModeType.MarkerDraw
            Dim ROIforMarker As POI = FindLastGeometryROITypeMatch(POISets.GeometryROIType.Marker)
            If ROIforMarker IsNot Nothing Then
                ' Reuses the geometry of the most recent marker, resolved against the measurement,
                ' so a new marker matches the previous one.
                RiBitmapCtl1.VirtualDetectorRegion = ROIforMarker.POIGeometry.ROI(mMeasurement)
            Else
                ' With no earlier marker, a new marker region is sized from MarkerSize; the cast
                ' reaches the size property through VirtualDetectorRegion.
                RiBitmapCtl1.VirtualDetectorRegion = New ROIMarker()
                CType(RiBitmapCtl1.VirtualDetectorRegion, ROIMarker).MarkerSize = MarkerSize
            End If
        Else
            ' Disarming resets the template to a circle and the drag mode to Normal, and checks
            ' the crosshairs tool so one tool stays selected.
            RiBitmapCtl1.VirtualDetectorRegion = New ROICircle()
            CreatingPoint = False
            RiBitmapCtl1.DragMode = RiBitmapDragModeType.Normal
            CrossHairsToolStripButton.Checked = True
        End If
        ' Every tool change clears the grid-rectangle drawing flag so a half-finished grid
        ' rectangle is not carried into the new tool.
        mDrawingRectforGrid = False
    End Sub

    ''' <summary>
    ''' Runs on both checking and unchecking, including the uncheck done by the marker handler, so
    ''' drag mode always follows the button. While checked, dragging draws a rectangle to pick POIs
    ''' to move.
    ''' </summary>
    Private Sub MoveToolStripButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToolStripButton.CheckedChanged
        mLookingtoMove = MoveToolStripButton.Checked
        If MoveToolStripButton.Checked = False Then
            RiBitmapCtl1.DragMode = RiBitmapDragModeType.Normal
        Else
            RiBitmapCtl1.DragMode = RiBitmapDragModeType.RectangleDraw
        End If
        mDrawingRectforGrid = False
    End Sub

    ''' <summary>
    ''' Only unchecks the other tools and resets the template region; the drag mode for moving is
    ''' set by the CheckedChanged handler.
    ''' </summary>
    Private Sub MoveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveToolStripButton.Click
        CrossHairsToolStripButton.Checked = False
        EllipseToolStripButton.Checked = False
        RectangleToolStripButton.Checked = False
        CircleToolStripButton.Checked = False
        PolygonToolStripButton.Checked = False
        MarkerToolStripButton.Checked = False
        RiBitmapCtl1.VirtualDetectorRegion = New ROICircle()
        CreatingPoint = False
    End Sub
#End Region

    ''' <summary>
    ''' Hides all 20 result columns before a refill; each reappears only if at least one POI reports
    ''' that evaluation type.
    ''' </summary>
    Private Sub Closeupvaluecolumns()
        LuminanceColumn.Visible = False
        PcntOfCenterColumn.Visible = False
        PcntofMaxColumn.Visible = False
        ColorCxColumn.Visible = False
        ColorCyColumn.Visible = False
        ColoruColumn.Visible = False
        ColorvColumn.Visible = False
        CCTColumn.Visible = False
        SemuColumn.Visible = False
        MaxLumColumn.Visible = False
        MinLumColumn.Visible = False
        StdDevColumn.Visible = False
        StdDevOverAvgColumn.Visible = False
        DominantWavelengthColumn.Visible = False
        LStarColumn.Visible = False
        astarColumn.Visible = False
        bstarColumn.Visible = False
        groupMinPOIColumn.Visible = False
        groupMaxPOIColumn.Visible = False
        groupMinDivMaxColumn.Visible = False
    End Sub

    ''' <summary>
    ''' Writes each evaluation into the column matching its type and makes that column visible.
    ''' Visibility is never turned back off here, so a column shown for one row stays shown, with
    ''' empty cells in rows that lack it. Types with no case are skipped.
    ''' </summary>
    Private Sub PutEvaluationsintoRow(ByVal Row As Integer, ByVal TestPOI As POI)
        Dim TheEval As EvaluationClass() = TestPOI.GetEvaluations(mMeasurement, False)
        Dim EvalItem As EvaluationClass
        For Each EvalItem In TheEval
            Select Case EvalItem.EvaluationCriteria.EvaluationType
                Case POISets.EvaluationType.CCT
                    POIDataGridView.Rows(Row).Cells(CCTColumn.Index).Value = EvalItem.Value
                    CCTColumn.Visible = True
                Case POISets.EvaluationType.Cx
                    POIDataGridView.Rows(Row).Cells(ColorCxColumn.Index).Value = EvalItem.Value
                    ColorCxColumn.Visible = True
                Case POISets.EvaluationType.Cy
                    POIDataGridView.Rows(Row).Cells(ColorCyColumn.Index).Value = EvalItem.Value
                    ColorCyColumn.Visible = True
                Case POISets.EvaluationType.Luminance
                    POIDataGridView.Rows(Row).Cells(LuminanceColumn.Index).Value = EvalItem.Value
                    LuminanceColumn.Visible = True
                Case POISets.EvaluationType.LumMax
                    POIDataGridView.Rows(Row).Cells(MaxLumColumn.Index).Value = EvalItem.Value
                    MaxLumColumn.Visible = True
                Case POISets.EvaluationType.LumMin
                    POIDataGridView.Rows(Row).Cells(MinLumColumn.Index).Value = EvalItem.Value
                    MinLumColumn.Visible = True
                Case POISets.EvaluationType.LumPOIStdDev
                    POIDataGridView.Rows(Row).Cells(StdDevColumn.Index).Value = EvalItem.Value
                    StdDevColumn.Visible = True
                Case POISets.EvaluationType.LumPOIStdDevOverAvg
                    POIDataGridView.Rows(Row).Cells(StdDevOverAvgColumn.Index).Value = EvalItem.Value
                    StdDevOverAvgColumn.Visible = True
                Case POISets.EvaluationType.PcntCenterLum
                    POIDataGridView.Rows(Row).Cells(PcntOfCenterColumn.Index).Value = EvalItem.Value
                    PcntOfCenterColumn.Visible = True
                Case POISets.EvaluationType.PcntMaxLum
                    POIDataGridView.Rows(Row).Cells(PcntofMaxColumn.Index).Value = EvalItem.Value
                    PcntofMaxColumn.Visible = True
                Case POISets.EvaluationType.SEMU
                    POIDataGridView.Rows(Row).Cells(SemuColumn.Index).Value = EvalItem.Value
                    SemuColumn.Visible = True
                Case POISets.EvaluationType.Cu
                    POIDataGridView.Rows(Row).Cells(ColoruColumn.Index).Value = EvalItem.Value
                    ColoruColumn.Visible = True
                Case POISets.EvaluationType.Cv
                    POIDataGridView.Rows(Row).Cells(ColorvColumn.Index).Value = EvalItem.Value
                    ColorvColumn.Visible = True
                Case POISets.EvaluationType.DominantWavelength
                    POIDataGridView.Rows(Row).Cells(DominantWavelengthColumn.Index).Value = EvalItem.Value
                    DominantWavelengthColumn.Visible = True
                Case POISets.EvaluationType.LStar
                    POIDataGridView.Rows(Row).Cells(LStarColumn.Index).Value = EvalItem.Value
                    LStarColumn.Visible = True
                Case POISets.EvaluationType.astar
                    POIDataGridView.Rows(Row).Cells(astarColumn.Index).Value = EvalItem.Value
                    astarColumn.Visible = True
                Case POISets.EvaluationType.bstar
                    POIDataGridView.Rows(Row).Cells(bstarColumn.Index).Value = EvalItem.Value
                    bstarColumn.Visible = True
                Case POISets.EvaluationType.groupMinLv
                    POIDataGridView.Rows(Row).Cells(groupMinPOIColumn.Index).Value = EvalItem.Value
                    groupMinPOIColumn.Visible = True
                Case POISets.EvaluationType.groupMaxLv
                    POIDataGridView.Rows(Row).Cells(groupMaxPOIColumn.Index).Value = EvalItem.Value
                    groupMaxPOIColumn.Visible = True
                Case POISets.EvaluationType.groupMinDivMaxLv
                    POIDataGridView.Rows(Row).Cells(groupMinDivMaxColumn.Index).Value = EvalItem.Value
                    groupMinDivMaxColumn.Visible = True
            End Select
        Next
    End Sub

    Private Sub FilltheGridwiththePOISet()
        GridFilling = True
        Dim RowNumber As Integer = 0
        Dim AtLeastOneArea As Boolean = False
        Closeupvaluecolumns()

        ' Clearing first means each Rows.Add appends at RowNumber, keeping rows and POIs aligned.
        POIDataGridView.Rows.Clear()
        For Each ThisPOI As POI In CurrentPOISet.POIs
            ' next POI description
            POIDataGridView.Rows.Add()
            POIDataGridView.Rows(RowNumber).Cells("DescriptionColumn").Value = ThisPOI.Description
            POIDataGridView.Rows(RowNumber).Cells("GeometryColumn").Value = ThisPOI.ROITypeLabel
            POIDataGridView.Rows(RowNumber).Cells(SelectColumn.Index).Value = ThisPOI.Selected

            ' next evaluation
            If ThisPOI.EvaluationTypes.Count = 1 Then
                POIDataGridView.Rows(RowNumber).Cells("EvaluationColumn").Value = ThisPOI.EvaluationTypes(0).GetEvaluationName(CurrentPOISet.UsePixelSum)
            ElseIf ThisPOI.EvaluationTypes.Count > 1 Then
                POIDataGridView.Rows(RowNumber).Cells("EvaluationColumn").Value = "Combo"
            Else
                POIDataGridView.Rows(RowNumber).Cells("EvaluationColumn").Value = My.Resources.NoneString
            End If

            ' next Location
            POIDataGridView.Rows(RowNumber).Cells("LocationScalingColumn").Value = ThisPOI.POIGeometry.LocationDistanceScale
            POIDataGridView.Rows(RowNumber).Cells("LocationXColumn").Value = ThisPOI.POIGeometry.CenterLocationX
            POIDataGridView.Rows(RowNumber).Cells("LocationYColumn").Value = ThisPOI.POIGeometry.CenterLocationY
            POIDataGridView.Rows(RowNumber).Cells("XCorrColumn").Value = ThisPOI.POIGeometry.Xcorr
            POIDataGridView.Rows(RowNumber).Cells("YCorrColumn").Value = ThisPOI.POIGeometry.Ycorr
            POIDataGridView.Rows(RowNumber).Cells("ZCorrColumn").Value = ThisPOI.POIGeometry.Zcorr

            ' next area
            If ThisPOI.AreaEntry Then
                POIDataGridView.Rows(RowNumber).Cells(AreaColumn.Index).Value = ThisPOI.AreainMeasurementUnits(mMeasurement)
                AtLeastOneArea = True
            End If

            ' next put evaluations into the grid
            PutEvaluationsintoRow(RowNumber, ThisPOI)
            RowNumber = RowNumber + 1
        Next

        AreaColumn.Visible = AtLeastOneArea
        ' Both bounds are checked (non-short-circuit And), so a stale row or column from a larger
        ' grid is ignored instead of throwing.
        If CurrentRow < POIDataGridView.Rows.Count And CurrentColumn < POIDataGridView.Columns.Count Then
            POIDataGridView.CurrentCell = POIDataGridView.Rows(CurrentRow).Cells(CurrentColumn)
            ' Marks the POI under the restored cell as current, which colorGrid reads to choose
            ' the highlighted subset.
            CurrentPOISet.POIs(CurrentRow).CurrentPOI = True
        End If
        ' The ROI array is rebuilt after the rows so the bitmap shows the same set as the grid.
        RiBitmapCtl1.ROIArray = CurrentPOISet.ROIArraywithValues(mMeasurement)
        colorGrid()
        GridFilling = False
    End Sub

    ''' <summary>
    ''' Takes the last POI flagged as current. If it has subset geometry, its row is green, its
    ''' member POIs' rows are yellow and every other row is white. Otherwise every row is white. For
    ''' example, with POI 2 a subset of POIs 0 and 3, rows 0 and 3 are yellow, row 2 is green and
    ''' row 1 is white.
    ''' </summary>
    Private Sub colorGrid()
        Dim selectedPOIColor = Color.Yellow
        Dim subsetColor = Color.MediumSpringGreen
        Dim noOverlay = Color.White
        Dim selectedRowIndex As Integer = -1
        For row As Integer = 0 To CurrentPOISet.POIs.Count() - 1
            If CurrentPOISet.POIs(row).CurrentPOI Then
                selectedRowIndex = row
            End If
        Next
        If selectedRowIndex < 0 OrElse Not TypeOf (CurrentPOISet.POIs(selectedRowIndex).POIGeometry) Is POIGeomSubset Then
            For Each r As DataGridViewRow In POIDataGridView.Rows
                For Each c As DataGridViewCell In r.Cells()
                    c.Style.BackColor = noOverlay
                Next
            Next
        Else
            For Each r As DataGridViewRow In POIDataGridView.Rows
                If r.Index = selectedRowIndex Then
                    For Each c As DataGridViewCell In r.Cells()
                        c.Style.BackColor = subsetColor
                    Next
                Else
                    Dim subsetGeometry = CType(CurrentPOISet.POIs(selectedRowIndex).POIGeometry, POIGeomSubset)
                    ' Membership is tested on POI objects, and r.Index maps rows to POIs through
                    ' the row-equals-index layout built by the fill.
                    If subsetGeometry.POIlist.Contains(CurrentPOISet.POIs(r.Index)) Then
                        For Each c As DataGridViewCell In r.Cells()
                            c.Style.BackColor = selectedPOIColor
                        Next
                    Else
                        For Each c As DataGridViewCell In r.Cells()
                            c.Style.BackColor = noOverlay
                        Next
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The new set takes its distance unit, spectral response and photometric term and unit from
    ''' the measurement. Pixel-sum mode follows whether the find-LEDs button is visible.
    ''' </summary>
    Private Sub CreateNewPOISet()
        Dim NewPOISet As New POISet()
        NewPOISet.GeometryDistanceUnit = mMeasurement.DistanceUnit
        NewPOISet.SpectralResponseType = mMeasurement.SpectralResponse
        NewPOISet.PhotometricTermType = mMeasurement.PhotometricTerm
        NewPOISet.PhotometricUnitType = mMeasurement.PhotometricUnit
        NewPOISet.UsePixelSum = FindLEDsButton.Visible
        Dim Dlg As New DefinePOIPropertiesForm(NewPOISet, mMeasurement)
        ' In the no-prompt path, any earlier "Focus Mode POI Set" is deleted by description so
        ' only one exists. The new set becomes current before the dialog opens, and the dialog is
        ' locked: description, unit and pixel-sum fields are fixed, and Cancel is hidden.
        If NoPrompt Then
            CurrentPOISets.DeletePOISetFromDatabaseByDescription("Focus Mode POI Set")
            CurrentPOISet = NewPOISet
            CurrentPOISet.POISetDescription = "Focus Mode POI Set"
            FromFocusMode = False
            Dlg.DistanceUnitTermComboBox.Enabled = False
            Dlg.Cancel_Button.Visible = False
            Dlg.chkUsePixelSum.Visible = False
            Dlg.POIDescriptionTextBox.Enabled = False
        End If
        ' Only OK saves the set and reloads the combo box on its ID. Otherwise, outside the
        ' no-prompt path, the new set is dropped and CurrentPOISet keeps its previous value.
        If Dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CurrentPOISet = NewPOISet
            SaveChanges()
            LoadPOISetComboBox(CurrentPOISet.ID)
        End If
    End Sub

    Private Sub NewPOISetToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewPOISetToolStripButton.Click
        ' A new set is started only when CheckForChanges returns True; mbCancelChange is reset in
        ' either case.
        If (CheckForChanges()) Then
            CreateNewPOISet()
        End If
        mbCancelChange = False
    End Sub

    ''' <summary>
    ''' Opens the properties dialog on the current set itself, not on a copy, and saves and
    ''' reselects it by ID only when the dialog returns OK.
    ''' </summary>
    Private Sub DefinePOIToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefineToolStripButton.Click
        Dim Dlg As New DefinePOIPropertiesForm(CurrentPOISet, mMeasurement)
        If Dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SaveChanges()
            LoadPOISetComboBox(CurrentPOISet.ID)
        End If
    End Sub
End Class
