Imports SybeRio

''' <summary>
''' The multi-color calibration form's measuring: images through the green, red and blue filters,
''' the color image of the current check, the reference reading at a point, the ND filter and
''' color wheel swaps, and the limits of its grid.
''' </summary>
Partial Friend Class MultiColorCalibrationForm

    Private Enum Filter
        G
        R
        B
    End Enum

    ''' <summary>
    ''' The units an image is shown in: u', v' chromaticity.
    ''' </summary>
    Private Enum ImageUnits
        uv
    End Enum

    ''' <summary>
    ''' The rows of a reference matrix: chromaticity x, y and luminance.
    ''' </summary>
    Private Enum CxyYMeasurement
        Cx
        Cy
        Lum
    End Enum

    ''' <summary>
    ''' The color filter and ND filter positions the form offers (CaptureFilter1 to 6, NDCheckBox1
    ''' to 6).
    ''' </summary>
    Private Const MaxColorFilterPositions As Integer = 6
    Private Const MaxNDPositions As Integer = 6

    ''' <summary>
    ''' The colors of the grid (its rows, without the new row).
    ''' </summary>
    Private ReadOnly Property MaxColorSteps As Integer
        Get
            Return ColorDataGridView.Rows.Cast(Of DataGridViewRow).Count(Function(row) Not row.IsNewRow)
        End Get
    End Property

    ''' <summary>
    ''' The help file of the engine's dialogs.
    ''' </summary>
    Private ReadOnly Property mDialogHelpFilePath As String
        Get
            Return IO.Path.Combine(Application.StartupPath, "PMEngineUserHelp.chm")
        End Get
    End Property

    ''' <summary>
    ''' True once a reference reading was taken since the images were last refreshed.
    ''' </summary>
    Private mRefreshedSinceSpectro As Boolean

    ''' <summary>
    ''' Whether the last check measurement was taken, and its luminance image.
    ''' </summary>
    Private mCheckTaken As Boolean
    Private mMeasuredColor As RiImageF

    ''' <summary>
    ''' The image pixel of the last reference reading.
    ''' </summary>
    Private xPosition As Integer
    Private yPosition As Integer

    ''' <summary>
    ''' An image of the measured color, in any of the units it can be shown in.
    ''' </summary>
    Private Class ColorImage

        Private ReadOnly mImage As RiImageF

        Public Sub New(ByVal Image As RiImageF)
            mImage = Image
        End Sub

        Public Function Image(ByVal Units As ImageUnits) As RiImageF
            Return mImage
        End Function

    End Class

    ''' <summary>
    ''' The color of the last check measurement.
    ''' </summary>
    Private ReadOnly Property mdsiColor As ColorImage
        Get
            Return New ColorImage(mMeasuredColor)
        End Get
    End Property

    ''' <summary>
    ''' The reference reading of the color at the chosen point.
    ''' </summary>
    Private Class ReferenceSpectrometer

        Private ReadOnly mForm As MultiColorCalibrationForm

        Public Sub New(ByVal Form As MultiColorCalibrationForm)
            mForm = Form
        End Sub

        ''' <summary>
        ''' Reads the color over the wavelength range: a new check measurement of the setup, whose
        ''' image is returned (the simulated spectrometer gives no spectrum of its own).
        ''' </summary>
        Public Function Measure(ByVal Range As WavelengthRange) As ColorImage
            mForm.MeasureCheck(mForm.mMeasurementSetup)
            mForm.mRefreshedSinceSpectro = True
            Return mForm.mdsiColor
        End Function

    End Class

    Private ReadOnly Property mSpectrometer As ReferenceSpectrometer
        Get
            Return New ReferenceSpectrometer(Me)
        End Get
    End Property

    ''' <summary>
    ''' The colors (by number in the Color column) whose reference and readings the form keeps.
    ''' </summary>
    Private Const MeasCompletedSlots As Integer = 17

    ''' <summary>
    ''' Measures the color numbered Primary at the centre of the image, on a detector of the form's
    ''' size: its reference (x, y and luminance, a check measurement of the setup) and its readings
    ''' through the green, red and blue filters at each ND filter position.
    ''' </summary>
    Private Sub MeasureReference(ByVal Primary As Integer)
        Dim check As New PMMeasurement(mMeasurementSetup.Clone)
        check.DoMeasurement()
        Dim center As New Point(check.NbrCols \ 2, check.NbrRows \ 2)
        Dim color As CIEColor = check.GetColor(New ROIRectangle(New Rectangle(center.X - CInt(mDetectorWidth / 2), center.Y - CInt(mDetectorHeight / 2), CInt(mDetectorWidth), CInt(mDetectorHeight))))
        NewColorCalibration.GridRef(Primary) = New ColorXYY With {.XBar = color.Cx, .YBar = color.Cy, .ZBar = color.Y}

        Dim camera As CameraInformationCls = CameraInformationCls.GetInstance
        Dim ndTaken() As Boolean = Nothing
        Dim green(), red(), blue() As Single
        With Calibrations.GetInstance
            .GetColorCalibrationImages(mMeasurementSetup, ndTaken, GreenImages, RedImages, BlueImages, 0, camera.GreenFilterPosition, camera.RedFilterPosition, camera.BlueFilterPosition)
            .GetColorBrightnessArrays(mMeasurementSetup, center, mDetectorSize, mDetectorWidth, mDetectorHeight, If(CircleRadioButton.Checked, 1, 0), GreenImages, RedImages, BlueImages, green, red, blue, UsePixelSum)
        End With
        For nd As Integer = 0 To Math.Min(green.Length, MaxNDPositions) - 1
            PGreenBrightness(Primary, nd) = green(nd)
            PRedBrightness(Primary, nd) = red(nd)
            PBlueBrightness(Primary, nd) = blue(nd)
        Next
    End Sub

    ''' <summary>
    ''' The calibration made (without matrices until Calibrate is clicked).
    ''' </summary>
    Friend ReadOnly Property ColorCalibration As ColorCalibration
        Get
            Return NewColorCalibration
        End Get
    End Property

    ''' <summary>
    ''' The images through the setup's green, red or blue filter, one for each ND filter position
    ''' the camera's wheel has (indexed by ND position; Nothing where there is no ND filter).
    ''' </summary>
    Private Function RefreshColorMeasurement(ByVal Setup As MeasurementSetup, ByVal Color As Filter) As RiImageF()
        Dim camera As CameraInformationCls = CameraInformationCls.GetInstance
        Dim position As Integer = If(Color = Filter.G, camera.GreenFilterPosition, If(Color = Filter.R, camera.RedFilterPosition, camera.BlueFilterPosition))
        Dim images(MaxNDPositions - 1) As RiImageF
        If position < 0 Then Return images
        Dim only(Setup.Filters.Length - 1) As Boolean
        only(position) = True
        Dim original As Integer = Setup.NDFilterPosition(position)
        For nd As Integer = 0 To MaxNDPositions - 1
            If nd > 0 AndAlso Not Setup.Camera.NDWheel.NDFilterPresence(nd) Then Continue For
            Setup.NDFilterPosition(position) = nd
            Dim saturated() As Boolean = Nothing
            images(nd) = Setup.CaptureImages(only, position, saturated)(position)
        Next
        Setup.NDFilterPosition(position) = original
        Return images
    End Function

    ''' <summary>
    ''' Takes a check measurement of the color with the setup; its luminance image becomes the
    ''' measured color. True when it was taken.
    ''' </summary>
    Private Function MeasureCheck(ByVal Setup As MeasurementSetup) As Boolean
        Dim check As New PMMeasurement(Setup)
        check.DoMeasurement()
        mMeasuredColor = check.Image
        mCheckTaken = mMeasuredColor IsNot Nothing
        Return mCheckTaken
    End Function

    Private Sub SwapNDFilter(ByVal Camera As SetupCamera, ByVal Position As Integer)
        Camera.SwapNDFilter(Position)
    End Sub

    Private Sub SwapColorWheel(ByVal Camera As SetupCamera, ByVal Position As Integer)
        Camera.SwapColorWheel(Position)
    End Sub

    ''' <summary>
    ''' Sets the exposures of the camera's setup for the detector and wavelength range (the OLED
    ''' flag asks for a display's own exposure handling, which the camera's search already covers).
    ''' </summary>
    Private Sub AdjustMeasurementExposure(ByVal Camera As SetupCamera, ByVal Detector As Detector, ByVal Range As WavelengthRange, ByVal ShowMessage As Boolean, ByVal OLED As Boolean)
        Camera.Setup.SetOptimumExposureSettings(ShowMessage)
    End Sub

    ''' <summary>
    ''' A chromaticity coordinate kept within 0 to 1.
    ''' </summary>
    Private Shared Function XBFix(ByVal Value As Double) As Double
        Return Math.Min(1.0, Math.Max(0.0, Value))
    End Function

    Private Shared Function YBFix(ByVal Value As Double) As Double
        Return Math.Min(1.0, Math.Max(0.0, Value))
    End Function

End Class
