Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports SybeRio
Imports TelriLor

''' <summary>
''' TelriLor's measurement engine on the simulated camera, started as InitializeCamera starts it
''' once its licence is granted (OpenCamera), with its calibration database in a temporary folder.
''' The simulated camera reads 100 counts dark and saturates at 60,000; automatic exposures aim at
''' 90 percent of that, 54,000.
''' </summary>
<Collection("TelriLor process settings")>
Public Class PMEngineTests
    Implements IDisposable

    Private ReadOnly mFolder As String = Path.Combine(Path.GetTempPath(), "PMEngineTests_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly mCalibrationConnection As String = CStr(TelriLor.My.MySettings.Default("PMSystem_MasterConnectionString"))
    Private ReadOnly mEngine As New PMEngine

    Public Sub New()
        Directory.CreateDirectory(mFolder)
        mEngine.SetCalibrationDatabase(Path.Combine(mFolder, "Camera.calx"))
        mEngine.OpenCamera()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        mEngine.Shutdown()
        TelriLor.My.MySettings.Default("PMSystem_MasterConnectionString") = mCalibrationConnection
        Directory.Delete(mFolder, True)
    End Sub

    Private Shared Function Maximum(ByVal Values(,) As Single) As Single
        Return Values.Cast(Of Single).Max
    End Function

    Private Function NewDatabase(ByVal Name As String) As String
        Dim file As String = Path.Combine(mFolder, Name)
        Assert.True(mEngine.CreateNewMeasurementDatabase(file))
        Return file
    End Function

    Private Function MeasurementIDs() As Integer()
        Dim list(-1) As TelriLor.ListItem
        mEngine.GetMeasurementList(list, False)
        Return list.Select(Function(item) CInt(item.Item)).ToArray
    End Function

#Region "Start"

    ''' <summary>
    ''' The camera registers in the calibration database with the serial number it reports, and the
    ''' engine's setup measures through its green, red and blue filters with automatic exposure.
    ''' </summary>
    <Fact>
    Public Sub OpeningTheCameraRegistersItInTheCalibrationDatabase()
        Dim camera As CameraInformationCls = mEngine.CameraInformation
        Assert.Equal("81601", camera.CameraSerialNumber)
        Assert.Equal(Path.Combine(mFolder, "Camera.calx"), mEngine.CalibrationDatabaseName)
        Assert.True(camera.CameraID > 0)
        Assert.Equal({True, True, True, False}, Enumerable.Range(0, 4).Select(Function(i) mEngine.MeasurementSetup(i)).ToArray)
        Assert.True(mEngine.MeasurementSetup.AutoAdjustExposure)
        Assert.Equal(FilterType.Red, camera.ColorFilterType(1))

        Dim again As New PMEngine
        again.SetCalibrationDatabase(mEngine.CalibrationDatabaseName)
        again.OpenCamera()
        Assert.Equal(camera.CameraID, again.CameraInformation.CameraID)
        again.Shutdown()
    End Sub

    ''' <summary>
    ''' Without an open camera (InitializeCamera keeps it closed when the licence is refused) the
    ''' camera jobs refuse.
    ''' </summary>
    <Fact>
    Public Sub CameraJobsRefuseUntilTheCameraIsOpen()
        mEngine.Shutdown()
        Dim closed As New PMEngine
        Assert.Throws(Of InvalidOperationException)(Function() closed.TakeMeasurement(mEngine.MeasurementSetup, "", 0, 0, "", ""))
        Assert.Throws(Of InvalidOperationException)(Function() closed.AutoAdjustExposure(0, 0, New Point(1, 1)))
    End Sub

    ''' <summary>
    ''' The camera settings show the camera's color filters, which opening the camera records in
    ''' the calibration database, with their types and names, and the cooler's set temperature.
    ''' </summary>
    <Fact>
    Public Sub CameraSettingsShowTheCamerasFiltersAndSetTemperature()
        Using dialog As New CameraSettingsDialog
            dialog.Show()
            Dim filters As DataGridView = CType(dialog.Controls.Find("FilterDataGridView", True).Single, DataGridView)
            Assert.Equal({"1 Green", "2 Red", "3 Blue"}, filters.Rows.Cast(Of DataGridViewRow).Select(Function(row) CStr(row.Cells(1).Value) & " " & CStr(row.Cells(2).Value)).ToArray)
            Assert.Equal(-10, CType(dialog.Controls.Find("CameraSetTempRiDouble", True).Single, RiDouble).DBValue)
        End Using
    End Sub

    ''' <summary>
    ''' A subframe checked as turned (its height across): 100 wide and 200 high, 150 from the camera
    ''' frame's right edge, it reaches 50 past it, so it moves back to 200 from the edge.
    ''' </summary>
    <Fact>
    Public Sub TurnedSubFrameIsKeptInsideTheCameraFrame()
        Dim frame As Rectangle = mEngine.CameraInformation.Camera.SubFrame
        Dim region As New Rectangle(frame.Width - 150, 0, 100, 200)

        mEngine.CameraInformation.CheckSubFrameDimensions(region, True)

        Assert.Equal(frame.Width - 200, region.X)
        Assert.Equal(0, region.Y)
    End Sub

    ''' <summary>
    ''' The multi-point calibration's sensitivity measurement at a binning of 2 across and 1 down is
    ''' twice the camera's subframe across and once down.
    ''' </summary>
    <Fact>
    Public Sub MultiPointCalibrationMeasurementFollowsTheBinningAcrossAndDown()
        Dim camera As RadiantImaging.Camera.CameraBase = mEngine.CameraInformation.Camera
        Dim slc As MeasurementF = TelriLor.Calibration.MultiPointCalibration.MPCSLCManager.GetInstance.CreateCalibrationMeasurement(mEngine.CameraInformation.CameraID, camera, New Point(2, 1), True)

        Assert.Equal(camera.SubFrame.Width * 2, slc.NbrCols)
        Assert.Equal(camera.SubFrame.Height, slc.NbrRows)
    End Sub

#End Region

#Region "Measure"

    ''' <summary>
    ''' A measurement through green, red and blue: each frame reaches 54,000 counts at the sensor
    ''' centre after automatic exposure (not clipped at 32,767), the measurement's images are those
    ''' counts per millisecond of exposure, Y comes from the green image, and the engine keeps the
    ''' measurement and reports its progress.
    ''' </summary>
    <Fact>
    Public Sub TakeMeasurementMeasuresTheSimulatedCamera()
        Dim events As New List(Of String)
        AddHandler mEngine.ExposureCompleted, Sub(s, e) events.Add("exposure")
        AddHandler mEngine.MeasurementCompleted, Sub(s, e) events.Add("measurement")

        Dim m As PMMeasurement = mEngine.TakeMeasurement(mEngine.MeasurementSetup, "Lamp", 13.5F, 2.25F, "Ann", "warm")

        Assert.Equal({"exposure", "measurement"}, events.ToArray)
        Assert.Same(m, mEngine.CurrentMeasurement)
        Assert.Same(m, mEngine.PMMeasurement)
        Assert.Equal(3, m.NbrImages)
        For i As Integer = 0 To 2
            Assert.Equal(CShort(i + 1), m.GetImage(i).FilterPosition)
            Assert.Equal(54000, Maximum(m.GetImage(i).GetImageArray) * m.GetImage(i).Exposure, 1)
            Assert.Equal(54000, m.ImageStats(CShort(i + 1)).MaxGray)
        Next
        Assert.Equal(MeasurementBase.MeasurementContentType.TriStimulus, m.Content)
        Assert.Equal(640, m.NbrCols)
        Dim greenPeak As Single = 54000 / m.GetImage(0).Exposure
        Assert.Equal(greenPeak, Maximum(m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)), greenPeak * 0.001)
        Assert.Equal("Lamp", m.Description)
        Assert.Equal(13.5F, m.Voltage)
        Assert.Equal("Ann", m.Technician)
        Assert.False(mEngine.MeasurementCancelled)
    End Sub

    ''' <summary>
    ''' The same scene measured at twice the exposure gives the same luminance: a measurement is
    ''' made from counts per millisecond, as the calibrations' readings are (the camera's dark
    ''' offset of 100 counts over the exposure aside).
    ''' </summary>
    <Fact>
    Public Sub TwoExposuresOfOneSceneGiveTheSameLuminance()
        Dim setup As MeasurementSetup = mEngine.MeasurementSetup
        setup.AutoAdjustExposure = False
        Dim luminance As New List(Of Single(,))
        For Each exposure As Single In {600.0F, 1200.0F}
            For i As Integer = 0 To 2
                setup.ExposureTime(i) = exposure
            Next
            luminance.Add(mEngine.TakeMeasurement(setup, "Lamp", 0, 0, "", "").GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY))
        Next

        For Each pixel As Point In {New Point(320, 240), New Point(5, 5)}
            Assert.InRange(luminance(1)(pixel.X, pixel.Y) / luminance(0)(pixel.X, pixel.Y), 0.99F, 1.01F)
        Next
    End Sub

    ''' <summary>
    ''' A measurement takes the calibrations its setup names: each image divided by its filter's
    ''' flat field (the simulated camera's light falls to half in the corners; a flat field made
    ''' from its frames evens it out), and the tristimulus images the color calibration's matrix
    ''' applied to those images, not the standard matrix.
    ''' </summary>
    <Fact>
    Public Sub AMeasurementTakesItsSetupsCalibrations()
        Dim setup As MeasurementSetup = mEngine.MeasurementSetup
        Dim frames() As RiImageF = Nothing
        mEngine.TakeImagesForCalibration(setup, frames)
        Assert.InRange(frames(0).GetPixel(0, 0) / frames(0).GetPixel(320, 240), 0.45F, 0.55F)
        Dim flatField As New Calibration.FlatFieldCalibrationClass With {.HorzBinLevel = 1, .VertBinLevel = 1}
        flatField.LoadCalibrationList(frames.Where(Function(frame) frame IsNot Nothing).ToList)
        flatField.SaveCalibrationDB(setup.FlatFieldID)
        Dim colorCal As New ColorCalibration
        colorCal.AddOneColorCalibrationPoint({100}, {100}, {100}, {0}, New CIEColor(50, 60, 70), 1, 1, setup, 0, 0)
        mEngine.Calibration.WriteColorCalibrationToDatabase(colorCal)
        setup.ColorCalID = colorCal.ID

        Dim m As PMMeasurement = mEngine.TakeMeasurement(setup, "Calibrated", 0, 0, "", "")

        Dim images(6) As RiImageF
        For i As Integer = 0 To 2
            Assert.InRange(m.GetImage(i).GetPixel(5, 5) / m.GetImage(i).GetPixel(320, 240), 0.98F, 1.02F)
            images(i + 1) = m.GetImage(i)
        Next
        Dim expected As New PMMeasurement
        expected.CreateMeasurement(images, colorCal)
        Assert.Equal(expected.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY), m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY))
        Assert.Equal(expected.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ), m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ))
    End Sub

    ''' <summary>
    ''' The images for a calibration come by filter number, with the binning and exposure of the
    ''' setup (no automatic exposure): 2 x 2 binning gives 320 x 240 images, and 100 ms through
    ''' green (40 counts per ms per pixel, 4 pixels) reads 100 + 16,000 at the centre.
    ''' </summary>
    <Fact>
    Public Sub TakeImagesForCalibrationGivesTheImagesByFilter()
        Dim setup As New MeasurementSetup With {.BinningX = 2, .BinningY = 2}
        setup(0) = True
        setup(2) = True
        setup.ExposureTime(0) = 100
        setup.ExposureTime(2) = 100
        Dim images() As RiImageF = Nothing

        mEngine.TakeImagesForCalibration(setup, images)

        Assert.Null(images(1))
        Assert.Equal(320, images(0).NbrCols)
        Assert.Equal(240, images(2).NbrRows)
        Assert.Equal(16100, images(0).GetPixel(160, 120), 0)
        Assert.Equal(100 + 15 * 100 * 4, images(2).GetPixel(160, 120), 0)
    End Sub

    ''' <summary>
    ''' An exposure longer than the camera takes is a camera failure: it is reported and the engine
    ''' hands back no measurement.
    ''' </summary>
    <Fact>
    Public Sub ACameraFailureGivesNoMeasurement()
        Dim setup As New MeasurementSetup
        setup(0) = True
        setup.ExposureTime(0) = 20000
        Dim failure As CameraFailureEventArgs = Nothing
        AddHandler mEngine.CameraFailureOccurred, Sub(s, e) failure = e

        Assert.Null(mEngine.TakeMeasurement(setup, "Too long", 0, 0, "", ""))
        Assert.Equal(RadiantImaging.Camera.CameraEnumerators.CameraFailureType.ExposureOutOfRange, failure.Type)
        Assert.Throws(Of InvalidOperationException)(Sub() mEngine.TakeMeasurement(New MeasurementSetup))
    End Sub

    ''' <summary>
    ''' Automatic exposure brings the brightest pixel to 54,000 counts whether the limit is given in
    ''' percent or in digital numbers, and the setup's exposures follow; a frame at the exposure
    ''' found reads that at the centre.
    ''' </summary>
    <Fact>
    Public Sub AutoExposureMovesTheExposureToItsTarget()
        Dim percent As Single = mEngine.AutoAdjustExposureSync(1, 0, New Point(1, 1), MelbeviaImaging.Camera.CameraEnumerators.ExposureLimitType.Percent, Rectangle.Empty)
        Dim counts As Single = mEngine.AutoAdjustExposure(1, 0, New Point(1, 1), MelbeviaImaging.Camera.CameraEnumerators.ExposureLimitType.DN, False)
        Assert.Equal(percent, counts)
        Dim setup As New MeasurementSetup
        setup(1) = True
        setup.ExposureTime(1) = 1
        Dim results() As CameraInformationCls.AdjustExposureResult = Nothing
        Assert.True(mEngine.AutoAdjustExposure(setup, results))
        Assert.Equal(percent, setup.ExposureTime(1))
        Assert.Equal(CameraInformationCls.AdjustExposureResult.Successful, results(1))
        Assert.Equal(CameraInformationCls.AdjustExposureResult.Unknown, results(0))

        Dim images() As RiImageF = Nothing
        mEngine.TakeImagesForCalibration(setup, images)
        Assert.Equal(54000, images(1).GetPixel(320, 240), 1)
    End Sub

    ''' <summary>
    ''' Focus mode shows the camera's frames through the setup's first filter at the binning asked
    ''' for (2 x 2: 320 x 240, green for 100 ms: 100 + 16,000 at the centre) with the cross-section
    ''' and the focus gradient, until it is closed.
    ''' </summary>
    <Fact>
    Public Sub FocusModeShowsTheCamerasFrames()
        mEngine.MeasurementSetup.ExposureTime(0) = 100
        mEngine.ShowFocusModeForm(mEngine.MeasurementSetup, True, False, True, New Size(2, 2))
        Dim form As FocusModeForm = Application.OpenForms.OfType(Of FocusModeForm).Single
        Try
            Dim picture As PictureBox = form.Controls.OfType(Of PictureBox).First
            Dim status As ToolStripLabel = form.Controls.OfType(Of ToolStrip).Single.Items.OfType(Of ToolStripLabel).Single
            CType(status.Owner.Items(1), ToolStripButton).Checked = True
            Dim timeout As Date = Now.AddSeconds(10)
            Do While (picture.Image Is Nothing OrElse Not status.Text.Contains("gradient")) AndAlso Now < timeout
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            Assert.Equal(New Size(320, 240), picture.Image.Size)
            Assert.StartsWith("Maximum 16100", status.Text)
        Finally
            form.Close()
        End Try
        Assert.Empty(Application.OpenForms.OfType(Of FocusModeForm))
    End Sub

#End Region

#Region "Measurement database"

    ''' <summary>
    ''' A measurement written to a new measurement database is listed, reads back with the same
    ''' images, information, luminance, total flux and image statistics, and is gone once deleted.
    ''' </summary>
    <Fact>
    Public Sub MeasurementDatabaseWritesListsReadsAndDeletes()
        NewDatabase("Lamps.pmx")
        mEngine.MeasurementSetup.DUTDistance = 0.1F
        Dim m As PMMeasurement = mEngine.TakeMeasurement(mEngine.MeasurementSetup, "Lamp 1", 12, 1, "Ann", "first")
        m.ModelNumber = "H7"

        mEngine.WriteMeasurementToDatabase(m, False)

        Dim list(-1) As TelriLor.ListItem
        mEngine.GetMeasurementList(list, False, True, False)
        Assert.Equal("Lamp 1 H7", list.Single.Label)
        Dim back As PMMeasurement = mEngine.ReadMeasurementfromDatabase(CInt(list.Single.Item))
        Assert.Equal(m.DatabaseID, back.DatabaseID)
        Assert.False(back.IsNew)
        For Each channel As MeasurementBase.TristimlusType In {MeasurementBase.TristimlusType.TrisX, MeasurementBase.TristimlusType.TrisY, MeasurementBase.TristimlusType.TrisZ}
            Assert.Equal(m.GetTristimulusArrayF(channel), back.GetTristimulusArrayF(channel))
        Next
        Assert.Equal({"Lamp 1", "Ann", "first", "H7"}, {back.Description, back.Technician, back.Notes, back.ModelNumber})
        Assert.Equal(12.0F, back.Voltage)
        Assert.Equal(m.GetAverageColor.Lv, back.GetAverageColor.Lv)
        Assert.Equal(PMEngineFunctions.TotalIntegratedFlux(New PMMeasurement(m), 0), PMEngineFunctions.TotalIntegratedFlux(New PMMeasurement(back), 0))
        Assert.Equal(m.ImageStats(2).ExposureMS, back.ImageStats(2).ExposureMS)
        Assert.Equal(54000, back.ImageStats(3).MaxGray)
        Assert.Same(Nothing, mEngine.ReadMeasurementByDescription("Lamp 2"))
        Assert.Equal(m.DatabaseID, mEngine.ReadMeasurementByDescription("Lamp 1").DatabaseID)

        Assert.True(mEngine.DeleteMeasurement(m.DatabaseID))
        Assert.Empty(MeasurementIDs)
        Assert.False(mEngine.DeleteMeasurement(m.DatabaseID))
    End Sub

    ''' <summary>
    ''' Writing a measurement again updates its record (information only leaves its images), a copy
    ''' to another database is a new measurement there, and compacting keeps the measurements.
    ''' </summary>
    <Fact>
    Public Sub MeasurementsAreUpdatedCopiedAndKeptByCompacting()
        NewDatabase("Lamps.pmx")
        Dim m As PMMeasurement = mEngine.TakeMeasurement(mEngine.MeasurementSetup, "Lamp", 0, 0, "", "")
        mEngine.WriteMeasurementToDatabase(m, False)
        m.Technician = "Bob"
        mEngine.WriteMeasurementToDatabase(m, True)
        Assert.Equal(1, MeasurementIDs.Length)
        Dim info As PMMeasurement = mEngine.ReadMeasurementInfofromDatabase(m.DatabaseID)
        Assert.Equal("Bob", info.Technician)
        Assert.Equal(0, info.NbrCols)
        Assert.Equal(640, mEngine.ReadMeasurementfromDatabase(m.DatabaseID).NbrCols)

        Dim other As String = Path.Combine(mFolder, "Other.pmx")
        mEngine.CopyMeasurementToDB(m, other)
        mEngine.CompactAndRepairMeasurementDatabase()
        Assert.Equal({m.DatabaseID}, MeasurementIDs)
        mEngine.MeasurementDatabaseName = other
        Dim copy As PMMeasurement = mEngine.ReadMeasurementfromDatabase(MeasurementIDs.Single)
        Assert.Equal("Bob", copy.Technician)
        Assert.Equal(m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY), copy.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY))
    End Sub

    ''' <summary>
    ''' A measurement setup written to the measurement database gets an ID, is listed, reads back
    ''' with its settings and per-filter values, and is deleted by ID or description.
    ''' </summary>
    <Fact>
    Public Sub MeasurementSetupsAreWrittenReadAndDeleted()
        NewDatabase("Setups.pmx")
        Dim setup As MeasurementSetup = mEngine.MeasurementSetup
        setup.Description = "Headlamp"
        setup.BinningX = 2
        setup.SubFrameRegion = New Rectangle(10, 20, 300, 200)
        setup.ExposureTime(1) = 12.5F
        setup.NDFilterPosition(2) = 1
        setup.DistanceUnit = DistanceUnitType.Feet

        mEngine.WriteMeasurementSetuptoDatabase(setup)
        Dim list(-1) As TelriLor.ListItem
        mEngine.GetMeasurementSetupList(list)
        Assert.Equal("Headlamp", list.Single.Label)
        Dim back As MeasurementSetup = mEngine.ReadMeasurementSetupfromDatabase(CInt(list.Single.Item))
        Assert.Equal(setup.MeasurementSetupID, back.MeasurementSetupID)
        Assert.Equal(2, back.BinningX)
        Assert.Equal(New Rectangle(10, 20, 300, 200), back.SubFrameRegion)
        Assert.Equal(12.5F, back.ExposureTime(1))
        Assert.Equal(1, back.NDFilterPosition(2))
        Assert.True(back(2))
        Assert.False(back(3))
        Assert.True(back.AutoAdjustExposure)
        Assert.Equal(DistanceUnitType.Feet, back.DistanceUnit)

        setup.Description = "Tail lamp"
        mEngine.WriteMeasurementSetuptoDatabase(setup)
        mEngine.GetMeasurementSetupList(list)
        Assert.Equal("Tail lamp", list.Single.Label)
        mEngine.DeleteMeasurementSetup("Tail lamp")
        mEngine.GetMeasurementSetupList(list)
        Assert.Empty(list)
    End Sub

    ''' <summary>
    ''' The database jobs refuse while no measurement database is open, and a database that does not
    ''' exist is not opened.
    ''' </summary>
    <Fact>
    Public Sub DatabaseJobsNeedAnOpenMeasurementDatabase()
        Assert.Throws(Of InvalidOperationException)(Sub() mEngine.WriteMeasurementToDatabase(New PMMeasurement, False))
        Assert.Throws(Of IO.FileNotFoundException)(Sub() mEngine.MeasurementDatabaseName = Path.Combine(mFolder, "None.pmx"))
        Assert.Throws(Of InvalidOperationException)(Function() mEngine.ReadMeasurementfromDatabase(1))
    End Sub

    ''' <summary>
    ''' While an old database is converted, its conversion form's bar shows the share of the file
    ''' written since the conversion started: grown from 100 to 400 bytes, 75 percent.
    ''' </summary>
    <Fact>
    Public Sub DatabaseConversionBarFollowsTheDatabasesGrowth()
        Dim database As String = Path.Combine(mFolder, "Old.mdb")
        File.WriteAllBytes(database, New Byte(99) {})
        Using form As New MeasurementDBConversionForm With {.Database = database}
            Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
            GetType(MeasurementDBConversionForm).GetMethod("SetupFileSystemWatcher", flags).Invoke(form, Nothing)
            form.DatabaseSizeWatcher.EnableRaisingEvents = False
            File.WriteAllBytes(database, New Byte(399) {})
            GetType(MeasurementDBConversionForm).GetMethod("FileSizeChangedHandler", flags).Invoke(form, {form.DatabaseSizeWatcher, New FileSystemEventArgs(WatcherChangeTypes.Changed, mFolder, "Old.mdb")})
            Assert.Equal(75, form.ProgressBar1.Value)
        End Using
    End Sub

#End Region

#Region "Spectrometer"

    ''' <summary>
    ''' Calibrated on the standard lamp, the spectrometer reads the lamp's relative spectrum (100 at
    ''' 560 nm), and a measurement of a setup with a spectrometer setup carries it; its exposure is
    ''' adjusted to 90 percent of saturation. A calibration file of factor 2 doubles the counts per
    ''' millisecond (50 at 780 nm).
    ''' </summary>
    <Fact>
    Public Sub TheSpectrometerIsCalibratedOnTheStandardLamp()
        mEngine.InitializeSpectrometer()
        Assert.Equal(mEngine.Spectrometer.Name, mEngine.CameraInformation.SpectrometerName)
        Dim spectrometerSetup As New MelbeviaImaging.Spectrometer.SpectrometerMeasurementSetup
        Dim exposure As Single = mEngine.SpectrometerExposureAdjust(spectrometerSetup)
        Assert.Equal((54000 - 100) / MelbeviaImaging.Spectrometer.SpectrometerBase.PeakRate, exposure, 1)

        mEngine.SpectrometerCalibration()
        mEngine.MeasurementSetup.SpectrometerMeasurementSetup = spectrometerSetup
        Dim spectrum As SpectrometerMeasurement = mEngine.TakeMeasurement(mEngine.MeasurementSetup, "Lamp", 0, 0, "", "").SpectrometerMeasurement

        Dim lamp As New SpectrometerMeasurement(2856, 380, 780, 401)
        Assert.Equal(100, spectrum.Intensity(560), 1)
        Assert.Equal(100 * lamp.Intensity(450) / lamp.Intensity(560), spectrum.Intensity(450), 1)
        Assert.Equal(exposure, spectrum.ExposureTime)

        Dim file As String = Path.Combine(mFolder, "Twice.txt")
        IO.File.WriteAllText(file, "380 2" & vbLf & "780 2")
        mEngine.LoadSpectrometerCalibrationFile(file)
        spectrum = mEngine.TakeMeasurement(mEngine.MeasurementSetup, "Lamp", 0, 0, "", "").SpectrometerMeasurement
        Assert.Equal(2 * MelbeviaImaging.Spectrometer.SpectrometerBase.PeakRate, spectrum.Intensity(780), 2)
    End Sub

#End Region

End Class
