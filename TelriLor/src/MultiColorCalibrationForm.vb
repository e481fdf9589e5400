Imports SybeRio
Imports SybeRio.Common

''' <summary>
''' The form edits mMeasurementSetup directly. OriginalMeasurementSetup holds the setup as opened
''' until Save replaces it.
''' </summary>
Friend Class MultiColorCalibrationForm

    Private NewColorCalibration As ColorCalibration
    Private mMeasurementSetup As MeasurementSetup
    Private OriginalMeasurementSetup As MeasurementSetup
    Private mColorSpace As ColorSpace
    Private mDetectorSize As Single
    Private mDetectorWidth As Single
    Private mDetectorHeight As Single
    Private ReferencePoint As Point
    Private RefMeasurement As Measurement    'A measurement that acts as a link between the used and the application.
    Private AfterFirstMeasured As Boolean
    Private ColorFilterArray() As Boolean
    Private mNumberColors As Integer
    Private UnitScale As Single
    Private RedImages() As RiImageF
    Private BlueImages() As RiImageF
    Private GreenImages() As RiImageF
    Private ColorImages()() As RiImageF
    Private PRedBrightness(,) As Single
    Private PGreenBrightness(,) As Single
    Private PBlueBrightness(,) As Single
    Private PColorBrightness()()() As Single
    Private GreenPosition As Integer
    Private RedPosition As Integer
    Private BluePosition As Integer
    Private XBPosition As Integer
    Private XBPositionPhysical As Integer
    Private MeasCompleted() As Boolean
    Private mShowAdjustND As Boolean
    Private _UsePixelSum As Boolean


#Region "Properties"

    Public Property ShowAdjustND() As Boolean
        Get
            Return mShowAdjustND
        End Get
        Set(ByVal value As Boolean)
            mShowAdjustND = value
        End Set
    End Property


    Friend Property UsePixelSum() As Boolean
        Get
            Return _UsePixelSum
        End Get
        Set(ByVal value As Boolean)
            _UsePixelSum = value
        End Set
    End Property

#End Region

#Region "New, Setup, Load and Close"
    ''' <summary>
    ''' Process: New -> Load -> SetupGrid
    '''              -> Rest of Interactions
    ''' </summary>
    ''' <remarks>
    ''' Before New is called -> The calling function creates a new instance of the form for every different measurement setup (frame rate and output coupler (Lens))
    ''' New Description: Initialize variables in the setup. Create cold collor calibration that works to setup the data in the UI.
    ''' - Call show adjust ND to avoid accidental switch in meaning within interactions.
    ''' - This form has ShowAdjustND
    ''' - If changed -> Save
    ''' - If not changed -> Clear changes
    ''' Setup/Load Description: In the load, we have disabled rectangle/circle selection. Thus, we have always measurement at the center (Default).
    ''' - Setup grid for the first time. Set visibility and then data source.
    ''' Rest of interactions Description: Control the users interactions with the screen based on the information of the grid.
    ''' </remarks>
    Public Sub New(ByVal MeasurementSetup As MeasurementSetup)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Initialize variables in the setup
        ' Color calibration
        Me.NewColorCalibration = New ColorCalibration
        ' Measurement Setup
        mMeasurementSetup = MeasurementSetup
        ' Detector defaults are read from this setup, not from mMeasurementSetup, which the
        ' handlers change.
        OriginalMeasurementSetup = MeasurementSetup.Clone

        ' VB is case-insensitive, so Xyy and xyY name the same member. This value is overwritten
        ' at the end of New, so the grid first sees ColorSpace.uv.
        mColorSpace = ColorSpace.Xyy
        mDetectorSize = OriginalMeasurementSetup.Detector.Size

        mDetectorWidth = OriginalMeasurementSetup.Detector.Width
        mDetectorHeight = OriginalMeasurementSetup.Detector.Height

        ' For all methods, we use the center of the detector
        ReferencePoint = New Point(0, 0)
        RefMeasurement = New Measurement
        AfterFirstMeasured = False
        ReDim ColorFilterArray(MaxColorFilterPositions - 1)
        ' This is the ratio of the Color column's width to the grid width. SetupGrid sizes columns
        ' from it: with UnitScale 0.1 on a 903 px grid, Color gets CInt(903 × 0.6) = 542 px and
        ' each other column gets 90 px.
        UnitScale = CSng(ColorDataGridView.Columns(PrimaryColumn.Index).Width) / ColorDataGridView.Width

        ' Setup the units
        mColorSpace = ColorSpace.uv
    End Sub


    Private Sub MultiColorCalibrationForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        RiBitmapCtl1.Cleanup()

    End Sub


    Private Sub MultiColorCalibrationForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Three colors to start with, numbered from 0 in the Color column.
        SetupGrid()
        mNumberColors = 3
        NumberColorNumericUpDown.Value = mNumberColors
        For i As Integer = 0 To mNumberColors - 1
            ColorDataGridView.Rows.Add()
            ColorDataGridView.Item(PrimaryColumn.Index, i).Value = i
        Next
        ReDim PGreenBrightness(MeasCompletedSlots - 1, MaxNDPositions - 1)
        ReDim PRedBrightness(MeasCompletedSlots - 1, MaxNDPositions - 1)
        ReDim PBlueBrightness(MeasCompletedSlots - 1, MaxNDPositions - 1)
        SetupControlsForFilters()

        ' The detector's size as the setup has it; changing it applies the detector.
        WidthRiDouble.Value = mDetectorWidth
        HeightRiDouble.Value = mDetectorHeight
        SizeRiDouble.Value = mDetectorSize
        AddHandler WidthRiDouble.ValueChanged, AddressOf Widthdetector_ValueChanged
        AddHandler HeightRiDouble.ValueChanged, AddressOf Heightdetector_ValueChanged
        AddHandler SizeRiDouble.ValueChanged, AddressOf Sizedetector_ValueChanged
        AddHandler XLocationRiDouble.ValueChanged, AddressOf Locationdetector_ValueChanged
        AddHandler YLocationRiDouble.ValueChanged, AddressOf Locationdetector_ValueChanged
        ApplyDetector()

    End Sub


    Private Sub SetupGrid()

        ' Setup gridview
        With Me.ColorDataGridView

            .Columns(PrimaryColumn.Index).Visible = True
            .Columns(PrimaryColumn.Index).HeaderText = PrimaryColumn.HeaderText()
            .Columns(PrimaryColumn.Index).Width = CInt(.Width * (1 - 4 * UnitScale))
            .Columns(PrimaryColumn.Index).ReadOnly = True

            .Columns(CxColumn.Index).Width = CInt(.Width * UnitScale)
            ' Only the header text depends on the colour space; both branches leave the column
            ' visible and read-only.
            If mColorSpace = ColorSpace.xyY Then
                .Columns(CxColumn.Index).Visible = True
                .Columns(CxColumn.Index).HeaderText = "Cx"
                .Columns(CxColumn.Index).ReadOnly = True
            Else
                .Columns(CxColumn.Index).Visible = True
                .Columns(CxColumn.Index).HeaderText = "u'"
                .Columns(CxColumn.Index).ReadOnly = True
            End If

            .Columns(CyColumn.Index).Width = CInt(.Width * UnitScale)
            If mColorSpace = ColorSpace.xyY Then
                .Columns(CyColumn.Index).Visible = True
                .Columns(CyColumn.Index).HeaderText = "Cy"
                .Columns(CyColumn.Index).ReadOnly = True
            Else
                .Columns(CyColumn.Index).Visible = True
                .Columns(CyColumn.Index).HeaderText = "v'"
                .Columns(CyColumn.Index).ReadOnly = True
            End If

            .Columns(LumColumn.Index).Visible = True
            .Columns(LumColumn.Index).HeaderText = LumColumn.HeaderText()
            .Columns(LumColumn.Index).Width = CInt(.Width * UnitScale)
            .Columns(LumColumn.Index).ReadOnly = True

            .Columns(LuminanceScalingColumn.Index).Visible = True
            .Columns(LuminanceScalingColumn.Index).HeaderText = LuminanceScalingColumn.HeaderText()
            .Columns(LuminanceScalingColumn.Index).Width = CInt(.Width * UnitScale)
            ' This is the only column made editable here. ReadDataFromGrid finds the scaling point
            ' from its checkbox.
            .Columns(LuminanceScalingColumn.Index).ReadOnly = False

            .Columns(AdjExpColumn.Index).Visible = True
            .Columns(AdjExpColumn.Index).HeaderText = AdjExpColumn.HeaderText()
            .Columns(AdjExpColumn.Index).Width = CInt(.Width * UnitScale)

            .Columns(MeasNewColumn.Index).Visible = True
            .Columns(MeasNewColumn.Index).HeaderText = MeasNewColumn.HeaderText()
            .Columns(MeasNewColumn.Index).Width = CInt(.Width * UnitScale)

            .Columns(MeasCurrentColumn.Index).Visible = True
            .Columns(MeasCurrentColumn.Index).HeaderText = MeasCurrentColumn.HeaderText()
            .Columns(MeasCurrentColumn.Index).Width = CInt(.Width * UnitScale)

            .Columns(MeasCompleteColumn.Index).Visible = True
            .Columns(MeasCompleteColumn.Index).HeaderText = MeasCompleteColumn.HeaderText()
            .Columns(MeasCompleteColumn.Index).Width = CInt(.Width * UnitScale)
        End With

    End Sub


    Private Sub SetNDFilters()

    End Sub


#End Region

#Region "Grid and Measurement Interactions"


    Public Sub SetupControlsForFilters()

        CheckCheckboxes(CaptureFilter1CheckBox, 1)
        CheckCheckboxes(CaptureFilter2CheckBox, 2)
        CheckCheckboxes(CaptureFilter3CheckBox, 3)
        CheckCheckboxes(CaptureFilter4CheckBox, 4)
        CheckCheckboxes(CaptureFilter5CheckBox, 5)
        CheckCheckboxes(CaptureFilter6CheckBox, 6)

    End Sub


    ''' <summary>
    ''' Tag carries the 1-based filter number that the CheckedChanged handler reads back. A filter
    ''' that is off in the original setup ends up unchecked and disabled.
    ''' </summary>
    Private Sub CheckCheckboxes(ByRef TempCheckBox As CheckBox, ByVal FilterNumber As Integer)

        TempCheckBox.Tag = FilterNumber
        ' Detaching first keeps the Checked assignment below from calling SwapColorWheel.
        RemoveHandler TempCheckBox.CheckedChanged, AddressOf CaptureFilter1CheckBox_CheckedChanged
        ' FilterNumber is 1-based; ColorFilterStates is 0-based.
        If Not OriginalMeasurementSetup.CaptureFilter(FilterNumber - 1) Then
            TempCheckBox.Checked = False
            TempCheckBox.Enabled = False
        Else
            TempCheckBox.Checked = True
            TempCheckBox.Enabled = True
        End If
        AddHandler TempCheckBox.CheckedChanged, AddressOf CaptureFilter1CheckBox_CheckedChanged

    End Sub


    ''' <summary>
    ''' This function measures and show the current status of the measurement when we enter the "default" mode.
    ''' Default mode is when we take a shot of the whole screen without lens. Accordingly, this is obtained when 
    ''' a stop watch is being used. However, in the color calibration, we first have to adjust exposure time and then
    ''' use refresh image to measure and show.
    ''' </summary>
    ''' <param name="Color">Meaningless</param>
    ''' <remarks>
    ''' In default mode -> Always refresh image. In color calibration mode, We use this button for initial and consecutive measurements that
    ''' adjust the ND by force to 0. Next, we show it current values. We have "Refresh Color" for updating values after the initial of ND and 
    ''' exposure time.
    ''' </remarks>
    Public Sub RefreshMeasurement(ByVal Color As Boolean)

        ' Disable exposure control
        AdjustExposureButton.Enabled = False

        ' Disable the Adjust ND and Adjust Exposure columns
        ColorDataGridView.Columns(AdjExpColumn.Index).ReadOnly = True

        ' Refresh image
        RefreshImageButton_Click(Me, New EventArgs)

        ' Set to 1 if not set
        If mMeasurementSetup.Camera.Exposure <= 0 Then
            ' A zero or negative exposure is never kept; it becomes 1.
            mMeasurementSetup.Camera.Exposure = 1
        End If

        ' Enable the Measure Complete column
        ColorDataGridView.Columns(MeasCompleteColumn.Index).ReadOnly = False

        ' Force ND to 0. If one point already measured, no Adjust ND and Measure New buttons
        If Not AfterFirstMeasured Then

            ' Check ND filter positions
            Dim NDArrayExists(MaxNDPositions - 1) As Boolean
            Dim NDExistsCount As Integer = 0
            Dim FirstND As Integer = -1
            ' CheckNDs fills FirstND even when it returns False, so the first present filter is
            ' still swapped in below. Only the count is discarded.
            If Not CheckNDs(NDArrayExists, NDExistsCount, FirstND) Then
                NDExistsCount = 0
            End If

            ' At the beginning, we always start with the first ND listed in the 
            ' setup dialogue
            If FirstND <> -1 Then
                SwapNDFilter(mMeasurementSetup.Camera, FirstND)
            End If

            ' The Measure New and Measure Current columns show only before the first measurement.
            ColorDataGridView.Columns(MeasNewColumn.Index).Visible = True
            ColorDataGridView.Columns(MeasCurrentColumn.Index).Visible = True
        Else

            ColorDataGridView.Columns(MeasNewColumn.Index).Visible = False
            ColorDataGridView.Columns(MeasCurrentColumn.Index).Visible = False

        End If

        With RefMeasurement

            ' Since this is a reference point, show it only if color measurement
            If Color Then
                DrawReferencePoint()
            End If

        End With
    End Sub

    Private Sub RefreshImageButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RefreshImageButton.Click

        Dim Units As ImageUnits
        Units = ImageUnits.uv

        ' Only the LMK part number takes fresh G, R and B captures. Other part numbers keep the
        ' existing mMeasuredColor and create one only when none exists.
        If mMeasurementSetup.PartNumber = PartNumberType.LMK Then
            GreenImages = RefreshColorMeasurement(mMeasurementSetup, Filter.G)
            RedImages = RefreshColorMeasurement(mMeasurementSetup, Filter.R)
            BlueImages = RefreshColorMeasurement(mMeasurementSetup, Filter.B)
            mRefreshedSinceSpectro = False
            mCheckTaken = MeasureCheck(mMeasurementSetup)
        Else
            If Not mMeasuredColor Is Nothing Then
                mRefreshedSinceSpectro = False
            Else
                MeasureCheck(mMeasurementSetup)
            End If
        End If

        ' The image is always shown in uv units, whatever mColorSpace holds.
        RiBitmapCtl1.DisplayImageF(mdsiColor.Image(Units))

    End Sub


    ''' <summary>
    ''' When we call this function, There is not need for adjust ND.
    ''' </summary>
    ''' <returns>True -> Success , False -> Otherwise</returns>
    ''' <remarks>
    ''' There are two ways of error. The first is a fault in the law (the inputs sent are not correct). And the second 
    ''' is a low exposure time. However, what will confuse the user, is the reminder of setup the exposure, Whenever an 
    ''' error hits. Even if the setup was done before. Accordingly, I decide that whenever an error occurs, we will adjust ND
    ''' and this will fix the problem and get the data correctly. (Set this bool to true by adding the property)
    ''' Process: Check ND -> Adjust Exposure
    ''' </remarks>
    Private Function SetupInitialExposureTimesandNDs() As Boolean

        Dim i As Integer
        SetupInitialExposureTimesandNDs = True

        ' Check ND filter positions (function used in AdjustExposure) -> No use
        Dim NDArrayExists(MaxNDPositions - 1) As Boolean
        Dim NDExistsCount As Integer = 0
        Dim FirstND As Integer = -1
        ' Returns False when CheckNDs fails or no ND filter is present; in both cases no ND swap
        ' or exposure change happens.
        If Not CheckNDs(NDArrayExists, NDExistsCount, FirstND) Then
            SetupInitialExposureTimesandNDs = False
            Exit Function
        End If

        ' At the beginning, we always start with the first ND listed in the 
        ' setup dialogue
        If FirstND <> -1 Then
            ' The ND is swapped in before AdjustExposure, so the exposure is set with this filter
            ' in place.
            SwapNDFilter(mMeasurementSetup.Camera, FirstND)
        Else
            SetupInitialExposureTimesandNDs = False
            Exit Function
        End If

        ' Exposure is adjusted only when camera control is enabled; otherwise the current exposure
        ' stands.
        If GetControlAdjust(ControlAdjustType.Camera) Then
            ' Set initial exposure times
            AdjustExposure()
        End If

        Exit Function

    End Function


    ''' <summary>
    ''' Adjust exposure time by speeding up the program
    ''' </summary>
    ''' <remarks>
    ''' When we transfer from rectangle to circle, the color calibration starts to work with circle data.
    ''' Thus, the color calibration will take few seconds because it checks the exposures of all the points
    ''' (17). Accordingly, we can control that speed by choose adjust the exposure or not (checkbox).
    ''' </remarks>
    Private Sub AdjustExposure()

        AdjustMeasurementExposure(mMeasurementSetup.Camera,
                                  mMeasurementSetup.Detector,
                                  mMeasurementSetup.WavelengthRange,
                                  False,
                                  IsOLED(mMeasurementSetup.Detector))

    End Sub


    Private Sub AdjustExposureButton_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub


    Private Sub ApplyDetector()

        'Set the detector parameters based on the current Color space
        'Translate the x and y location into CX and Cy
        If mColorSpace = ColorSpace.Xyy Then
            ' Only in the Xyy space are the location values passed through ColorIn; otherwise they
            ' go into Width and Height unchanged.
            mMeasurementSetup.Detector.Width = ColorIn(XLocationRiDouble.Value, mColorSpace)
            mMeasurementSetup.Detector.Height = ColorIn(YLocationRiDouble.Value, mColorSpace)
        Else
            mMeasurementSetup.Detector.Width = XLocationRiDouble.Value
            mMeasurementSetup.Detector.Height = YLocationRiDouble.Value
        End If

        ' True means circle.
        mMeasurementSetup.Detector.RectangleCircle = CircleRadioButton.Checked

        ' Only in circle mode do the location values set above survive. In rectangle mode they are
        ' overwritten by the stored width and height.
        If CircleRadioButton.Checked Then
            mMeasurementSetup.Detector.Size = mDetectorSize
        Else
            mMeasurementSetup.Detector.Width = mDetectorWidth
            mMeasurementSetup.Detector.Height = mDetectorHeight
        End If

    End Sub


    Private Sub DrawReferencePoint()

    End Sub


    Private Function CheckNDs(ByRef NDFilterArray() As Boolean, ByRef NDCount As Integer, ByRef NDFirst As Integer) As Boolean

        Dim i As Integer

        ' Fill out above array.
        NDCount = 0
        NDFirst = -1

        ' The ND filter wheel has a presence sensor array. We
        ' analyze that array here to see how many positions were
        ' occupied.
        CheckNDs = True
        For i = 0 To MaxNDPositions - 1
            If mMeasurementSetup.Camera.NDWheel.NDFilterPresence(i) Then
                ' Keep track of the first ND filter found
                If NDFirst = -1 Then
                    NDFirst = i
                End If

                NDCount = NDCount + 1
                NDFilterArray(i) = True

                ' Position 5 (NDCheckBox6) is never tested, so a sixth filter can never make this
                ' return False.
                If i <> 5 Then
                    ' The checkbox is found by name, e.g. i = 2 gives "NDCheckBox3". Renaming a
                    ' checkbox makes the lookup return Nothing and the Enabled read throw. The
                    ' designer leaves every ND checkbox disabled, so unless something enables
                    ' them, any present filter in positions 0 to 4 returns False.
                    If Not CType(NDGroupBox.Controls("NDCheckBox" & CStr(i + 1)), CheckBox).Enabled Then
                        CheckNDs = False
                    End If
                End If
            Else
                NDFilterArray(i) = False
            End If
        Next i

    End Function


    ''' <summary>
    ''' The ColorFilterArray parameter hides the field of the same name; the caller's array is the
    ''' one filled.
    ''' </summary>
    Private Function CheckColorFilters(ByRef ColorFilterArray() As Boolean, ByRef ColorFilterCount As Integer) As Boolean

        Dim i As Integer

        ' Fill out above array.
        ColorFilterCount = 0

        ' This always returns True. Callers learn the selection only from the array and the count.
        CheckColorFilters = True
        ' Needs a CaptureFilterNCheckBox in GroupBox10 for every position. A missing name gives
        ' Nothing, and the Checked read throws.
        For i = 0 To MaxColorFilterPositions - 1
            If CType(GroupBox10.Controls("CaptureFilter" & CStr(i + 1) & "CheckBox"), CheckBox).Checked Then
                CheckColorFilters = True

                ColorFilterCount = ColorFilterCount + 1
                ColorFilterArray(i) = True
            Else
                ColorFilterArray(i) = False
            End If
        Next i

    End Function

#End Region

#Region "Color Calibration"

    ''' <summary>
    ''' Reads all data in the grid. Check if the luminance scaling point is in the grid. And pass the
    ''' values of the grid to the color calibration object.
    ''' </summary>
    ''' <param name="ColorCalDescription">Text describing the color calibration</param>
    ''' <param name="LuminanceScalingPoint">Index of the primary used for luminance scaling</param>
    ''' <param name="ReferenceMatrix">2-D array of colors in Cx,Cy,Cz format (xyY)</param>
    ''' <returns>Boolean indicating success or failure</returns>
    Public Function ReadDataFromGrid(ByRef ColorCalDescription As String, ByRef LuminanceScalingPoint As Integer, ByRef ReferenceMatrix(,) As Double) As Boolean

        Dim i As Integer
        Dim LumScaleNotInList As Boolean
        Dim LumPrimary As Double

        LumScaleNotInList = True
        LuminanceScalingPoint = -1

        ' The loop runs over MaxColorSteps rows whatever the grid holds. The grid needs at least
        ' that many rows, or Item throws.
        For i = 0 To MaxColorSteps - 1
            ' Read from grid; assume reference color space is xyY
            ReferenceMatrix(CxyYMeasurement.Cx, i) = CDbl(ColorDataGridView.Item(CxColumn.Index, i).Value)
            ReferenceMatrix(CxyYMeasurement.Cx, i) = XBFix(ReferenceMatrix(CxyYMeasurement.Cx, i))
            ReferenceMatrix(CxyYMeasurement.Cy, i) = CDbl(ColorDataGridView.Item(CyColumn.Index, i).Value)
            ReferenceMatrix(CxyYMeasurement.Cy, i) = YBFix(ReferenceMatrix(CxyYMeasurement.Cy, i))
            ReferenceMatrix(CxyYMeasurement.Lum, i) = CDbl(ColorDataGridView.Item(LumColumn.Index, i).Value)

            ' Check for Lumniance Scaling Point
            LumPrimary = CDbl(ColorDataGridView.Item(PrimaryColumn.Index, i).Value)
            ' If several rows are ticked, the last one wins. The returned point is that row's
            ' Primary value, not its row index. When none is ticked it stays -1.
            If CBool(ColorDataGridView.Item(LuminanceScalingColumn.Index, i).Value) Then
                ' CInt rounds to even, so a Primary of 2.5 gives 2.
                LuminanceScalingPoint = CInt(LumPrimary)
                LumScaleNotInList = False
            End If
        Next i

        ' If the luminance scaling point was not found by the for loop above,
        ' prompt the user that they either have to reset the scaling point,
        ' or add the point to the matrix.
        If LumScaleNotInList Then
            ReadDataFromGrid = False
        Else
            ReadDataFromGrid = True
        End If

    End Function


    Private Sub CreateCalibrationButton4Filter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Calibrate4FilterButton.Click

        ' The matrix from the colors of the grid and their readings through the green, red and blue
        ' filters (without ND filter), scaled to the luminance of the color ticked for it.
        Dim description As String = DescriptionTextBox.Text
        Dim luminancePrimary As Integer
        Dim reference(2, Math.Max(0, MaxColorSteps - 1)) As Double
        If Not ReadDataFromGrid(description, luminancePrimary, reference) Then luminancePrimary = -1
        Dim camera As CameraInformationCls = CameraInformationCls.GetInstance
        Dim readings(Math.Max(0, MaxColorSteps - 1), MaxColorFilterPositions) As Single
        Dim references(MaxColorSteps - 1) As ColorXYY
        Dim luminanceColor As Integer = -1
        For i As Integer = 0 To MaxColorSteps - 1
            Dim primary As Integer = CInt(ColorDataGridView.Item(PrimaryColumn.Index, i).Value)
            readings(i, camera.GreenFilterPosition + 1) = PGreenBrightness(primary, 0)
            readings(i, camera.RedFilterPosition + 1) = PRedBrightness(primary, 0)
            readings(i, camera.BlueFilterPosition + 1) = PBlueBrightness(primary, 0)
            references(i) = New ColorXYY With {.XBar = CSng(reference(CxyYMeasurement.Cx, i)), .YBar = CSng(reference(CxyYMeasurement.Cy, i)), .ZBar = CSng(reference(CxyYMeasurement.Lum, i))}
            If primary = luminancePrimary Then luminanceColor = i
        Next
        Dim filters As MeasurementSetup = mMeasurementSetup.Clone
        For Each position As Integer In {camera.GreenFilterPosition, camera.RedFilterPosition, camera.BlueFilterPosition}
            filters.CaptureFilter(position) = True
            filters.NDFilterPosition(position) = 0
        Next
        NewColorCalibration.Name = DescriptionTextBox.Text
        NewColorCalibration.Description = "Multi Color Calibration"
        NewColorCalibration.AddMultiColorCalibration(readings, references, luminanceColor, filters)

    End Sub


#End Region

#Region "Interaction with the user"


    Private Sub CxCyRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CxCyRadioButton.CheckedChanged

        Dim RetVal As Integer

        If CType(sender, RadioButton).Checked Then
            mColorSpace = ColorSpace.xyY
            ' The camera is changed only when Tag is set; the designer sets no Tag on these
            ' buttons.
            If Not CType(sender, RadioButton).Tag Is Nothing Then
                mMeasurementSetup.Camera.ColorSpace = ColorSpace.xyY
                RetVal = mMeasurementSetup.Camera.UpdateCamera()
            End If
        End If

        ' The UV checked changed handler will be called as a side effect
        ' of setting the Checked property of CxCyRadioButton.

    End Sub


    Private Sub uvRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uvRadioButton.CheckedChanged

        Dim RetVal As Integer

        If CType(sender, RadioButton).Checked Then
            mColorSpace = ColorSpace.uv
            If Not CType(sender, RadioButton).Tag Is Nothing Then
                mMeasurementSetup.Camera.ColorSpace = ColorSpace.uv
                RetVal = mMeasurementSetup.Camera.UpdateCamera()
            End If
        End If

        ' Keeps x,y opposite to u'v'. Setting it raises CxCyRadioButton_CheckedChanged.
        CxCyRadioButton.Checked = Not CType(sender, RadioButton).Checked

    End Sub

    Private Sub ChangeColorSpaceLabels()

        ' Lowering ColumnCount to 5 drops every column after LuminanceScalingColumn. Only Color,
        ' Cx, Cy, Luminance and the scaling checkbox are left.
        Me.ColorDataGridView.ColumnCount = 5

        Me.ColorDataGridView.Columns(CxColumn.Index).Visible = True
        Me.ColorDataGridView.Columns(CyColumn.Index).Visible = True

    End Sub

#End Region

#Region "Detector Changes"

    Private Sub RiBitmapCtl1_MouseClick(ByVal sender As Object, ByVal e As SybeRio.RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseDown

        If GetControlAdjust(ControlAdjustType.MCC) Then
            ' Only a press at a new pixel triggers a spectrometer measurement. Repeated presses at
            ' the same xPosition and yPosition do nothing.
            If yPosition <> e.CCDLocation.Y Or xPosition <> e.CCDLocation.X Then

                xPosition = e.CCDLocation.X
                yPosition = e.CCDLocation.Y

                Dim Units As ImageUnits
                Units = ImageUnits.uv

                Me.RiBitmapCtl1.DisplayImageF(mSpectrometer.Measure(mMeasurementSetup.WavelengthRange).Image(Units))

            End If
        End If

    End Sub


    Private Sub RectangleRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RectangleRadioButton.CheckedChanged

        If Me.RectangleRadioButton.Checked Then
            ' Setting the other button raises its handler, which sets this one back to True. It is
            ' already True, so no further event fires and the pair does not loop.
            Me.CircleRadioButton.Checked = False

            Me.HeightRiDouble.Visible = True
            Me.WidthRiDouble.Visible = True
            Me.SizeRiDouble.Visible = False

        Else
            Me.CircleRadioButton.Checked = True
        End If

    End Sub


    Private Sub CircleRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircleRadioButton.CheckedChanged

        If Me.CircleRadioButton.Checked Then
            Me.RectangleRadioButton.Checked = False

            Me.HeightRiDouble.Visible = False
            Me.WidthRiDouble.Visible = False
            Me.SizeRiDouble.Visible = True
        Else
            Me.RectangleRadioButton.Checked = True
        End If

        ' Refresh the reference point
        Me.DrawReferencePoint()

    End Sub

    Private Sub RefreshColorButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshColorButton.Click

        ' Get the engine to measure and calculate all colors
        ' First, scan through the table. Check which colors were already
        ' measured.
        Dim i As Integer
        ' There are seventeen slots, indexed by the Primary cell value, so every Primary in the
        ' grid must lie in 0..16. The array is rebuilt on every click, so earlier flags are not
        ' kept.
        MeasCompleted = New Boolean() {False, False, False, False, False, False, False, False, False,
                    False, False, False, False, False, False, False, False}
        For i = 0 To MaxColorSteps - 1
            Dim ColorData As New ColorXYY

            ' Any nonzero value, such as the 3 that CellContentClick stores, reads as measured. A
            ' Nothing cell reads as not measured.
            If CBool(Me.ColorDataGridView.Item(MeasCompleteColumn.Index, i).Value) Then
                ' If the color was already measured, update the reference matrix
                ' element with the data in the table.
                ColorData.XBar = CSng(Me.ColorDataGridView.Item(CxColumn.Index, i).Value)
                ColorData.YBar = CSng(Me.ColorDataGridView.Item(CyColumn.Index, i).Value)
                ColorData.ZBar = CSng(Me.ColorDataGridView.Item(LumColumn.Index, i).Value)
                NewColorCalibration.GridRef(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, i).Value)) = ColorData
            Else
                ' Each unmeasured row refreshes the image first, so one click may capture many
                ' times.
                RefreshMeasurement(True)

                MeasureColor(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, i).Value), True)

                ' GridRef is read by the row's Primary value, as in the branch above and MeasCompleted.
                Me.ColorDataGridView.Item(CxColumn.Index, i).Value = CStr(NewColorCalibration.GridRef(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, i).Value)).XBar)
                Me.ColorDataGridView.Item(CyColumn.Index, i).Value = CStr(NewColorCalibration.GridRef(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, i).Value)).YBar)
                Me.ColorDataGridView.Item(LumColumn.Index, i).Value = CStr(NewColorCalibration.GridRef(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, i).Value)).ZBar)

                'update measured flag and cells
                MeasCompleted(Me.ColorDataGridView.Item(PrimaryColumn.Index, i).Value) = True
                Me.ColorDataGridView.Item(MeasCompleteColumn.Index, i).Value = True

                Me.ColorDataGridView.Item(AdjExpColumn.Index, i).Value = "Adjust Exposure"
                Me.ColorDataGridView.Item(MeasNewColumn.Index, i).Value = "Measure New Point"
                Me.ColorDataGridView.Item(MeasCurrentColumn.Index, i).Value = "Measure Current Point"
            End If

        Next i

    End Sub


    Private Sub MeasureColor(ByVal Primary As Integer, ByVal NewMeas As Boolean)

        With RefMeasurement

            ' If there is a new measurement, set the detectors
            ' as the current values in the setup and show them.
            ApplyDetector()

            DrawReferencePoint()

        End With

        MeasureReference(Primary)

    End Sub

    Private Sub ColorDataGridView_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ColorDataGridView.CellContentClick

        ' Header clicks arrive with RowIndex -1.
        If e.RowIndex < 0 Then Exit Sub

        ' Before the first measurement any content click measures the row. After it, only rows
        ' already marked complete are copied from GridRef.
        If Not AfterFirstMeasured Then

            ' Disable the column shift using the arrows.
            Me.ColorDataGridView.Item(CxColumn.Index, e.RowIndex).Selected = False
            Me.ColorDataGridView.Item(CyColumn.Index, e.RowIndex).Selected = False

            ' Since we are not allowing any type of measurements until at least 1 point is measured, remove the adjust ND and
            ' measure new point buttons.
            If Me.uvRadioButton.Checked Then
                ColorDataGridView.Columns(CxColumn.Index).HeaderText = "u'"
                ColorDataGridView.Columns(CyColumn.Index).HeaderText = "v'"
            Else ' x,y
                ColorDataGridView.Columns(CxColumn.Index).HeaderText = "Cx"
                ColorDataGridView.Columns(CyColumn.Index).HeaderText = "Cy"
            End If

            ApplyDetector()
            MeasureColor(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, e.RowIndex).Value), True)

            ' Put the data in the table
            Me.ColorDataGridView.Item(CxColumn.Index, e.RowIndex).Value = NewColorCalibration.GridRef(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, e.RowIndex).Value)).XBar
            Me.ColorDataGridView.Item(CyColumn.Index, e.RowIndex).Value = NewColorCalibration.GridRef(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, e.RowIndex).Value)).YBar
            Me.ColorDataGridView.Item(LumColumn.Index, e.RowIndex).Value = NewColorCalibration.GridRef(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, e.RowIndex).Value)).ZBar
            ColorDataGridView.Rows(e.RowIndex).Cells(MeasCompleteColumn.Index).Value = True
            AfterFirstMeasured = True

        Else

            ' If this is the first time leaving this row of the table after
            ' a measurement, Then update the values in the table.
            If CShort(Me.ColorDataGridView.Item(MeasCompleteColumn.Index, e.RowIndex).Value) <> 0 Then
                Me.ColorDataGridView.Item(CxColumn.Index, e.RowIndex).Value = NewColorCalibration.GridRef(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, e.RowIndex).Value)).XBar
                Me.ColorDataGridView.Item(CyColumn.Index, e.RowIndex).Value = NewColorCalibration.GridRef(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, e.RowIndex).Value)).YBar
                Me.ColorDataGridView.Item(LumColumn.Index, e.RowIndex).Value = NewColorCalibration.GridRef(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, e.RowIndex).Value)).ZBar
                Me.ColorDataGridView.Item(MeasCompleteColumn.Index, e.RowIndex).Value = 3
            Else
                ' Disable the column shift using the arrows.
                Me.ColorDataGridView.Item(CxColumn.Index, e.RowIndex).Selected = False
                Me.ColorDataGridView.Item(CyColumn.Index, e.RowIndex).Selected = False
            End If

        End If

    End Sub


    Private Sub NDCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' If Microscope/Lens selected, update the current mag and the current 
        ' objective -> The new point after the update of the grid
        If AfterFirstMeasured Then

            'Swap/Measure/Reload the new point.
            MeasureColor(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, ColorDataGridView.CurrentRow.Index).Value), True)
            ColorDataGridView.Rows(ColorDataGridView.CurrentRow.Index).Cells(CxColumn.Index).Value = NewColorCalibration.GridRef(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, ColorDataGridView.CurrentRow.Index).Value)).XBar
            ColorDataGridView.Rows(ColorDataGridView.CurrentRow.Index).Cells(CyColumn.Index).Value = NewColorCalibration.GridRef(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, ColorDataGridView.CurrentRow.Index).Value)).YBar
            ColorDataGridView.Rows(ColorDataGridView.CurrentRow.Index).Cells(LumColumn.Index).Value = NewColorCalibration.GridRef(CInt(Me.ColorDataGridView.Item(PrimaryColumn.Index, ColorDataGridView.CurrentRow.Index).Value)).ZBar
            ColorDataGridView.Rows(ColorDataGridView.CurrentRow.Index).Cells(MeasCompleteColumn.Index).Value = True
        End If

    End Sub

    Private Sub Sizedetector_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        mDetectorSize = SizeRiDouble.Value
        ApplyDetector()

    End Sub

    Private Sub Heightdetector_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' This is stored before ApplyDetector, which copies mDetectorHeight into the setup in
        ' rectangle mode.
        mDetectorHeight = HeightRiDouble.Value
        ApplyDetector()

    End Sub

    Private Sub Widthdetector_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' This is stored before ApplyDetector, which copies mDetectorWidth into the setup in
        ' rectangle mode.
        mDetectorWidth = WidthRiDouble.Value
        ApplyDetector()

    End Sub

    Private Sub Locationdetector_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ApplyDetector()

    End Sub

#End Region

#Region "Buttons"

    Private Sub ChangeNumberColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChangeNumberColorButton.Click
        Dim i As Integer

        ' Change the number of colors in the matrix based on the numberup/down
        mNumberColors = NumberColorNumericUpDown.Value

        i = 0

        ' Adds rows until the grid holds the requested number.
        For i = Me.ColorDataGridView.Rows.Count To mNumberColors - 1
            Me.ColorDataGridView.Rows.Add()
        Next i

    End Sub

    Private Sub CaptureFilter1CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CaptureFilter1CheckBox.CheckedChanged, CaptureFilter2CheckBox.CheckedChanged, CaptureFilter3CheckBox.CheckedChanged, CaptureFilter4CheckBox.CheckedChanged, CaptureFilter5CheckBox.CheckedChanged, CaptureFilter6CheckBox.CheckedChanged

        ' Controls.Find searches nested containers, so the checkboxes inside GroupBox10 are found.
        If Controls.Find(CStr(sender.Name), True).Length = 0 Then Exit Sub

        Dim FilNum As Integer
        ' Tag is only set by CheckCheckboxes. Until SetupControlsForFilters runs it is Nothing,
        ' and CInt gives 0.
        FilNum = CInt(CType(sender, CheckBox).Tag)
        If Not CType(sender, CheckBox).Checked Then Exit Sub

        SwapColorWheel(mMeasurementSetup.Camera, FilNum)

    End Sub

    Private Sub CreateCalMethod2button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateCalMethod2button.Click

        ' Change the contents of the calibration data only when user click Save button
        ' Check if the form is called for a specific camera color calibration.
        ' If MultiColorCalibrationForm is called for changing camera color calibrations,
        ' we need to update data into the special calibration.

        OriginalMeasurementSetup.Camera.AverageSeparately = mMeasurementSetup.Camera.AverageSeparately

        ' Check if there are new color, NDs even there is no new color.
        ' If there is any change in setup, camera exposure time will be reset. Detector needs ?
        ' Reload the measure setup data after changing
        OriginalMeasurementSetup = mMeasurementSetup.Clone

    End Sub


    Public ReadOnly Property NewColorCalID() As Integer

        Get
            ' The ID is that of the ColorCalibration created in New.
            Return NewColorCalibration.ID
        End Get

    End Property


    Private Sub DescriptionTextBox_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DescriptionTextBox.KeyUp

        ' KeyUp misses text changed without a key, such as a context-menu paste.
        mMeasurementSetup.Camera.ColorCalDescription = DescriptionTextBox.Text

    End Sub

    Private Sub Help_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Help_Button.Click
        ' Any failure in the help lookup or ShowHelp lands in ReportException.
        On Error GoTo ShowError

        Dim HelpText As String
        HelpText = MeasurementTypeDescription(mMeasurementSetup.MeasurementType).HelpFileName
        Call Help.ShowHelp(Me, mDialogHelpFilePath, HelpNavigator.TopicId, HelpText)
        Exit Sub

ShowError:

        ' ShowExceptionDetail is read from the first row of UserOptions; an empty table makes this
        ' line throw as well.
        Call ErrorHandler.ReportException(Err, GetLanguageString(StringId.ProgramName), gDataSet.Tables("UserOptions").Rows(0).Item("ShowExceptionDetail"), gStartupPath)

    End Sub


    Private Sub MultiColorCalibrationForm_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)

        Dim mhp As New HelpProvider
        mhp.HelpNamespace = mDialogHelpFilePath
        mhp.GetHelpKeyword(sender.parent)
        mhp.HelpNamespace = mDialogHelpFilePath

        ' Indicate that the HelpRequested event is handled.
        hlpevent.Handled = True

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Me.Close()

    End Sub


#End Region

End Class
