Imports System.IO
Imports System.Data.SqlServerCe
Imports SybeRio
Imports RayGenerator

''' <summary>
''' The ray engine on source models made here (SQLite files after RayGenerator's Data/MeasurementDataSet.sql):
''' opening a model, rays behind the licence check (from InitializeBase), the spectrum, the illuminance on a
''' plane, then the rules they rest on.
''' </summary>
Public Class RayEngineTests
    Implements IDisposable

    Private ReadOnly mFiles As New List(Of String)

    ''' <summary>
    ''' Lambertian: 100 cd along +Z, cos(inclination) around it, nothing behind; its flux is 100 pi lm.
    ''' </summary>
    Private Shared Function Lambertian(ByVal inclinationDeg As Double, ByVal azimuthDeg As Double) As Double
        Return Math.Max(0, 100 * Math.Cos(inclinationDeg * Math.PI / 180))
    End Function

    ''' <summary>
    ''' A source model file: a view every inclinationStep and azimuthStep degrees, each an 8 x 8 image of
    ''' 0.5 mm pixels whose luminance gives the intensity of the function (X 0.95 Y, Z 1.09 Y), intensities
    ''' left for the engine to take from the images, and a spectrum (3000 K) on each view.
    ''' </summary>
    Private Function MakeModel(ByVal intensity As Func(Of Double, Double, Double), ByVal inclinationStep As Integer, ByVal azimuthStep As Integer,
                               Optional ByVal version As Integer = 20121030) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), "RayEngineTests_" & Guid.NewGuid().ToString("N") & ".rsm")
        mFiles.Add(file)
        IO.File.WriteAllBytes(file, New Byte() {})
        Dim conn As New SqlCeConnection("Data Source=" & file)
        conn.Open()
        ' the schema without its comments, a statement at a time
        Dim schema As String = Text.RegularExpressions.Regex.Replace(IO.File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Data", "MeasurementDataSet.sql")), "--[^\n]*", "")
        For Each statement As String In schema.Split(";"c).Where(Function(text) text.Trim() <> "")
            Execute(conn, statement)
        Next
        Execute(conn, "UPDATE DBVersion SET DatabaseVersion = @p", version)
        Execute(conn, "INSERT INTO System (CameraDistance, InclinationBegDeg, InclinationEndDeg, InclinationIncDeg, AzimuthXBegDeg, AzimuthXEndDeg, AzimuthXIncDeg, MachineType, GoniType, ColorScan, RatedLumens, SpectralType, SpectralMeasurementIncluded, DateScanned, Watermark) " &
                      "VALUES (500, 0, 180, @i, 0, 360, @a, 0, 6, 1, 300, 1, 1, '2024-05-06', 7)", inclinationStep, azimuthStep)
        Dim spectrum As New SpectrometerMeasurement(3000, 380, 780, 401)
        Dim values(400) As Single
        For i As Integer = 0 To 400
            values(i) = spectrum.Irradiance(i).Y
        Next
        Dim raw(values.Length * 4 - 1) As Byte
        Buffer.BlockCopy(values, 0, raw, 0, raw.Length)
        Dim spectrumBytes() As Byte = CommonFunctions.CompressBytes(raw)
        For incl As Integer = 0 To 180 Step inclinationStep
            For az As Integer = 0 To 359 Step azimuthStep
                ' luminance times the 8 x 8 pixels of 0.25 mm2 (1.6e-5 m2) is the intensity
                Dim luminance As Double = intensity(incl, az) / 0.000016
                Dim x(7, 7) As Short, y(7, 7) As Short, z(7, 7) As Short
                For c As Integer = 0 To 7
                    For r As Integer = 0 To 7
                        x(c, r) = 950 : y(c, r) = 1000 : z(c, r) = 1090
                    Next
                Next
                Dim view As New Measurement(x, y, z, CSng(luminance / 1000))
                Dim format As CompressedFormat = CompressedFormat.ICSharpShort
                Execute(conn, "INSERT INTO Measurement (Category, InclinationAngleDeg, AzimuthXAngleDeg, NbrCols, NbrRows, CenterCol, CenterRow, ScaleFactorCol, ScaleFactorRow, TrisScaleFactor, CompressionFormat, TrisX, TrisY, TrisZ, Spectrum, WavelengthBeg, WavelengthEnd, MeasurementDateTime) " &
                              "VALUES (0, @i, @a, 8, 8, 4, 4, 0.5, 0.5, @s, @f, @x, @y, @z, @spectrum, 380, 780, '2024-05-06 10:00:00')",
                              incl, az, CSng(luminance / 1000), CInt(format), view.GetCompressedTristimulusArray(MeasurementBase.TristimlusType.TrisX, format),
                              view.GetCompressedTristimulusArray(MeasurementBase.TristimlusType.TrisY, format), view.GetCompressedTristimulusArray(MeasurementBase.TristimlusType.TrisZ, format), spectrumBytes)
            Next
        Next
        conn.Close()
        Return file
    End Function

    Private Shared Sub Execute(ByVal conn As SqlCeConnection, ByVal sql As String, ByVal ParamArray values() As Object)
        Using command As SqlCeCommand = conn.CreateCommand()
            command.CommandText = sql
            Dim names = Text.RegularExpressions.Regex.Matches(sql, "@\w+")
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue(names(i).Value, values(i))
            Next
            command.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Open(ByVal file As String) As RayEngine
        Dim engine As New RayEngine()
        engine.RSMOpenAndConnect(file, New SqlCeConnection("Data Source=" & file))
        engine.SeedRandom(1)
        Return engine
    End Function

    ''' <summary>
    ''' The rays of a ray set started behind the licence check.
    ''' </summary>
    Private Shared Function Rays(ByVal engine As RayEngine, ByVal count As Long) As List(Of Ray)
        engine.NbrOfRaysToGenerate = count
        engine.InitializeBase()
        Dim result As New List(Of Ray)
        Dim ray As Ray = engine.GetNextRay()
        While ray IsNot Nothing
            result.Add(ray)
            ray = engine.GetNextRay()
        End While
        Return result
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each file As String In mFiles
            Try
                IO.File.Delete(file)
            Catch ex As IOException
            End Try
        Next
    End Sub

    <Fact>
    Public Sub OpeningAModelReadsItsViewsAndFlux()
        Dim engine As RayEngine = Open(MakeModel(AddressOf Lambertian, 10, 30))
        Assert.Equal(19 * 12, engine.NumberOfMeasurements)
        Assert.Equal(100 * Math.PI, engine.MeasuredFlux, 100 * Math.PI * 0.02)
        Assert.Equal(300.0F, engine.RatedFlux)
        Assert.Equal(7, engine.Watermark)
        Assert.Equal(New DateTime(2024, 5, 6), engine.DateScanned)
    End Sub

    <Fact>
    Public Sub RaysFollowTheIntensityAndAddUpToTheFlux()
        Dim engine As RayEngine = Open(MakeModel(AddressOf Lambertian, 10, 30))
        engine.RayColorType = RayEngine.RayColorTypeEnum.TrisY
        Dim generated As List(Of Ray) = Rays(engine, 20000)
        Assert.Equal(20000, generated.Count)
        Assert.Equal(engine.MeasuredFlux, generated.Sum(Function(r) r.mFlux), engine.MeasuredFlux * 0.001)
        Assert.Equal(engine.MeasuredFlux, engine.RaySetFlux, engine.MeasuredFlux * 0.001)
        ' Lambertian: sin2(30 deg) = a quarter of the flux within 30 degrees of the axis, none behind
        Assert.All(generated, Sub(r) Assert.True(r.mCosZ >= 0))
        Assert.Equal(0.25, generated.Where(Function(r) r.mCosZ > Math.Cos(Math.PI / 6)).Count() / 20000.0, 2)
    End Sub

    ''' <summary>
    ''' A ray set generated and written as the start does it, each ray taken into the set's header as it comes: the
    ''' header holds the rays' largest positions and flux and their total flux, the model's.
    ''' </summary>
    <Fact>
    Public Sub AGeneratedRaySetIsWrittenWithTheExtentsAndFluxOfItsRays()
        Dim engine As RayEngine = Open(MakeModel(AddressOf Lambertian, 10, 30))
        engine.RayColorType = RayEngine.RayColorTypeEnum.TrisY
        Dim generated As List(Of Ray) = Rays(engine, 2000)
        Dim info As New RayWriterBase.cRaySetInfo With {.rayColorType = engine.RayColorType, .distanceUnit = engine.DistanceUnit, .actualRayCount = generated.Count}
        Dim ms As New MemoryStream
        Dim bw As New BinaryWriter(ms)
        For Each ray As Ray In generated
            RayWriterBase.SharedWriteGenericRayBinary(bw, ray, engine.RayColorType, 1)
            info.TakeRay(ray)
        Next
        bw.Write(Double.NaN)
        bw.Flush()
        ms.Position = 0
        Dim file As String = Path.Combine(Path.GetTempPath(), "RayEngineTests_" & Guid.NewGuid().ToString("N") & ".ray")
        mFiles.Add(file)
        RayWriterMultiple.getRayWriter(RayWriterBase.RayFormatEnum.GenericBinary).WriteRayFile(New RayWriterBase.cGenericBinaryRaySetIO(info, New BinaryReader(ms), 0, generated.Count, Nothing), file)
        Using br As New BinaryReader(IO.File.OpenRead(file))
            br.ReadBytes(5 * 4)
            ' largest |X|, |Y|, |Z| in metres (the rays' in mm), largest X, Y, Z flux, total X, Y, Z flux
            Dim header() As Double = Enumerable.Range(0, 9).Select(Function(i) br.ReadDouble()).ToArray()
            Assert.Equal({generated.Max(Function(r) Math.Abs(r.mXPosition)) * 0.001, generated.Max(Function(r) Math.Abs(r.mYPosition)) * 0.001, generated.Max(Function(r) Math.Abs(r.mZPosition)) * 0.001}, header.Take(3))
            Assert.True(header(0) > 0 AndAlso header(1) > 0)
            Assert.Equal({0.0, generated.Max(Function(r) r.mFlux), 0.0}, header.Skip(3).Take(3))
            Assert.Equal({0.0, 0.0}, {header(6), header(8)})
            Assert.Equal(engine.MeasuredFlux, header(7), engine.MeasuredFlux * 0.001)
        End Using
    End Sub

    <Fact>
    Public Sub TheIntegratedSpectrumCarriesTheFlux()
        Dim engine As RayEngine = Open(MakeModel(AddressOf Lambertian, 10, 30))
        Dim spectrum As SpectrometerMeasurement = engine.GetIntegratedSPD()
        Assert.Equal(380.0F, spectrum.WavelengthBeg)
        Assert.Equal(780.0F, spectrum.WavelengthEnd)
        Assert.Equal(engine.MeasuredFlux, spectrum.CIEColor.Y, engine.MeasuredFlux * 0.01)
    End Sub

    <Fact>
    Public Sub IlluminanceOnAPlaneFollowsTheInverseSquareAndCosineLaws()
        Dim generator As New IllumOnAPlaneGenerator(10, 11, 11, 20, 20, PhotometricUnitType.Illuminance_Lux)
        Dim file As String = MakeModel(AddressOf Lambertian, 5, 15)
        generator.RayEngine.RSMOpenAndConnect(file, New SqlCeConnection("Data Source=" & file))
        generator.RayEngine.SeedRandom(2)
        generator.RayEngine.NbrOfRaysToGenerate = 400000
        generator.RayEngine.InitializeBase()
        Dim plane As SIGMeasurement = generator.BuildIlluminanceMeasurement()
        Dim lux As Single(,) = plane.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Dim intensity0 As Double = generator.RayEngine.MeasuredFlux / Math.PI
        ' centre: I / D2; edge cell (x = 10 - 20/22 in): I cos(t) cos(t) / r2 = I D2 / r4, lengths in metres
        Dim d As Double = 10 * 0.0254
        Assert.Equal(intensity0 / (d * d), lux(5, 5), intensity0 / (d * d) * 0.04)
        Dim x As Double = (10 - 10 / 11) * 0.0254
        Dim edge As Double = intensity0 * d * d / Math.Pow(d * d + x * x, 2)
        Assert.Equal(edge, lux(10, 5), edge * 0.08)
        Assert.Equal(edge, lux(5, 0), edge * 0.08)
    End Sub

    <Fact>
    Public Sub TheLicenceCheckRefusesAndNothingIsGenerated()
        Dim engine As RayEngine = Open(MakeModel(AddressOf Lambertian, 30, 90))
        Dim said As String = Nothing
        AddHandler engine.StatusUpdate, Sub(sender, status) said = status
        engine.NbrOfRaysToGenerate = 100
        Assert.Equal(0L, engine.InitializeRaySet())
        Assert.Null(engine.GetNextRay())
        Assert.Equal(RayEngine.LICENCE_REFUSED_MESSAGE, said)
    End Sub

    <Fact>
    Public Sub AFileThatIsNoSourceModelIsRefused()
        Dim file As String = Path.Combine(Path.GetTempPath(), "RayEngineTests_" & Guid.NewGuid().ToString("N") & ".rsm")
        mFiles.Add(file)
        IO.File.WriteAllText(file, "not a source model")
        Dim engine As New RayEngine()
        Dim refused As Exception = Assert.ThrowsAny(Of Exception)(Sub() engine.RSMOpenAndConnect(file, New SqlCeConnection("Data Source=" & file)))
        Assert.Contains("no source model", refused.Message)
        Assert.Equal(0, engine.NumberOfMeasurements)
    End Sub

    <Fact>
    Public Sub AnOlderModelIsBroughtUpToDate()
        Dim file As String = MakeModel(AddressOf Lambertian, 30, 90, 20110101)
        Dim conn As New SqlCeConnection("Data Source=" & file)
        conn.Open()
        Execute(conn, "CREATE TABLE Old AS SELECT MeasurementID, Category, ScanSortSeq, MeasurementDateTime, InclinationAngleDeg, AzimuthXAngleDeg, NbrCols, NbrRows, CenterCol, CenterRow, ScaleFactorCol, ScaleFactorRow, TrisScaleFactor, CompressionFormat, TrisX, TrisY, TrisZ FROM Measurement")
        Execute(conn, "DROP TABLE Measurement")
        Execute(conn, "ALTER TABLE Old RENAME TO Measurement")
        conn.Close()
        Dim engine As RayEngine = Open(file)
        ' the missing intensities come from the images, the version is the latest
        Assert.Equal(100 * Math.PI, engine.MeasuredFlux, 100 * Math.PI * 0.15)
        Assert.Null(engine.GetIntegratedSPD())
        Using command As SqlCeCommand = New SqlCeConnection("Data Source=" & file).CreateCommand()
            command.Connection.Open()
            command.CommandText = "SELECT DatabaseVersion FROM DBVersion"
            Assert.Equal(20121030, Convert.ToInt32(command.ExecuteScalar()))
            command.Connection.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheGenerationRangeTakesItsShareOfTheFlux()
        Dim engine As RayEngine = Open(MakeModel(AddressOf Lambertian, 10, 30))
        engine.RayColorType = RayEngine.RayColorTypeEnum.TrisY
        engine.SetGenerationRange(0, 90, 0, 180)
        Dim generated As List(Of Ray) = Rays(engine, 4000)
        Assert.Equal(engine.MeasuredFlux / 2, engine.RaySetFlux, engine.MeasuredFlux * 0.01)
        Assert.Equal(engine.RaySetFlux, generated.Sum(Function(r) r.mFlux), engine.RaySetFlux * 0.001)
        Assert.All(generated, Sub(r) Assert.True(r.mCosY >= -0.000001))
    End Sub

    <Fact>
    Public Sub ANarrowBeamSendsItsRaysInsideTheBeam()
        Dim engine As RayEngine = Open(MakeModel(Function(i, a) If(i <= 10, 1000.0, 0.0), 5, 30))
        engine.RayColorType = RayEngine.RayColorTypeEnum.TrisY
        Dim generated As List(Of Ray) = Rays(engine, 2000)
        ' the 10 degree views stand for directions to 12.5 degrees
        Assert.All(generated, Sub(r) Assert.True(r.mCosZ >= Math.Cos(12.5 * Math.PI / 180) - 0.000001))
    End Sub

    <Fact>
    Public Sub RaysStartOnTheSurfaceAskedForMovedAsTheSourceIs()
        Dim engine As RayEngine = Open(MakeModel(AddressOf Lambertian, 30, 90))
        engine.RayOriginationMethod = RayEngine.RayOriginationMethodEnum.OnSphereSurface
        engine.RayOriginationRadius = 20
        engine.SourceTranslation = New Vector(100, 0, 0)
        Dim generated As List(Of Ray) = Rays(engine, 200)
        Assert.Equal(200, generated.Count)
        For Each r As Ray In generated
            Assert.Equal(20, Math.Sqrt((r.mXPosition - 100) ^ 2 + r.mYPosition ^ 2 + r.mZPosition ^ 2), 6)
            ' started behind the source centre's plane across the ray: it leaves towards the sphere's far side
            Assert.True((r.mXPosition - 100) * r.mCosX + r.mYPosition * r.mCosY + r.mZPosition * r.mCosZ < 0)
        Next
        engine.RayOriginationMethod = RayEngine.RayOriginationMethodEnum.OnZPlane
        engine.SourceTranslation = New Vector(0, 0, 0)
        engine.DistanceUnit = DistanceUnitType.Meters
        Assert.All(Rays(engine, 200), Sub(r) Assert.Equal(0, r.mZPosition, 9))
    End Sub

    <Fact>
    Public Sub ColourRaysCarryTheViewsTristimulusAndSpectralRaysTheirSpectrum()
        Dim engine As RayEngine = Open(MakeModel(AddressOf Lambertian, 30, 90))
        engine.RayColorType = RayEngine.RayColorTypeEnum.TrisColor
        For Each r As Ray In Rays(engine, 100)
            Assert.Equal(0.95, r.FluxX / r.FluxY, 3)
            Assert.Equal(1.09, r.FluxZ / r.FluxY, 3)
        Next
        ' a user's spectrum: a line at 530 nm, 10 nm wide
        Dim line(400) As Single
        For i As Integer = 0 To 400
            line(i) = CSng(Math.Exp(-((380 + i - 530) / 10.0) ^ 2))
        Next
        engine.RayColorType = RayEngine.RayColorTypeEnum.Spectral
        engine.SpectralGenerationMethod = RayEngine.SpectralGenerationMethodEnum.UserSupplied
        engine.SPD_User = New SpectrometerMeasurement(line, 380, 780)
        Dim wavelengths As List(Of Double) = Rays(engine, 2000).Select(Function(r) r.mWavelength_nm).ToList()
        Assert.Equal(530, wavelengths.Average(), 0)
        Assert.All(wavelengths, Sub(w) Assert.InRange(w, 495, 565))
    End Sub

    <Fact>
    Public Sub APointOfAPlaneIsWhereTheRayCrossesIt()
        Dim ray As New Ray With {.mXPosition = 1, .mYPosition = 2, .mZPosition = -5, .mCosX = 0, .mCosY = 0, .mCosZ = 1}
        Dim point As PointF
        Assert.True(RayEngine.getPointInPlane(ray, 0, 0, point))
        Assert.Equal(1.0F, point.X, 5)
        Assert.Equal(2.0F, point.Y, 5)
        ' a plane whose normal is +X, behind a ray going along +Z: no crossing ahead
        Assert.False(RayEngine.getPointInPlane(ray, 90, 0, point))
        ray.mCosZ = -1
        Assert.False(RayEngine.getPointInPlane(ray, 0, 0, point))
    End Sub

End Class
