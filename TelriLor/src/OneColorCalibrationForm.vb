Imports SybeRio

Partial Class OneColorCalibrationForm

    Public Enum X1X2Vals As Integer
        D65 = 0
        Fluorescent = 1
        HIDD2R = 2
        IllumA = 3
        LEDAmber = 4
        LEDBlue = 5
        LEDGreen = 6
        LEDRed = 7
        LEDWhitePhosphor = 8
        Custom = 9
    End Enum

    Private Function GetX1X2Vals() As Single
        ' Matching is on exact, case-sensitive item text. Any other text, Custom included, falls
        ' back to the D65 value 0.3127.
        Select Case X1X2ComboBox.Text
            Case "D65"
                Return 0.3127
            Case "Fluorescent"
                Return 0.3733
            Case "HID_D2_R"
                Return 0.2784
            Case "Illum_A"
                Return 0.4476
            Case "LED_amber"
                Return 0.584
            Case "LED_blue"
                Return 0.1454
            Case "LED_green"
                Return 0.1222
            Case "LED_red"
                Return 0.7347
            Case "LED_white_phosphor"
                Return 0.369
            Case Else
                Return 0.3127
        End Select
    End Function


    Private mShowAdjustND As Boolean = True
    Public Property ShowAdjustND As Boolean
        Get
            Return mShowAdjustND
        End Get
        Set(ByVal value As Boolean)
            mShowAdjustND = value
        End Set
    End Property

    Friend Property UsePixelSum As Boolean = True

    Private Sub LoadX1X2ComboBox()
        ' mShowAdjustND is read only here, during Load, so ShowAdjustND must be set before the
        ' form is shown. These items are added after those set in the designer.
        If mShowAdjustND Then
            X1X2ComboBox.Items.Add("LED_amber")
            X1X2ComboBox.Items.Add("LED_white_phosphor")
            X1X2ComboBox.Items.Add("LED_red")
            X1X2ComboBox.Items.Add("LED_blue")
            X1X2ComboBox.Items.Add("Custom")
        Else
            X1X2ComboBox.Items.Add("D65")
            X1X2ComboBox.Items.Add("Illum_A")
            X1X2ComboBox.Items.Add("Fluorescent")
            X1X2ComboBox.Items.Add("HID_D2_R")
            X1X2ComboBox.Items.Add("LED_white_phosphor")
            X1X2ComboBox.Items.Add("LED_blue")
            X1X2ComboBox.Items.Add("LED_green")
            X1X2ComboBox.Items.Add("LED_red")
            X1X2ComboBox.Items.Add("LED_amber")
            X1X2ComboBox.Items.Add("Custom")
        End If

    End Sub

    Private Sub OneColorCalibrationForm_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If RefMeasurement IsNot Nothing Then
            RefMeasurement.ReleaseMeasurement()
            RefMeasurement = Nothing
        End If
    End Sub

    Private Sub OneColorCalibrationForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        'populate X1X2 combobox
        LoadX1X2ComboBox()

        'check if manual x1 and x2 setting or select light source
        X1X2ComboBox.SelectedIndex = 0
        ' Hidden, but GetX1X2Vals still reads its Text, so index 0 decides X1 and X2 until
        ' CheckBox1 shows the box.
        X1X2ComboBox.Hide()
        X1X2RiDouble.Document = X1X2ComboBox

        'load photometer distance value
        PhotometerDistanceRiDouble.Units = EnumRiPropUnits.linear_deg
        ' The box text is set separately with one decimal, so 12.36 shows as 12.4.
        PhotometerDistanceRiDouble.Value = mMeasurementSetup.PhotometerDistance
        PhotometerDistanceRiDouble.valuefield.Text = mMeasurementSetup.PhotometerDistance.ToString("0.0")

        'load the location and size
        XLocationRiDouble.Units = EnumRiPropUnits.linear_mm
        YLocationRiDouble.Units = EnumRiPropUnits.linear_mm
        SizeRiDouble.Units = EnumRiPropUnits.linear_mm
        WidthRiDouble.Units = EnumRiPropUnits.linear_mm
        HeightRiDouble.Units = EnumRiPropUnits.linear_mm

        ' These values are loaded before the ValueChanged handlers are attached below, so loading
        ' them does not run ApplyDetector or rewrite the detector.
        XLocationRiDouble.Value = mMeasurementSetup.Detector.Location.Xcenter
        YLocationRiDouble.Value = mMeasurementSetup.Detector.Location.Ycenter
        HeightRiDouble.Value = mMeasurementSetup.Detector.Location.height
        WidthRiDouble.Value = mMeasurementSetup.Detector.Location.width

        RiBitmapCtl1.AddAOI(mMeasurementSetup.Detector)

        'if measureing color use circle and color space is set, check circle. Otherwise, use rectangluar AOI
        If mMeasurementSetup.Detector.usecircle Then
            ' Setting these fires the CheckedChanged handlers, which write the same UseCircle
            ' value back and enable RefreshColorButton.
            RectangleRadioButton.Checked = False
            CircleRadioButton.Checked = True
        Else
            RectangleRadioButton.Checked = True
            CircleRadioButton.Checked = False
        End If

        ' mColorSpace is set before the radio buttons so their CheckedChanged handlers find it
        ' already matching and skip RefreshMeasurement.
        mColorSpace = mMeasurementSetup.Detector.ColorSpace


        'check to see if color space is set and make appropriate selection
        If mColorSpace = ColorSpace.u_v_ Then
            CxCyRadioButton.Checked = False
            uvRadioButton.Checked = True
            Call ChangeColorSpaceLabels()
        Else
            CxCyRadioButton.Checked = True
            uvRadioButton.Checked = False
        End If

        'add min max triggers to value change events
        AddHandler WidthRiDouble.ValueChanged, AddressOf Me.Widthdetector_ValueChanged
        AddHandler HeightRiDouble.ValueChanged, AddressOf Me.Heightdetector_ValueChanged
        AddHandler XLocationRiDouble.ValueChanged, AddressOf Me.Locationdetector_ValueChanged
        AddHandler YLocationRiDouble.ValueChanged, AddressOf Me.Locationdetector_ValueChanged

        'reset the view to make sure the entire slate is visible
        Me.RiBitmapCtl1.ResetTransforms()

        'initialize the buttons
        RefreshColorButton.Enabled = False
        ' The button states are set after the radio buttons, whose CheckedChanged handlers have
        ' already enabled RefreshColorButton.
        RefreshImageButton.Enabled = True
    End Sub


    Private Sub SetNDFilters()

        'apply the ND filters from the measurement setup to color setup
        NDCheckBox1.Checked = mMeasurementSetup.UseNDfilter(0)
        NDCheckBox2.Checked = mMeasurementSetup.UseNDfilter(1)
        NDCheckBox3.Checked = mMeasurementSetup.UseNDfilter(2)
        NDCheckBox4.Checked = mMeasurementSetup.UseNDfilter(3)
        NDCheckBox5.Checked = mMeasurementSetup.UseNDfilter(4)
        NDCheckBox6.Checked = mMeasurementSetup.UseNDfilter(5)

    End Sub

    Public Sub RefreshMeasurement(ByVal Color As Boolean)

        'check is MS set up
        If mMeasurementSetup Is Nothing Then
            MessageBox.Show(My.Resources.Strings.ExposureAdjustment_MeasurementSetupNotLoaded, My.Resources.Strings.ExposureAdjustment_MeasurementFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        ElseIf mMeasurementSetup.Detector Is Nothing Then
            MessageBox.Show(My.Resources.Strings.ExposureAdjustment_DetectorNotSet, My.Resources.Strings.ExposureAdjustment_MeasurementFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        'check if CCD color setting
        If Color Then
            ' Only a color refresh writes the AOI shape to the setup.
            mMeasurementSetup.Detector.usecircle = CircleRadioButton.Checked
        End If

        'make sure name is not too long
        If DescriptionTextBox.Text.Length >= 50 Then
            ' This only warns. The measurement still proceeds.
            MessageBox.Show(My.Resources.Strings.AverageColor_LenthTooLong_Message, My.Resources.Strings.AverageColor_LenthTooLong_Title)
        End If

        'Create measurement
        ' Cycle through measurement setups
        Dim TempMeasurementSetup As MeasurementSetup = mMeasurementSetup.Clone

        'turn off mask when measuring RefMeasurement
        TempMeasurementSetup.Detector.Mask.Enabled = False

        'determine the color space
        Dim selectedColorSpace As ColorSpace
        If CxCyRadioButton.Checked Then
            selectedColorSpace = ColorSpace.x_y_
        Else
            selectedColorSpace = ColorSpace.u_v_
        End If
        TempMeasurementSetup.Detector.ColorSpace = selectedColorSpace

        'check if setting neutral ND filter
        Dim NeutralNDFilter As Boolean = False
        Dim NDlimit = 6

        'Only do this check if we are using color sensor
        If Color Then
            ' NDlimit is inclusive, so flags 0 to 6 are checked, seven in all. Each set flag is
            ' cleared in turn. Once AreAnyNDFilters reports none left, that flag is set again,
            ' NeutralNDFilter becomes True and the loop stops. With flags 1 and 3 set, flag 1
            ' stays cleared and flag 3 is kept.
            For NumNDs As Integer = 0 To NDlimit
                If TempMeasurementSetup.UseNDfilter(NumNDs) Then
                    TempMeasurementSetup.UseNDfilter(NumNDs) = False
                    If Not TempMeasurementSetup.AreAnyNDFilters Then
                        TempMeasurementSetup.UseNDfilter(NumNDs) = True
                        NeutralNDFilter = True
                        Exit For
                    End If
                End If
            Next
        End If

        'check if find and go to max
        If Not (NeutralNDFilter) AndAlso (TempMeasurementSetup.State = EnumMeasurementState.DoColor OrElse TempMeasurementSetup.State = EnumMeasurementState.DoImage) AndAlso AdjustExposureCheckBox.Checked = True Then

            TempMeasurementSetup.AutoAdjustExposure = True

        End If

        'now lets set the photometer distance, this will overwrite the photometer distance if the MS is going to average color or FullImage
        TempMeasurementSetup.PhotometerDistance = PhotometerDistanceRiDouble.Value

        'lets create a refmeasurement
        If RefMeasurement IsNot Nothing Then RefMeasurement.ReleaseMeasurement()
        RefMeasurement = New PMMeasurement(TempMeasurementSetup)
        RefMeasurement.DoMeasurement()

        'call redraw image on the RefMeasurement using TempMeasurement setup, all it does is use color space from color setup
        RefMeasurement.ApplyMeasurementSetup.PhotometerDistance = TempMeasurementSetup.PhotometerDistance
        RefMeasurement.RedrawImage(RiBitmapCtl1)

        'Add AOI
        RiBitmapCtl1.AddAOI(mMeasurementSetup.Detector)

    End Sub

    Private Sub RefreshImageButton_Click(sender As System.Object, e As System.EventArgs) Handles RefreshImageButton.Click
        ' The ND check boxes are filled after the measurement. After one image refresh this button
        ' stays disabled and RefreshColorButton takes over.
        Call RefreshMeasurement(True)
        Call SetNDFilters()
        RefreshColorButton.Enabled = True
        RefreshImageButton.Enabled = False
    End Sub


    Private Function SetupInitialExposureTimesandNDs() As Boolean
        ' this procedure setups and does the initial measurement that
        ' enables nd filters tbat saturate the CCD to be determined
        Select Case RiApp.CameraType
            Case EnumCameraType.rvc_camera
                ' Only rvc_camera returns False. Every other camera type returns True through the
                ' function name.
                Return False
            Case Else
                SetupInitialExposureTimesandNDs = True
        End Select
    End Function


    Private Sub AdjustExposureButton_Click(sender As System.Object, e As System.EventArgs) Handles AdjustExposureButton.Click
        RefreshColorButton.Enabled = False
        AdjustExposureButton.Enabled = False
        If Not SetupInitialExposureTimesandNDs() Then
            Exit Sub
        Else
            ' This acts on mMeasurementSetup itself, not a clone. SetNDFilters then shows the
            ' resulting ND flags.
            mMeasurementSetup.SetOptimumExposureSettings(True)
            Call SetNDFilters()
        End If
        RefreshColorButton.Enabled = True
        AdjustExposureButton.Enabled = True
    End Sub


    Private Sub ApplyDetector()
        'update MS
        mMeasurementSetup.UseSizedDetector = True
        ' Math.Round defaults to round-half-to-even, so 2.25 becomes 2.2 and 2.75 becomes 2.8.
        ' Width and height are not rounded.
        mMeasurementSetup.Detector.Location.Xcenter = Math.Round(XLocationRiDouble.Value, 1)
        mMeasurementSetup.Detector.Location.Ycenter = Math.Round(YLocationRiDouble.Value, 1)
        mMeasurementSetup.Detector.Location.width = WidthRiDouble.Value
        mMeasurementSetup.Detector.Location.height = HeightRiDouble.Value
        'update AOI
        RiBitmapCtl1.AddAOI(mMeasurementSetup.Detector)
        DrawReferencePoint()
    End Sub


    Private Sub DrawReferencePoint()

    End Sub


    'return true if a reference color filter is saturated
    Private Function CheckNDs(ByRef NDFilterArray As Boolean(), ByRef NDCount As Integer, ByRef NDFirst As Integer) As Boolean

        'check if ignore saturation is checked
        If mMeasurementSetup.IgnoreSaturation = True Then
            ' The caller exits when this returns False, before any filters change.
            Return False
        End If
        'reset values
        NDCount = 0
        ' NDFirst only drops below 3 when a saturated filter has index 0, 1 or 2.
        NDFirst = 3

        'create an array of nd filters and counts and locations of saturated ND filters
        For i As Integer = 0 To mMeasurementSetup.NumFilters - 1

            'test for saturated nd filter
            If RefMeasurement.FilterSaturated(i) Then

                ' Entries are only ever set True here, so the caller must pass a fresh array.
                NDFilterArray(i) = True

                'count NDs used
                NDCount += 1

                'check if ND is lower than other ND's used
                If i < NDFirst Then NDFirst = i

            End If
        Next i

        'check if any NDs were used
        If NDCount = 0 Then

            ' With no saturated filter, Yes continues with an all-False NDFilterArray. No makes
            ' the caller exit.
            Dim resp As DialogResult = MessageBox.Show("No saturated measurement available." & vbCrLf & "Do you want to continue anyway?", "Color Calibration Error", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)

            'return false to not saturated filter
            If resp = Windows.Forms.DialogResult.No Then Return False

        End If

        'return true
        Return True

    End Function


    Private Sub SetCaptureFilters()

        ' Make a small two point detector.
        ' This detector keeps the chromacity the same when the ND filters are inserted and removed.
        Call ApplyDetector()

        'set number of filters to six
        mMeasurementSetup.NumFilters = 6

        'set filter state
        mMeasurementSetup.FilterState(0) = CInt(EnumRiResourceState.rs_enabled)
        mMeasurementSetup.FilterState(1) = CInt(EnumRiResourceState.rs_enabled)
        mMeasurementSetup.FilterState(2) = CInt(EnumRiResourceState.rs_enabled)
        mMeasurementSetup.FilterState(3) = CInt(EnumRiResourceState.rs_enabled)
        mMeasurementSetup.FilterState(4) = CInt(EnumRiResourceState.rs_enabled)
        mMeasurementSetup.FilterState(5) = CInt(EnumRiResourceState.rs_enabled)

        ' The check boxes write back the six flags that SetNDFilters shows, so edits made in the
        ' boxes reach mMeasurementSetup here.
        If NDCheckBox1.Checked Then
            mMeasurementSetup.UseNDfilter(0) = True
        Else
            mMeasurementSetup.UseNDfilter(0) = False
        End If

        If NDCheckBox2.Checked Then
            mMeasurementSetup.UseNDfilter(1) = True
        Else
            mMeasurementSetup.UseNDfilter(1) = False
        End If

        If NDCheckBox3.Checked Then
            mMeasurementSetup.UseNDfilter(2) = True
        Else
            mMeasurementSetup.UseNDfilter(2) = False
        End If
        
        If NDCheckBox4.Checked Then
            mMeasurementSetup.UseNDfilter(3) = True
        Else
            mMeasurementSetup.UseNDfilter(3) = False
        End If

        If NDCheckBox5.Checked Then
            mMeasurementSetup.UseNDfilter(4) = True
        Else
            mMeasurementSetup.UseNDfilter(4) = False
        End If

        If NDCheckBox6.Checked Then
            mMeasurementSetup.UseNDfilter(5) = True
        Else
            mMeasurementSetup.UseNDfilter(5) = False
        End If

    End Sub

    Private Sub CreateThreeFilterOneColorCalibration(ByVal NDFilterArray As Boolean(), ByVal RedBrightness() As Single, ByVal GreenBrightness() As Single, ByVal BlueBrightness() As Single, ByVal XBBrightness() As Single, ByVal RefColor As CIEColor, ByVal X1 As Single, ByVal X2 As Single)

        ' Setup the capture filters to the last one that doesn't saturate the CCD.
        mMeasurementSetup.NumFilters = 4
        mMeasurementSetup.IgnoreSaturation = True
        ' Copies NDFilterArray entries 0 to 3 into the first four ND flags.
        For i As Integer = 0 To mMeasurementSetup.NumFilters - 1
            mMeasurementSetup.FilterState(i) = CInt(EnumRiResourceState.rs_enabled)
            mMeasurementSetup.UseNDfilter(i) = NDFilterArray(i)
        Next

        NewColorCalibration.AddOneColorCalibrationPoint(RedBrightness, GreenBrightness, BlueBrightness, XBBrightness, RefColor, X1, X2, mMeasurementSetup, mMeasurementSetup.Detector.Location.XCenter, mMeasurementSetup.Detector.Location.YCenter)

    End Sub

    ''' <summary>
    ''' One calibration point for each of the red, green, blue and XB filters, each through its
    ''' filter alone (with an ND filter where the reference saturated it), so each color keeps its
    ''' own matrix, under the key of a setup that measures through that filter. The setup is left
    ''' as the last point's.
    ''' </summary>
    Private Sub CreateFourFilterOneColorCalibration(ByVal NDFilterArray As Boolean(), ByVal RedBrightness() As Single, ByVal GreenBrightness() As Single, ByVal BlueBrightness() As Single, ByVal XBBrightness() As Single, ByVal RefColor As CIEColor, ByVal X1 As Single, ByVal X2 As Single)

        mMeasurementSetup.IgnoreSaturation = True
        For Each position As Integer In {RedPosition, GreenPosition, BluePosition, XBPosition}
            If position < 0 OrElse position >= mMeasurementSetup.Filters.Length Then Continue For
            ' Load the sensor filter
            mMeasurementSetup.NumFilters = position + 1
            For i As Integer = 0 To mMeasurementSetup.Filters.Length - 1
                mMeasurementSetup.FilterState(i) = CInt(If(i = position, EnumRiResourceState.rs_enabled, EnumRiResourceState.rs_disabled))
            Next
            mMeasurementSetup.UseNDfilter(position) = NDFilterArray(position)

            'Add its calibration point
            NewColorCalibration.AddOneColorCalibrationPoint(RedBrightness, GreenBrightness, BlueBrightness, XBBrightness, RefColor, X1, X2, mMeasurementSetup, mMeasurementSetup.Detector.Location.XCenter, mMeasurementSetup.Detector.Location.YCenter)
        Next

    End Sub
    'Create a One Color Calibration Point for each sensor
    Private Sub CreateCalibrationButton_Click(sender As System.Object, e As System.EventArgs) Handles CreateCalibrationButton.Click

        ' CreateThreeFilterOneColorCalibration and CreateFourFilterOneColorCalibration leave
        ' IgnoreSaturation True. CheckNDs returns False while it is True, which would end this
        ' handler before any point is added, so it is cleared first.
        mMeasurementSetup.IgnoreSaturation = False

        mMeasurementSetup.Detector.Location.XCenter = XLocationRiDouble.Value
        mMeasurementSetup.Detector.Location.YCenter = YLocationRiDouble.Value
        mMeasurementSetup.Detector.Location.width = WidthRiDouble.Value
        mMeasurementSetup.Detector.Location.height = HeightRiDouble.Value

        'Create a new color calibration
        If NewColorCalibration Is Nothing Then
            ' An existing calibration is reused across clicks. Its Name is overwritten each time.
            NewColorCalibration = New ColorCalibration
        End If

        'Add description
        NewColorCalibration.Name = DescriptionTextBox.Text
        ' Name comes straight from the box. An empty box gives an empty name, and the length
        ' warning in RefreshMeasurement does not block a long one.
        NewColorCalibration.Description = "One Color Calibration"

        'Set chromaticity space
        If CxCyRadioButton.Checked Then
            mColorSpace = ColorSpace.x_y_
        Else
            mColorSpace = ColorSpace.u_v_
        End If

        'Set detector size in mm
        mDetectorSize = SizeRiDouble.Value

        ' Determine if there is an Reference color in the data.
        If RefMeasurement IsNot Nothing Then

            ' Determine the highest ND filter that is saturated.
            Dim NDFilterArray(15) As Boolean
            ' NDFilterArray above holds 16 flags, indexes 0 to 15, all False. CheckNDs indexes it
            ' up to NumFilters - 1, so NumFilters above 16 would run past its end.
            Dim NDCount As Integer
            Dim NDFirst As Integer

            'find the first lowest saturated filter
            If CheckNDs(NDFilterArray, NDCount, NDFirst) = False Then
                ' The user declined. Nothing in the setup has changed yet and RefMeasurement is
                ' kept, so the click can be repeated.
                Exit Sub
            End If

            ' Setup the capture filters to the first lowest saturated filter.
            Call SetCaptureFilters()

            'set the exposure for refMeasurement to equal the MS level while keeping the filters the same
            RefMeasurement.ApplyMeasurementSetup.Exposure = mMeasurementSetup.Exposure

            ' The reference color, as the reference was measured (Reference values): its
            ' luminance and its chromaticity in the color space chosen.
            Dim Refcolor As New CIEColor(CSng(BrightnessRiDouble.Value), CSng(CxRiDouble.Value), CSng(CyRiDouble.Value), mColorSpace)

            'Take the refencence luminance value instead to allow for comparison over filter changes
            Dim refLuminance As Single = RefMeasurement.GetChromaticityValueColor(ColorSpace.Y_, False).Y

            ' Take the image measurement for the Reference color.
            Dim RefLTD As Single = RefMeasurement.GetLightness

            mDetectorWidth = WidthRiDouble.Value
            mDetectorHeight = HeightRiDouble.Value

            ' Circle area from its diameter: a size of 10 gives pi * 100 / 4 = 78.54.
            Dim RefAreaC As Double = Math.PI * mDetectorSize * mDetectorSize / 4 'circle
            ' A width of 4 and height of 5 give 20.
            Dim RefAreaS As Double = mDetectorWidth * mDetectorHeight 'square

            'set which area measures the ref detector
            Dim RefArea As Double
            If mMeasurementSetup.Detector.UseCircle Then
                RefArea = RefAreaC
            Else
                RefArea = RefAreaS
            End If

            Dim RefPixSum As Double
            ' The readings are the sums over the reference area (UsePixelSum) or its average, which
            ' is already that of a single pixel.
            If UsePixelSum Then
                RefPixSum = RefArea
            Else
                RefPixSum = 1
            End If

            ' Find the preferred x1x2 values used for calibration
            Dim X1 As Single = Math.Round(GetX1X2Vals, 3)
            ' X1 and X2 always get the same value. Rounding to three places turns the D65 value
            ' 0.3127 into 0.313. For Custom, GetX1X2Vals gives the D65 fallback, which is replaced
            ' by the X1X2RiDouble value.
            Dim X2 As Single = Math.Round(GetX1X2Vals, 3)
            If X1X2ComboBox.Text = "Custom" Then
                X1 = Math.Round(X1X2RiDouble.Value, 3)
                X2 = Math.Round(X1X2RiDouble.Value, 3)
            Else
                X1 = Math.Round(GetX1X2Vals, 3)
                X2 = Math.Round(GetX1X2Vals, 3)
            End If

            Dim ColorSpaceY As String = "Y"

            'check if scaling with illulminance amount or pixel sum
            If ScaleLuminanceWithIlluminance Then
                'Calculate the illuminance value of the reference detector
                Dim Illuminance As Double = (refLuminance * Math.PI) / (933 * (Math.Sin(Math.Atan(mDetectorSize / 20))) ^ 2)
                'Scale E to have NTD use equal 1
                Illuminance /= RefPixSum
                ' In the illuminance above, a size of 10 gives sin(atan(10 / 20))^2 = 0.2, so a
                ' refLuminance of 100 gives 100 * pi / (933 * 0.2), about 1.684, before dividing
                ' by RefPixSum. This is Double division, so a RefPixSum of 0 gives Infinity or NaN
                ' rather than an exception.
                ColorSpaceY = "E"
            End If

            ' Create the Red, Green, Blue, and XB brightness matrices.
            Dim RedBrightness(mMeasurementSetup.NumFilters - 1) As Single
            Dim GreenBrightness(mMeasurementSetup.NumFilters - 1) As Single
            Dim BlueBrightness(mMeasurementSetup.NumFilters - 1) As Single
            Dim XBBrightness(mMeasurementSetup.NumFilters - 1) As Single

            ' The four brightness arrays are sized from NumFilters, which SetCaptureFilters set to
            ' 6, so each has indexes 0 to 5; the readings of the reference fill them.
            Call ReadReferenceBrightness(RedBrightness, GreenBrightness, BlueBrightness, XBBrightness)
            If DoFourFilterCal Then

                ' Create the Red, Green, Blue, and XB Filter One Color Calibration
                Call CreateFourFilterOneColorCalibration(NDFilterArray, RedBrightness, GreenBrightness, BlueBrightness, XBBrightness, Refcolor, X1, X2)

            Else

                ' Create the Red, Green, Blue, and XB Filter One Color Calibration
                Call CreateThreeFilterOneColorCalibration(NDFilterArray, RedBrightness, GreenBrightness, BlueBrightness, XBBrightness, Refcolor, X1, X2)

            End If

            'use the Y value from a previous calibration to scale the luminance scale. This allows comparison over differnt filter values
            If NewColorCalibration.ColorSensor Then

                Dim MeasuredLuminance As Single = NewColorCalibration.MeasuredLuminance
                Dim calibrationX As Single = NewColorCalibration.CalibrationX
                Dim calibrationY As Single = NewColorCalibration.CalibrationY

            End If

            ' Add ND Filter Data, Scale values, and update the Color Calibration properties.
            mScaleLuminanceWithIlluminance = ScaleLuminanceWithIlluminance
            ' PhotometerDistance reads mMeasurementSetup, which the distance box does not write.
            ' PhotometerButton and the PhotometerDistance setter update it.
            NewColorCalibration.AddOneColorMeasurementData(RefPixSum, PhotometerDistance, mColorSpace, ColorSpaceY, RiApp.CameraType.ToString)

            ' RefMeasurement is set to Nothing next, so a further click adds no point until a new
            ' reference measurement is taken.
            DescriptionTextBox.Text = ""

            ' Set the Reference Measurement reference to nothing to not bother with it again.
            RefMeasurement.ReleaseMeasurement()
            RefMeasurement = Nothing

        End If

    End Sub

    Private ReferencePoint As Drawing.Point
    Private mColorSpace As ColorSpace 'current color space

    Private mDetectorSize As Single 'current measurement setup dectector size
    Private mDetectorWidth As Single
    Private mDetectorHeight As Single

    Private RefMeasurement As PMMeasurement 'refMeasurement
    Private NewColorCalibration As ColorCalibration
    Private mMeasurementSetup As MeasurementSetup 'current color setup. I'am hooking it up to pass it to MS set up form
    Private OriginalMeasurementSetup As MeasurementSetup

    Private UnitScale As Single
    Private GreenPosition, RedPosition, BluePosition, XBPosition As Integer
    Dim DoFourFilterCal As Boolean

    'if true, scales suppotered color calibration by  E *Pi/ (geometric constant * sin(angle between MS set dectector center, AOI center and detector perimiter)^2)
    '  i.e. the Illuminance Value
    'else tries to scale photometer value using the average pixel value. not reliable
    Private mScaleLuminanceWithIlluminance As Boolean
    ''' <summary>
    ''' NewColorCalibration is Nothing until Create Calibration is clicked. Reading this earlier
    ''' throws NullReferenceException.
    ''' </summary>
    Public ReadOnly Property NewColorCalID() As Integer
        Get
            Return NewColorCalibration.ID
        End Get
    End Property

    Public Property ScaleLuminanceWithIlluminance() As Boolean
        Get
            Return mScaleLuminanceWithIlluminance
        End Get
        Set(ByVal Value As Boolean)
            mScaleLuminanceWithIlluminance = Value
        End Set
    End Property

    Public Property PhotometerDistance() As Single
        Get
            Return mMeasurementSetup.PhotometerDistance
        End Get
        Set(ByVal value As Single)

            mMeasurementSetup.PhotometerDistance = value

            PhotometerDistanceRiDouble.Value = value

        End Set
    End Property

    ''' <summary>
    ''' Load reads this setup without a Nothing check, so a setup must be passed.
    ''' </summary>
    Public Sub New(ByVal MeasurementSetup As MeasurementSetup)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mMeasurementSetup = MeasurementSetup

    End Sub


    Private Sub CxCyRadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CxCyRadioButton.CheckedChanged

        If CxCyRadioButton.Checked = True Then
            If mColorSpace = ColorSpace.u_v_ Then
                mColorSpace = ColorSpace.x_y_
                Call ChangeColorSpaceLabels()
                ' mColorSpace is compared first so only a real switch re-measures. On a switch
                ' both radio handlers run, and the one being unchecked does nothing here. False
                ' skips writing the AOI shape and the ND filter check.
                Call RefreshMeasurement(False)
                'Reset default values
                Call SetNDFilters()

            End If
        End If
        RefreshColorButton.Enabled = True
    End Sub

    Private Sub uvRadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles uvRadioButton.CheckedChanged

        If uvRadioButton.Checked = True Then
            If mColorSpace = ColorSpace.x_y_ Then
                mColorSpace = ColorSpace.u_v_
                Call ChangeColorSpaceLabels()
                ' Same rule as the x,y handler: only a switch from x,y re-measures.
                Call RefreshMeasurement(False)
                'Reset default values
                Call SetNDFilters()
            End If
        End If
        RefreshColorButton.Enabled = True
    End Sub


    'reset empty labels based on selected color space
    Private Sub ChangeColorSpaceLabels()
        If mColorSpace = ColorSpace.u_v_ Then
            Label1.Text = "u'"
            Label2.Text = "v'"
            Label3.Text = "L'"
        Else
            Label1.Text = "x"
            Label2.Text = "y"
            Label3.Text = "Y"
        End If
    End Sub


    'when a location is clicked set the detector and update the chromaticity 
    Private Sub RiBitmapCtl1_MouseClick(sender As Object, e As SybeRio.RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseClick

        Dim pt As Drawing.Point = e.CCDLocation
        Dim ptcam As System.Drawing.Point = pt

        ' The converted camera point, not the control point, is stored in the detector.
        mMeasurementSetup.Detector.Location.XCenter = ptcam.X
        mMeasurementSetup.Detector.Location.YCenter = ptcam.Y
        ReferencePoint = ptcam

        XLocationRiDouble.Value = System.Math.Round(ptcam.X)
        YLocationRiDouble.Value = System.Math.Round(ptcam.Y)

        Call ApplyDetector()
        Call DrawReferencePoint()

        RefreshColorButton.Enabled = True

    End Sub

    'When checked (true) change AOI to rectangle and remove circle
    Private Sub RectangleRadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RectangleRadioButton.CheckedChanged

        If RectangleRadioButton.Checked = True Then
            mMeasurementSetup.Detector.UseCircle = False
            RefreshColorButton.Enabled = True
        End If

    End Sub

    'when checked(true) change AOI to circle
    Private Sub CircleRadioButton_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CircleRadioButton.CheckedChanged

        If CircleRadioButton.Checked = True Then
            mMeasurementSetup.Detector.UseCircle = True
            RefreshColorButton.Enabled = True
        End If

    End Sub


    Private Sub RefreshColorButton_Click(sender As System.Object, e As System.EventArgs) Handles RefreshColorButton.Click

        'disbale RefreshColorButton
        RefreshColorButton.Enabled = False

        Call RefreshMeasurement(True)

        'Enable refreshColorButton
        RefreshColorButton.Enabled = True
    End Sub

    Private Sub Sizedetector_ValueChanged(sender As System.Object, e As System.EventArgs)
        Call ApplyDetector()
    End Sub
    Private Sub Heightdetector_ValueChanged(sender As System.Object, e As System.EventArgs)
        Call ApplyDetector()
    End Sub
    Private Sub Widthdetector_ValueChanged(sender As System.Object, e As System.EventArgs)
        Call ApplyDetector()
    End Sub
    Private Sub Locationdetector_ValueChanged(sender As System.Object, e As System.EventArgs)
        Call ApplyDetector()
    End Sub


    Private Sub PhotometerButton_Click(sender As System.Object, e As System.EventArgs) Handles PhotometerButton.Click

        Call RefreshMeasurement(True)

        'setup photometer form to add the photometer point and pass it photometer distance
        Dim PhotometerForm As New PhotometerSetupForm(mMeasurementSetup)

        ' Only OK copies the distance back. The measurement above is taken either way.
        If PhotometerForm.ShowDialog() = DialogResult.OK Then
            mMeasurementSetup.PhotometerDistance = PhotometerForm.PhotometerDistance
            PhotometerDistanceRiDouble.Value = mMeasurementSetup.PhotometerDistance
            PhotometerDistanceRiDouble.valuefield.Text = mMeasurementSetup.PhotometerDistance.ToString("0.0")
        End If

    End Sub

    Private Sub Help_Button_Click(sender As System.Object, e As System.EventArgs) Handles Help_Button.Click
        Dim f As FormEx = New FormEx(Application.ProductName)
        f.FromURL(".#color_calibration-one_color_calibration-at_this_point", Form.ActiveForm.Handle)
    End Sub

    Private Sub OneColorCalibrationForm_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Me.Help_Button_Click(sender, New EventArgs)
    End Sub
    'if this checked and the color system desired is manual, this manual x1 x2 system is applied
    Private Sub CheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBox1.CheckedChanged

        If CheckBox1.Checked = True Then
            ' Index 1 is picked on every check, replacing any earlier choice.
            X1X2ComboBox.SelectedIndex = 1
            X1X2ComboBox.Show()
            X1X2RiDouble.Document = X1X2ComboBox
        Else
            X1X2RiDouble.Document = Nothing
            X1X2ComboBox.Hide()
        End If

    End Sub

    Private Sub DescriptionTextBox_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles DescriptionTextBox.KeyUp
    End Sub

    Private Sub X1X2ComboBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles X1X2ComboBox.SelectedIndexChanged

        X1X2RiDouble.Document = X1X2ComboBox

    End Sub

End Class
