Imports System.ComponentModel
Imports SybeRio
Imports MelbeviaCamera30
Imports Spectrometer30
Imports System.Data.SqlServerCe

''' <summary>
''' Dialog for luminance scaling. It edits the MeasurementSetup passed to New in place, and on close
''' it writes the combo box selection back into it as the color calibration.
''' </summary>
Class LuminanceScalingForm
    Private mMeasurementSetup As MeasurementSetup
    ''' <summary>
    ''' Copy of the setup's position, size and detector and lamp calibration IDs, taken in Load
    ''' before anything here changes them.
    ''' </summary>
    Private OriginalMeasSetup As MeasurementSetup
    Private mColorSpace As ColorSpace
    Private mDetectorSize As Single
    Private mDetectorWidth As Single
    Private mDetectorHeight As Single
    Private ReferencePoint As Point
    Private RefMeasurement As Measurement
    Private OldColorCalibration As ColorCalibration
    Private UnitScale As Single
    Private GreenPosition As Integer
    Private RedPosition As Integer
    Private BluePosition As Integer

    ''' <summary>
    ''' True while the calibration combo box is refilled and reselected, so
    ''' ColorCalComboBox_SelectedIndexChanged and RefreshColorButton_Click return early and move no
    ''' filters.
    ''' </summary>
    Private StartingUp As Boolean
    ''' <summary>
    ''' The configured default color calibration ID, read in Load and again after the calibration
    ''' dialog. ColorCalID returns this value, not the combo box selection.
    ''' </summary>
    Private ColorCalibrationID As Integer
    Private mNbrOldFilters As Integer       'to store number of ND filters in measSystem before scaling function input

    Private mScaleLuminanceWithIlluminance As Boolean   'to determine if whole setup or just lamp and detector are being used

    '*****************************************************************************************
    '*** Events
    '*****************************************************************************************
    'When Closing Form
    Private Sub LuminanceScalingForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Makes sure that Form properties are updated to Local values before exiting
        Dim ColorCalibration As ColorCalibration = Nothing

        'Set the filter positions back to when we first started. 
        For i = 0 To Configuration.MAXNDFILTERS - 1
            mMeasurementSetup.NDPosition(i) = OriginalNDFilterList(i)
        Next

        ' If nothing is selected, SelectedItem is Nothing and the setup ends up with no color
        ' calibration.
        ColorCalibration = CType(ColorCalComboBox.SelectedItem, ColorCalibration)
        mMeasurementSetup.ColorCalibration = ColorCalibration
    End Sub

    Private Sub LuminanceScalingForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim SysCfg As SystemConfiguratorPE
        Dim ColorCalibration As ColorCalibration
        Dim ObjPropRecord As ObjectPropertyRecord
        Dim CP As CalibrationPhotometerPE
        Dim CalibrationPhotometerID As Integer
        Dim CalibrationPhotometerRecord As ObjectPropertyRecord

        Cursor = Cursors.WaitCursor
        Dim MyColorCalibrations As ColorCalibrations
        SysCfg = Configurator.PESystemConfigurator

        ' An ID of 0 means no calibration photometer is assigned. The button then shows red with
        ' "Not assigned", otherwise lime with model and serial number.
        CalibrationPhotometerID = CType(SysCfg.GetSystemVariable(ConfigurationVariables.CalibrationPhotometerID), Integer)
        If CalibrationPhotometerID = 0 Then
            ObjPropRecord = Nothing
            PhotometerButton.Text = "Not assigned"
            PhotometerButton.BackColor = Drawing.Color.Red
        Else
            CP = SysCfg.GetCalibrationPhotometer(CalibrationPhotometerID)
            Dim Caption As String = CP.Model & " " & CP.SN
            ObjPropRecord = New ObjectPropertyRecord(0, CalibrationPhotometerID, Caption)
            PhotometerButton.Text = ObjPropRecord.Caption
            PhotometerButton.BackColor = Drawing.Color.Lime

        End If
        ' Only position, size and the two calibration IDs are copied here. ND filter states are
        ' recorded separately by SetPreviousNDFilters.
        OriginalMeasSetup = New MeasurementSetup
        OriginalMeasSetup.Xpos = mMeasurementSetup.Xpos
        OriginalMeasSetup.YPos = mMeasurementSetup.YPos
        OriginalMeasSetup.Width = mMeasurementSetup.Width
        OriginalMeasSetup.Height = mMeasurementSetup.Height
        OriginalMeasSetup.DetectorCalibrationID = mMeasurementSetup.DetectorCalibrationID
        OriginalMeasSetup.LampCalibrationID = mMeasurementSetup.LampCalibrationID
        SetPreviousNDFilters() 'Load "OriginalNDFilterList"with what is currently selected so we can "Reset" filters when Luminance dialog exits 

        '************************* COLOR BASED STUFF *************************************
        ColorCalibrationID = Helper(ConfigurationVariables.DefaultColorCalibrationID)
        ColorCalibration = SysCfg.GetColorCalibration(ColorCalibrationID)
        ' Luminance scaling always works on the CIE_Y channel. This also makes
        ' RefreshColorButton_Click skip its hardware block.
        mMeasurementSetup.ColorChannel = ColorSpace.CIE_Y
        mMeasurementSetup.ColorCalibration = ColorCalibration
        MyColorCalibrations = SysCfg.GetColorCalibrations
        ColorCalComboBox.Items.Clear()
        For Each ColorCal In MyColorCalibrations
            ColorCalComboBox.Items.Add(ColorCal)
        Next

        ' Setting SelectedItem raises SelectedIndexChanged, which would move the color filters.
        ' StartingUp makes that handler return instead.
        StartingUp = True
        ColorCalComboBox.Enabled = True
        ColorCalibration = mMeasurementSetup.ColorCalibration
        ' The loop does not stop on a match, so with duplicate IDs the last match is selected.
        ' With no match, nothing is selected and later reads of SelectedItem give Nothing.
        For Each item In ColorCalComboBox.Items
            If CType(item, ColorCalibration).ID = ColorCalibration.ID Then
                ColorCalComboBox.SelectedItem = item
            End If
        Next
        StartingUp = False

        ' On a failed ND check the rest of Load is skipped. The labels stay visible, no
        ' measurement is refreshed and no reference point is drawn.
        If Not SetupInitialExposureTimesandNDs() Then Return

        LuminanceLabel.Visible = False
        BrightnessRiDouble.Visible = False
        If Instrument.Camera Is Nothing Then
            AdjustExposureButton.Enabled = False
        End If
        SizeRiDouble.Visible = False

        'Loads "OldColorCalibration across function"
        CreateNewEmptyColorCal()
        ' RefreshMeasurement leaves the wait cursor set; the next lines restore it.
        RefreshMeasurement(True)
        DrawReferencePoint()

        Cursor = Cursors.Default

        ' Widens the form by half the frame border width. For example, a border width of 4 adds 2
        ' pixels.
        Width += SystemInformation.FrameBorderSize.Width / 2

    End Sub

    ''' <summary>
    ''' Overwrites OriginalNDFilterList with the current filter states, one flag per filter up to
    ''' MAXNDFILTERS, and counts the active ones in mNbrOldFilters. Every call replaces the earlier
    ''' snapshot.
    ''' </summary>
    Private Sub SetPreviousNDFilters()
        mNbrOldFilters = 0
        ReDim OriginalNDFilterList(Configuration.MAXNDFILTERS - 1)

        For i = 0 To Configuration.MAXNDFILTERS - 1
            If mMeasurementSetup.NDPosition(i) = True Then
                OriginalNDFilterList(i) = True
                mNbrOldFilters += 1
            Else
                OriginalNDFilterList(i) = False
            End If
        Next

    End Sub

    ''' <summary>
    ''' On a failed ND check this only turns RefreshImageButton tomato and returns. It moves no
    ''' hardware.
    ''' </summary>
    Private Sub SetNDFilters()
        Dim NDFilterArray() As Boolean
        Dim NDCount As Integer
        Dim NDFirst As Integer
        Dim rc As Boolean
        Dim ExposureTime As Integer

        Dim OrigQbehavior As Boolean = Instrument.TrustInstrumentOnMoves

        'For Color Cal- mMeasurementSetup.ColorChannel = Green- Green is the 7th(0-6) NDFilter
        rc = CheckNDs(NDFilterArray, NDCount, NDFirst)
        If (rc = False) Then    'too many or too few NDs
            RefreshImageButton.BackColor = Color.Tomato
            Exit Sub
        End If

        'NOTE: SetNDFilterPositions always turns all NDFilters before making adjustments (it only moves those that are different)
        ExposureTime = 3000 'first, set high exposure to get low noise

    End Sub

    'copies functionality from MeasSetupForm.RefreshImageButton_Click, used "Run Color Cal Btn on MeasSetupForm as a baseline
    Public Sub RefreshMeasurement(ByVal Color As Boolean)
        Dim ExpectedExpTime As Boolean
        Dim NDChange As Boolean
        Dim i As Integer

        If (Instrument.Camera Is Nothing) Then
            Exit Sub
        End If

        RefreshColorButton.BackColor = Drawing.Color.BlanchedAlmond
        Cursor = Cursors.WaitCursor
        ' TrustInstrumentOnMoves is set True here and left that way when the method returns.
        Instrument.TrustInstrumentOnMoves = True
        ' The chosen calibration is pushed into the setup first, so SetUpColorMeasurement uses it.
        mMeasurementSetup.ColorCalibration = CType(ColorCalComboBox.SelectedItem, ColorCalibration)
        ExpectedExpTime = Instrument.SetUpColorMeasurement(mMeasurementSetup)
        NDChange = False
        ' A filter counts as changed only when it is both enabled and still moving.
        For i = 0 To Configuration.MAXNDFILTERS - 1
            If (Instrument.Camera.NDFilters(i).Moving = True) And (Instrument.Camera.NDFilters(i).Enable = True) Then
                NDChange = True
            End If
        Next

    End Sub

    Private Sub RefreshImageButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshImageButton.Click
        Dim ExpectedExpTime As Boolean
        Dim NDChange As Boolean
        Dim i As Integer

        If (Instrument.Camera Is Nothing) Then
            Return
        End If

        RefreshImageButton.BackColor = Color.BlanchedAlmond

        ' Refresh repaints at once, so the colored button shows before the blocking instrument
        ' call.
        Refresh()

        ExpectedExpTime = Instrument.SetUpColorMeasurement(mMeasurementSetup)

        NDChange = False
        For i = 0 To Configuration.MAXNDFILTERS - 1
            If (Instrument.Camera.NDFilters(i).Moving = True) And (Instrument.Camera.NDFilters(i).Enable = True) Then
                NDChange = True
            End If
        Next

        'this prevents image with bad exposures
        Refresh()

    End Sub

    ''' <summary>
    ''' Returns False only when the ND check fails, after showing a message and restoring the
    ''' cursor. Load then stops.
    ''' </summary>
    Private Function SetupInitialExposureTimesandNDs() As Boolean
        'Purpose: calculates exposure times and NDfilters used and sets them up
        Dim NDFilterArray() As Boolean
        Dim NDCount As Integer
        Dim NDFirst As Integer
        Dim rc As Boolean
        Dim ExposureTime As Integer
        Dim ExpectedExpTime As Boolean
        Dim NDChange As Boolean
        Dim NewImage As Boolean
        Dim i As Integer

        If (Instrument.Camera Is Nothing) Then
            Return True
        End If

        Cursor = Cursors.WaitCursor

        'Added to really force camera to grab image when scaling range is changed
        Instrument.Camera.ResetImageSource()

        'first make sure that Color ND filters are on
        Dim rcNDfilters As Boolean
        rcNDfilters = True
        rcNDfilters = SetColorNDFiltersPositions()

        rc = CheckNDs(NDFilterArray, NDCount, NDFirst)
        If (rc = False) Then    'too many or too few NDs
            rc = MsgBox("Too few or too many Green filters selected.  " & vbCrLf & "Reset or Cancel")
            Cursor = Cursors.Default
            Return False
        End If

        'NOTE: SetNDFilterPositions always turns all NDFilters before making adjustments (it only moves those that are different)
        ExposureTime = 3000 'first, set high exposure to get low noise
        mMeasurementSetup.ColorCalibration = CType(ColorCalComboBox.SelectedItem, ColorCalibration)
        ExpectedExpTime = Instrument.SetUpColorMeasurement(mMeasurementSetup)

        NDChange = False
        For i = 0 To Configuration.MAXNDFILTERS - 1
            If (Instrument.Camera.NDFilters(i).Moving = True) And (Instrument.Camera.NDFilters(i).Enable = True) Then
                NDChange = True
            End If
        Next

        'NOTE: is there a problem here if new ND filters are not ColorChannel(green)??
        '      We just want "Green" filter setting to determine image
        NewImage = Instrument.Camera.AdjustExposureFromPreview(Instrument.Camera.NDFilters(NDFirst).SettleTime * 1000)

        'this prevents image with bad exposures
        RefreshImageButton.PerformClick()
        Cursor = Cursors.Default
        Return True

    End Function

    Private Sub AdjustExposureButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdjustExposureButton.Click
        'Sets ND filters and exposure time
        Dim ExpectedExpTime As Boolean
        Dim NDChange As Boolean
        Dim rc As Boolean
        Dim NDFilterArray() As Boolean
        Dim NDCount As Integer
        Dim NDFirst As Integer
        Dim i As Integer

        If (Instrument.Camera Is Nothing) Then
            Return
        End If

        'Added to really force camera to grab image when scaling range is changed
        Instrument.Camera.ResetImageSource()
        ' The button colors report state: tomato when the ND check fails, blanched almond while
        ' adjusting.
        rc = CheckNDs(NDFilterArray, NDCount, NDFirst)
        If (rc = False) Then    'too many or too few NDs
            AdjustExposureButton.BackColor = Color.Tomato
            Exit Sub
        End If
        AdjustExposureButton.BackColor = Color.BlanchedAlmond
        Cursor = Cursors.WaitCursor

        mMeasurementSetup.ColorCalibration = CType(ColorCalComboBox.SelectedItem, ColorCalibration)
        ExpectedExpTime = Instrument.SetUpColorMeasurement(mMeasurementSetup)

        NDChange = False
        For i = 0 To Configuration.MAXNDFILTERS - 1
            If (Instrument.Camera.NDFilters(i).Moving = True) And (Instrument.Camera.NDFilters(i).Enable = True) Then
                NDChange = True
            End If
        Next

        'NOTE: is there a problem here if new ND filters are not ColorChannel(green)??
        '      We just want "Green" filter setting to determine image
        rc = Instrument.Camera.AdjustExposureFromPreview(Instrument.Camera.NDFilters(NDFirst).SettleTime * 1000)
        RefreshImageButton.PerformClick()
    End Sub

    ''' <summary>
    ''' Averages the pixels inside the measurement rectangle: green into Sum(ColorChannel), red and
    ''' blue into Sum(R) and Sum(B). The rectangle must lie inside the bitmap. Indexes are row-major
    ''' (ix + width * iy), so an X outside the image reads into a neighbouring row or past the
    ''' array.
    ''' </summary>
    Private Sub ApplyDetector()
        Dim Detector As Detector
        Dim SysCfg As SystemConfiguratorPE
        'This Sub applies the size and locations of the Detector to create a picture that is saved as a
        'permanent file in the Calibration dir
        Dim Path As String
        Dim FileName As String
        'This Block sets up the indicies for putting the points into the MeasurementPoint Array.
        Dim GreenBitmap As RiBitmap
        Dim RedBitmap As RiBitmap
        Dim BlueBitmap As RiBitmap
        Dim GreenArray() As Single
        Dim RedArray() As Single
        Dim BlueArray() As Single
        GreenBitmap = RiBitmap(GreenPosition)
        RedBitmap = RiBitmap(RedPosition)
        BlueBitmap = RiBitmap(BluePosition)

        ReDim Sum(Configuration.MAXPOINTS - 1)
        SysCfg = Configurator.PESystemConfigurator
        Path = SysCfg.AppDir & "AppData\" & SysCfg.CompName
        FileName = "01.bmp"
        Detector = SysCfg.GetDetector(mMeasurementSetup.DetectorCalibrationID)
        Dim NewIndex As Integer
        Dim ix As Integer
        Dim iy As Integer
        GreenArray = GreenBitmap.RawPixels
        RedArray = RedBitmap.RawPixels
        BlueArray = BlueBitmap.RawPixels
        ReDim Sum(Configuration.MAXPOINTS - 1)
        Dim Divider As Integer
        ' Rows run from Y to Y+Height-1 and columns from X to X+Width-1. With X=10, Y=5,
        ' Width=Height=30 that is rows 5..34 and columns 10..39, 900 pixels.
        For iy = CInt(YLocationRiDouble.Value) To CInt(YLocationRiDouble.Value + HeightRiDouble.Value) - 1
            For ix = CInt(XLocationRiDouble.Value) To CInt((XLocationRiDouble.Value + WidthRiDouble.Value)) - 1
                NewIndex = ix + (GreenBitmap.Width * iy)
                Sum(mMeasurementSetup.ColorChannel) += GreenArray(NewIndex)
                ' Red and blue skip the last column of each row. That is why their divisor is
                ' Divider minus Height: in the 30x30 example, 900-30 = 870.
                If ix <> CInt(XLocationRiDouble.Value + WidthRiDouble.Value) - 1 Then
                    Sum(ColorSpace.R) += RedArray(NewIndex)
                    Sum(ColorSpace.B) += BlueArray(NewIndex)
                End If
                Divider += 1
            Next
        Next
        ' A zero or negative width or height leaves Divider at 0 before these divisions.
        Sum(mMeasurementSetup.ColorChannel) /= Divider
        Sum(ColorSpace.R) /= Divider - (HeightRiDouble.Value)
        Sum(ColorSpace.B) /= Divider - (HeightRiDouble.Value)
        DrawReferencePoint()
    End Sub

    ''' <summary>
    ''' Clears the overlay and draws a short one-pixel tick at each corner of the region: (X,Y),
    ''' (X+W,Y), (X,Y+H), (X+W,Y+H). Double values are rounded to whole pixels on assignment.
    ''' </summary>
    Private Sub DrawReferencePoint()
        Dim x1 As Integer
        Dim x2 As Integer
        Dim y1 As Integer
        Dim y2 As Integer

        RiBitmapCtl1.FreeDrawingList()

        x1 = XLocationRiDouble.Value
        y1 = YLocationRiDouble.Value
        x2 = XLocationRiDouble.Value
        y2 = YLocationRiDouble.Value + 1
        RiBitmapCtl1.AddToDrawingList(RiBitmapCtl.DefinedDrawingList.OnLine, x1, y1, x2, y2)
        x1 = XLocationRiDouble.Value + WidthRiDouble.Value
        y1 = YLocationRiDouble.Value
        x2 = XLocationRiDouble.Value + WidthRiDouble.Value
        y2 = YLocationRiDouble.Value + 1
        RiBitmapCtl1.AddToDrawingList(RiBitmapCtl.DefinedDrawingList.OnLine, x1, y1, x2, y2)
        x1 = XLocationRiDouble.Value
        y1 = YLocationRiDouble.Value + HeightRiDouble.Value
        x2 = XLocationRiDouble.Value
        y2 = YLocationRiDouble.Value + HeightRiDouble.Value + 1
        RiBitmapCtl1.AddToDrawingList(RiBitmapCtl.DefinedDrawingList.OnLine, x1, y1, x2, y2)
        x1 = XLocationRiDouble.Value + WidthRiDouble.Value
        y1 = YLocationRiDouble.Value + HeightRiDouble.Value
        x2 = XLocationRiDouble.Value + WidthRiDouble.Value
        y2 = YLocationRiDouble.Value + HeightRiDouble.Value + 1
        RiBitmapCtl1.AddToDrawingList(RiBitmapCtl.DefinedDrawingList.OnLine, x1, y1, x2, y2)

        ' The reference point is always drawn at (250,250), whatever the region.
        RiBitmapCtl1.AddRefPoint(New System.Drawing.Point(250, 250))

        RiBitmapCtl1.RedisplayBitmap(False)
    End Sub

    ''' <summary>
    ''' As a side effect, copies the combo box selection into the setup before reading its ND
    ''' filters. No selected filters always fails, whatever CheckNDFilter returns.
    ''' </summary>
    Private Function CheckNDs(ByRef NDFilterArray() As Boolean, ByRef NDCount As Integer, ByRef NDFirst As Integer) As Boolean
        'Determines if Nd filters set are ok
        Dim rc As Boolean
        mMeasurementSetup.ColorCalibration = CType(ColorCalComboBox.SelectedItem, ColorCalibration)
        NDFilterArray = GetNDFilters(mMeasurementSetup)
        rc = CheckNDFilter(NDFilterArray, NDCount, NDFirst)
        If (NDCount <= 0) Then
            Return False
        End If
        Return rc
    End Function

    Private Sub CreateCalibrationButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CreateCalibrationButton.Click
        CreateCalibrationButton_ClickExtracted(True)
    End Sub

    'OBJ:  To give the option to add color filters, color cal, and color profiles in the
    '       Color Calibration Group Box of the Luminance Dialog Setup
    Private Sub CreateCalibrationButton_ClickExtracted(ByVal NewCal As Boolean)
        Dim dlg1 As CalibrationExpertSelector

        mMeasurementSetup.ColorCalibration = CType(ColorCalComboBox.SelectedItem, ColorCalibration)

        dlg1 = New CalibrationExpertSelector(mMeasurementSetup)

        'If you want to show the calibration dialog from the Luminance Dialog, then you cannot use the StartPosition Property
        'to determine placement on the screen, you must set the Form1.Location.X .Location.Y properties to do it
        dlg1.Location = New Point(500, 500)
        dlg1.CreateCalibration(NewCal)
        'Makes sure that Color Calibrations list is updated for the Form Load
        ColorCalComboBox.Items.Clear()
        Dim SysCfg As SystemConfiguratorPE
        Dim ColorCalibration As ColorCalibration
        Dim MyColorCalibrations As ColorCalibrations

        SysCfg = Configurator.PESystemConfigurator
        ' After the dialog the list is rebuilt and the configured default is reselected, not the
        ' item that was selected before.
        ColorCalibrationID = Helper(ConfigurationVariables.DefaultColorCalibrationID)
        ColorCalibration = SysCfg.GetColorCalibration(ColorCalibrationID)
        MyColorCalibrations = SysCfg.GetColorCalibrations
        ColorCalComboBox.Items.Clear()
        For Each ColorCal In MyColorCalibrations
            ColorCalComboBox.Items.Add(ColorCal)
        Next

        ' Same guard as in Load, so reselecting does not move the color filters.
        StartingUp = True
        ColorCalComboBox.Enabled = True
        For Each item In ColorCalComboBox.Items
            If CType(item, ColorCalibration).ID = ColorCalibration.ID Then
                ColorCalComboBox.SelectedItem = item
            End If
        Next
        StartingUp = False
    End Sub

    Public Sub New(ByVal MeasurementSetup As MeasurementSetup)
        mMeasurementSetup = MeasurementSetup
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Help_Button.Visible = UserHasPrivilege(EventLogEntryType.Error)
        ' The designer disables this control, so the distance comes from the setup here or from
        ' the PhotometerDistance setter.
        PhotometerDistanceRiDouble.Value = mMeasurementSetup.PhotometerDistance

    End Sub

    Private Sub RiBitmapCtl1_MouseClick(ByVal sender As Object, ByVal e As RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseClick
        'Sets Center of measurement region

        XLocationRiDouble.Value = CInt(CSng(e.CCDLocation.X) - CSng(WidthRiDouble.Value) / CSng(2))
        ' Centers the region on the click. A click at (100,80) with a 30x30 region gives X=85,
        ' Y=65. CInt rounds halves to even, so with width 31, 100-15.5 gives 84. Clicks near the
        ' left or top edge give negative positions.
        YLocationRiDouble.Value = CInt(CSng(e.CCDLocation.Y) - CSng(HeightRiDouble.Value) / CSng(2))
        ApplyDetector()
    End Sub

    Private Sub RectangleRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RectangleRadioButton.CheckedChanged
        CircleRadioButton.Checked = False
        HeightRiDouble.ControlEnabled = False

    End Sub

    'by auto. sets height & width = same values when checkbox checked-syncronized with textbox valueChanged events
    Private Sub CircleRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CircleRadioButton.CheckedChanged
        If CircleRadioButton.Checked = True Then
            HeightRiDouble.Value = WidthRiDouble.Value
            RectangleRadioButton.Checked = False
            HeightRiDouble.ControlEnabled = False
            'this makes program select the ROPI and Green default color filters
            RefreshColorButton.Visible = True
            RefreshColorButton.PerformClick()
            RefreshColorButton.Visible = False
            Exit Sub
        End If
        HeightRiDouble.ControlEnabled = True
    End Sub

    'this is run when calibration window is opened see RefreshColorButtonclick event and in ColorCalComboBoxSelectedIndexChanged
    Private Sub RefreshColorButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Purpose: updates config file values for all calibration related stuff

        '*** update measurementsetup LampCalibrationID for LuminanceButton (camera) 
        '*** and ColorMeasurement LampCalibrationID
        Dim ColorsCalibration As ColorCalibration
        Dim SysCfg As SystemConfiguratorPE
        Dim DoDefaults As Boolean
        Dim NDFilterArray() As Boolean
        Dim NDCount As Integer
        Dim NDFirst As Integer
        Dim rc As Boolean
        Dim ExposureTime As Integer
        Dim ExpectedExpTime As Boolean
        Dim NDChange As Boolean
        Dim NewImage As Boolean
        Dim i As Integer

        ' Returns while the combo box is being refilled.
        If StartingUp Then
            Return
        End If
        'Changes mMeasurementSetup (FormLevel) to whatever is selected in cal. dialog
        SysCfg = Configurator.PESystemConfigurator
        DoDefaults = SysCfg.GetSystemVariable(ConfigurationVariables.DefaultsEnabledFlag)

        'Updates Hardware if color filters are being used
        If mMeasurementSetup.ColorChannel <> ColorSpace.CIE_Y Then
            rc = CheckNDs(NDFilterArray, NDCount, NDFirst)
            If (rc = False) Then    'too many or too few NDs
                rc = MsgBox("Too Few or too Many Green filters selected." & vbCrLf &
                    "Please Reset or Cancel", vbOK + vbInformation)
                Return
            End If

            'NOTE: SetNDFilterPositions always turns all NDFilters before making adjustments (it only moves those that are different)
            ExposureTime = 3000 'first, set high exposure to get low noise
            mMeasurementSetup.ColorCalibration = CType(ColorCalComboBox.SelectedItem, ColorCalibration)
            ExpectedExpTime = Instrument.SetUpColorMeasurement(mMeasurementSetup)
            NDChange = False
            For i = 0 To Configuration.MAXNDFILTERS - 1
                If (Instrument.Camera.NDFilters(i).Moving = True) And (Instrument.Camera.NDFilters(i).Enable = True) Then
                    NDChange = True
                End If
            Next

            ' Exposure is adjusted before and after the optional AutoSetNDFilters step, so it fits
            ' the filter state that step leaves.
            If NDChange Then
                'NOTE: is there a problem here if new ND filters are not ColorChannel(green)??
                '      We just want "Green" filter setting to determine image
                NewImage = Instrument.Camera.AdjustExposureFromPreview(Instrument.Camera.NDFilters(NDFirst).SettleTime * 1000)

                'Changes Cursor to default so sub can run showmessagebox
                Cursor = Cursors.Default

                'this prevents image with bad exposures
                If DoDefaults Then
                    Dim CalibrationExpert As CalibrationExpertSelector
                    CalibrationExpert = New CalibrationExpertSelector(mMeasurementSetup)
                    rc = CalibrationExpert.AutoSetNDFilters()
                End If

                'Changes Cursor back to WaitCursor and Refreshes Bitmap and sets old cal back to Red
                Cursor = Cursors.WaitCursor
                RefreshColorButton.BackColor = Color.Red

                'NOTE: is there a problem here if new ND filters are not ColorChannel(green)??
                '      We just want "Green" filter setting to determine image
                NewImage = Instrument.Camera.AdjustExposureFromPreview(Instrument.Camera.NDFilters(NDFirst).SettleTime * 1000)

            End If
        End If

        RefreshImageButton.PerformClick()

        RectangleRadioButton.Checked = True
        ColorsCalibration = CType(ColorCalComboBox.SelectedItem, ColorCalibration)
        RectangleRadioButton.Checked = True

        'Updates Lamp Cal stuff
        Cursor = Cursors.Default

    End Sub

    ' center and width  are both xtextbox and texboxvalueChange is automatically set when checked
    '   so if .checked = true no need to run below code
    Private Sub Sizedetector_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Returns when height already equals width, which ends the back-and-forth when one value
        ' is synced to the other. It also returns without redrawing for any change that leaves
        ' them equal.
        If HeightRiDouble.Value = WidthRiDouble.Value Then Return

        If CircleRadioButton.Checked Then
            HeightRiDouble.Value = WidthRiDouble.Value
        End If

        ApplyDetector()

    End Sub

    Private Sub Heightdetector_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Detector As Detector
        Dim DoDetector As Boolean
        Dim SysCfg As SystemConfiguratorPE

        SysCfg = Configurator.PESystemConfigurator
        Detector = SysCfg.GetDetector(mMeasurementSetup.DetectorCalibrationID)
        DoDetector = CType(SysCfg.GetSystemVariable(ConfigurationVariables.ScalingWithDetector), Boolean)
        If mMeasurementSetup.DetectorCalibrationID > 0 And DoDetector = True Then
            DoDetector = True
        Else
            DoDetector = False
        End If
        ' Caches the detector size for the configured DetectorCalibrationID before redrawing.
        mDetectorSize = Detector.Size
        mDetectorHeight = Detector.Height
        mDetectorWidth = Detector.Width

        ApplyDetector()

        'this sets width = to height
        If CircleRadioButton.Checked = True Then
            ' In circle mode the width follows the height, after the redraw.
            WidthRiDouble.Value = HeightRiDouble.Value
        End If
    End Sub

    Private Sub Widthdetector_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Detector As Detector
        Dim DoDetector As Boolean
        Dim SysCfg As SystemConfiguratorPE

        SysCfg = Configurator.PESystemConfigurator
        Detector = SysCfg.GetDetector(mMeasurementSetup.DetectorCalibrationID)
        DoDetector = CType(SysCfg.GetSystemVariable(ConfigurationVariables.ScalingWithDetector), Boolean)
        If DoDetector = True Then
            DoDetector = True
        Else
            DoDetector = False
        End If

        mDetectorSize = Detector.Size
        mDetectorHeight = Detector.Height
        mDetectorWidth = Detector.Width

        ApplyDetector()

        'this sets width = to height
        If CircleRadioButton.Checked = True Then
            ' In circle mode the height follows the width, after the redraw.
            HeightRiDouble.Value = WidthRiDouble.Value
        End If

    End Sub

    Private Sub Locationdetector_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ApplyDetector()
    End Sub

    'enables a user to run the calibration dialog from this Form level
    Private Sub ColorCalComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorCalComboBox.SelectedIndexChanged
        Dim rc As Boolean

        ' Returns while the combo box is being refilled, so programmatic selection moves nothing.
        If StartingUp Then Return

        'need to set ByVal stuff
        rc = False
        Dim GreenFilter As Integer
        Dim RedFilter As Integer     'auto set
        Dim ColorFilterArray(ColorSpace.CIE_Z) As Integer
        'this makes an array for the color filters and inserts values featured in ini.file
        'gets color filter positions from Configuration file
        ColorFilterArray(0) = mMeasurementSetup.ColorFilters(ColorSpace.CIE_X)
        ColorFilterArray(1) = mMeasurementSetup.ColorFilters(ColorSpace.CIE_Y)
        ColorFilterArray(2) = mMeasurementSetup.ColorFilters(ColorSpace.CIE_Z)
        GreenFilter = ColorFilterArray(ColorSpace.CIE_Y)
        RedFilter = ColorFilterArray(ColorSpace.CIE_X)

        Cursor = Cursors.WaitCursor
        ' The filter positions come from the current setup, not from the newly selected
        ' calibration.
        Instrument.MoveColorFilters(GreenFilter, RedFilter)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns the setup's CIE_Y color filter position, with the same 0, 1, 2 layout rule for
    ''' ColorSpace as above.
    ''' </summary>
    Private Function GetGreenFilterFromMeasSetup() As Integer
        Dim nColorCalID As Integer
        Dim nColorChannel As Integer
        Dim ColorFilterArray(ColorSpace.CIE_Z) As Integer
        ColorFilterArray(0) = mMeasurementSetup.ColorFilters(ColorSpace.CIE_X)
        ColorFilterArray(1) = mMeasurementSetup.ColorFilters(ColorSpace.CIE_Y)
        ColorFilterArray(2) = mMeasurementSetup.ColorFilters(ColorSpace.CIE_Z)
        Dim GreenFilter As Integer
        Dim RedFilter As Integer     'auto set
        nColorChannel = mMeasurementSetup.ColorChannel
        GreenFilter = ColorFilterArray(ColorSpace.CIE_Y)
        RedFilter = ColorFilterArray(ColorSpace.CIE_X)
        Return GreenFilter

    End Function

    Private Sub DeterminePreviousColorFilterPositions()
        'Purpose:  To figure where the RGB filters were first set in the color tab interface dialog from
        '  Color Tab and "take a picture" dialog.  This is superceded by the ND set-up
        '  This is just here for historic/tracking purposes
        Dim RedFilter As Integer
        Dim NDNbr As Integer
        Dim ColorFilterPosition As Integer


        Dim ColorFilterArray(ColorSpace.CIE_Z) As Integer
        ColorFilterArray(0) = mMeasurementSetup.ColorFilters(ColorSpace.CIE_X)
        ColorFilterArray(1) = mMeasurementSetup.ColorFilters(ColorSpace.CIE_Y)
        ColorFilterArray(2) = mMeasurementSetup.ColorFilters(ColorSpace.CIE_Z)


        For NDNbr = 0 To Configuration.MAXNDFILTERS - 1
            If OriginalNDFilterList(NDNbr) = True Then
                If OriginalNDFilterList(NDNbr) < ColorFilterArray(ColorSpace.CIE_X) Then
                    ColorFilterArray(ColorSpace.CIE_Y) += (NDNbr + 1)
                Else
                    If ColorFilterArray(ColorSpace.CIE_Y) <= ColorFilterArray(ColorSpace.CIE_X) Then
                        ColorFilterArray(ColorSpace.CIE_Y) += (NDNbr + 1)
                    End If
                End If
            End If
        Next

        ColorFilterArray(ColorSpace.CIE_Y) = GreenPosition
    End Sub

    'need at least one physically existing ColorCal in structure, any ColorCal will do
    Private Sub CreateNewEmptyColorCal()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim RedFilter As Integer

        'Determine configuration file settings
        'gets color filter positions from Configuration file
        DeterminePreviousColorFilterPositions()
    End Sub

    Public Property ScaleLuminanceWithIlluminance As Boolean    'to determine if whole setup or just lamp and detector are being used
        Get
            Return True
        End Get
        Set(value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the on-screen value, converting between Single and the control's Double.
    ''' </summary>
    Public Property PhotometerDistance As Single
        Get
            Return PhotometerDistanceRiDouble.Value
        End Get
        Set(value As Single)
            PhotometerDistanceRiDouble.Value = value
        End Set
    End Property


    ''' <summary>
    ''' Default calibration ID from configuration, set in Load and after the calibration dialog.
    ''' </summary>
    Public ReadOnly Property ColorCalID As Integer
        Get
            Return ColorCalibrationID
        End Get
    End Property

    '*****************************************************************************************
    '*** Events
    '*****************************************************************************************
    Private Sub PhotometerButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PhotometerButton.Click
        Dim SysCfg As SystemConfiguratorPE
        Dim ObjProperty As ObjectPropertyRecord
        Dim ObjProperties As ObjectPropertyRecords
        Dim ST As SystemConfigurationForm
        Dim CF As Form
        Dim ObjPropertyID As Integer
        Dim NewProp As ObjectPropertyRecord
        Dim rc As Boolean
        Dim CP As CalibrationPhotometerPE
        Dim CalibrationPhotometerID As Integer
        Dim CalibrationPhotometerRecord As ObjectPropertyRecord
        Dim DoDefault As DialogResult


        SysCfg = Configurator.PESystemConfigurator
        ObjProperty = Nothing
        ObjProperties = SysCfg.GetPhotometers
        If Not ObjProperty Is Nothing Then
            ObjPropertyID = ObjProperty.ID
        Else
            ObjPropertyID = 0
        End If

        ' Opens the configuration dialog for calibration photometers, listing the records from
        ' GetPhotometers.
        ST = New SystemConfigurationForm()

        ST.ObjectProperties = ObjProperties
        ST.ObjectPropertyType = ObjectPropertyTypes.CalibrationPhotometer
        DoDefault = ST.ShowDialog
        ObjProperties = SysCfg.GetPhotometers
        If DoDefault = DialogResult.OK Then
            ObjPropertyID = ST.SelectedID
        Else
            ObjPropertyID = 0
        End If
        CalibrationPhotometerID = ObjPropertyID
        ' Same button states as in Load: ID 0 shows red "Not assigned", otherwise lime with model
        ' and serial number separated by a space.
        If CalibrationPhotometerID = 0 Then
            ObjProperty = Nothing
            PhotometerButton.Text = "Not assigned"
            PhotometerButton.BackColor = Drawing.Color.Red
        Else
            CP = SysCfg.GetCalibrationPhotometer(CalibrationPhotometerID)
            Dim Caption As String = CP.Model & " " & CP.SN
            ObjProperty = New ObjectPropertyRecord(0, CalibrationPhotometerID, Caption)
            PhotometerButton.Text = ObjProperty.Caption
            PhotometerButton.BackColor = Drawing.Color.Lime
        End If

    End Sub

    Private Sub Help_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Help_Button.Click
        ' The help topic is the button's own text. F1 on the form uses the form's title instead.
        DisplayHelp(Help_Button.Text)
    End Sub

    Private Sub LuminanceScalingForm_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        DisplayHelp(Me.Text)

    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox("Button clicked", vbOK)
    End Sub

End Class
