Option Strict On
Option Explicit On 

Imports RadiantCamera30.RadiantCameraCtl
Imports SybeRio.RiConvert
Imports System.IO.File
Imports System.Data.SqlServerCe

Partial Friend Class AdaptiveSelectColorCalibrationForm
#Region "Declarations"

  Private ColorCalID As Integer
  Private ColorCalObj As SybeRio.ColorCalibration
  Private mMeasurementSetup As MeasurementSetup
  Private mColorSpace As SybeRio.ColorSpace


#Region "Detector Properties"
  Dim mDetectorSize As Single
  Dim mDetectorWidth As Single
  Dim mDetectorHeight As Single

  'Define circular detector 
  Private ReferencePoint As System.Drawing.Point
  Private RefMeasurement As PMMeasurement

  Dim AfterFirstMeasured As Boolean
#End Region

#Region "Color Objects"

  'Array of integers ... 1-NUM_COLOR_MEAS.  If index equals true we take a filter measurement
  Private ColorFilterArray() As Boolean
  ''' <summary>
  ''' The licensed color count; the grid's count is NumberColorNumericUpDown.Value, which may
  ''' differ.
  ''' </summary>
  Private mNumberColors As Integer
  Private Images() As SybeRio.RiImageF
  Private MeasCompleted() As Boolean
  ''' <summary>
  ''' Indexed by color, then slot: slot 0 holds the first brightness, slot 1 the second.
  ''' </summary>
  Private FBrightnesses(,) As Single

#End Region
#End Region

  Private Sub AdaptiveSelectColorCalibrationForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    RiBitmapCtl1.Cleanup()
    Globals.PMEngine.BitmapCtlCollection.DestroyBitmapCtl(RiBitmapCtl1)
  End Sub


  Private Sub AdaptiveSelectColorCalibrationForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load     'Set up planar intensity

    'Set up color 3 color as default
    ColorCalObj = New SybeRio.ColorCalibration(Globals.PMEngine.ColorCalibrations, Globals.PMEngine.MeasurementSetup.Camera.Calibrations)
    'Create Color Objects
    'read the number of colors from the UserProperties
    mNumberColors = Globals.LicenseMgr.UserProperties.NumColors
    ' The form starts with three colors; a licence granting fewer stops it here.
    If mNumberColors < 3 Then
      MessageBox.Show(Me, "The licence grants " & CStr(mNumberColors) & " colors; the adaptive color calibration needs at least 3.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      BeginInvoke(New MethodInvoker(AddressOf Close))
      Return
    End If
    ' Value is set to 3 just below, and NumericUpDown throws when a value falls outside Minimum to
    ' Maximum, so a licensed NumColors below 3 fails here.
    NumberColorNumericUpDown.Maximum = CDec(mNumberColors)

    'Fill the grid with only 3 colors to start
    NumberColorNumericUpDown.Value = 3S
    ' ReDim takes an upper bound, so a count of 3 gives indexes 0 to 3; FBrightnesses likewise
    ' gets NDCount + 1 slots per color.
    ReDim Images(CInt(NumberColorNumericUpDown.Value))
    ReDim MeasCompleted(CInt(NumberColorNumericUpDown.Value))
    ReDim FBrightnesses(CInt(NumberColorNumericUpDown.Value), Globals.PMEngine.MeasurementSetup.Camera.Calibrations.NDCount)

    ColorDataGridView.Rows.Add(CInt(NumberColorNumericUpDown.Value))

    mColorSpace = Globals.PMEngine.MeasurementSetup.ColorSpace

    ' This one measurement is what exposure, the cross and the brightness read all work on.
    RefMeasurement = Globals.PMEngine.AddMeasurement

    'Setup the grid
    SetupGrid()


    'Default Detector Size 
    GroupBox4.Hide()
    ApplyDetector()
    ' Until the user clicks the image, the cross and the brightness read use image pixel (300,
    ' 300).
    ReferencePoint = New System.Drawing.Point
    ReferencePoint.X = 300
    ReferencePoint.Y = 300
    ApplyDetector()
    'Open a color refrence measurement
    AfterFirstMeasured = False

    'Setup NDCheckBoxes for ColorFilters
    SetupControlsForFilters()

    ' Needs RefMeasurement, which is assigned above.
    AdjustExposure()


  End Sub


  Private Sub SetupGrid()

    'Setup the ComboColumn
    Dim ColorCol As DataGridViewComboBoxColumn = CType(ColorDataGridView.Columns(0), DataGridViewComboBoxColumn)

    For MeasCounter As Integer = 0 To mNumberColors - 1
      ' Items are added in parameter order, so an item's position equals its ColorParameters
      ' index; every Items.IndexOf lookup in this form relies on that.
      ColorCol.Items.Add(ColorCalObj.ColorParameters(CInt(Globals.PMEngine.MeasurementSetup.ColorSpace), MeasCounter).Description)
    Next
    'Start it off on the Base selecting 
    ColorCol.Selected = True

    ' hh is the 12-hour clock and the format has no AM/PM field, so morning and evening stamps
    ' read alike.
    DescriptionTextBox.Text = "Measurement Adaptive Color Calibration  " & Format(Now(), "yyyy.MM.dd.hh.mm.ss")


  End Sub


  Public Sub RefreshMeasurement(ByVal Color As Boolean)
    Dim SelectedColor As Integer
    'Even if the Dose Button is set to default Measure Pattern.  We reset reference measurement
    If Color = True Then
      ' CurrentRow is Nothing when the grid has no current cell, which throws here.
      SelectedColor = Me.ColorDataGridView.CurrentRow.Index
    End If

    'We get a new measurement everytime after the first measurement when we only refresh color detector settings
    'This is to avoid the initial startup
    If AfterFirstMeasured = True Then
      ' Runs only while AfterFirstMeasured is True, and the flag is cleared at the end, so each
      ' setting of it yields at most one new reference measurement.
      RefMeasurement = Globals.PMEngine.AddMeasurement
      Call RiBitmapCtl1.DisplayImageF(RefMeasurement.Image)

      'Now we want to setup up the Appropraite Exposure here
      If Color = True Then
        Call RefMeasurement.SetExposureTimeFromIntensity(ColorCalObj.ColorParameters(CInt(Globals.PMEngine.MeasurementSetup.ColorSpace), CType(ColorDataGridView.Rows(SelectedColor).Cells(0), DataGridViewComboBoxCell).Items.IndexOf(CStr(ColorDataGridView.Rows(SelectedColor).Cells(0).Value))).IntensityFactor)
      End If

    End If

    'Toggle this flag to false we want to get a new control measurement
    AfterFirstMeasured = False

  End Sub

  Private Sub RefreshImageButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshImageButton.Click

    'Temp Measurement
    Dim TempMeas As PMMeasurement

    TempMeas = Globals.PMEngine.AddMeasurement

    Call RiBitmapCtl1.DisplayImageF(TempMeas.Image)
    ' Only the displayed frame is refreshed; RefMeasurement, which exposure and brightness use, is
    ' left as it was.
    TempMeas.Close()
    TempMeas = Nothing

  End Sub

  'Adjust exposure for Center Measurement only
  Private Sub AdjustExposure()
    RefMeasurement.GetExposureTimeFromCameraSD()
  End Sub
  Private Sub AdjustExposureButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AdjustExposureButton.Click

    'Reset Exposure time on ControlMeasurement
    RefMeasurement.GetExposureTimeFromCameraSD()

  End Sub


  Private Sub ApplyDetector()
    'procedure makes it so the detector size and reference coordinate are correct
    'depending on the current detector settings.

    Dim MainReferenceCoordinate As New Drawing.Point

    'This function will deal with the color detectors

    With MainReferenceCoordinate
      'Detector Circle parms
      .X = CInt(mDetectorSize / 2.0# + mDetectorWidth)
      .Y = CInt(mDetectorSize / 2.0# + mDetectorHeight)
    End With

    ' CInt rounds half to even, so 2.5 stores as 2 and 3.5 as 4; these Single fields hold whole
    ' pixels.
    mDetectorHeight = CInt(HeightRiDouble.Value)
    mDetectorWidth = CInt(WidthRiDouble.Value)

    'process the size
    mDetectorSize = CInt(SizeRiDouble.Value)

  End Sub
  Private Sub DrawReferencePoint()
    'Locally store color cross
    Dim ColorCrossColor As System.Drawing.Color
    'This just sets the color of the of reference point image
    ColorCrossColor = System.Drawing.Color.Black

    'if we are on Secondary Detector set up the Reference Coordinates for detector
    RiBitmapCtl1.ClearRebuild()
    ' The overlay is cleared and rebuilt before the cross is added, so only the latest reference
    ' point shows.
    Globals.PMEngine.BitmapCtlCollection.RebuildOverlay()
    Call RefMeasurement.AddColorCross(RiBitmapCtl1.Overlay, ReferencePoint.X, ReferencePoint.Y, ColorCrossColor, 14, 14, 5)

  End Sub

  Private Sub CheckNDs(ByRef NDFilterArray() As Integer)

  End Sub

  Public Function ReadDataFromGrid(ByRef ColorCalDescription As String, ByRef ColorCalIDs() As Integer, ByRef NDs() As Boolean) As Boolean
    'Redimension the ColorIntArray to number of Rows

    Dim ColorCalComboCol As DataGridViewComboBoxCell
    Dim CellString As String
    Dim ColorFilterNumber As Integer

    ColorCalDescription = DescriptionTextBox.Text

    'First check to see that all the colors uses a unique color filter

    If CheckColorFilters(NDs, ColorFilterNumber) = False Then
      Return False
    End If

    ' The upper bound is at least Rows.Count, so there is one slot more than there are rows and
    ' room for every filtered ID.
    ReDim ColorCalIDs(Math.Max(ColorDataGridView.Rows.Count, ColorDataGridView.Rows.Count - 1 + ColorFilterNumber))

    For Indexer As Integer = 0 To NDs.Length - 1

      ColorCalComboCol = CType(ColorDataGridView.Rows.Item(Indexer).Cells(0), DataGridViewComboBoxCell)


      'Populate which items on the Color Filter to use
      If ColorFilterArray(Indexer) = True Then
        CellString = CStr(ColorCalComboCol.Value)
        ' Rows whose filter flag is off leave their ID at 0.
        ColorCalIDs(Indexer) = ColorCalObj.ColorParameters(CInt(Globals.PMEngine.MeasurementSetup.ColorSpace), ColorCalComboCol.Items.IndexOf(CellString)).ID

        If NDs(Indexer) = True And Globals.LicenseMgr.UserProperties.FilterEnabled = True Then
          'Here we put in the extra color pattern
          'Add in So that we can use a brightness for Prediction
          If FBrightnesses(Indexer, 1) <> 0 Then
            ' The filtered ID goes ColorFilterNumber slots after its row, e.g. row 1 with a count
            ' of 2 lands in slot 3.
            ColorCalIDs(Indexer + ColorFilterNumber) = ColorCalObj.ColorParameters(CInt(Globals.PMEngine.MeasurementSetup.ColorSpace), ColorCalComboCol.Items.IndexOf(CellString)).ID
          Else
            Return False
          End If

        End If
      End If

    Next

    Return True

  End Function

#Region "Color Detector Eventhandlers"

  Private Sub CreateCalibrationButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CreateCalibrationButton.Click
    'Declare the color cals
    'Check to see how many measurements we can new calibrations we can have
    Dim ColorCalDescription As String = ""
    Dim ColorCalIDs() As Integer
    Dim TempNewAdaptiveColorCal As SybeRio.AdaptiveColorCalibration
    Dim NDs() As Boolean
    ReDim NDs(ColorDataGridView.Rows.Count - 1)
    Array.Copy(ColorFilterArray, NDs, Math.Min(NDs.Length, ColorFilterArray.Length))

    If ReadDataFromGrid(ColorCalDescription, ColorCalIDs, NDs) = False Then
      Exit Sub
    End If

    TempNewAdaptiveColorCal = New SybeRio.AdaptiveColorCalibration(DescriptionTextBox.Text, ColorCalIDs, Now(), mDetectorSize, mDetectorHeight, mDetectorWidth)


    'Write our ion table parameters to the system data table
    Call WriteAdaptiveColorCalibrationToDatabase(TempNewAdaptiveColorCal)


    ' Hide does not raise FormClosed, so the bitmap control is released only when the form is
    ' later closed.
    Me.Hide()

  End Sub

  Public Sub WriteAdaptiveColorCalibrationToDatabase(ByRef AdaptiveColorCal As SybeRio.AdaptiveColorCalibration)

    Dim ColorCal As New SybeRio.ColorCalibration(Globals.PMEngine.ColorCalibrations, Globals.PMEngine.MeasurementSetup.Camera.Calibrations)

    ' Stored under the current camera's serial number.
    Calibrations.WriteAdaptiveColorCalibration(AdaptiveColorCal, Globals.PMEngine.MeasurementSetup.CameraSerialNumber)

    ColorCal.Dispose()
    ColorCal = Nothing

  End Sub
#End Region

  ''' <summary>
  ''' Grid rows, arrays and RefMeasurement are set up in Load, so nothing may use them before the
  ''' form is first shown.
  ''' </summary>
  Public Sub New(ByVal MeasurementSetup As MeasurementSetup)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

#Region "Color Eventhandlers"

  Private Sub RiBitmapCtl1_MouseClick(ByVal sender As Object, ByVal e As SybeRio.RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseClick

    Dim ClickedStruct As New SybeRio.RiImagePixelInfo

    ' ImageInfo returns False for a click off the image; the point is then unchanged and the
    ' button is not enabled, though the cross is still redrawn.
    If RiBitmapCtl1.ImageInfo(e.CCDLocation.X, e.CCDLocation.Y, ClickedStruct) Then
      ReferencePoint.X = CInt(ClickedStruct.XImage)
      ReferencePoint.Y = CInt(ClickedStruct.YImage)
      CreateCalibrationButton.Enabled = True
    End If

    'Draw the reference point here
    Call DrawReferencePoint()

  End Sub


  Private Sub RectangleRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

  End Sub

  Private Sub CircleRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    If CircleRadioButton.Checked = True Then
      SizeRiDouble.Visible = True
      SizeRiDouble.Enabled = True
      Label1.Visible = True
      HeightRiDouble.Visible = False
      Label2.Visible = False
      WidthRiDouble.Visible = False
      Label3.Visible = False
    End If
  End Sub

  Private Sub RefreshColorButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshColorButton.Click
    'Refreshes measures only the color detector in the case that the wrong color detector is displayed
    AfterFirstMeasured = True
    Call RefreshMeasurement(True)
  End Sub

  ''' <summary>
  ''' Inside this function the ColorFilterArray parameter hides the field of the same name. Any
  ''' NDPosFilter entry set to -1 makes the result False.
  ''' </summary>
  Private Function CheckColorFilters(ByRef ColorFilterArray() As Boolean, ByRef ColorFilterCount As Integer) As Boolean
    'Check to see that all the Color Filters are unique
    Dim ColorCalComboCol As DataGridViewComboBoxCell
    Dim CellString As String
    Dim ColorCalSt() As SybeRio.ColorParameters
    Dim NDPosFilter() As Integer

    'Put all the ColorCalIDs For each of the measurement there = Same # as RowCount
    ColorFilterCount = 0
    ReDim NDPosFilter(Globals.PMEngine.MeasurementSetup.Camera.Calibrations.NDCount - 1)
    'Default starting value 1.. If we find better then reset
    For FilterCounter As Integer = 0 To Globals.PMEngine.MeasurementSetup.Camera.Calibrations.NDCount - 1
      NDPosFilter(FilterCounter) = ColorCalObj.GetHighestColorByFilter(CInt(Globals.PMEngine.MeasurementSetup.ColorSpace), FilterCounter)
    Next

    For RowCount As Integer = 0 To ColorDataGridView.Rows.Count - 1

      ColorCalComboCol = CType(ColorDataGridView.Rows.Item(RowCount).Cells(0), DataGridViewComboBoxCell)
      'Redimension the New Color Array Pattern to count the number of rows
      CellString = CStr(ColorCalComboCol.Value)

      'CheckedChanged we want to make sure that we have all different colomns checked
      'if a color pattern contains an ND filter then we want to keep track on number of the ND's we check here
      If ColorFilterArray(RowCount) = True Then
        If NDPosFilter(RowCount) <> 0 Then
          ReDim Preserve NDPosFilter(NDPosFilter.GetUpperBound(0) + 1)
          ColorFilterCount = ColorFilterCount + 1
          NDPosFilter(NDPosFilter.GetUpperBound(0)) = ColorCalObj.GetHighestColorByFilter(CInt(Globals.PMEngine.MeasurementSetup.ColorSpace), 1)
        End If
      End If

    Next


    'THen check the number of arrays that need to be there.
    For RowCount As Integer = 0 To ColorDataGridView.Rows.Count - 1
      'Then we check to see that all the Color NDFilter are checked
      If ColorFilterArray(RowCount) = True Then

        ColorCalSt = ColorCalObj.ColorParameters(CInt(Globals.PMEngine.MeasurementSetup.ColorSpace))

        ColorCalComboCol = CType(ColorDataGridView.Rows.Item(RowCount).Cells(0), DataGridViewComboBoxCell)
        CellString = CStr(ColorCalComboCol.Value)

        Select Case ColorCalSt(ColorCalComboCol.Items.IndexOf(CellString)).NDPosFilter
          'gone through all the available colors.. If we havent seen them red flag
          Case NDPosFilter(RowCount)
            NDPosFilter(RowCount) = -1
        End Select
      End If
    Next

    'Now check not all numbers in array are -1 if true then OK
    For ColumnCount As Integer = 0 To NDPosFilter.GetUpperBound(0)
      Select Case NDPosFilter(ColumnCount)
        Case -1
          Return False
      End Select
    Next

    Return True

  End Function

  ''' <summary>
  ''' Column indexes follow the AddRange order in the designer: 1 adjust exposure, 2 measure new, 3
  ''' measure current; reordering the columns changes which action runs.
  ''' </summary>
  Private Sub ColorDataGridView_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ColorDataGridView.CellContentClick


    Select e.ColumnIndex
      'Adjust or Check the Expousre Time for the Color Detector
      Case 1
        'Set up a new control measurement for each color detector
        Call RefMeasurement.GetExposureTimeFromCameraSD()
        'Open the master image
        ColorDataGridView.Rows.Item(e.RowIndex).Cells(2).Value = "Redo"
        MeasCompleted(e.RowIndex) = False

        'Measure Color
      Case 2
        Call MeasureColor(e.RowIndex, True)
      Case 3
        Call MeasureColor(e.RowIndex, False)

    End Select

  End Sub

  Private Sub MeasureColor(ByVal Primary As Integer, ByVal NewMeas As Boolean)

    Dim PrimCalID As SybeRio.ColorParameters
    Dim CurrentMeas As New PMMeasurement(Globals.PMEngine.MeasurementSetup)
    Dim ColorCalComboCell As DataGridViewComboBoxCell
    Dim Irr As Single
    Dim Brightnesses() As Single

    ColorCalComboCell = CType(ColorDataGridView.Rows(Primary).Cells(0), DataGridViewComboBoxCell)
    PrimCalID = ColorCalObj.ColorParameters(CInt(Globals.PMEngine.MeasurementSetup.ColorSpace), ColorCalComboCell.Items.IndexOf(CStr(ColorCalComboCell.Value)))


    With RefMeasurement
      'In the case of a Test Measurement We do not want to set exposure time
      If ColorFilterArray(Primary) = True Then
        ' A new measurement sets exposure from the color's intensity factor; remeasuring keeps the
        ' exposure already in place.
        If NewMeas = True Then
          Call .SetExposureTimeFromIntensity(PrimCalID.IntensityFactor)
        End If


        Call ColorCalObj.ApplyColorParameters(CInt(Globals.PMEngine.MeasurementSetup.ColorSpace), ColorCalComboCell.Items.IndexOf(CStr(ColorCalComboCell.Value)))
        Call .TakeMeasurement()

        Call DrawReferencePoint()

        ' The count is passed as a converted value, so VB hands CheckColorFilters a temporary; the
        ' count it writes back is dropped and NumberColorNumericUpDown keeps its value.
        If CheckColorFilters(ColorFilterArray, CInt(NumberColorNumericUpDown.Value)) = True Then

          ' ReDim without Preserve drops every image from earlier measurements.
          ReDim Images(Math.Max(CInt(NumberColorNumericUpDown.Value), mNumberColors))
          'Primary and secondary brightness of each color, in pairs
          ReDim Brightnesses(2 * mNumberColors - 1)
          'Need to set up the circlePoint here
          Call GetColorBrightnesses(ReferencePoint, mDetectorSize, mDetectorWidth, mDetectorHeight, CircleRadioButton.Checked, Images, Brightnesses)
          ' Starts at 1 to match that layout, so FBrightnesses row 0 is never written here.
          For ColorCount As Integer = 1 To Math.Min(mNumberColors - 1, FBrightnesses.GetUpperBound(0))
            FBrightnesses(ColorCount, 0) = Brightnesses(2 * ColorCount)
            FBrightnesses(ColorCount, 1) = Brightnesses(2 * ColorCount + 1)
          Next

          Call RiBitmapCtl1.DisplayImageF(Images(Primary))

          'Set a counter here
          MeasCompleted(Primary) = True
          Me.ColorDataGridView.Rows.Item(Primary).Cells(3).Value = "Done"

        Else
          'If its false that we haven't measured all the colors
          MeasCompleted(Primary) = False
          Me.ColorDataGridView.Rows.Item(Primary).Cells(3).Value = "Redo"
          RiBitmapCtl1.Cleanup()
        End If


      End If

    End With

    ' Disposed on every path, including rows whose filter flag is off, where nothing else happens.
    CurrentMeas.Dispose()

  End Sub

  ''' <summary>
  ''' Images needs an upper bound of at least mNumberColors - 1 and Brightnesses at least 2 *
  ''' mNumberColors - 1.
  ''' </summary>
  Private Sub GetColorBrightnesses(ByVal ReferencePoint As System.Drawing.Point, ByVal DetectorDiameter As Single, ByVal DetectorWidth As Single, ByVal DetectorHeight As Single, ByVal UseCirclePoint As Boolean, ByRef Images() As SybeRio.RiImageF, ByRef Brightnesses() As Single)

    Dim ColorCount As Integer
    Dim PBrightness As Single
    Dim PBGBrightness As Single
    Dim SBrightness As Single
    Dim SBGBrightness As Single
    Dim RetPoint As New System.Drawing.PointF
    Dim ChangeDetectorOK As Boolean

    ' Images(0) is the reference image; 1 to mNumberColors - 1 are the added colors.
    Images(0) = RefMeasurement.Image

    'Find the primary location of the size and orientation of the meas to find the brigtness
    ChangeDetectorOK = RefMeasurement.ApplySecondaryDetector(mColorSpace, mNumberColors - 1, DetectorDiameter, DetectorWidth, DetectorHeight, ReferencePoint, PBrightness, PBGBrightness, SBrightness, SBGBrightness, RetPoint, UseCirclePoint, Images(0))

    For ColorCount = 1 To mNumberColors - 1

      Images(ColorCount) = RefMeasurement.AddColor(mColorSpace, ColorCount)

      RefMeasurement.GetSecondBrightness(mColorSpace, ColorCount, DetectorDiameter, DetectorWidth, DetectorHeight, PBrightness, PBGBrightness, SBrightness, SBGBrightness, ReferencePoint, RetPoint, UseCirclePoint)

      'set up a correction factor array
      Brightnesses(2 * ColorCount) = PBrightness
      ' Pairs start at slot 2: with 3 colors, color 1 fills slots 2 and 3 and color 2 fills 4 and
      ' 5; slots 0 and 1 stay zero.
      Brightnesses(2 * ColorCount + 1) = SBrightness

    Next

  End Sub

  Private Sub NDCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


  End Sub

  Private Sub Sizedetector_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    'the SizeRIDouble control sets the size of the EllipseSize struct.  That information is used to built
    'EllipseRegion when measuring in the colorcheck dialog.
    Call DrawReferencePoint()
  End Sub

  Private Sub Heightdetector_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Call DrawReferencePoint()
  End Sub

  Private Sub Widthdetector_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Call DrawReferencePoint()
  End Sub

  Private Sub Locationdetector_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Call DrawReferencePoint()
  End Sub


  Private Sub ChangeNumberColorButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChangeNumberColorButton.Click
    'ReDimension the array Here as well as the datagrid
    Dim CurrentNumberColors As Integer

    If Me.NumberColorNumericUpDown.Value > 3 Then

      'Find out number of Current colors
      CurrentNumberColors = CInt(NumberColorNumericUpDown.Value)

      ReDim Preserve Images(CurrentNumberColors)
      ReDim Preserve MeasCompleted(CurrentNumberColors)
      'Only the last dimension can be preserved, so copy the brightnesses over
      Dim OldBrightnesses(,) As Single = FBrightnesses
      ' The overlap is copied, e.g. growing from 3 to 5 colors keeps rows 0 to 3 and leaves rows 4
      ' and 5 zero.
      ReDim FBrightnesses(CurrentNumberColors, Globals.PMEngine.MeasurementSetup.Camera.Calibrations.NDCount)
      If OldBrightnesses IsNot Nothing Then
        For ColorIndex As Integer = 0 To Math.Min(OldBrightnesses.GetUpperBound(0), FBrightnesses.GetUpperBound(0))
          For NDIndex As Integer = 0 To Math.Min(OldBrightnesses.GetUpperBound(1), FBrightnesses.GetUpperBound(1))
            FBrightnesses(ColorIndex, NDIndex) = OldBrightnesses(ColorIndex, NDIndex)
          Next
        Next
      End If

      ColorDataGridView.Rows.Add()


    Else

      ' At 3 or below the count snaps back to 3; MeasCompleted and FBrightnesses keep the size
      ' they already had.
      CurrentNumberColors = 3
    End If

    ' Setting RowCount adds or removes rows at the end, so selections in removed rows are lost.
    ColorDataGridView.RowCount = CurrentNumberColors

    ReDim Preserve Images(CurrentNumberColors)

  End Sub

  ''' <summary>
  ''' ColorFilterArray holds six flags, indexes 0 to 5, and loops index it by grid row, so more than
  ''' six rows throws IndexOutOfRangeException. Checkbox states are read only when this runs.
  ''' </summary>
  Public Sub SetupControlsForFilters()

    'Set up 6 filters to start with otherwise it doesn't map correctly
    ReDim ColorFilterArray(5)

    ColorFilterArray(0) = CaptureFilter1CheckBox.Checked
    ColorFilterArray(1) = CaptureFilter2CheckBox.Checked
    ColorFilterArray(2) = CaptureFilter3CheckBox.Checked
    ColorFilterArray(3) = CaptureFilter4CheckBox.Checked
    ColorFilterArray(4) = CaptureFilter5CheckBox.Checked
    ColorFilterArray(5) = CaptureFilter6CheckBox.Checked




    ' These run after the direct copy above and can override it. Checkbox n+2 is matched to filter
    ' position n, e.g. CaptureFilter4CheckBox to position 2, and only the first row using that
    ' position takes its state.
    Call CheckCheckboxes(Me.CaptureFilter2CheckBox, 0)
    Call CheckCheckboxes(Me.CaptureFilter3CheckBox, 1)
    Call CheckCheckboxes(Me.CaptureFilter4CheckBox, 2)
    Call CheckCheckboxes(Me.CaptureFilter5CheckBox, 3)
    Call CheckCheckboxes(Me.CaptureFilter6CheckBox, 4)

  End Sub

  Private Sub CheckCheckboxes(ByRef TempCheckBox As CheckBox, ByVal FilterNumber As Integer)


    Dim ColorCalComboCol As DataGridViewComboBoxCell
    Dim ColorCalFilterPos As Integer
    Dim ColorCalSt() As SybeRio.ColorParameters
    Dim Found As Boolean
    Dim RowCount As Integer


    ColorCalSt = ColorCalObj.ColorParameters(CInt(Globals.PMEngine.MeasurementSetup.ColorSpace))

    Try


      For RowCount = 0 To ColorDataGridView.Rows.Count - 1

        ColorCalComboCol = CType(ColorDataGridView.Rows.Item(RowCount).Cells(0), DataGridViewComboBoxCell)
        If Found = False Then
          ' A cell whose value is not in the list gives -1, which throws on ColorCalSt; the Catch
          ' then clears that row's flag and leaves the others as set.
          ColorCalFilterPos = ColorCalComboCol.Items.IndexOf(CStr(ColorCalComboCol.Value))
          If ColorCalSt(ColorCalFilterPos).NDPosFilter = FilterNumber Then
            ColorFilterArray(RowCount) = TempCheckBox.Checked
            Found = True
          End If
        Else
          Exit For
        End If

      Next

    Catch
      'MOVE OUT OF RANGE 
      If RowCount < ColorFilterArray.Length Then
        ColorFilterArray(RowCount) = False
      End If
    End Try

  End Sub

  Public ReadOnly Property NewColorCalID() As Integer

    Get

      Return ColorCalID

    End Get

  End Property

#End Region

  Private Sub Help_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help_Button.Click
    ' The topic is looked up by the form's Name, so renaming the form changes which help page
    ' opens.
    System.Windows.Forms.Help.ShowHelp(Me, Globals.LICENSEMGR.Productinfo.HelpFileName, Me.Name & ".htm")
  End Sub

  Private Sub AdaptiveSelectColorCalibrationForm_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
    System.Windows.Forms.Help.ShowHelp(Me, Globals.LICENSEMGR.Productinfo.HelpFileName, Me.Name & ".htm")
  End Sub

  Private Sub DescriptionTextBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DescriptionTextBox.KeyUp
    If e.KeyCode = Keys.Enter AndAlso CreateCalibrationButton.Enabled Then
      ' The handler is called directly, so the button's Enabled state is checked here first.
      CreateCalibrationButton_Click(sender, e)
    End If
  End Sub
End Class
