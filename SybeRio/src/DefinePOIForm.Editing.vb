''' <summary>
''' The handlers of the form's toolbars, grid and image, and the disposal of its components. POIs
''' are added to CurrentPOISet from the regions drawn on RiBitmapCtl1, edited in the grid, and
''' saved through CurrentPOISets.
''' </summary>
Partial Public Class DefinePOIForm
    Inherits System.Windows.Forms.Form

    ''' <summary>The POI dragged by the Move tool, and the pixel it was last dragged to.</summary>
    Private mMovingPOI As POI
    Private mMoveFrom As Point

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Points on the image"

    ''' <summary>
    ''' Adds a POI with the geometry of the region drawn by the current tool, or, after the Grid
    ''' button, lays a grid of POIs over the drawn rectangle.
    ''' </summary>
    Private Sub RiBitmapCtl1_RegionDrawn(ByVal sender As Object, ByVal e As RegionDrawnEventArg) Handles RiBitmapCtl1.RegionDrawn
        If e.Region Is Nothing Then Exit Sub
        If mDrawingRectforGrid Then
            If TypeOf e.Region Is ROIRectangle Then AddGridPoints(CType(e.Region, ROIRectangle))
            Exit Sub
        End If
        If CreatingPoint Then AddPOI(e.Region)
    End Sub

    ''' <summary>
    ''' A click places the tool's region where no shape is drawn (a polygon reused in Normal drag
    ''' mode); with no tool, it makes the POI under the cursor the current one.
    ''' </summary>
    Private Sub RiBitmapCtl1_RiMouseClick(ByVal sender As Object, ByVal e As RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseClick
        If Not e.ValidLocation OrElse mLookingtoMove OrElse mDrawingRectforGrid Then Exit Sub
        If CreatingPoint Then
            If RiBitmapCtl1.DragMode = RiBitmapDragModeType.Normal AndAlso RiBitmapCtl1.VirtualDetectorRegion IsNot Nothing Then
                Dim Placed As RegionOfInterest = RiBitmapCtl1.VirtualDetectorRegion.Clone()
                Placed.LocationDistanceScale = DistanceScaleType.Pixels
                Placed.Center(mMeasurement) = New PointF(e.CCDLocation.X, e.CCDLocation.Y)
                AddPOI(Placed)
            End If
        Else
            Dim Index As Integer = CurrentPOISet.IsPointInsideofPOI(e.CCDLocation, mMeasurement)
            If Index >= 0 Then
                SetCurrentRow(Index)
                FilltheGridwiththePOISet()
            End If
        End If
    End Sub

    ''' <summary>
    ''' With the Move tool, pressing the mouse on a POI picks it up.
    ''' </summary>
    Private Sub RiBitmapCtl1_RiMouseDown(ByVal sender As Object, ByVal e As RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseDown
        If Not mLookingtoMove OrElse Not e.ValidLocation Then Exit Sub
        Dim Index As Integer = CurrentPOISet.IsPointInsideofPOI(e.CCDLocation, mMeasurement)
        If Index < 0 Then Exit Sub
        mMovingPOI = CurrentPOISet.POIs(Index)
        mMoveFrom = e.CCDLocation
        mMoving = True
        SetCurrentRow(Index)
    End Sub

    ''' <summary>
    ''' Drags the picked-up POI by the pixels the mouse moved; its location keeps its own scale.
    ''' </summary>
    Private Sub RiBitmapCtl1_RiMouseMove(ByVal sender As Object, ByVal e As RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseMove
        If Not mMoving OrElse Not e.ValidLocation Then Exit Sub
        Dim Geometry As POIGeom = mMovingPOI.POIGeometry
        Dim Scale As DistanceScaleType = Geometry.LocationDistanceScale
        Geometry.ChangeLocationDistanceScaleType(DistanceScaleType.Pixels, mMeasurement)
        Geometry.CenterLocationX += e.CCDLocation.X - mMoveFrom.X
        Geometry.CenterLocationY += e.CCDLocation.Y - mMoveFrom.Y
        Geometry.ChangeLocationDistanceScaleType(Scale, mMeasurement)
        mMoveFrom = e.CCDLocation
        RiBitmapCtl1.ROIArray = CurrentPOISet.ROIArray(mMeasurement)
    End Sub

    ''' <summary>
    ''' Puts the dragged POI down: its values are evaluated again at the new place.
    ''' </summary>
    Private Sub RiBitmapCtl1_RiMouseUp(ByVal sender As Object, ByVal e As RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseUp
        If Not mMoving Then Exit Sub
        mMoving = False
        CurrentPOISet.ClearAllStoredEvaluationsReferencePOI(mMovingPOI)
        mMovingPOI = Nothing
        FilltheGridwiththePOISet()
        ChangesMade = True
    End Sub

    ''' <summary>
    ''' The new POI takes the region's geometry and becomes the last row.
    ''' </summary>
    Private Sub AddPOI(ByVal Region As RegionOfInterest)
        Dim NewGeometry As POIGeom
        If TypeOf Region Is ROICircle Then
            NewGeometry = New POIGeomC(CType(Region, ROICircle), mMeasurement)
        ElseIf TypeOf Region Is ROIEllipse Then
            NewGeometry = New POIGeomE(CType(Region, ROIEllipse), mMeasurement)
        ElseIf TypeOf Region Is ROIRectangle Then
            NewGeometry = New POIGeomR(CType(Region, ROIRectangle), mMeasurement)
        ElseIf TypeOf Region Is ROIPolygon Then
            NewGeometry = New POIGeomP(CType(Region, ROIPolygon), mMeasurement)
        ElseIf TypeOf Region Is ROIMarker Then
            NewGeometry = New POIGeomM(CType(Region, ROIMarker), mMeasurement)
        Else
            Exit Sub
        End If

        Dim NewPOI As New POI(CurrentPOISet)
        NewPOI.POIGeometry = NewGeometry
        NewPOI.Description = My.Resources.PointString & " " & (CurrentPOISet.POIs.Count + 1)
        NewPOI.Selected = True
        CurrentPOISet.POIs.Add(NewPOI)
        SetCurrentRow(CurrentPOISet.POIs.Count - 1)
        FilltheGridwiththePOISet()
        ChangesMade = True
    End Sub

#End Region

#Region "Toolbar buttons"

    ''' <summary>
    ''' The grid tool: a rectangle drawn next on the image is filled with POIs by GridPointsForm.
    ''' </summary>
    Private Sub GridToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridToolStripButton.Click
        CrossHairsToolStripButton.Checked = False
        CircleToolStripButton.Checked = False
        EllipseToolStripButton.Checked = False
        RectangleToolStripButton.Checked = False
        PolygonToolStripButton.Checked = False
        MarkerToolStripButton.Checked = False
        MoveToolStripButton.Checked = False
        CreatingPoint = False
        Me.RiBitmapCtl1.VirtualDetectorRegion = New ROICircle(DistanceUnitType.Millimeters, 0)
        Me.RiBitmapCtl1.DragMode = RiBitmapDragModeType.RectangleDraw
        mDrawingRectforGrid = True
    End Sub

    Private Sub AddGridPoints(ByVal DrawnRectangle As ROIRectangle)
        Dim f As New GridPointsForm(DrawnRectangle, mMeasurement)
        f.POISetGeometryDistanceUnit = CurrentPOISet.GeometryDistanceUnit
        f.PhotoTerm = CurrentPOISet.PhotometricTermType
        f.ShowDialog()

        ' One rectangle makes one grid; the form goes back to the crosshairs.
        mDrawingRectforGrid = False
        Me.RiBitmapCtl1.DragMode = RiBitmapDragModeType.Normal
        CrossHairsToolStripButton.Checked = True

        ' POIs stays Nothing unless Create was pressed.
        If f.POIs Is Nothing Then Exit Sub
        For Each NewPOI As POI In f.POIs
            NewPOI.POISetObj = CurrentPOISet
            CurrentPOISet.POIs.Add(NewPOI)
        Next
        SetCurrentRow(CurrentPOISet.POIs.Count - 1)
        FilltheGridwiththePOISet()
        ChangesMade = True
    End Sub

    ''' <summary>
    ''' Puts a POI in the current set for every bright spot (LED) of the luminance image: pixels
    ''' above FindLedsThreshold percent of the maximum are grouped into spots, and each spot gets a
    ''' circle of its own area.
    ''' </summary>
    Private Sub FindLEDsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FindLEDsButton.Click
        Dim NbrSpots As Integer
        Dim LEDThreshold As New Threshold(FindLedsThreshold, ImageProcess.ThresholdMethod.PercentOfMax, ImageProcess.ThresholdType.Floor, 0)
        Dim Bright As Measurement = ImageProcess.Threshold(mMeasurement, TristimType.TrisY, LEDThreshold, Rectangle.Empty)
        Dim Spots As Measurement = ImageProcess.Segment(Bright, TristimType.TrisY, 1, NbrSpots, Rectangle.Empty)

        Me.Cursor = Cursors.WaitCursor
        For Each LED As ROIDotDefect In ImageProcess.GetDefectList(Spots, TristimType.TrisY, 1)
            Dim NewPOI As New POI(CurrentPOISet)
            NewPOI.POIGeometry = New POIGeomC(LED.ROICircle, mMeasurement)
            NewPOI.Description = My.Resources.PointString & " " & (CurrentPOISet.POIs.Count + 1)
            NewPOI.Selected = True
            CurrentPOISet.POIs.Add(NewPOI)
        Next
        Me.Cursor = Cursors.Default

        FilltheGridwiththePOISet()
        ChangesMade = True
    End Sub

    ''' <summary>
    ''' Evaluates every POI of the set again and shows the new values.
    ''' </summary>
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        CurrentPOISet.ClearAllStoredEvaluations()
        FilltheGridwiththePOISet()
    End Sub

    Private Sub MeasurementSetupBindingNavigatorSaveAsItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MeasurementSetupBindingNavigatorSaveAsItem.Click
        ' Commits any cell still being edited so its value is part of the saved set.
        POIDataGridView.EndEdit()
        SaveasNewChanges()
    End Sub

    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        DefinePOIForm_HelpRequested(Me, New HelpEventArgs(MousePosition))
    End Sub

#End Region

#Region "POI database"

    ''' <summary>
    ''' Makes a new POI database from the master copy and opens it.
    ''' </summary>
    Private Sub NewDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewDB.Click
        If CheckForChanges() Then
            Dim Dlg As New SaveFileDialog
            Dlg.Filter = "POIDb (*.sdf)|*.sdf"
            If Dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                System.IO.File.Copy(System.IO.Path.Combine(CommonFunctions.DLLPath(), "PointsofInterest", "Data", "RiPoints_Master.sdf"), Dlg.FileName, True)
                OpenPOIDatabase(Dlg.FileName)
            End If
        End If
        mbCancelChange = False
    End Sub

    Private Sub OpenDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenDB.Click
        If CheckForChanges() Then
            Dim Dlg As New OpenFileDialog
            Dlg.Filter = "POIDb (*.sdf)|*.sdf|All Files (*.*)|*.*"
            If Dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                OpenPOIDatabase(Dlg.FileName)
            End If
        End If
        mbCancelChange = False
    End Sub

    ''' <summary>
    ''' The database becomes the current one of CurrentPOISets and, through CurrentPOIDB, of the
    ''' POISets made later; its sets are loaded into the combo box.
    ''' </summary>
    Private Sub OpenPOIDatabase(ByVal FileName As String)
        CurrentPOISets.SetPOIDatabase(FileName)
        My.Settings.CurrentPOIDB = FileName
        Me.Text = "Define Points of Interest - " & Me.CurrentPOISets.POIDBName
        LoadPOISetComboBox(0)
    End Sub

    ''' <summary>
    ''' Copies sets between the current POI database and another one; the combo box then lists
    ''' the sets the current database holds afterwards.
    ''' </summary>
    Private Sub ImportExportDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportExportDB.Click
        If CheckForChanges() Then
            Dim f As New POIImportExportForm(CurrentPOISets.POIDBName)
            f.ShowDialog()
            ' The form's own POISets point the shared connection setting at the databases they
            ' open; it is pointed back at the current one.
            CurrentPOISets.SetPOIDatabase(CurrentPOISets.POIDBName)
            LoadPOISetComboBox(CurrentPOISet.ID)
        End If
        mbCancelChange = False
    End Sub

#End Region

#Region "Grid"

    Private Sub DeleteToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripButton.Click
        DeleteCurrentPOI()
    End Sub

    ''' <summary>
    ''' Removes the POI of the current row from the set and from the groups that hold it.
    ''' </summary>
    Private Sub DeleteCurrentPOI()
        If POIDataGridView.CurrentCell Is Nothing Then Exit Sub
        Dim Index As Integer = POIDataGridView.CurrentCell.RowIndex
        Dim Removed As POI = CurrentPOISet.POIs(Index)
        CurrentPOISet.ClearAllStoredEvaluationsReferencePOI(Removed)
        For Each ThisPOI As POI In CurrentPOISet.POIs
            If TypeOf ThisPOI.POIGeometry Is POIGeomSubset Then CType(ThisPOI.POIGeometry, POIGeomSubset).POIlist.Remove(Removed)
        Next
        CurrentPOISet.POIs.RemoveAt(Index)
        SetCurrentRow(Math.Max(0, Math.Min(Index, CurrentPOISet.POIs.Count - 1)))
        FilltheGridwiththePOISet()
        ChangesMade = True
    End Sub

    Private Sub MoveUpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveUpToolStripButton.Click
        If POIDataGridView.CurrentCell Is Nothing Then Exit Sub
        SwapPOIs(POIDataGridView.CurrentCell.RowIndex, POIDataGridView.CurrentCell.RowIndex - 1)
    End Sub

    Private Sub MoveDownToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveDownToolStripButton.Click
        If POIDataGridView.CurrentCell Is Nothing Then Exit Sub
        SwapPOIs(POIDataGridView.CurrentCell.RowIndex, POIDataGridView.CurrentCell.RowIndex + 1)
    End Sub

    ''' <summary>
    ''' Swaps the POI of row Index with the one of row NewIndex; the moved POI stays current.
    ''' </summary>
    Private Sub SwapPOIs(ByVal Index As Integer, ByVal NewIndex As Integer)
        If NewIndex < 0 OrElse NewIndex >= CurrentPOISet.POIs.Count Then Exit Sub
        Dim Moved As POI = CurrentPOISet.POIs(Index)
        CurrentPOISet.POIs(Index) = CurrentPOISet.POIs(NewIndex)
        CurrentPOISet.POIs(NewIndex) = Moved
        CurrentColumn = POIDataGridView.CurrentCell.ColumnIndex
        SetCurrentRow(NewIndex)
        FilltheGridwiththePOISet()
        ChangesMade = True
    End Sub

    ''' <summary>
    ''' Adds a copy of the current row's POI as the last row.
    ''' </summary>
    Private Sub CopyToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripButton.Click
        If POIDataGridView.CurrentCell Is Nothing Then Exit Sub
        CurrentPOISet.POIs.Add(CurrentPOISet.POIs(POIDataGridView.CurrentCell.RowIndex).Clone())
        SetCurrentRow(CurrentPOISet.POIs.Count - 1)
        FilltheGridwiththePOISet()
        ChangesMade = True
    End Sub

    ''' <summary>
    ''' Makes a group of the selected POIs; EditSubsetDialog sets its members and type, and the
    ''' group is added on OK.
    ''' </summary>
    Private Sub ToolStripButtonCreateGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonCreateGroup.Click
        Dim Members As New List(Of POI)
        For Each ThisPOI As POI In CurrentPOISet.POIs
            If ThisPOI.Selected Then Members.Add(ThisPOI)
        Next
        Dim Group As New POI(CurrentPOISet)
        Group.POIGeometry = New POIGeomSubset(Members)
        Group.Description = "Group " & (CurrentPOISet.POIs.Count + 1)

        Dim f As New EditSubsetDialog
        f.CurrentPOISet = CurrentPOISet
        f.geometry = CType(Group.POIGeometry, POIGeomSubset)
        f.currentPOI = Group
        If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
            CurrentPOISet.POIs.Add(Group)
            SetCurrentRow(CurrentPOISet.POIs.Count - 1)
            FilltheGridwiththePOISet()
            ChangesMade = True
        End If
    End Sub

    ''' <summary>
    ''' Makes row Index the current row and its POI the current POI.
    ''' </summary>
    Private Sub SetCurrentRow(ByVal Index As Integer)
        CurrentRow = Index
        For Each ThisPOI As POI In CurrentPOISet.POIs
            ThisPOI.CurrentPOI = False
        Next
    End Sub

    ''' <summary>
    ''' Check boxes and combo boxes commit at once, so CellValueChanged follows the click.
    ''' </summary>
    Private Sub POIDataGridView_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles POIDataGridView.CurrentCellDirtyStateChanged
        If POIDataGridView.IsCurrentCellDirty Then
            POIDataGridView.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    ''' <summary>
    ''' Writes an edited description, location, area or view angle correction into its POI. The
    ''' grid is filled again by Timer1, after the grid has finished the edit.
    ''' </summary>
    Private Sub POIDataGridView_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles POIDataGridView.CellValueChanged
        If GridFilling OrElse e.RowIndex < 0 OrElse e.RowIndex >= CurrentPOISet.POIs.Count Then Exit Sub
        Dim ThisPOI As POI = CurrentPOISet.POIs(e.RowIndex)
        Dim Value As Object = POIDataGridView.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        If Value Is Nothing OrElse IsDBNull(Value) Then Exit Sub

        Select Case e.ColumnIndex
            Case DescriptionColumn.Index
                ThisPOI.Description = CStr(Value)
            Case LocationScalingColumn.Index
                ThisPOI.POIGeometry.ChangeLocationDistanceScaleType(CType(CInt(Value), DistanceScaleType), mMeasurement)
            Case LocationXColumn.Index
                ThisPOI.POIGeometry.CenterLocationX = CSng(Value)
            Case LocationYColumn.Index
                ThisPOI.POIGeometry.CenterLocationY = CSng(Value)
            Case AreaColumn.Index
                ThisPOI.SetAreainMeasurementUnits(mMeasurement, CSng(Value))
            Case XCorrColumn.Index
                ThisPOI.POIGeometry.Xcorr = CSng(Value)
            Case YCorrColumn.Index
                ThisPOI.POIGeometry.Ycorr = CSng(Value)
            Case ZCorrColumn.Index
                ThisPOI.POIGeometry.Zcorr = CSng(Value)
            Case Else
                Exit Sub
        End Select

        CurrentPOISet.ClearAllStoredEvaluationsReferencePOI(ThisPOI)
        CurrentColumn = e.ColumnIndex
        SetCurrentRow(e.RowIndex)
        ChangesMade = True
        ' Rows cannot be rebuilt inside the grid's own value change.
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        FilltheGridwiththePOISet()
    End Sub

    ''' <summary>
    ''' Delete removes the current row's POI; moving between rows makes the new row's POI the
    ''' current one, so its group members are coloured.
    ''' </summary>
    Private Sub POIDataGridView_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles POIDataGridView.KeyUp
        If e.KeyCode = Keys.Delete Then
            DeleteCurrentPOI()
        ElseIf (e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down) AndAlso POIDataGridView.CurrentCell IsNot Nothing Then
            SetCurrentRow(POIDataGridView.CurrentCell.RowIndex)
            CurrentColumn = POIDataGridView.CurrentCell.ColumnIndex
            CurrentPOISet.POIs(CurrentRow).CurrentPOI = True
            colorGrid()
        End If
    End Sub

    ''' <summary>
    ''' Numbers the rows in the row header; the number is the POI's place in the set.
    ''' </summary>
    Private Sub POIDataGridView_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles POIDataGridView.RowPostPaint
        Dim HeaderBounds As New Rectangle(e.RowBounds.Left, e.RowBounds.Top, POIDataGridView.RowHeadersWidth, e.RowBounds.Height)
        TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString, POIDataGridView.RowHeadersDefaultCellStyle.Font, HeaderBounds, POIDataGridView.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)
    End Sub

#End Region

#Region "Form"

    ''' <summary>
    ''' Escape leaves the current tool for the crosshairs.
    ''' </summary>
    Private Sub DefinePOIForm_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            CrossHairsToolStripButton.Checked = True
            CrossHairsToolStripButton_Click(CrossHairsToolStripButton, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Unsaved changes are offered for saving; Cancel keeps the form open. Without prompts they
    ''' are saved.
    ''' </summary>
    Private Sub DefinePOIForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Stop()
        POIDataGridView.EndEdit()
        If NoPrompt Then
            If ChangesMade Then SaveChanges()
        ElseIf Not CheckForChanges() Then
            e.Cancel = True
        End If
        mbCancelChange = False
    End Sub

#End Region

End Class
