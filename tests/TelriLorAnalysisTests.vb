Imports System.IO
Imports System.Windows.Forms
Imports System.Data.SqlServerCe
Imports SybeRio
Imports TelriLor

''' <summary>
''' TelriLor's analyses of a measurement: the ECE passing-beam points, the luminous flux, the threshold area and
''' the IES file from the measurement's intensities, a PMMeasurement's operators, crop and threshold, and the moiré
''' analysis form's saved parameters. Expected values are worked out by hand.
''' </summary>
<Collection(TelriLorTests.ProcessSettings)>
Public Class TelriLorAnalysisTests

    ''' <summary>
    ''' The illuminance (lx) on a plane 1 m from a point source, 2 m square in 401 pixels of 5 mm with the source's
    ''' axis through the middle pixel: E = I cos^3 g, I the source's intensity (cd) towards the pixel at (x, y) m.
    ''' </summary>
    Private Shared Function PlaneLitBy(ByVal intensity As Func(Of Double, Double, Double)) As Measurement
        Dim y(400, 400) As Short
        Const Scale As Single = 0.0001F
        For c As Integer = 0 To 400
            For r As Integer = 0 To 400
                Dim x As Double = (c - 200) * 0.005, h As Double = (200 - r) * 0.005
                y(c, r) = CShort(intensity(x, h) / Math.Sqrt(1 + x * x + h * h) ^ 3 / Scale)
            Next
        Next
        Dim m As New Measurement(Nothing, y, Nothing, Scale)
        m.PhotometricTerm = PhotometricTermType.Illuminance
        m.PhotometricUnit = PhotometricUnitType.Illuminance_Lux
        m.DUTDistance = 1
        m.ScaleFactorCol = 0.005F
        m.ScaleFactorRow = 0.005F
        m.CenterCol = 200
        m.CenterRow = 200
        Return m
    End Function

    ''' <summary>
    ''' A passing beam on a screen 25 m away, 10 m by 5 m in pixels of 2 cm, the horizon through row 125: the given
    ''' illuminances above and below it.
    ''' </summary>
    Private Shared Function BeamOnAScreen(ByVal above As Single, ByVal below As Single) As Measurement
        Dim y(500, 250) As Short
        For c As Integer = 0 To 500
            For r As Integer = 0 To 250
                y(c, r) = CShort(If(r < 125, above, below) * 100)
            Next
        Next
        Dim m As New Measurement(Nothing, y, Nothing, 0.01F)
        m.PhotometricTerm = PhotometricTermType.Illuminance
        m.PhotometricUnit = PhotometricUnitType.Illuminance_Lux
        m.DUTDistance = 25
        m.ScaleFactorCol = 0.02F
        m.ScaleFactorRow = 0.02F
        m.CenterCol = 250
        m.CenterRow = 125
        Return m
    End Function

    ''' <summary>A settings database made from SybeRio's schema.</summary>
    Private Shared Function SettingsDatabase() As DBSettings
        Dim file As String = Path.Combine(Path.GetTempPath(), "Settings_" & Guid.NewGuid().ToString("N") & ".sdf")
        IO.File.WriteAllBytes(file, New Byte() {})
        Using connection As New SqlCeConnection("Data Source=" & file)
            connection.Open()
            Dim command As SqlCeCommand = connection.CreateCommand()
            command.CommandText = IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Databases", "Settings.sql"))
            command.ExecuteNonQuery()
        End Using
        Return New DBSettings With {.Database = file}
    End Function

    ''' <summary>The ECE points fitted to a measurement, for the lamp class, evaluated on it: pass or fail by name.</summary>
    Private Shared Function EvaluateECE(ByVal m As Measurement, ByVal lampClass As ECERegPassingBeam.ECERegHeadLampClass, ByRef eceSet As POISet) As Dictionary(Of String, Boolean)
        eceSet = Nothing
        ECERegPassingBeam.adjustECERegPOISetSimple(eceSet, m, lampClass, ECERegPassingBeam.ECERegulationType.ECEReg20RightHandTraffic, ECERegPassingBeam.ECEPatternType.Elbow, 0.065F)
        Return eceSet.POIs.Where(Function(p) p.EvaluationTypes(0).ScalarUnits = Limit_Scalar_Units.Lux).ToDictionary(Function(p) p.Description, Function(p) p.GetEvaluations(m)(0).Passing)
    End Function

#Region "ECE passing beam"

    ''' <summary>
    ''' A beam of 0.2 lx above the horizon and 20 lx below it, at the default 25 m: B50L (0.57° up, at most 0.4 lx) and
    ''' point 2 (4° up, at least 0.1 lx) pass, 75R (at least 6 lx) passes, 75L and 50L (at most 12 and 15 lx below the
    ''' horizon) fail.
    ''' </summary>
    <Fact>
    Public Sub ECEPointsOfAKnownBeamPassAndFailByTheirLimits()
        Dim previous As DBSettings = DBSettings.SharedSettings
        Try
            DBSettings.SharedSettings = Nothing
            Dim eceSet As POISet = Nothing
            Dim result As Dictionary(Of String, Boolean) = EvaluateECE(BeamOnAScreen(0.2F, 20), ECERegPassingBeam.ECERegHeadLampClass.classA, eceSet)
            Assert.True(result("B50L"))
            Assert.True(result("2"))
            Assert.True(result("75R"))
            Assert.False(result("75L"))
            Assert.False(result("50L"))
        Finally
            DBSettings.SharedSettings = previous
        End Try
    End Sub

    ''' <summary>
    ''' 8 lx at 75R passes a class A lamp (at least 6 lx) and fails a class B lamp (at least 12 lx); at a test distance
    ''' of 10 m from the headlamp settings 75R (1.15° right, 0.57° down) lies tan(1.15°) 10 m = 0.2007 m right and
    ''' 0.0995 m down.
    ''' </summary>
    <Fact>
    Public Sub ECEPointsFollowTheLampClassAndTheTestDistance()
        Dim previous As DBSettings = DBSettings.SharedSettings
        Try
            DBSettings.SharedSettings = Nothing
            Dim eceSet As POISet = Nothing
            Assert.True(EvaluateECE(BeamOnAScreen(0.2F, 8), ECERegPassingBeam.ECERegHeadLampClass.classA, eceSet)("75R"))
            Assert.False(EvaluateECE(BeamOnAScreen(0.2F, 8), ECERegPassingBeam.ECERegHeadLampClass.classB, eceSet)("75R"))

            DBSettings.SharedSettings = SettingsDatabase()
            DBSettings.SharedSettings.SaveSetting("ECERegulation", "RH_DUTDistance_mm", "10000")
            EvaluateECE(BeamOnAScreen(0.2F, 8), ECERegPassingBeam.ECERegHeadLampClass.classA, eceSet)
            Dim circle As POIGeomC = DirectCast(eceSet.POIs.First(Function(p) p.Description = "75R").POIGeometry, POIGeomC)
            Assert.Equal(0.2007, circle.CenterLocationX, 4)
            Assert.Equal(-0.0995, circle.CenterLocationY, 4)
        Finally
            DBSettings.SharedSettings = previous
        End Try
    End Sub

#End Region

#Region "Intensities, flux, threshold area, IES file"

    ''' <summary>
    ''' A source of 1 cd seen on a plane 1 m away, 2 m square: its flux through the square is 1 cd times the square's
    ''' solid angle, 4 asin(1/2) = 2.0944 sr.
    ''' </summary>
    <Fact>
    Public Sub FluxOfAKnownIntensityDistribution()
        Dim m As New PMMeasurement(PlaneLitBy(Function(x, h) 1))
        Assert.Equal(1.0, m.IZ(0, 0), 3)
        Assert.InRange(PMEngineFunctions.TotalIntegratedFlux(m, 0), 2.0944 * 0.985, 2.0944 * 1.015)
    End Sub

    ''' <summary>
    ''' A source of 3 cd to the right and 1 cd to the left: the solid angle where it gives at least 2 cd is the right
    ''' half of the square, 1.0472 sr.
    ''' </summary>
    <Fact>
    Public Sub ThresholdAreaIsTheSolidAngleAtOrAboveTheThreshold()
        Dim m As New PMMeasurement(PlaneLitBy(Function(x, h) If(x >= 0, 3, 1)))
        Assert.InRange(PMEngineFunctions.ThresholdArea(m, 2), 1.0472 * 0.97, 1.0472 * 1.03)
        Assert.Equal(0.0F, PMEngineFunctions.ThresholdArea(m, 4))
    End Sub

    ''' <summary>
    ''' The IES file of a 2 cd source seen on the plane holds the intensities of its 720 azimuths in turn, first that of
    ''' azimuth 0 from the axis outwards in half degrees: 2 cd out to the square's edge at 45°, 0 beyond it.
    ''' </summary>
    <Fact>
    Public Sub IESFileHoldsTheMeasurementsIntensities()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "TelriLorAnalysis_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Dim previousFolder As String = Environment.CurrentDirectory
        Dim previousSettings As DBSettings = DBSettings.SharedSettings
        Try
            Environment.CurrentDirectory = folder
            DBSettings.SharedSettings = New DBSettings
            Dim m As New PMMeasurement(PlaneLitBy(Function(x, h) 2))
            PMEngineFunctions.WriteLuminousIntensityDataToIESFile(m, New IESParams With {.LuminaireCatNbr = "L", .LampCatNbr = "B"})

            Dim lines() As String = File.ReadAllLines(Path.Combine(folder, "RI-L_B.ies"))
            Dim values() As Double = lines.Skip(Array.IndexOf(lines, "1.0 1.0 0.0") + 1).SelectMany(Function(line) line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)).Select(Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray()
            Assert.Equal(720 * 361, values.Length)
            For i As Integer = 0 To 85
                Assert.Equal(2.0, values(i), 2)
            Next
            Assert.All(values.Take(361).Skip(92), Sub(v) Assert.Equal(0.0, v))
        Finally
            Environment.CurrentDirectory = previousFolder
            DBSettings.SharedSettings = previousSettings
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>
    ''' An intensity measurement holds the intensities over its angles: 1 cd out to 50° from the axis in an image of
    ''' half degrees gives 2 pi (1 - cos 50°) = 2.2443 lm.
    ''' </summary>
    <Fact>
    Public Sub IntensityImageIsReadOverItsAngles()
        Dim y(240, 240) As Short
        For c As Integer = 0 To 240
            For r As Integer = 0 To 240
                If Math.Sqrt((c - 120) ^ 2 + (r - 120) ^ 2) * 0.5 <= 50 Then y(c, r) = 10000
            Next
        Next
        Dim image As New Measurement(Nothing, y, Nothing, 0.0001F)
        image.PhotometricTerm = PhotometricTermType.Intensity
        image.PhotometricUnit = PhotometricUnitType.Intensity_Candela
        image.ScaleFactorCol = 0.5F
        image.ScaleFactorRow = 0.5F
        image.CenterCol = 120
        image.CenterRow = 120
        Assert.InRange(PMEngineFunctions.TotalIntegratedFlux(New PMMeasurement(image), 0), 2.2443 * 0.98, 2.2443 * 1.02)
    End Sub

#End Region

#Region "Operators, crop, threshold"

    <Fact>
    Public Sub MeasurementMinusItselfIsZero()
        Dim m As New PMMeasurement(PlaneLitBy(Function(x, h) 1))
        Dim difference As PMMeasurement = m - m
        Assert.All(difference.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY).Cast(Of Single)(), Sub(v) Assert.Equal(0.0F, v))
        Assert.All(difference.IZ.Cast(Of Single)(), Sub(v) Assert.Equal(0.0F, v))
    End Sub

    ''' <summary>
    ''' Sum, product and ratio combine two images pixel by pixel, and the intensities follow: a 2 cd source's plane
    ''' plus itself is a 4 cd source's, times itself 4 lx on the axis, over itself 1 everywhere.
    ''' </summary>
    <Fact>
    Public Sub OperatorsCombineTheImagesPixelByPixel()
        Dim m As New PMMeasurement(PlaneLitBy(Function(x, h) 2))
        Assert.Equal(4.0, (m + m).IZ(0, 40), 2)
        Assert.Equal(4.0, (m * m).GetColor(200, 200).Y, 2)
        Dim ratio(,) As Single = (m / m).GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Assert.Equal(1.0, ratio(0, 0), 3)
        Assert.Equal(1.0, ratio(200, 200), 3)
    End Sub

    ''' <summary>
    ''' The crop of a 1 cd source's plane 0.5 m square round the axis keeps those pixels, its centre moves with the
    ''' region, and its flux is the smaller square's: 4 asin(0.0625 / 1.0625) = 0.2355 lm.
    ''' </summary>
    <Fact>
    Public Sub CropOutKeepsTheRegionOfTheImage()
        Dim plane As Measurement = PlaneLitBy(Function(x, h) 1)
        Dim crop As PMMeasurement = New PMMeasurement(plane).CropOut(New Rectangle(150, 150, 101, 101))
        Assert.Equal(101, crop.NbrCols)
        Assert.Equal(101, crop.NbrRows)
        Assert.Equal(50, crop.CenterCol)
        Assert.Equal(plane.GetColor(150, 150).Y, crop.GetColor(0, 0).Y)
        Assert.InRange(PMEngineFunctions.TotalIntegratedFlux(crop, 0), 0.2355 * 0.97, 0.2355 * 1.03)
    End Sub

    ''' <summary>
    ''' Thresholding the plane of a source of 3 cd to the right and 1 cd to the left at 1.05 lx clears the left half
    ''' (at most 1 lx) and keeps the right; the intensities follow: 0 at azimuth 180°, 3 cd at azimuth 0, 5° out.
    ''' </summary>
    <Fact>
    Public Sub ThresholdClearsThePixelsBelowIt()
        Dim m As New PMMeasurement(PlaneLitBy(Function(x, h) If(x >= 0, 3, 1)))
        Dim result As PMMeasurement = m.Threshold(1.05F, ImageProcess.ThresholdMethod.AbsoluteValue, Rectangle.Empty)
        Assert.Equal(0.0F, result.GetColor(100, 200).Y)
        Assert.Equal(3.0, result.GetColor(300, 200).Y * Math.Sqrt(1.25) ^ 3, 2)
        Assert.Equal(0.0F, result.IZ(360, 10))
        Assert.Equal(3.0, result.IZ(0, 10), 2)
    End Sub

#End Region

#Region "Moiré analysis"

    ''' <summary>
    ''' The moiré analysis form reads back the moiré parameters saved before, and saves a frequency mask with its
    ''' parameters: the mask goes to the host as a moiré measurement of its own.
    ''' </summary>
    <Fact>
    Public Sub MoireAnalysisFormReadsBackItsParametersAndSavesTheMask()
        Dim settings As DBSettings = SettingsDatabase()
        Dim parameters As MoireParameters = MoirePropertiesManager.GetMoireParamObj(settings)
        parameters.BorderWidth = 7
        MoirePropertiesManager.SetMoireParamObj(settings, parameters)

        Using form As New MoireAnalysisForm(New MeasurementF(PlaneLitBy(Function(x, h) 1)), settings)
            form.Show()
            Application.DoEvents()
            Assert.Equal(7.0, form.MoireTestCtl1.MoireParameters.BorderWidth)

            form.MoireTestCtl1.MoireParameters.BorderWidth = 9
            Dim click As Reflection.MethodInfo = GetType(MoireTestCtl).GetMethod("RiBitmapCtl3_CustomButtonClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            click.Invoke(form.MoireTestCtl1, {New ToolStripButton With {.Name = "SaveFrequencyMaskToolStripButton"}, EventArgs.Empty})
            Dim host As Type = Type.GetType("MoireHost, CalibrationHost")
            Assert.Equal("FrequencyMask", host.GetProperty("SavedMoireFilterName").GetValue(Nothing))
            Assert.IsType(Of MeasurementComplexF)(host.GetProperty("SavedMoireImage").GetValue(Nothing))
            Assert.Equal(9.0, MoirePropertiesManager.GetMoireParamObj(settings).BorderWidth)
        End Using
    End Sub

#End Region

End Class
