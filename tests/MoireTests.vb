Imports SybeRio
Imports SybeRioCS

''' <summary>
''' The Fourier transform's padding of images whose size is not a power of two, the repair of the
''' frequency axes, and moiré removal through Measurement.RemoveMoire and MeasurementF.RemoveMoire.
''' Expected values are worked out by hand.
''' </summary>
Public Class MoireTests

    ''' <summary>Value 10·row + col: every pixel tells where it came from.</summary>
    Private Shared Function Ramp(ByVal NbrCols As Integer, ByVal NbrRows As Integer) As MeasurementF
        Dim Y(NbrCols - 1, NbrRows - 1) As Single
        For c As Integer = 0 To NbrCols - 1
            For r As Integer = 0 To NbrRows - 1
                Y(c, r) = 10 * r + c
            Next
        Next
        Return New MeasurementF(Nothing, Y, Nothing)
    End Function

    <Fact>
    Public Sub MirrorPaddedTransformRoundTripGivesTheImageBack()
        ' 5 x 3 is transformed at 8 x 4 and cropped back to 5 x 3.
        Dim ft As MeasurementComplexF = Ramp(5, 3).FourierTransform(Fourier.PaddingMethod.Mirror)
        Assert.Equal(8, ft.NbrCols)
        Assert.Equal(4, ft.NbrRows)
        Dim back(,) As Single = ft.FourierTransform().GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Assert.Equal(4, back.GetUpperBound(0))
        Assert.Equal(2, back.GetUpperBound(1))
        For c As Integer = 0 To 4
            For r As Integer = 0 To 2
                Assert.Equal(10 * r + c, back(c, r), 3)
            Next
        Next
    End Sub

    ''' <summary>
    ''' The 5 x 3 ramp padded to 8 x 4, read back without the crop: the padded pixel (p, q) holds
    ''' 10·Rows(q) + Cols(p). Mirror splits the padding (1 left, 2 right, 0 top, 1 bottom) and
    ''' reflects the image at its edges; EndAndMirror puts it all at the right and bottom;
    ''' Replication repeats the edge pixels; Zoom resamples the image to 8 x 4 with its corners on
    ''' the corners (column p at 4p/7, row q at 2q/3; the ramp is linear, so exactly).
    ''' </summary>
    <Theory>
    <InlineData(Fourier.PaddingMethod.Mirror, New Double() {0, 0, 1, 2, 3, 4, 4, 3}, New Double() {0, 1, 2, 2})>
    <InlineData(Fourier.PaddingMethod.EndAndMirror, New Double() {0, 1, 2, 3, 4, 4, 3, 2}, New Double() {0, 1, 2, 2})>
    <InlineData(Fourier.PaddingMethod.Replication, New Double() {0, 0, 1, 2, 3, 4, 4, 4}, New Double() {0, 1, 2, 2})>
    <InlineData(Fourier.PaddingMethod.Zoom, New Double() {0, 4 / 7, 8 / 7, 12 / 7, 16 / 7, 20 / 7, 24 / 7, 4}, New Double() {0, 2 / 3, 4 / 3, 2})>
    Public Sub PaddingFillsTheTransformSizeAsItsNameSays(ByVal Method As Fourier.PaddingMethod, ByVal Cols() As Double, ByVal Rows() As Double)
        Dim ft As MeasurementComplexF = Ramp(5, 3).FourierTransform(Method)
        ft.OriginalSize = New Size(8, 4)
        Dim padded(,) As Single = ft.FourierTransform().GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        For p As Integer = 0 To 7
            For q As Integer = 0 To 3
                Assert.Equal(10 * Rows(q) + Cols(p), padded(p, q), 3)
            Next
        Next
    End Sub

    ''' <summary>
    ''' A 64 x 64 spectrum whose axes fall off as 1000 / f with the distance f from the centre
    ''' (32, 32). The repair walks each axis from StartPos = 32 - CInt(0.64) = 31 outward with X =
    ''' 32 - j = f, fits the unmasked samples out to the core offset 32 - CInt(3.84) = 28 steps, and
    ''' rebuilds the masked ones from that fit. Masking every axis sample from f = 4 outward leaves
    ''' f = 1, 2, 3 to fit, so the masked samples come back as 1000 / f, on both sides.
    ''' </summary>
    <Fact>
    Public Sub AxisRepairContinuesThePowerLawOfTheUnmaskedAxis()
        Dim Data(64 * 64 - 1) As Fourier.ComplexF
        Dim Mask(63, 63) As Single
        For c As Integer = 0 To 63
            For r As Integer = 0 To 63
                Mask(c, r) = 1
            Next
        Next
        For f As Integer = 1 To 31
            For Each k As Integer In {32 - f, 32 + f}
                Data(32 * 64 + k) = New Fourier.ComplexF(If(f < 4, 1000.0F / f, 0), 0)
                Data(k * 64 + 32) = Data(32 * 64 + k)
                If f >= 4 Then Mask(k, 32) = 0 : Mask(32, k) = 0
            Next
        Next
        Dim mcf As New MeasurementComplexF(Nothing, Data, Nothing, 64, 64, Fourier.ComplexPart.RealandImaginary)
        mcf.CenterCol = 32
        mcf.CenterRow = 32
        MoireFunctions.RepairFrequencyAxis(New FrequencyFilter(Mask), mcf, MeasurementBase.TristimlusType.TrisY)
        Dim Repaired() As Fourier.ComplexF = mcf.GetData(MeasurementBase.TristimlusType.TrisY)
        For f As Integer = 4 To 31
            For Each k As Integer In {32 - f, 32 + f}
                Assert.Equal(1000.0 / f, Repaired(32 * 64 + k).GetModulus(), 0.01)
                Assert.Equal(1000.0 / f, Repaired(k * 64 + 32).GetModulus(), 0.01)
            Next
        Next
    End Sub

    ''' <summary>
    ''' A magnitude of 2 at the phases 0.3, 2.5, -2.5 and -0.3 gives 2·cos and 2·sin of each, in
    ''' all four quadrants; the random phases that fill masked frequencies take negative real and
    ''' imaginary parts too.
    ''' </summary>
    <Fact>
    Public Sub ComplexValuesFromMagnitudeAndPhaseKeepTheQuadrantOfThePhase()
        Dim mcf As New MeasurementComplexF(Nothing, New Fourier.ComplexF(3) {}, Nothing, 2, 2)
        Dim Magnitude(,) As Single = {{2, 2}, {2, 2}}, Phase(,) As Single = {{0.3F, -2.5F}, {2.5F, -0.3F}}
        mcf.SetMagnitudeAndPhase(Magnitude, Phase, MeasurementBase.TristimlusType.TrisY)
        Dim Data() As Fourier.ComplexF = mcf.GetData(MeasurementBase.TristimlusType.TrisY)
        Dim Phases() As Single = {0.3F, 2.5F, -2.5F, -0.3F}
        For i As Integer = 0 To 3
            Assert.Equal(2 * Math.Cos(Phases(i)), Data(i).Re, 4)
            Assert.Equal(2 * Math.Sin(Phases(i)), Data(i).Im, 4)
        Next
        Dim Filled As New MeasurementComplexF(Nothing, New Fourier.ComplexF(255) {}, Nothing, 16, 16)
        Dim Ones(15, 15) As Single
        For c As Integer = 0 To 15
            For r As Integer = 0 To 15
                Ones(c, r) = 1
            Next
        Next
        Filled.SetMagnitudeRandomPhase(Ones, MeasurementBase.TristimlusType.TrisY)
        Assert.Contains(Filled.GetData(MeasurementBase.TristimlusType.TrisY), Function(v) v.Re < 0 AndAlso v.Im < 0)
    End Sub

    ''' <summary>
    ''' Built with ComplexPart.Re, the value -3 + 4i shows its real part -3, not its modulus 5.
    ''' </summary>
    <Fact>
    Public Sub ComplexMeasurementShowsThePartItIsBuiltWith()
        Dim mcf As New MeasurementComplexF(Nothing, {New Fourier.ComplexF(-3, 4)}, Nothing, 1, 1, Fourier.ComplexPart.Re)
        Assert.Equal(Fourier.ComplexPart.Re, mcf.ComplexPart)
        Assert.Equal(-3.0F, mcf.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)(0, 0))
    End Sub

    ''' <summary>
    ''' A flat 200 x 150 image of 100 with a diagonal ripple of amplitude 5 and period 8 pixels,
    ''' whose size is not a power of two, through Measurement.RemoveMoire (end-and-mirror padding to
    ''' 256 x 256). The ripple's RMS is 5 / √2 ≈ 3.54; taking the ripple out must leave the image
    ''' flat to well under a tenth of that, 0.35: what stays is the random-phase fill of the masked
    ''' frequencies and some ringing at the image edges.
    ''' </summary>
    <Fact>
    Public Sub RemovingMoireLeavesARippledFlatImageFlat()
        Dim Y(199, 149) As Single
        For c As Integer = 0 To 199
            For r As Integer = 0 To 149
                Y(c, r) = CSng(100 + 5 * Math.Sin(2 * Math.PI * (c + r) / 8))
            Next
        Next
        Dim m As New Measurement(New MeasurementF(Nothing, Y, Nothing), 0)
        Dim result(,) As Single = m.RemoveMoire(New MoireParameters, Nothing).GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Assert.Equal(199, result.GetUpperBound(0))
        Assert.Equal(149, result.GetUpperBound(1))
        Dim SumSquares As Double = 0
        For Each v As Single In result
            SumSquares += (v - 100) ^ 2
        Next
        Assert.InRange(Math.Sqrt(SumSquares / result.Length), 0, 0.35)
    End Sub

    ''' <summary>
    ''' The start's Process > Remove moiré (MeasurementF.RemoveMoire) on a 256 x 192 image, which
    ''' is transformed at 256 x 256: Y of 1000 with a diagonal ripple of amplitude 50 and period 8
    ''' comes back flat, and X and Z, flat at 300 and 500 with no moiré, come back as they were.
    ''' </summary>
    <Fact>
    Public Sub RemovingMoireFromANonSquareImageLeavesAChannelWithoutMoireAsItWas()
        Dim X(255, 191), Y(255, 191), Z(255, 191) As Single
        For c As Integer = 0 To 255
            For r As Integer = 0 To 191
                X(c, r) = 300 : Z(c, r) = 500
                Y(c, r) = CSng(1000 + 50 * Math.Sin(2 * Math.PI * (c + r) / 8))
            Next
        Next
        Dim result As MeasurementF = New MeasurementF(X, Y, Z).RemoveMoire(New FrequencyFilter, New MoireParameters)
        Dim Expected() As Single = {300, 1000, 500}
        For t As Integer = 0 To 2
            Dim values(,) As Single = result.GetTristimulusArrayF(CType(t, MeasurementBase.TristimlusType))
            Assert.Equal(255, values.GetUpperBound(0))
            Assert.Equal(191, values.GetUpperBound(1))
            For Each v As Single In values
                Assert.InRange(v, Expected(t) - 0.01F, Expected(t) + 0.01F)
            Next
        Next
    End Sub

End Class
