' Lets the user edit a set of points of interest shown in POIDataGridView and choose, save or
' save-as the set being edited. Clicking a geometry cell opens the edit dialog for that shape, the
' evaluation cell opens an evaluation dialog, and the select column toggles selection. Each
' accepted edit writes into CurrentPOISet, refills the grid with FilltheGridwiththePOISet and sets
' ChangesMade, which SaveChanges clears after writing through CurrentPOISets. Load reads the
' Allow* flags, so they must be set before the form is shown. Switching sets goes through
' CheckForChanges, and mbCancelChange makes the handler skip the SelectedIndexChanged raised when
' a cancelled switch restores the old selection.
Imports SybeRioCS31
Imports RiPOSDB31Engine
Imports System.Drawing

Partial Public Class DefinePOIForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles clicks in the grid's content cells. Row indexes are assumed to match indexes in
    ''' CurrentPOISet.POIs, and CurrentRow and CurrentColumn are recorded before any dialog opens.
    ''' </summary>
    Private Sub POIDataGridView_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles POIDataGridView.CellContentClick
        ' A row index of -1 is the column header row, which has no POI.
        If e.RowIndex < 0 Then Exit Sub
        CurrentRow = e.RowIndex
        CurrentColumn = e.ColumnIndex
        If POIDataGridView.Columns(e.ColumnIndex).Name = "GeometryColumn" Then

            ' Subset geometries skip the View Angle Correction prompt and go straight to their
            ' dialog.
            If Not TypeOf CurrentPOISet.POIs(e.RowIndex).POIGeometry Is POIGeomSubset Then
                ' A correction factor other than 1 on any axis counts as a correction. Yes resets
                ' all three factors and goes on to edit, No keeps them and goes on to edit, and
                ' Cancel drops the click.
                If CurrentPOISet.POIs(e.RowIndex).POIGeometry.Xcorr <> 1 OrElse CurrentPOISet.POIs(e.RowIndex).POIGeometry.Ycorr <> 1 OrElse CurrentPOISet.POIs(e.RowIndex).POIGeometry.Zcorr <> 1 Then
                    'we need to let them know their geometry is magnified and do they want to reset the magnification
                    Dim dr As DialogResult = MessageBox.Show("The POI geometry you are attempting to edit has a View Angle Correction applied to it.  Do you wish to reset the View Angle Correction for this POI?", "POI View Angle Correction", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    If dr = Windows.Forms.DialogResult.Yes Then
                        CurrentPOISet.POIs(e.RowIndex).POIGeometry.Xcorr = 1
                        CurrentPOISet.POIs(e.RowIndex).POIGeometry.Ycorr = 1
                        CurrentPOISet.POIs(e.RowIndex).POIGeometry.Zcorr = 1

                        ' Refills the grid now so it shows the reset factors before the edit
                        ' dialog opens.
                        FilltheGridwiththePOISet()
                    ElseIf dr = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                End If
            End If

            ' Shared by every apply-to-all loop below and by the evaluation loop.
            Dim iLoop As Integer
            If CurrentPOISet.POIs(e.RowIndex).GeometryROIType = POISets.GeometryROIType.Circle Then
                Dim f As New EditCircleDialog(mMeasurement)
                f.CircleRegion = CurrentPOISet.POIs(e.RowIndex).POIGeometry
                f.PhotoTerm = CurrentPOISet.PhotometricTermType

                ' CellLocation gives the cell's top-left corner on screen. Subtracting the dialog
                ' height puts the dialog's bottom edge on that corner, above the row. For example,
                ' a cell at (400, 300) and a dialog 200 high give (400, 100).
                f.Location = CellLocation(e.ColumnIndex, e.RowIndex) - New Size(0, f.Size.Height)
                f.CurrentPOI = CurrentPOISet.POIs(e.RowIndex)

                If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    CurrentPOISet.POIs(e.RowIndex).POIGeometry = f.CircleRegion
                    ' The geometry has changed, so stored evaluations that refer to this POI are
                    ' cleared.
                    CurrentPOISet.ClearAllStoredEvaluationsReferencePOI(CurrentPOISet.POIs(e.RowIndex))
                    ' Apply-to-all copies only the size and distance scale to the other circles.
                    ' Their positions stay put, and module rows are skipped.
                    If f.ApplyToAllCircles Then
                        For iLoop = 0 To POIDataGridView.RowCount - 1
                            If CurrentPOISet.POIs(iLoop).IsModule Then Continue For
                            If CurrentPOISet.POIs(iLoop).GeometryROIType = POISets.GeometryROIType.Circle Then
                                ' The cast relies on rows of type Circle holding POIGeomC
                                ' geometry.
                                CType(CurrentPOISet.POIs(iLoop).POIGeometry, POIGeomC).GeometryDistanceScale = f.CircleRegion.GeometryDistanceScale
                                CType(CurrentPOISet.POIs(iLoop).POIGeometry, POIGeomC).Diameter = f.CircleRegion.Diameter
                            End If
                        Next
                    End If
                    FilltheGridwiththePOISet()
                    ChangesMade = True
                End If

            ElseIf CurrentPOISet.POIs(e.RowIndex).GeometryROIType = POISets.GeometryROIType.Ellipse Then
                Dim f As New EditEllipseDialog(mMeasurement)
                f.CurrentPOI = CurrentPOISet.POIs(e.RowIndex)
                f.EllipseRegion = CurrentPOISet.POIs(e.RowIndex).POIGeometry
                f.PhotoTerm = CurrentPOISet.PhotometricTermType
                f.Location = CellLocation(e.ColumnIndex, e.RowIndex) - New Size(0, f.Size.Height)

                If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    CurrentPOISet.POIs(e.RowIndex).POIGeometry = f.EllipseRegion
                    CurrentPOISet.ClearAllStoredEvaluationsReferencePOI(CurrentPOISet.POIs(e.RowIndex))
                    ' Same pattern as the circles: each non-module ellipse takes the edited width,
                    ' height and distance scale, and keeps its own position.
                    If f.ApplyToAllEllipses Then
                        For iLoop = 0 To POIDataGridView.RowCount - 1
                            If CurrentPOISet.POIs(iLoop).IsModule Then Continue For
                            If CurrentPOISet.POIs(iLoop).GeometryROIType = POISets.GeometryROIType.Ellipse Then
                                CType(CurrentPOISet.POIs(iLoop).POIGeometry, POIGeomE).GeometryDistanceScale = f.EllipseRegion.GeometryDistanceScale
                                CType(CurrentPOISet.POIs(iLoop).POIGeometry, POIGeomE).Width = f.EllipseRegion.Width
                                CType(CurrentPOISet.POIs(iLoop).POIGeometry, POIGeomE).Height = f.EllipseRegion.Height
                            End If
                        Next
                    End If
                    FilltheGridwiththePOISet()
                    ChangesMade = True
                End If
            ElseIf CurrentPOISet.POIs(e.RowIndex).GeometryROIType = POISets.GeometryROIType.Rectangle Then
                Dim f As New EditRectangleDialog(mMeasurement)
                f.CurrentPOI = CurrentPOISet.POIs(e.RowIndex)
                f.RectangleRegion = CurrentPOISet.POIs(e.RowIndex).POIGeometry
                f.PhotoTerm = CurrentPOISet.PhotometricTermType
                f.Location = CellLocation(e.ColumnIndex, e.RowIndex) - New Size(0, f.Size.Height)

                If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    CurrentPOISet.POIs(e.RowIndex).POIGeometry = f.RectangleRegion
                    CurrentPOISet.ClearAllStoredEvaluationsReferencePOI(CurrentPOISet.POIs(e.RowIndex))
                    ' Each non-module rectangle takes the edited width, height and distance scale,
                    ' and keeps its own position.
                    If f.ApplyToAllRectangles Then
                        For iLoop = 0 To POIDataGridView.RowCount - 1
                            If CurrentPOISet.POIs(iLoop).IsModule Then Continue For
                            If CurrentPOISet.POIs(iLoop).GeometryROIType = POISets.GeometryROIType.Rectangle Then
                                CType(CurrentPOISet.POIs(iLoop).POIGeometry, POIGeomR).GeometryDistanceScale = f.RectangleRegion.GeometryDistanceScale
                                CType(CurrentPOISet.POIs(iLoop).POIGeometry, POIGeomR).Width = f.RectangleRegion.Width
                                CType(CurrentPOISet.POIs(iLoop).POIGeometry, POIGeomR).Height = f.RectangleRegion.Height
                            End If
                        Next
                    End If
                    FilltheGridwiththePOISet()
                    ChangesMade = True
                End If
            ElseIf CurrentPOISet.POIs(e.RowIndex).GeometryROIType = POISets.GeometryROIType.Subset Then
                Dim g As New POIGeomSubset
                ' The subset dialog gets the whole set so it can refer to other POIs. Unlike the
                ' other dialogs, it is not placed near the clicked cell.
                Dim f As New EditSubsetDialog
                f.CurrentPOISet = CurrentPOISet
                f.geometry = CurrentPOISet.POIs(e.RowIndex).POIGeometry
                f.currentPOI = CurrentPOISet.POIs(e.RowIndex)
                If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    CurrentPOISet.POIs(e.RowIndex).POIGeometry = f.geometry
                    CurrentPOISet.ClearAllStoredEvaluationsReferencePOI(CurrentPOISet.POIs(e.RowIndex))
                    FilltheGridwiththePOISet()
                    ChangesMade = True
                End If
            ElseIf CurrentPOISet.POIs(e.RowIndex).GeometryROIType = POISets.GeometryROIType.Polygon Then
                ' The polygon dialog is handed the POI itself and no geometry is copied back. On
                ' OK, only this POI's stored evaluations are cleared.
                Dim f As New EditPolygonDialog(mMeasurement)
                f.POI = CurrentPOISet.POIs(e.RowIndex)
                If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    CurrentPOISet.POIs(e.RowIndex).clearStoredEvaluations()
                    FilltheGridwiththePOISet()
                    ChangesMade = True
                End If
            ElseIf CurrentPOISet.POIs(e.RowIndex).GeometryROIType = POISets.GeometryROIType.Marker Then
                Dim f As New EditMarkerDialog(mMeasurement)
                f.MarkerRegion = CurrentPOISet.POIs(e.RowIndex).POIGeometry
                f.PhotoTerm = CurrentPOISet.PhotometricTermType
                f.Location = CellLocation(e.ColumnIndex, e.RowIndex) - New Size(0, f.Size.Height)
                f.CurrentPOI = CurrentPOISet.POIs(e.RowIndex)
                If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    CurrentPOISet.POIs(e.RowIndex).POIGeometry = f.MarkerRegion
                    CurrentPOISet.ClearAllStoredEvaluationsReferencePOI(CurrentPOISet.POIs(e.RowIndex))
                    ' Each non-module marker takes the edited marker size and distance scale.
                    If f.ApplyToAllMarkers Then
                        For iLoop = 0 To POIDataGridView.RowCount - 1
                            If CurrentPOISet.POIs(iLoop).IsModule Then Continue For
                            If CurrentPOISet.POIs(iLoop).GeometryROIType = POISets.GeometryROIType.Marker Then
                                CType(CurrentPOISet.POIs(iLoop).POIGeometry, POIGeomM).GeometryDistanceScale = f.MarkerRegion.GeometryDistanceScale
                                CType(CurrentPOISet.POIs(iLoop).POIGeometry, POIGeomM).MarkerSize = f.MarkerRegion.MarkerSize
                            End If
                        Next
                    End If
                    FilltheGridwiththePOISet()
                    ChangesMade = True
                End If
            Else
                ' A geometry type with no dialog leaves the POI and ChangesMade unchanged.
                Exit Sub
            End If
        ElseIf POIDataGridView.Columns(e.ColumnIndex).Name = "EvaluationColumn" Then

            Dim f As New EvaluationTypeDialog
            f.Location = CellLocation(e.ColumnIndex, e.RowIndex) - New Size(0, f.Size.Height)
            f.EvaluationTypes = CurrentPOISet.POIs(e.RowIndex).EvaluationTypes
            f.Thresholded = CurrentPOISet.POIs(e.RowIndex).Thresholded
            f.ThresholdValue = CurrentPOISet.POIs(e.RowIndex).ThresholdValue
            f.ThresholdType = CurrentPOISet.POIs(e.RowIndex).ThresholdType
            f.LABRefColor = CurrentPOISet.POIs(e.RowIndex).LABRefColor
            ' Threshold entry is always turned off for pixel-sum sets. Otherwise it follows the
            ' form's AllowThresholdEntry setting.
            f.AllowThresholdEntry = IIf(CurrentPOISet.UsePixelSum, False, mAllowThresholdEntry)
            f.EvaluateLuminance = mEvaluateLuminance
            f.ShowDefineModuleEvaluationType = mShowDefineModuleEvaluationType
            ' Apply-to-all starts checked only when module evaluation types are shown.
            f.ApplyToAllPoints = mShowDefineModuleEvaluationType
            f.poi = CurrentPOISet.POIs(e.RowIndex)
            f.UsePixelSum = CurrentPOISet.UsePixelSum
            ' Area entry is offered only when the POI's region for this measurement is a rectangle
            ' or a polygon. Otherwise AreaEntry and AllowAreaEntry are not set on the dialog.
            If TypeOf CurrentPOISet.POIs(e.RowIndex).RegionofInterest(mMeasurement) Is ROIRectangle Or TypeOf CurrentPOISet.POIs(e.RowIndex).RegionofInterest(mMeasurement) Is ROIPolygon Then
                f.AreaEntry = CurrentPOISet.POIs(e.RowIndex).AreaEntry
                f.AllowAreaEntry = mAllowAreaEntry
            End If

            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Which POIs receive the settings depends on the source POI's module. If its
                ' center lies in no module (-1), every non-module POI gets them. If it lies in a
                ' module, only POIs whose centers fall in that same module row do. For example,
                ' with the source inside the module at row 2, a POI inside the module at row 5 is
                ' skipped.
                If f.ApplyToAllPoints Then
                    Dim srcModuleRow As Integer = GetModuleRow(e.RowIndex)
                    Dim editevaluationtype As List(Of EvaluationCriteria)
                    For iLoop = 0 To POIDataGridView.RowCount - 1
                        If CurrentPOISet.POIs(iLoop).IsModule Then Continue For
                        Dim desModuleRow As Integer = GetModuleRow(iLoop)
                        If Not srcModuleRow = -1 AndAlso desModuleRow <> srcModuleRow Then Continue For

                        ' Each target gets its own cloned criteria list, so a later edit to one
                        ' POI's criteria cannot change another POI's.
                        editevaluationtype = New List(Of EvaluationCriteria)
                        For Each item As EvaluationCriteria In f.EvaluationTypes
                            editevaluationtype.Add(item.Clone)
                        Next
                        CurrentPOISet.POIs(iLoop).EvaluationTypes = editevaluationtype
                        CurrentPOISet.POIs(iLoop).Thresholded = f.Thresholded
                        CurrentPOISet.POIs(iLoop).ThresholdValue = f.ThresholdValue
                        CurrentPOISet.POIs(iLoop).ThresholdType = f.ThresholdType
                        CurrentPOISet.POIs(iLoop).AreaEntry = f.AreaEntry
                        ' The LAB reference colour is stored on the POI as three separate values:
                        ' Lv, Cx and Cy.
                        CurrentPOISet.POIs(iLoop).LABLvRef = f.LABRefColor.Lv
                        CurrentPOISet.POIs(iLoop).LABCxRef = f.LABRefColor.Cx
                        CurrentPOISet.POIs(iLoop).LABCyRef = f.LABRefColor.Cy
                    Next
                Else
                    ' The single-row path stores the dialog's list directly, without cloning.
                    CurrentPOISet.POIs(e.RowIndex).EvaluationTypes = f.EvaluationTypes
                    CurrentPOISet.POIs(e.RowIndex).Thresholded = f.Thresholded
                    CurrentPOISet.POIs(e.RowIndex).ThresholdValue = f.ThresholdValue
                    CurrentPOISet.POIs(e.RowIndex).ThresholdType = f.ThresholdType
                    CurrentPOISet.POIs(e.RowIndex).AreaEntry = f.AreaEntry

                    CurrentPOISet.POIs(e.RowIndex).LABLvRef = f.LABRefColor.Lv
                    CurrentPOISet.POIs(e.RowIndex).LABCxRef = f.LABRefColor.Cx
                    CurrentPOISet.POIs(e.RowIndex).LABCyRef = f.LABRefColor.Cy
                End If

                FilltheGridwiththePOISet()
                ChangesMade = True
            End If
        ElseIf e.ColumnIndex = SelectColumn.Index Then
            ' The click has changed only the check box being edited, not yet the cell's value, so
            ' the state is read from the edit.
            CurrentPOISet.POIs(e.RowIndex).Selected = POIDataGridView.Rows(e.RowIndex).Cells(SelectColumn.Index).EditedFormattedValue
            FilltheGridwiththePOISet()
            ChangesMade = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the row of the first module POI whose region contains the center pixel of the POI at
    ''' RowIndex, or -1 if none does. Where modules overlap, the lowest row wins. A module row
    ''' passed in can match itself, which is why callers skip module rows.
    ''' </summary>
    Private Function GetModuleRow(ByVal RowIndex As Integer) As Integer
        Dim POIPoint As Point = CurrentPOISet.POIs(RowIndex).POIGeometry.CenterLocationPixel(mMeasurement)
        For iLoop = 0 To POIDataGridView.RowCount - 1
            Dim otherPOI As POI = CurrentPOISet.POIs(iLoop)
            ' Indexing a POI with the measurement gives the region that the point is tested
            ' against.
            If otherPOI.IsModule AndAlso otherPOI(mMeasurement).IsPointInside(POIPoint, mMeasurement) Then
                Return iLoop
            End If
        Next
        Return -1
    End Function


    ''' <summary>
    ''' Works out the screen position of a cell's top-left corner. It adds the form and grid
    ''' offsets, the splitter panel top, the window frame height and the header sizes, subtracts the
    ''' vertical scroll offset, then adds the heights of the rows above and the widths of the
    ''' columns to the left. For example, row 2 with rows 22 pixels high adds 44 to Y.
    ''' </summary>
    Private Function CellLocation(ByVal Column As Integer, ByVal Row As Integer) As Point
        Dim CellX As Integer
        Dim CellY As Integer

        Dim heightdiff As Integer

        ' The outer height minus the client height gives the title bar and border height, which
        ' sit above the client area.
        heightdiff = Me.Height - Me.ClientSize.Height
        CellX = POIDataGridView.Location.X + Location.X + POIDataGridView.RowHeadersWidth
        CellY = POIDataGridView.Location.Y + Me.Location.Y + DefinePOISplitContainer.Panel2.Top + heightdiff + POIDataGridView.ColumnHeadersHeight - POIDataGridView.VerticalScrollingOffset
        For I As Integer = 0 To Row - 1
            CellY += POIDataGridView.Rows(I).Height
        Next
        For I As Integer = 0 To Column - 1
            CellX += POIDataGridView.Columns(I).Width
        Next
        Return New Point(CellX, CellY)
    End Function

    ''' <summary>
    ''' Fills the combo box with the sets that match the measurement's spectral response and
    ''' photometric term, then loads the selected set into the grid. The SelectedIndex argument is
    ''' passed straight to the loader, and callers pass set IDs.
    ''' </summary>
    Private Sub LoadPOISetComboBox(ByVal SelectedIndex As Integer)
        CurrentPOISets.LoadPOISetsToolStripComboBox(POISetsToolStripComboBox, mMeasurement.SpectralResponse, mMeasurement.PhotometricTerm, SelectedIndex)

        ' A new set is created when no sets exist or when focus mode is on, with a message box
        ' unless NoPrompt is set. The list is loaded again only when the selection ended up on the
        ' first entry.
        If POISetsToolStripComboBox.Items.Count = 0 OrElse FromFocusMode Then
            If Not NoPrompt Then MsgBox("There are no existing Point of Interest Sets defined for this Photometric Type.  You must first make one.")
            CreateNewPOISet()
            If Not POISetsToolStripComboBox.SelectedItem Is Nothing Then
                ' A set whose name contains "Focus" locks the combo box, so the user cannot switch
                ' away from it.
                If POISetsToolStripComboBox.SelectedItem.ToString.Contains("Focus") Then
                    POISetsToolStripComboBox.Enabled = False
                Else
                    If POISetsToolStripComboBox.SelectedIndex = 0 Then
                        CurrentPOISets.LoadPOISetsToolStripComboBox(POISetsToolStripComboBox, mMeasurement.SpectralResponse, mMeasurement.PhotometricTerm, SelectedIndex)
                    End If
                End If
            Else
                If POISetsToolStripComboBox.SelectedIndex = 0 Then
                    CurrentPOISets.LoadPOISetsToolStripComboBox(POISetsToolStripComboBox, mMeasurement.SpectralResponse, mMeasurement.PhotometricTerm, SelectedIndex)
                End If
            End If
        End If
        ' If there are still no sets after the creation attempt, the form closes and nothing is
        ' loaded.
        If POISetsToolStripComboBox.Items.Count = 0 Then
            Me.Close()
            Exit Sub
        End If

        If POISetsToolStripComboBox.SelectedIndex < 0 Then
            POISetsToolStripComboBox.SelectedIndex = 0
        End If
        ' Falls back to the first entry when nothing is selected, then fetches the set whose ID
        ' the selected item carries.
        CurrentPOISet = CurrentPOISets.GetPOISet(GetListItemIDfromToolStripComboBox(POISetsToolStripComboBox))
        ' Converts location scalings to the measurement's distance unit before the grid shows
        ' them.
        CurrentPOISet.ChangeLocationUnitScalings(mMeasurement.DistanceUnit)
        CurrentRow = 0
        CurrentColumn = DescriptionColumn.Index

        FilltheGridwiththePOISet()

    End Sub
    ''' <summary>
    ''' Read each time an evaluation cell is clicked, so a change takes effect on the next click.
    ''' </summary>
    Friend Property AllowAreaEntry() As Boolean
        Get
            Return mAllowAreaEntry
        End Get
        Set(ByVal value As Boolean)
            mAllowAreaEntry = value
        End Set
    End Property

    ''' <summary>
    ''' Read each time an evaluation cell is clicked, and overridden to False for pixel-sum sets.
    ''' </summary>
    Friend Property AllowThresholdEntry() As Boolean
        Get
            Return mAllowThresholdEntry
        End Get
        Set(ByVal value As Boolean)
            mAllowThresholdEntry = value
        End Set
    End Property

    ''' <summary>
    ''' Passed to the evaluation dialog each time one opens.
    ''' </summary>
    Friend Property EvaluateLuminance() As Boolean
        Get
            Return mEvaluateLuminance
        End Get
        Set(ByVal value As Boolean)
            mEvaluateLuminance = value
        End Set
    End Property
    ''' <summary>
    ''' Releases the measurement from the bitmap control and from the form when it closes.
    ''' </summary>
    Private Sub DefinePOIForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RiBitmapCtl1.Measurement = Nothing
        mMeasurement = Nothing
    End Sub

    Private Sub DefinePOIForm_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        System.Windows.Forms.Help.ShowHelp(Me, HelpPath(), HelpNavigator.Topic, HelpTopicPrefix() & "Define Points of Interest.htm")
    End Sub

    ''' <summary>
    ''' Sets up the bitmap control and the grid columns, then loads the set list. It then applies
    ''' the Allow* flags and, when NoPrompt is set, switches to a marker-only mode.
    ''' </summary>
    Private Sub DefinePOIForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The virtual detector is a circle in millimetres with a size of mBitmapVDSizeMM.
        Dim mVD As New ROICircle(DistanceUnitType.Millimeters, mBitmapVDSizeMM)

        RiBitmapCtl1.VirtualDetectorRegion = mVD

        RiBitmapCtl1.Measurement = mMeasurement

        Dim ds(0) As ListItem

        GetDistanceScaleTypesList(ds)
        ' The scaling column shows each entry's Description and stores its ID.
        LocationScalingColumn.DataSource = ds
        LocationScalingColumn.DisplayMember = "Description"
        LocationScalingColumn.ValueMember = "ID"
        DefinePOISplitContainer.Select()

        LuminanceColumn.HeaderText = mMeasurement.PhotometricTermName

        LocationXColumn.Minimum = Decimal.MinValue / 1000
        LocationXColumn.Maximum = Decimal.MaxValue / 1000
        LocationYColumn.Minimum = Decimal.MinValue / 1000
        LocationYColumn.Maximum = Decimal.MaxValue / 1000
        AreaColumn.Minimum = 0
        AreaColumn.Maximum = Decimal.MaxValue / 1000
        ' The header puts the squared distance unit name after the area label.
        AreaColumn.HeaderText = My.Resources.AreaString & " (" & mMeasurement.DistanceUnitName(True) & "^2)"

        SetSortMode()

        CircleToolStripButton.Visible = mAllowCircle
        RectangleToolStripButton.Visible = mAllowRectangle
        EllipseToolStripButton.Visible = mAllowEllipse
        PolygonToolStripButton.Visible = mAllowPolygon
        MoveToolStripButton.Visible = mAllowMove
        GridToolStripButton.Visible = mAllowGrid

        EvaluationColumn.Visible = mAllowEvaluationEntry
        MarkerToolStripButton.Visible = False
        RiBitmapCtl1.ShowOptions = True
        ' Set before LoadPOISetComboBox because that method reads FromFocusMode to decide whether
        ' to create a new set.
        FromFocusMode = NoPrompt


        LoadPOISetComboBox(mSelectedPOIID)

        FromFocusMode = NoPrompt
        ' In NoPrompt mode, only markers, Move (if allowed) and Help stay usable. Saving, set
        ' creation and the other shape tools are turned off, and the marker button's click handler
        ' is called directly to enter marker mode.
        If NoPrompt Then
            MarkerToolStripButton.Visible = True
            MarkerToolStripButton.Checked = True
            CircleToolStripButton.Enabled = False
            RectangleToolStripButton.Enabled = False
            EllipseToolStripButton.Enabled = False
            PolygonToolStripButton.Enabled = False
            MoveToolStripButton.Enabled = mAllowMove
            GridToolStripButton.Enabled = False
            NewPOISetToolStripButton.Enabled = False
            SaveToolStripButton.Enabled = False
            MeasurementSetupBindingNavigatorSaveAsItem.Enabled = False
            DefineToolStripButton.Enabled = False
            ImportExportDB.Enabled = False
            ToolStripButtonCreateGroup.Enabled = False
            HelpToolStripButton.Enabled = True

            MarkerToolStripButton_Click(MarkerToolStripButton, New System.EventArgs)
        End If
    End Sub
    ''' <summary>
    ''' The getter first copies the current set's ID into mSelectedPOIID, so after editing it
    ''' returns the last shown set. The setter only stores the ID that Load selects in the combo
    ''' box.
    ''' </summary>
    Public Property SelectedPOIID() As Integer
        Get
            mSelectedPOIID = CurrentPOISet.ID
            Return Me.mSelectedPOIID
        End Get
        Set(ByVal Value As Integer)
            mSelectedPOIID = Value
        End Set
    End Property
    ''' <summary>
    ''' Like the other Allow* properties below, this is read only in Load, so setting it after the
    ''' form has loaded does not change the toolbar.
    ''' </summary>
    Public Property AllowCircle() As Boolean
        Get
            Return Me.mAllowCircle
        End Get
        Set(ByVal Value As Boolean)
            mAllowCircle = Value
        End Set
    End Property

    Public Property AllowRectangle() As Boolean
        Get
            Return Me.mAllowRectangle
        End Get
        Set(ByVal Value As Boolean)
            mAllowRectangle = Value
        End Set
    End Property

    Public Property AllowEllipse() As Boolean
        Get
            Return Me.mAllowEllipse
        End Get
        Set(ByVal Value As Boolean)
            mAllowEllipse = Value
        End Set
    End Property

    Public Property AllowPolygon() As Boolean
        Get
            Return Me.mAllowPolygon
        End Get
        Set(ByVal Value As Boolean)
            mAllowPolygon = Value
        End Set
    End Property

    Public Property AllowMove() As Boolean
        Get
            Return Me.mAllowMove
        End Get
        Set(ByVal Value As Boolean)
            mAllowMove = Value
        End Set
    End Property

    Public Property AllowGrid() As Boolean
        Get
            Return Me.mAllowGrid
        End Get
        Set(ByVal Value As Boolean)
            mAllowGrid = Value
        End Set
    End Property

    ''' <summary>
    ''' Controls whether the evaluation column is visible. It is read in Load.
    ''' </summary>
    Public Property AllowEvaluationEntry() As Boolean
        Get
            Return Me.mAllowEvaluationEntry
        End Get
        Set(ByVal Value As Boolean)
            mAllowEvaluationEntry = Value
        End Set
    End Property


    ''' <summary>
    ''' When the form's SortMode is Automatic, the columns keep their designed sort modes. Otherwise
    ''' every column set to Automatic takes the form's SortMode, and columns with any other sort
    ''' mode are left as they are.
    ''' </summary>
    Private Sub SetSortMode()
        Dim iLoop As Integer


        If SortMode = DataGridViewColumnSortMode.Automatic Then Exit Sub
        For iLoop = 0 To POIDataGridView.ColumnCount - 1
            If POIDataGridView.Columns(iLoop).SortMode = DataGridViewColumnSortMode.Automatic Then
                POIDataGridView.Columns(iLoop).SortMode = SortMode
            End If
        Next

    End Sub

    ''' <summary>
    ''' Writes the current set to CurrentPOISets and clears the unsaved-changes flag.
    ''' </summary>
    Private Sub SaveChanges()
        CurrentPOISets.WritePOISet(CurrentPOISet)
        ChangesMade = False
    End Sub

    ''' <summary>
    ''' Saves the current set under a new description. The ID is set to 0 before the write and read
    ''' back afterwards to select the new entry in the reloaded combo box.
    ''' </summary>
    Private Sub SaveasNewChanges()

        Dim desc As String
        desc = InputBox(My.Resources.EnterDescriptionMessage, "New Points of Interest Set")
        ' A description longer than 255 characters is cut to its first 255. For example, 300
        ' characters become 255.
        If desc.Length > 255 Then
            desc = desc.Remove(255)
        End If

        ' Cancelling the input box returns an empty string, so it is handled like an empty entry
        ' and nothing is written.
        If desc.Length = 0 Then
            MsgBox("Save Cancelled")
            Exit Sub
        End If

        CurrentPOISet.POISetDescription = desc
        CurrentPOISet.ID = 0
        CurrentPOISets.WritePOISet(CurrentPOISet)
        ChangesMade = False
        LoadPOISetComboBox(CurrentPOISet.ID)
    End Sub

    Private Sub SaveToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        ' Commits any cell still being edited, so its value is in the set before writing.
        POIDataGridView.EndEdit()
        SaveChanges()
    End Sub

    ''' <summary>
    ''' Switches the grid to the newly selected set, unless the user cancels the switch at the
    ''' unsaved-changes prompt.
    ''' </summary>
    Private Sub POISetsToolStripComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles POISetsToolStripComboBox.SelectedIndexChanged
        ' This event was raised by restoring the old selection after a cancel. Clearing the flag
        ' here lets later changes be handled normally.
        If mbCancelChange Then
            mbCancelChange = False
            Exit Sub

        End If
        If CheckForChanges() Then
            If POISetsToolStripComboBox.SelectedIndex < 0 Then
                POISetsToolStripComboBox.SelectedIndex = 0
            End If
            ' Remembered so that a cancelled switch can restore this selection.
            CurrentIndex = POISetsToolStripComboBox.SelectedIndex
            CurrentPOISet = CurrentPOISets.GetPOISet(GetListItemIDfromToolStripComboBox(POISetsToolStripComboBox))
            CurrentPOISet.ChangeLocationUnitScalings(mMeasurement.DistanceUnit)
            CurrentRow = 0
            CurrentColumn = DescriptionColumn.Index

            FilltheGridwiththePOISet()
            ' The set has just been loaded, so it has no unsaved edits.
            ChangesMade = False
        Else
            ' Restoring the selection raises this event again, and mbCancelChange makes that call
            ' return at once.
            POISetsToolStripComboBox.SelectedIndex = CurrentIndex
        End If

    End Sub
    ''' <summary>
    ''' Returns True when the caller may discard the current set. With no unsaved changes it returns
    ''' True without asking. At the prompt, Yes saves and No drops the changes, and both return
    ''' True. Cancel sets mbCancelChange and returns False.
    ''' </summary>
    Private Function CheckForChanges() As Boolean
        If ChangesMade Then
            Dim result As MsgBoxResult
            result = MsgBox(My.Resources.SaveChangeMsg, MsgBoxStyle.YesNoCancel)
            If result = MsgBoxResult.Yes Then
                SaveChanges()
                Return True
            ElseIf result = MsgBoxResult.No Then
                ChangesMade = False
                Return True
            Else
                mbCancelChange = True
                Return False
            End If
        Else
            Return True
        End If
    End Function

End Class
