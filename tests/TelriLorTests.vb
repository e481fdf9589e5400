Imports System.Drawing
Imports System.IO
Imports TelriLor
Imports TelriLor.Calibration.LensDistortion
Imports TelriLor.Calibration.Linearity

''' <summary>
''' TelriLor's jobs that run without the engine's camera code: the measurement setup, the
''' linearity look-up table, the lens distortion maths and the color calibrations. Expected values
''' are worked out by hand.
''' </summary>
<Collection(TelriLorTests.ProcessSettings)>
Public Class TelriLorTests

    ''' <summary>
    ''' The tests that change the process's data directory or current directory run apart from
    ''' all others.
    ''' </summary>
    Friend Const ProcessSettings As String = "TelriLor process settings"

    Private Shared Function TempFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "TelriLorTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

#Region "Measurement setup"

    ''' <summary>
    ''' A clone carries the setup's own settings and a copy of its per-filter values.
    ''' </summary>
    <Fact>
    Public Sub MeasurementSetupCloneCopiesSettingsAndPerFilterValues()
        Dim setup As New MeasurementSetup
        setup.Description = "Headlamp low beam"
        setup.BinningX = 2
        setup.BinningY = 4
        setup.SubFrameRegion = New Rectangle(10, 20, 300, 200)
        setup.ExposureTime(2) = 50.0F
        setup(1) = True

        Dim clone As MeasurementSetup = setup.Clone

        Assert.NotSame(setup, clone)
        Assert.Equal("Headlamp low beam", clone.Description)
        Assert.Equal(2, clone.BinningX)
        Assert.Equal(4, clone.BinningY)
        Assert.Equal(New Rectangle(10, 20, 300, 200), clone.SubFrameRegion)
        Assert.Equal(50.0F, clone.ExposureTime(2))
        Assert.True(clone(1))
    End Sub

    ''' <summary>
    ''' The capture flags are a copy of the caller's array, and the sub frame comes back as a new
    ''' rectangle each time.
    ''' </summary>
    <Fact>
    Public Sub MeasurementSetupKeepsCopiesOfWhatItIsGiven()
        Dim setup As New MeasurementSetup
        Dim flags() As Boolean = {True, False, True}
        setup.SetCaptureFilterArray(flags)
        flags(1) = True
        Assert.False(setup(1))
        Assert.True(setup(2))
        Assert.Throws(Of IndexOutOfRangeException)(Function() setup(3))

        setup.SubFrameRegion = New Rectangle(0, 0, 100, 50)
        Dim region As Rectangle = setup.SubFrameRegion
        region.Width = 10
        Assert.Equal(100, setup.SubFrameRegion.Width)
    End Sub

    <Fact>
    Public Sub MeasurementSetupNeedsItsSpectrometerSetupForTheFilterCount()
        Dim setup As New MeasurementSetup
        Assert.Throws(Of NullReferenceException)(Function() setup.NbrCaptureFilters)
    End Sub

    ''' <summary>
    ''' A clone of a setup with a spectrometer setup counts the same capture filters.
    ''' </summary>
    <Fact>
    Public Sub MeasurementSetupCloneKeepsItsSpectrometerSetup()
        Dim setup As New MeasurementSetup
        setup.SpectrometerMeasurementSetup = New MelbeviaImaging.Spectrometer.SpectrometerMeasurementSetup With {.NbrCaptureFilters = 3}

        Assert.Equal(3, setup.Clone.NbrCaptureFilters)
    End Sub

#End Region

#Region "Linearity"

    ''' <summary>
    ''' The look-up table of a binning and digitizing speed is made from the raw data stored for
    ''' them: column y fills entries 4096 y onwards with slope x + raw(0, y), where the slope is the
    ''' first raw value over the number of rows (5 percent of 3 rows rounds to row 0 only). Raw
    ''' columns (30, 60, 90) and (300, 600, 900) give slopes 10 and 100. A second call comes from
    ''' the cache, even once the raw data is gone.
    ''' </summary>
    <Fact>
    Public Sub LinearityLookUpTableIsBuiltFromTheRawDataAndCached()
        Dim folder As String = TempFolder()
        Dim previous As Object = AppDomain.CurrentDomain.GetData("DataDirectory")
        Try
            Directory.CreateDirectory(Path.Combine(folder, "Data"))
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "PMCalibration_Master.sdf"), Path.Combine(folder, "Data", "PMCalibration_Master.sdf"))
            AppDomain.CurrentDomain.SetData("DataDirectory", folder)

            Dim gain As New Namevalues
            gain.tableobj = SQL_DBClass.GenericTable.CameraGainCalibration
            gain.UpdateName = "7x5[NORMAL]"
            gain.pmarr = New String() {"BinningX", "7", "BinningY", "5", "DigitizingSpeed", "1"}
            gain.PMEngineupdate()
            Dim base As New Namevalues
            base.tableobj = SQL_DBClass.GenericTable.CalibrationBase
            base.Id = gain.Id
            base.Associateid()
            GAImageFileDBClass.AddRawData2DSingle(New Single(,) {{30, 300}, {60, 600}, {90, 900}}, gain.Id)

            Dim lut() As Short = LinearityClass.GetLinearityLUT(7, 5, MelroLia.Camera.CameraEnumerators.DigitizingSpeed.NORMAL)

            Assert.Equal(4096 + 3, lut.Length)
            Assert.Equal(New Short() {30, 40, 50, 0}, lut.Take(4).ToArray)
            Assert.Equal(New Short() {300, 400, 500}, lut.Skip(4096).ToArray)

            File.Delete(Path.Combine(folder, "Data", "PMCalibration_Master.sdf"))
            Assert.Same(lut, LinearityClass.GetLinearityLUT(7, 5, MelroLia.Camera.CameraEnumerators.DigitizingSpeed.NORMAL))
        Finally
            AppDomain.CurrentDomain.SetData("DataDirectory", previous)
            Directory.Delete(folder, True)
        End Try
    End Sub

#End Region

#Region "Lens distortion"

    ''' <summary>
    ''' On a 4 by 4 grid over 0..3: the horizontal curve of grid row r at x is the sum over the
    ''' eight coefficients of row r (rows past the table reuse its last row) of its curve
    ''' c1 x² (3x - 2), first derivative 6 c3 x (x - 1) and grid point c1, here c1 1 for row 0 and 2
    ''' after, c3 1; the vertical curve of each column is a y² + b y with a from curve 0 and b from
    ''' curve 3. The extrapolating form gives the same grid.
    ''' </summary>
    <Fact>
    Public Sub LensDistortionArrayFollowsTheCoefficients()
        Dim coefficients(1, 7) As LensDistortionManager.DistortionCoefficients
        For n As Integer = 0 To 7
            coefficients(0, n).c1 = 1
            coefficients(1, n).c1 = 2
            coefficients(0, n).c3 = 1
            coefficients(1, n).c3 = 1
        Next
        Dim curve As Func(Of Integer, Integer, Integer) = Function(x, c1) 8 * (c1 * (x * x * (3 * x - 2) + 1) + 6 * x * (x - 1))

        Dim grid As PointF(,) = LensDistortionManager.CreateDistortionArrayfromCoefs(coefficients, New Point(4, 4), 0, 3, 0, 3)

        Assert.Equal(3, grid.GetUpperBound(0))
        Assert.Equal(3, grid.GetUpperBound(1))
        For c As Integer = 0 To 3
            For r As Integer = 0 To 3
                Assert.Equal(CSng(curve(c, If(r = 0, 1, 2))), grid(c, r).X)
                Assert.Equal(CSng(curve(c, 1) * r * r + curve(c, 2) * r), grid(c, r).Y)
            Next
        Next
        Assert.Equal(grid, LensDistortionManager.CreateDistortionArrayfromCoefsExtrapolate(coefficients, New Point(4, 4), 0, 3, 0, 3))
    End Sub

#End Region

#Region "Color calibrations"

    ''' <summary>
    ''' A setup taking green, red and blue (positions 1 to 3, green through ND filter 1): a
    ''' reference of X 50, Y 40, Z 30 read as green 200 (with its ND), red 100 and blue 60 gives
    ''' Y = 40 / 200 = 0.2 on green, X = 50 / 100 = 0.5 on red, Z = 30 / 60 = 0.5 on blue, under the
    ''' key of the setup's filters and ND positions ("211000"); with XB (position 4) read as 20 and X1 = X2, X is shared:
    ''' 50 / (100 + 20) on red and on XB. Scaling by a pixel sum of 2 doubles the coefficients.
    ''' </summary>
    <Fact>
    Public Sub OneColorCalibrationMatrixComesFromTheReferenceReadings()
        Dim setup As New MeasurementSetup
        setup.NumFilters = 3
        For i As Integer = 0 To 2
            setup.FilterState(i) = EnumRiResourceState.rs_enabled
        Next
        setup.UseNDfilter(0) = True
        Dim reference As New SybeRio.CIEColor(50.0F, 40.0F, 30.0F)
        Dim calibration As New SybeRio.ColorCalibration

        calibration.AddOneColorCalibrationPoint({100, 0}, {999, 200}, {60, 0}, {20, 0}, reference, 0.313F, 0.313F, setup, 10, 20)

        Dim matrix(,) As Single = calibration.GetColorMatrix("211000").Matrix
        Assert.Equal(0.2F, matrix(2, 1), 5)
        Assert.Equal(0.5F, matrix(1, 2), 5)
        Assert.Equal(0.5F, matrix(3, 3), 5)
        Assert.Equal(0.0F, matrix(1, 4))
        Assert.Equal(40.0F, calibration.MeasuredLuminance)

        setup.NumFilters = 4
        setup.FilterState(3) = EnumRiResourceState.rs_enabled
        calibration.AddOneColorCalibrationPoint({100, 0}, {999, 200}, {60, 0}, {20, 0}, reference, 0.313F, 0.313F, setup, 10, 20)
        calibration.AddOneColorMeasurementData(2, 100, SybeRio.ColorSpace.x_y_, "Y", "camera")

        matrix = calibration.GetColorMatrix("211100").Matrix
        Assert.Equal(CSng(2 * 50 / 120), matrix(1, 2), 5)
        Assert.Equal(CSng(2 * 50 / 120), matrix(1, 4), 5)
        Assert.Equal(0.4F, matrix(2, 1), 5)
        Assert.Equal(1.0F, matrix(3, 3), 5)
    End Sub

    ''' <summary>
    ''' The color matrix viewer shows a calibration's filters as its input channels and the first
    ''' matrix's coefficients of those filters: for filters 1 and 3, input 1 is filter 1, input 2
    ''' filter 3, inputs 3 and 4 none.
    ''' </summary>
    <Fact>
    Public Sub ColorCalibrationShowsItsFiltersAsInputChannels()
        Dim calibration As New SybeRio.ColorCalibration
        calibration.ColorFilters(1) = True
        calibration.ColorFilters(3) = True
        Dim values(3, 6) As Single
        values(1, 1) = 0.1F
        values(2, 3) = 0.7F
        calibration.Add(New SybeRio.ColorMatrix(values, "101"))

        Assert.Equal(New String() {"Filter 1", "Filter 3"}, calibration.Channels.Collection.Select(Function(channel) channel.name).ToArray)
        Assert.Equal("Filter 1", calibration.Cal1ChId)
        Assert.Equal("Filter 3", calibration.Cal2ChId)
        Assert.Equal("", calibration.Cal3ChId)
        Assert.Equal(0.1F, calibration.Coeffs(0, 0))
        Assert.Equal(0.7F, calibration.Coeffs(1, 1))
        Assert.Equal(0.0F, calibration.Coeffs(2, 3))
    End Sub

    ''' <summary>
    ''' An adaptive calibration's colors carry their luminance relative to the brightest (100, 50
    ''' and 25 give 1, 0.5 and 0.25), and a measurement set up for a color of intensity 0.5 doubles
    ''' its exposures.
    ''' </summary>
    <Fact>
    Public Sub AdaptiveColorsAreScaledToTheBrightest()
        Dim colors As New SybeRio.ColorCalibrations
        Dim setup As New MeasurementSetup With {.NumFilters = 1}
        setup.FilterState(0) = EnumRiResourceState.rs_enabled
        For Each luminance As Single In {100.0F, 50.0F, 25.0F}
            Dim color As New SybeRio.ColorCalibration
            color.ID = CInt(luminance)
            color.AddOneColorCalibrationPoint({1}, {1}, {1}, {1}, New SybeRio.CIEColor(luminance, luminance, luminance), 1, 1, setup, 0, 0)
            colors.Add(color)
        Next
        Dim adaptive As New SybeRio.ColorCalibration(colors, New SybeRio.CameraCalibrations)

        Dim parameters() As SybeRio.ColorParameters = adaptive.ColorParameters(SybeRio.ColorSpace.x_y_)
        Assert.Equal(New Single() {1.0F, 0.5F, 0.25F}, parameters.Select(Function(color) color.IntensityFactor).ToArray)

        setup.ExposureTime(0) = 40.0F
        Dim measurement As New PMMeasurement(setup)
        measurement.SetExposureTimeFromIntensity(parameters(1).IntensityFactor)
        Assert.Equal(80.0F, setup.ExposureTime(0))
    End Sub

    ''' <summary>
    ''' A sensitivity image at 25 °C from images at 20 °C (all 10) and 40 °C (all 30) is 15 in
    ''' every pixel; below the first temperature the first image is taken. At 35 °C the method hold
    ''' takes the 20 °C image (the lower one) and nearest the 40 °C image.
    ''' </summary>
    <Fact>
    Public Sub SensitivityImagesAreInterpolatedByTemperature()
        Dim cold As New SybeRio.RiImageF(New Single(,) {{10, 10}, {10, 10}})
        Dim warm As New SybeRio.RiImageF(New Single(,) {{30, 30}, {30, 30}})

        Dim between As SybeRio.RiImageF = SybeRio.Interpolation.Interpolate(New Double() {20, 40}, {cold, warm}, 25)
        Dim below As SybeRio.RiImageF = SybeRio.Interpolation.Interpolate(New Double() {20, 40}, {cold, warm}, 0)

        Assert.Equal(15.0F, between.GetPixel(1, 1), 4)
        Assert.Equal(10.0F, below.GetPixel(0, 0))
        Assert.Equal(10.0F, SybeRio.Interpolation.Interpolate(New Double() {20, 40}, {cold, warm}, 35, SybeRio.Interpolation.InterpMethod.Hold).GetPixel(1, 1))
        Assert.Equal(30.0F, SybeRio.Interpolation.Interpolate(New Double() {20, 40}, {cold, warm}, 35, SybeRio.Interpolation.InterpMethod.Nearest).GetPixel(1, 1))
    End Sub

#End Region

End Class

<CollectionDefinition(TelriLorTests.ProcessSettings, DisableParallelization:=True)>
Public Class TelriLorProcessSettingsCollection
End Class
