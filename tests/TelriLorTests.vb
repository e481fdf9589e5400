Imports System.Drawing
Imports System.IO
Imports TelriLor
Imports TelriLor.Calibration.LensDistortion
Imports TelriLor.Calibration.Linearity

''' <summary>
''' TelriLor's jobs that run without the engine's camera code: the measurement setup, the
''' linearity look-up table and the lens distortion maths. Expected values are worked out by hand.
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
    ''' A clone carries the setup's own settings but starts its per-filter arrays afresh.
    ''' </summary>
    <Fact>
    Public Sub MeasurementSetupCloneCopiesSettingsButNotPerFilterValues()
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
        Assert.Equal(0.0F, clone.ExposureTime(2))
        Assert.False(clone(1))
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
    ''' On a 4 by 4 grid over 0..3: the horizontal curve of grid row r is the sum of c1 over the
    ''' eight coefficients of row r (rows past the table reuse its last row), here 8 for row 0 and
    ''' 16 after; the vertical curve of column x is a y² + b y with a from curve 0 and b from curve
    ''' 3, 8 x² + 16 x.
    ''' </summary>
    <Fact>
    Public Sub LensDistortionArrayFollowsTheCoefficients()
        Dim coefficients(1, 7) As LensDistortionManager.DistortionCoefficients
        For n As Integer = 0 To 7
            coefficients(0, n).c1 = 1
            coefficients(1, n).c1 = 2
        Next

        Dim grid As PointF(,) = LensDistortionManager.CreateDistortionArrayfromCoefs(coefficients, New Point(4, 4), 0, 3, 0, 3)

        Assert.Equal(3, grid.GetUpperBound(0))
        Assert.Equal(3, grid.GetUpperBound(1))
        For c As Integer = 0 To 3
            For r As Integer = 0 To 3
                Assert.Equal(If(r = 0, 8.0F, 16.0F), grid(c, r).X)
                Assert.Equal(CSng(8 * c * c + 16 * c), grid(c, r).Y)
            Next
        Next
    End Sub

#End Region

End Class

<CollectionDefinition(TelriLorTests.ProcessSettings, DisableParallelization:=True)>
Public Class TelriLorProcessSettingsCollection
End Class
