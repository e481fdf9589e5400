Imports SybeRio

''' <summary>
''' CIEColor through the classes that use it, against published CIE reference data: CIE 15
''' (D65 X, Y, Z = 95.047, 100, 108.883, x, y = 0.3127, 0.3290, u', v' = 0.1978, 0.4683, CCT
''' 6504 K; Illuminant A X, Y, Z = 109.850, 100, 35.585, x, y = 0.44757, 0.40745, 2856 K, defined
''' by Planck's law with c2 = 1.4388e-2 m K), the CIE 1931 spectral locus (600 nm: x, y = 0.6270,
''' 0.3725) and IEC 61966-2-1 sRGB (primaries (0.64, 0.33), (0.30, 0.60), (0.15, 0.06); red
''' X, Y, Z = 41.24, 21.26, 1.93, L*a*b* = 53.24, 80.09, 67.20 against D65).
''' </summary>
Public Class CIEColorTests

    Private Shared Function D65() As CIEColor
        Return New CIEColor(95.047, 100.0, 108.883)
    End Function

    Private Shared Function IlluminantA() As CIEColor
        Return New CIEColor(109.85, 100.0, 35.585)
    End Function

    ''' <summary>
    ''' A spectrum from 380 to 780 nm in 1 nm steps: Planck's law at Kelvin, relative to its value
    ''' at 560 nm.
    ''' </summary>
    Private Shared Function PlanckSpectrum(ByVal Kelvin As Double) As Single()
        Dim Spd(400) As Single
        For i As Integer = 0 To 400
            Spd(i) = CSng(Planck(380 + i, Kelvin) / Planck(560, Kelvin))
        Next
        Return Spd
    End Function

    Private Shared Function Planck(ByVal Nanometre As Double, ByVal Kelvin As Double) As Double
        Dim Metre As Double = Nanometre * 0.000000001
        Return 1.0 / (Metre ^ 5 * (Math.Exp(0.014388 / (Metre * Kelvin)) - 1.0))
    End Function

    ''' <summary>
    ''' A 1 nm wide (sigma) band centred on Nanometre, from 380 to 780 nm in 1 nm steps.
    ''' </summary>
    Private Shared Function NarrowBand(ByVal Nanometre As Double) As Single()
        Dim Spd(400) As Single
        For i As Integer = 0 To 400
            Spd(i) = CSng(Math.Exp(-((380 + i - Nanometre) ^ 2) / 2.0))
        Next
        Return Spd
    End Function

    <Fact>
    Public Sub SpectrumOfIlluminantAGivesItsChromaticityAndColourTemperature()
        Dim Lamp As New SpectrometerMeasurement(PlanckSpectrum(2856), 380, 780)
        Assert.InRange(Lamp.Cx, 0.4466F, 0.4486F)
        Assert.InRange(Lamp.Cy, 0.4065F, 0.4085F)
        Assert.InRange(Lamp.CCTemp, 2850.0F, 2862.0F)
    End Sub

    <Fact>
    Public Sub NarrowBandSpectrumGivesItsDominantWavelength()
        Dim Band As New SpectrometerMeasurement(NarrowBand(600), 380, 780)
        Assert.Equal(600.0, Band.DominantWavelength())
    End Sub

    <Fact>
    Public Sub TransformingASpectrumLeavesTheTargetColourAsGiven()
        Dim Lamp As New SpectrometerMeasurement(PlanckSpectrum(2856), 380, 780)
        Dim Target As CIEColor = D65()
        Lamp.TransformSPD(Target, SpectrometerMeasurement.SourceTypeEnum.Unknown, 0.001F, 3)
        Assert.Equal(95.047F, Target.X)
        Assert.Equal(100.0F, Target.Y)
        Assert.Equal(108.883F, Target.Z)
    End Sub

    <Fact>
    Public Sub D65HasItsPublishedChromaticities()
        Dim White As CIEColor = D65()
        Assert.Equal(0.3127, White.Cx, 0.0001)
        Assert.Equal(0.329, White.Cy, 0.0001)
        Assert.Equal(0.1978, White.u, 0.0001)
        Assert.Equal(0.4683, White.v, 0.0001)

        ' Luminance and chromaticity back to tristimulus values, in each chromaticity space.
        Dim FromUV As New CIEColor(100, 0.1978F, 0.4683F, ColorSpace.CIE1976uv)
        Assert.Equal(0.3127, FromUV.Cx, 0.0002)
        Assert.Equal(0.329, FromUV.Cy, 0.0002)
        Dim From1960 As New CIEColor(100, 0.1978F, 0.3122F, ColorSpace.CIE1960uv)
        Assert.Equal(0.4683, From1960.v, 0.0002)

        ' Black has no chromaticity; it reads 0 rather than dividing by zero.
        Dim Black As New CIEColor(0, 0, 0)
        Assert.Equal(0.0F, Black.Cx)
        Assert.Equal(0.0F, Black.u)
    End Sub

    <Fact>
    Public Sub CorrelatedColourTemperatureOfD65AndIlluminantA()
        Assert.InRange(D65().CCTemp, 6494.0F, 6514.0F)
        Assert.InRange(IlluminantA().CCTemp, 2851.0F, 2861.0F)
        Assert.InRange(D65().CCTempHighAccuracy, 6494.0F, 6514.0F)
        Assert.InRange(IlluminantA().CCTempHighAccuracy, 2851.0F, 2861.0F)
    End Sub

    ''' <summary>
    ''' Points 0.02 off the locus on either side of it, on Robertson's 5000 K isotemperature line
    ''' (u, v = 0.2114, 0.32309, slope -1.017), keep the temperature of that line; points of the fine
    ''' table's locus far from 5000 K keep theirs.
    ''' </summary>
    <Fact>
    Public Sub OffLocusPointsKeepTheColourTemperatureOfTheirIsotemperatureLine()
        Assert.InRange(New CIEColor(100, 0.22542F, 0.30883F, ColorSpace.CIE1960uv).CCTempHighAccuracy, 4995.0F, 5005.0F)
        Assert.InRange(New CIEColor(100, 0.19738F, 0.33735F, ColorSpace.CIE1960uv).CCTempHighAccuracy, 4995.0F, 5005.0F)
        Assert.InRange(New CIEColor(100, 0.19032574F, 0.29327923F, ColorSpace.CIE1960uv).CCTempHighAccuracy, 9985.0F, 10005.0F)
        Assert.InRange(New CIEColor(100, 0.3581037F, 0.36032528F, ColorSpace.CIE1960uv).CCTempHighAccuracy, 1490.0F, 1510.0F)
    End Sub

    <Fact>
    Public Sub LabOfSRGBRedAgainstTheD65ReferenceOfAPOI()
        Dim Point As New POI()
        Point.LABLvRef = 100
        Point.LABCxRef = 0.3127F
        Point.LABCyRef = 0.329F
        Dim Reference As CIEColor = Point.LABRefColor
        ' X = 100 * 0.3127 / 0.3290, Z = 100 * (1 - 0.3127 - 0.3290) / 0.3290.
        Assert.Equal(95.0456, Reference.X, 0.001)
        Assert.Equal(108.9058, Reference.Z, 0.001)

        Dim Red As New CIEColor(41.24, 21.26, 1.93)
        Assert.Equal(53.24, Red.Lstar(Reference), 0.02)
        Assert.Equal(80.09, Red.astar(Reference), 0.05)
        Assert.Equal(67.2, Red.bstar(Reference), 0.05)
        ' Delta E*ab from the reference, which sits at L* = 100, a* = b* = 0.
        Assert.Equal(114.53, Red(Reference), 0.05)

        ' Below (6/29)^3 of the white L* is linear: 24389/27 * Y/Yn, so 0.5 % gives 4.5165.
        Dim Dark As New CIEColor(0.5, 0.5, 0.5)
        Assert.Equal(4.5165, Dark.Lstar(New CIEColor(100, 100, 100)), 0.0005)
    End Sub

    <Fact>
    Public Sub SRGBGamutHoldsD65NotTheSpectralLocusAndCoversAThirdOfTheUVDiagram()
        Dim Red As New CIEColor(0.64F, 0.33F)
        Dim Green As New CIEColor(0.3F, 0.6F)
        Dim Blue As New CIEColor(0.15F, 0.06F)
        Dim Gamut As New CIEColorGamut(New CIEColor() {Red, Green, Blue})

        Assert.True(Gamut.ColorInGamut(D65()))
        Assert.False(Gamut.ColorInGamut(New CIEColor(0.0743F, 0.8338F)))
        ' u', v' of the primaries: (0.45070, 0.52289), (0.12500, 0.56250), (0.17544, 0.15789);
        ' twice the triangle area is 0.129784, times 256.1 gives 33.24.
        Assert.Equal(33.24, Gamut.GamutArea(Red, Green, Blue), 0.01)
    End Sub

    <Fact>
    Public Sub ColourDifferencesBetweenD65AndIlluminantA()
        ' u', v': D65 (0.19784, 0.46834), A (0.25597, 0.52429).
        Assert.Equal(0.0807, D65().DeltaUV(IlluminantA()), 0.0002)
        ' x, y: D65 (0.31273, 0.32902), A (0.44757, 0.40745).
        Assert.Equal(0.156, D65().DeltaCxCy(IlluminantA()), 0.0002)
    End Sub

    <Fact>
    Public Sub VonKriesAdaptationAndUVWDifferenceOfCIE133()
        ' The test source's own white adapts onto the reference white, keeping its ratio of Y.
        Dim Adapted As CIEColor = IlluminantA().ChromaticallyAdapt(D65(), IlluminantA())
        Assert.Equal(0.3127, Adapted.Cx, 0.0001)
        Assert.Equal(0.329, Adapted.Cy, 0.0001)
        Assert.Equal(100.0, Adapted.Y, 0.001)

        ' Same chromaticity as the white at half its luminance: only W* differs,
        ' 25 * 100^(1/3) - 17 = 99.040 against 25 * 50^(1/3) - 17 = 75.099.
        Dim Grey As New CIEColor(95.047 / 2, 50.0, 108.883 / 2)
        Assert.Equal(23.94, D65().DeltaE(Grey, D65()), 0.01)
        Assert.Equal(0.0, D65().DeltaE(D65(), D65()), 0.0001)
    End Sub

    <Fact>
    Public Sub ArithmeticActsOnTristimulusValues()
        ' Adding light: X, Y, Z add, so the mix has x = 204.897 / 549.365.
        Dim Mix As CIEColor = D65() + IlluminantA()
        Assert.Equal(0.37297, Mix.Cx, 0.00005)

        ' Scaling changes luminance only.
        Dim Half As CIEColor = (D65() * 2) / 4.0F
        Assert.Equal(50.0, Half.Y, 0.001)
        Assert.Equal(0.3127, Half.Cx, 0.0001)

        ' Separate X, Y, Z correction factors, as a POI applies them.
        Dim Corrected As CIEColor = D65() * New CIEColor(1.1, 1.0, 0.9)
        Assert.Equal(104.5517, Corrected.X, 0.001)
        Assert.Equal(97.9947, Corrected.Z, 0.001)
    End Sub

    <Fact>
    Public Sub BinaryAndXmlFilesKeepTheColour()
        Dim Original As New CIEColor(41.24, 21.26, 1.93)
        Original.ValidColor = True

        Dim Bytes As Byte() = Nothing
        Assert.True(SerializeHelper.SerializeBin(Original, Bytes))
        Dim FromBinary As CIEColor = Nothing
        Assert.True(SerializeHelper.DeSerializeBin(Of CIEColor)(FromBinary, Bytes))
        Assert.Equal(Original.X, FromBinary.X)
        Assert.Equal(Original.Y, FromBinary.Y)
        Assert.Equal(Original.Z, FromBinary.Z)
        Assert.True(FromBinary.ValidColor)

        Assert.True(SerializeHelper.SerializeXml(Original, Bytes))
        Dim FromXml As CIEColor = Nothing
        Assert.True(SerializeHelper.DeSerializeXml(Of CIEColor)(FromXml, Bytes))
        Assert.Equal(Original.X, FromXml.X)
        Assert.Equal(Original.Y, FromXml.Y)
        Assert.Equal(Original.Z, FromXml.Z)
        Assert.True(FromXml.ValidColor)
    End Sub

    <Fact>
    Public Sub PatternColorXmlKeepsAlpha()
        Dim Bytes As Byte() = Nothing
        Assert.True(SerializeHelper.SerializeXml(New PatternColor(System.Drawing.Color.FromArgb(128, 10, 20, 30)), Bytes))
        Dim FromXml As PatternColor = Nothing
        Assert.True(SerializeHelper.DeSerializeXml(Of PatternColor)(FromXml, Bytes))
        Assert.Equal(System.Drawing.Color.FromArgb(128, 10, 20, 30), FromXml.Color)
    End Sub

End Class
