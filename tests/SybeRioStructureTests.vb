Imports SybeRio

''' <summary>
''' Members SybeRio's built copies took over or gained when the two source folders were merged.
''' </summary>
Public Class SybeRioStructureTests

    ' Displayed values are base values (cd/m², lux, metres) times UOM's factor for the chosen unit.
    ' References: 1 fL = 1/π cd/ft² = 3.426259 cd/m²; 1 fc = 1 lm/ft² = 10.76391 lx; 1 in = 25.4 mm.
    <Fact>
    Public Sub UnitFactorsTurnBaseValuesIntoTheChosenUnits()
        Assert.Equal(29.186, 100 * UOM.GetPhotometricConversionFactor(SpectralResponseType.Photometric, PhotometricTermType.Luminance, PhotometricUnitType.Luminance_Footlambert), 2)
        Assert.Equal(92.903, 1000 * UOM.GetPhotometricConversionFactor(SpectralResponseType.Photometric, PhotometricTermType.Illuminance, PhotometricUnitType.Illuminance_FtCandles), 2)
        Assert.Equal(1.0, 0.0254 * UOM.GetDistanceConversionFactor(DistanceUnitType.Inches), 4)
        Assert.Equal(300.0, 0.3 * UOM.GetDistanceConversionFactor(DistanceUnitType.Millimeters), 3)
    End Sub

    <Fact>
    Public Sub RadiometricValuesAndAnglesAreNotConverted()
        Assert.Equal(1.0F, UOM.GetPhotometricConversionFactor(SpectralResponseType.Radiometric, PhotometricTermType.Luminance, PhotometricUnitType.Luminance_Footlambert))
        Assert.Equal(1.0F, UOM.GetDistanceConversionFactor(DistanceUnitType.Degrees))
    End Sub

    ' The resampled fit (brought over from 002) keeps SybeRio's (column, row) layout and maps the
    ' corners onto the corners: a 100 x 50 plane z = x + 2y fitted at degree 1 and resampled to
    ' 50 x 25 puts old column 99 and row 49 at new (49, 24), z = 99 + 98 = 197.
    <Fact>
    Public Sub ResampledSurfaceFitKeepsColumnRowLayoutAndCorners()
        Dim Plane(99, 49) As Single
        For x As Integer = 0 To 99
            For y As Integer = 0 To 49
                Plane(x, y) = x + 2 * y
            Next
        Next
        Dim Fit As New PolynomialSurfaceFit(Plane, 1)
        Dim Resampled As Single(,) = Fit.FitImage(50, 25)
        Assert.Equal(49, Resampled.GetUpperBound(0))
        Assert.Equal(24, Resampled.GetUpperBound(1))
        Assert.Equal(0.0, Resampled(0, 0), 2)
        Assert.Equal(197.0, Resampled(49, 24), 2)
    End Sub

    <Fact>
    Public Sub ResampledSurfaceFitCanClipNegativeValues()
        Dim Plane(9, 9) As Single
        For x As Integer = 0 To 9
            For y As Integer = 0 To 9
                Plane(x, y) = x - 5
            Next
        Next
        Dim Fit As New PolynomialSurfaceFit(Plane, 1)
        Assert.Equal(-5.0, Fit.FitImage(10, 10)(0, 3), 2)
        Assert.Equal(0.0, Fit.FitImage(10, 10, True)(0, 3), 2)
    End Sub

End Class
