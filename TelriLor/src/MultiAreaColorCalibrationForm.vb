Imports SybeRio
Imports SybeRio.DataUtils

Class MultiAreaColorCalibrationForm
    Dim mCurrentPoint As List(Of Boolean)
    Dim CurrentRow As Integer
    Dim CurrentColumn As Integer
    Dim ColorCalID As Integer
    ''' <summary>
    ''' While mLoadingDescriptComboBox is set, a SelectedIndexChanged is counted as a change rather
    ''' than as a request to load another calibration.
    ''' </summary>
    Dim GridFilling, mLoadingColorCal, mLoadingDescriptComboBox As Boolean
    Dim mColorMatrices() As SybeRio.ListItem
    Dim CreatingPoint As Boolean
    Dim mMoving As Boolean

#Region "Initialize Color Calibrations"
    Private Sub LoadDescriptionToolStripComboBox()
        Dim Ids() As Integer
        Dim Strings() As String
        Dim Names() As String
        ColorCalID = Calibrations.LoadDefaultColorCalibration(Ids, Strings, Names)
        ' Binding a new DataSource raises SelectedIndexChanged. The flag makes that handler skip
        ' the save prompt and LoadColorCal, so filling the list does not switch calibrations.
        mLoadingDescriptComboBox = True
        DescriptionToolStripComboBox.ComboBox.DataSource = Calibrations.FillDescriptionComboBox(ColorCalID)
        DescriptionToolStripComboBox.ComboBox.DisplayMember = "Text"
        DescriptionToolStripComboBox.ComboBox.ValueMember = "Value"
        mLoadingDescriptComboBox = False
        ' The grid shows the areas of the calibration shown; with none saved, a new one is started.
        If ColorCalID = 0 Then MakeNewColorCal() Else LoadColorCal()
    End Sub

    Private Sub MultiAreaColorCalibrationForm_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' This runs only after FormClosing was not cancelled. Each list item holds two
        ' measurements, and both are released here. The array stays Nothing when no matrices were
        ' loaded.
        If mColorMatrices IsNot Nothing Then
            For n As Integer = 0 To mColorMatrices.Count - 1
                CType(mColorMatrices(n).Measurement1, SybeRio.IMeasurement).Release()
                CType(mColorMatrices(n).Measurement2, SybeRio.IMeasurement).Release()
            Next
        End If
    End Sub


    ''' <summary>
    ''' The prompt appears only when ChangesMade is set. Yes saves and then closes, No closes
    ''' without saving, and Cancel keeps the form open.
    ''' </summary>
    Private Sub MultiAreaColorCalibrationForm_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ChangesMade Then
            Dim Result As MsgBoxResult = MsgBox("Save the changes you made?", MsgBoxStyle.YesNoCancel)
            If Result = vbYes Then
                SaveTheCalibration()
            ElseIf Result = vbCancel Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub ColorCalAreasForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' DataGridView.DoubleBuffered is protected, so it can only be switched on from outside
        ' through reflection with NonPublic. This cuts flicker when the grid repaints.
        Dim Property1 As Reflection.PropertyInfo = GetType(Windows.Forms.DataGridView).GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Property1.SetValue(POIDataGridView, True, Nothing)
        ' An area is calibrated by one of the color matrix calibrations, chosen by its ID, and so is
        ' the base, used outside every area (the first one until another is chosen).
        Dim colorCals() As SybeRio.ListItem = Nothing
        Calibrations.GetInstance.GetColorCalibrationList(colorCals, Calibrations.ColorCalibrationType.ColorMatrix, False)
        ColorCalColumn.Items.AddRange(colorCals.Select(Function(colorCal) CStr(colorCal.ID)).ToArray)
        BaseToolStripComboBox.Items.Clear()
        BaseToolStripComboBox.Items.AddRange(colorCals.Select(Function(colorCal) CStr(colorCal.ID)).ToArray)
        If colorCals.Length > 0 Then BaseToolStripComboBox.SelectedIndex = 0
        LoadDescriptionToolStripComboBox()
        mLookingtoMove = False
        Me.Text = "Multi-Area Color Calibration - " & mMeasurement.Description
        Me.KeyPreview = True

    End Sub


#End Region

#Region "Crosshair Control"

    Private Sub RiBitmapCtl1_RegionDrawn(sender As Object, e As SybeRio.RegionDrawnEventArg) Handles RiBitmapCtl1.RegionDrawn

        If CreatingPoint Then
            ' A rectangle drawn with the Rectangle tool is a new area, the last row, calibrated by
            ' the first color calibration offered until another is chosen.
            If Not TypeOf e.Region Is SybeRio.ROIRectangle Then Exit Sub
            GridFilling = True
            CurrentRow = Calibrations.AddAreaRow(POIDataGridView, New SybeRio.POIGeomR(CType(e.Region, SybeRio.ROIRectangle), mMeasurement), "Area " & CStr(POIDataGridView.Rows.Count + 1),
                                                 CInt(Val(ColorCalColumn.Items.Cast(Of Object).FirstOrDefault)))
            GridFilling = False
            ChangesMade = True
            RefreshGrid()
            SetROIArray()
        ElseIf CrossHairsToolStripButton.Checked Then
            Dim Measurementindex As Integer = IsPointInsideofPOI(Point.Round(e.Region.Location), mMeasurement)
            Dim POIs As List(Of SybeRio.PointOfInterest) = mMeasurement.POIs
            'Point Change Happened
            Measurementindex = POIs(0).ColorCalIndex
            RefreshGrid()
            SetROIArray()
        Else
            Dim m As SybeRio.Measurement
            Dim POI As SybeRio.PointOfInterest
            Dim RC As New InstrumentCoordinates
            Dim POIs As List(Of SybeRio.PointOfInterest) = mMeasurement.POIs
            POI = POIs(0)
            Dim LPTemp As New Point
            LPTemp = RC.LocationPointType(POI.LocationType, m, Instruments.MoveAxisHorizontal, Instruments.MoveAxisVertical, Instruments.CurrentCameraAxisAtOrigin, Instruments.Calibrations)
        End If

    End Sub

    'We now need to know which point of interest this represents
    Private Function IsPointInsideofPOI(ByVal CCDLocation As Point, ByVal m As SybeRio.Measurement) As Integer
        Dim I As Integer
        Dim RC As New InstrumentCoordinates

        Dim POIs As List(Of SybeRio.PointOfInterest) = m.POIs
        Dim POI As SybeRio.PointOfInterest
        POI = POIs(0)

        If POI.GeometryType = SybeRio.GeometryTypeConstants.RectGeometry Then

            If CCDLocation.X >= POI.GeometryArgument1 And CCDLocation.X <= POI.GeometryArgument1 + POI.GeometryArgument2 Then
                If CCDLocation.Y >= POI.GeometryArgument1 And CCDLocation.Y <= POI.GeometryArgument1 + POI.GeometryArgument2 Then
                    'We Found it Return the Index i
                    Return I
                End If
            End If

        Else

            Dim LPTemp As New Point
            LPTemp = RC.LocationPointType(POI.LocationType, m, Instruments.MoveAxisHorizontal, Instruments.MoveAxisVertical, Instruments.CurrentCameraAxisAtOrigin, Instruments.Calibrations)

            If CCDLocation.X >= LPTemp.X And CCDLocation.X <= LPTemp.X + POI.GeometryArgument2 Then
                If CCDLocation.Y >= LPTemp.Y And CCDLocation.Y <= LPTemp.Y + POI.GeometryArgument1 Then
                    'We Found it Return the Index i
                    Return I
                End If
            End If


        End If
        Return -1
    End Function

    Private Sub RiBitmapCtl1_RiMouseMove(sender As System.Object, e As SybeRio.RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseMove

    End Sub

    Private Sub RiBitmapCtl1_RiMouseDown(sender As System.Object, e As SybeRio.RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseDown

    End Sub

    Private Sub RiBitmapCtl1_RiMouseUp(sender As System.Object, e As SybeRio.RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseUp
        ' An area drawn is added by RegionDrawn, raised before this.
        If mMoving Then
            ' mMoving is cleared before SetROIArray, so the move ends even if the refresh does not
            ' complete.
            mMoving = False
            SetROIArray()

        End If
    End Sub
    Private Sub RiBitmapCtl1_RiMouseClick(sender As System.Object, e As SybeRio.RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseClick

    End Sub

#End Region
#Region "Membervariables"
    Dim mStartPoint As Point
    Dim mMeasurement As SybeRio.Measurement
    Dim ChangesMade As Boolean
    'The description of the calibration loaded or last saved, the one the edits belong to
    Dim savedText As String
    Dim Maximum, Minimum As Single
    'For MoveAround Checking
    Dim mLookingtoMove, mDroppingDown, inHere As Boolean
    Dim mSelectedIndex As Integer
#End Region

#Region "Set The Items"
    ''' <summary>
    ''' Row CurrentRow (kept within the rows) is the grid's current row, and its area is the one
    ''' marked on the image.
    ''' </summary>
    Private Sub RefreshGrid()
        CurrentRow = Math.Min(CurrentRow, POIDataGridView.Rows.Count - 1)
        If CurrentRow >= 0 Then POIDataGridView.CurrentCell = POIDataGridView.Rows(CurrentRow).Cells(CurrentColumn)
        RiBitmapCtl1.ROISelectedIndex = CurrentRow
    End Sub

    ''' <summary>
    ''' The image shows the area of each row.
    ''' </summary>
    Private Sub SetROIArray()
        RiBitmapCtl1.ROIArray = POIDataGridView.Rows.Cast(Of DataGridViewRow).Select(Function(row) Calibrations.AreaOfRow(row).ROI(mMeasurement)).ToArray
    End Sub
#End Region

    ''' <summary>
    ''' The measurement must be set before Load, which reads its FriendlyName for the title.
    ''' </summary>
    Public Sub New(ByVal Measurement As SybeRio.Measurement)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mMeasurement = Measurement
        RiBitmapCtl1.Measurement = Measurement
    End Sub

#Region "Save Configuration"
    Public ReadOnly Property NewColorCalID As Integer
        Get
            Return ColorCalID
        End Get
    End Property

    'In here we save the color calibration
    Private Function SaveTheCalibration() As Boolean

        Dim Description As String = DescriptionToolStripComboBox.Text
        ' The returned ID replaces the current one, so later saves pass this ID back.
        ColorCalID = Calibrations.SaveIntensityCalibrations(ColorCalID, Description, POIDataGridView, CInt(Val(BaseToolStripComboBox.Text)))
        savedText = Description
        ChangesMade = False
        Return True
    End Function

    Private Sub SaveToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles SaveToolStripButton.Click
        SaveTheCalibration()
    End Sub

    ''' <summary>
    ''' Deletes the area of the current row.
    ''' </summary>
    Private Sub DeleteToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles DeleteToolStripButton.Click
        If POIDataGridView.CurrentCell Is Nothing Then Exit Sub
        CurrentRow = POIDataGridView.CurrentCell.RowIndex
        POIDataGridView.Rows.RemoveAt(CurrentRow)
        ChangesMade = True
        RefreshGrid()
        SetROIArray()
    End Sub

    Private Sub POIDataGridView_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles POIDataGridView.CellContentClick

    End Sub

#End Region

#Region "Grid Interactions"



    Private Function CellLocation(ByVal Column As Integer, ByVal Row As Integer) As Point

    End Function

    Private Sub UpdateArrays()

    End Sub


    ''' <summary>
    ''' Adds a copy of the current row's area as the last row.
    ''' </summary>
    Private Sub CopyToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles CopyToolStripButton.Click
        If POIDataGridView.CurrentCell Is Nothing Then Exit Sub
        Dim source As DataGridViewRow = POIDataGridView.Rows(POIDataGridView.CurrentCell.RowIndex)
        GridFilling = True
        CurrentRow = Calibrations.AddAreaRow(POIDataGridView, Calibrations.AreaOfRow(source), CStr(source.Cells(DescriptionColumn.Index).Value), CInt(Val(source.Cells(ColorCalColumn.Index).Value)))
        GridFilling = False
        ChangesMade = True
        RefreshGrid()
        SetROIArray()
    End Sub
    Private Sub CrossHairsToolStripButton_Click(sender As System.Object, e As System.EventArgs)

        If mMoving Then
            mMoving = False

        End If
    End Sub


#End Region

    ''' <summary>
    ''' The image follows the areas edited in the grid.
    ''' </summary>
    Private Sub POIDataGridView_CellValueChanged(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles POIDataGridView.CellValueChanged
        If Not GridFilling AndAlso Not mLoadingColorCal AndAlso e.RowIndex >= 0 Then SetROIArray()
    End Sub

    ''' <summary>
    ''' This fires on the first keystroke in a cell, before the value is committed. An edit that is
    ''' later abandoned still leaves ChangesMade set.
    ''' </summary>
    Private Sub POIDataGridView_CurrentCellDirtyStateChanged(sender As System.Object, e As System.EventArgs) Handles POIDataGridView.CurrentCellDirtyStateChanged
        ChangesMade = True

    End Sub
    Private Sub POIDataGridView_CellEndEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles POIDataGridView.CellEndEdit
    End Sub

    Protected Sub RestoreTextInfo(ByVal Column As Integer, ByVal Row As Integer)

    End Sub

    Private Sub POIDataGridView_CellBeginEdit(sender As System.Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles POIDataGridView.CellBeginEdit

    End Sub

    Private Sub BaseToolStripComboBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles BaseToolStripComboBox.SelectedIndexChanged
        If Not mLoadingColorCal Then ChangesMade = True
    End Sub


#Region "ColorCal Interactions"
    ''' <summary>
    ''' With the Rectangle tool checked, each rectangle drawn on the image is a new area; unchecked,
    ''' the image is back to the cross hairs.
    ''' </summary>
    Private Sub RectangleToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles RectangleToolStripButton.Click
        CreatingPoint = RectangleToolStripButton.Checked
        CrossHairsToolStripButton.Checked = Not CreatingPoint
        MoveToolStripButton.Checked = False
        RiBitmapCtl1.DragMode = If(CreatingPoint, SybeRio.RiBitmapDragModeType.RectangleDraw, SybeRio.RiBitmapDragModeType.Normal)
    End Sub

    Private Sub MoveToolStripButton_CheckedChanged(sender As System.Object, e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' With CheckOnClick the Checked state has already flipped when Click runs, so this tests the
    ''' new state.
    ''' </summary>
    Private Sub MoveToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles MoveToolStripButton.Click
        If MoveToolStripButton.Checked = True Then
            ClearAllCurrents()
        End If
    End Sub


    Private Sub ClearAllCurrents()

    End Sub
#End Region

    Private Sub POIDataGridView_RowEnter(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles POIDataGridView.RowEnter


    End Sub


    ''' <summary>
    ''' The list is rebuilt on every drop-down, so descriptions saved since the form opened appear.
    ''' </summary>
    Private Sub DescriptionToolStripComboBox_DropDown(sender As Object, e As System.EventArgs) Handles DescriptionToolStripComboBox.DropDown
        DescriptionToolStripComboBox.ComboBox.DataSource = Calibrations.FillDescriptionComboBox(ColorCalID)
        DescriptionToolStripComboBox.ComboBox.DisplayMember = "Text"
        DescriptionToolStripComboBox.ComboBox.ValueMember = "Value"
    End Sub

    ''' <summary>
    ''' Switching descriptions with unsaved edits asks first. Cancel loads nothing and shows the
    ''' description of the edits again, No discards and loads, Yes saves and then loads, so the
    ''' save always runs before the grid is overwritten.
    ''' </summary>
    Private Sub DescriptionToolStripComboBox_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles DescriptionToolStripComboBox.SelectedIndexChanged
        If Not mLoadingDescriptComboBox Then
            If ChangesMade = True Then
                Dim Result As MsgBoxResult = MsgBox("Save the changes to this Calibration?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.DefaultButton1 Or MsgBoxStyle.SystemModal)
                If Result = MsgBoxResult.Cancel Then
                    mLoadingDescriptComboBox = True
                    DescriptionToolStripComboBox.Text = savedText
                    mLoadingDescriptComboBox = False
                    Exit Sub
                ElseIf Result = MsgBoxResult.No Then
                    LoadColorCal()
                Else
                    ColorCalID = Calibrations.SaveIntensityCalibrations(ColorCalID, savedText, POIDataGridView, CInt(Val(BaseToolStripComboBox.Text)))
                    LoadColorCal()
                End If
                ChangesMade = False
            Else
                LoadColorCal()
            End If
        Else
            ChangesMade = True
        End If
    End Sub

    ''' <summary>
    ''' Any text change, including typing a new name, marks the calibration as changed, so closing
    ''' or switching will prompt.
    ''' </summary>
    Private Sub DescriptionToolStripComboBox_TextChanged(sender As System.Object, e As System.EventArgs) Handles DescriptionToolStripComboBox.TextChanged
        ChangesMade = True
    End Sub

    ''' <summary>
    ''' mLoadingColorCal brackets the fill so grid events raised during loading can be told apart
    ''' from user edits. ChangesMade is cleared afterwards so a freshly loaded calibration counts as
    ''' unchanged.
    ''' </summary>
    Private Sub LoadColorCal()
        mLoadingColorCal = True
        ' Save then goes to the calibration loaded, with its base.
        Dim loaded As SybeRio.MultiAreaColorCalibration = Calibrations.LoadColorCal(DescriptionToolStripComboBox.Text, POIDataGridView, GeometryColumn)
        If loaded IsNot Nothing Then
            ColorCalID = loaded.ID
            savedText = DescriptionToolStripComboBox.Text
            BaseToolStripComboBox.Text = CStr(loaded.BaseColorCalID)
        End If
        SetROIArray()
        ChangesMade = False
        mLoadingColorCal = False
    End Sub

    Private Sub MakeNewColorCal()
        Calibrations.MakeNewColorCal(DescriptionToolStripComboBox)
        savedText = DescriptionToolStripComboBox.Text
        ' An ID of zero is passed to the next save in place of an existing calibration ID (set after
        ' the list is emptied, which may load the calibration last shown).
        ColorCalID = 0
        ChangesMade = False
    End Sub

#Region "Define Help Toolbar"


    Private Sub NewToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles NewToolStripButton.Click
        MakeNewColorCal()
    End Sub

    Private Sub HelpToolStripButton_Click(sender As System.Object, e As System.EventArgs) Handles HelpToolStripButton.Click
        Process.Start("http://docs.example/PMEngineDoc/ReflectUnpatternedMultipleLocations.htm")
    End Sub

    ''' <summary>
    ''' F1 opens the same help as the toolbar button.
    ''' </summary>
    Private Sub MultiAreaColorCalibrationForm_HelpRequested(sender As System.Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        HelpToolStripButton_Click(sender, hlpevent)
    End Sub

#End Region

End Class
