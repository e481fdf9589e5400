Imports SybeRio
Imports SybeRioCS

''' <summary>
''' SybeRioCS through its callers in SybeRio: binning, median, rotation, the Fourier transform round
''' trip, defect search with centroid and area, the polynomial surface fit, and the rules they rest on.
''' Expected values are worked out by hand.
''' </summary>
Public Class SybeRioCSTests

    ''' <summary>An image of NbrCols x NbrRows indexed (col, row).</summary>
    Private Shared Function MakeImage(ByVal NbrCols As Integer, ByVal NbrRows As Integer, ByVal Value As Func(Of Integer, Integer, Single)) As Single(,)
        Dim Result(NbrCols - 1, NbrRows - 1) As Single
        For y As Integer = 0 To NbrRows - 1
            For x As Integer = 0 To NbrCols - 1
                Result(x, y) = Value(x, y)
            Next
        Next
        Return Result
    End Function

    Private Shared Function Mono(ByVal Y As Single(,)) As MeasurementF
        Return New MeasurementF(Nothing, Y, Nothing)
    End Function

    Private Shared Sub AssertImage(ByVal Expected As Single(,), ByVal Actual As Single(,), Optional ByVal Precision As Integer = 4)
        Assert.Equal(Expected.GetUpperBound(0), Actual.GetUpperBound(0))
        Assert.Equal(Expected.GetUpperBound(1), Actual.GetUpperBound(1))
        For y As Integer = 0 To Expected.GetUpperBound(1)
            For x As Integer = 0 To Expected.GetUpperBound(0)
                Assert.Equal(Expected(x, y), Actual(x, y), Precision)
            Next
        Next
    End Sub

#Region " Binning "

    <Fact>
    Public Sub BinAveragesEachBlock()
        ' Columns 0..3, rows 0..1, value col + 10·row: the 2 x 2 blocks average to
        ' (0 + 1 + 10 + 11) / 4 = 5.5 and (2 + 3 + 12 + 13) / 4 = 7.5.
        Dim m As MeasurementF = Mono(MakeImage(4, 2, Function(x, y) x + 10 * y))
        Dim binned As MeasurementF = ImageProcess.Bin(m, TristimType.Y, New Size(2, 2), True)
        AssertImage(New Single(,) {{5.5F}, {7.5F}}, binned(MeasurementBase.TristimlusType.TrisY))
    End Sub

    <Fact>
    Public Sub BinWithoutAveragingKeepsTopLeftPixelOfEachBlock()
        Dim m As MeasurementF = Mono(MakeImage(4, 2, Function(x, y) x + 10 * y))
        Dim binned As MeasurementF = ImageProcess.Bin(m, TristimType.Y, New Size(2, 2), False)
        AssertImage(New Single(,) {{0.0F}, {2.0F}}, binned(MeasurementBase.TristimlusType.TrisY))
    End Sub

    <Fact>
    Public Sub BinDropsPixelsBeyondTheLastWholeBlock()
        ' 5 columns binned by 2 give 2 columns; column 4 is dropped.
        Dim m As MeasurementF = Mono(MakeImage(5, 1, Function(x, y) x))
        Dim binned As MeasurementF = ImageProcess.Bin(m, TristimType.Y, New Size(2, 1), True)
        AssertImage(New Single(,) {{0.5F}, {2.5F}}, binned(MeasurementBase.TristimlusType.TrisY))
    End Sub

    <Fact>
    Public Sub BlockOfOddWidthIsCentredOnAnOddColumn()
        ' Value = column: a 5 x 1 block centred on column 11, row 1 covers columns 9..13 of row 1,
        ' so it averages 11 and sums 55.
        Dim Image As New RiImageF(MakeImage(20, 3, Function(x, y) x))
        Assert.Equal(11.0F, Image.GetBlockAverage(11, 1, 5, 1), 4)
        Assert.Equal(55.0F, Image.GetBlockSum(11, 1, 5, 1), 4)
    End Sub

    <Fact>
    Public Sub SumOfTwoImagesAddsThePixelsAtTheSamePlace()
        ' b loses its first column to a crop, so its column 0 lies where a has 1: the sum there is
        ' 1 + 20, and at a's column 0, which b no longer covers, a's 0 alone.
        Dim a As New RiImage(New Short(,) {{0}, {1}, {2}, {3}})
        Dim b As New RiImage(New Short(,) {{10}, {20}, {30}, {40}})
        b.Crop(New Rectangle(1, 0, 3, 1))
        Dim sum As RiImage = a + b
        Assert.Equal(21.0F, sum.GetPixel(1, 0) * sum.LuminanceScaleFactor, 2)
        Assert.Equal(0.0F, sum.GetPixel(0, 0) * sum.LuminanceScaleFactor, 2)
    End Sub

#End Region

#Region " Median "

    ''' <summary>Rows 9 1 8 / 2 7 3 / 6 4 100.</summary>
    Private Shared Function MedianImage() As Single(,)
        Dim v As Single() = {9, 1, 8, 2, 7, 3, 6, 4, 100}
        Return MakeImage(3, 3, Function(x, y) v(y * 3 + x))
    End Function

    <Fact>
    Public Sub MedianFilterTakesTheMedianOfTheWindow()
        ' Centre: 1 2 3 4 6 7 8 9 100 sorted, median 6. Corner (0, 0): the window is cut at the edge
        ' to 9 1 2 7, an even count, so the mean of the middle two, (2 + 7) / 2 = 4.5.
        Dim m As MeasurementF = Mono(MedianImage())
        Dim result As MeasurementF = ImageProcess.MedianFilter(m, TristimType.Y, New Size(3, 3), 1, New Rectangle(), -1)
        Dim y As Single(,) = result(MeasurementBase.TristimlusType.TrisY)
        Assert.Equal(6.0F, y(1, 1))
        Assert.Equal(4.5F, y(0, 0))
    End Sub

    <Fact>
    Public Sub MedianFilterIgnoresPixelsAtOrBelowTheThreshold()
        ' With threshold 5 the centre window keeps 6 7 8 9 100: median 8.
        Dim m As MeasurementF = Mono(MedianImage())
        Dim result As MeasurementF = ImageProcess.MedianFilter(m, TristimType.Y, New Size(3, 3), 1, New Rectangle(), 5)
        Assert.Equal(8.0F, result(MeasurementBase.TristimlusType.TrisY)(1, 1))
    End Sub

    <Fact>
    Public Sub MedianFilterLeavesPixelsOutsideTheRectangle()
        ' The rectangle (1, 1)-(2, 2) leaves out the corner (0, 0), which keeps 9.
        Dim m As MeasurementF = Mono(MedianImage())
        Dim result As MeasurementF = ImageProcess.MedianFilter(m, TristimType.Y, New Size(3, 3), 1, New Rectangle(1, 1, 1, 1), -1)
        Dim y As Single(,) = result(MeasurementBase.TristimlusType.TrisY)
        Assert.Equal(6.0F, y(1, 1))
        Assert.Equal(9.0F, y(0, 0))
    End Sub

#End Region

#Region " Rotation "

    <Fact>
    Public Sub RotateSpecialTurnsAQuarterClockwise()
        ' 1 2 3 / 4 5 6 turned a quarter clockwise is 4 1 / 5 2 / 6 3, and the centre (1, 1)
        ' becomes (NbrRows - 1 - 1, 1) = (0, 1).
        Dim m As MeasurementF = Mono(MakeImage(3, 2, Function(x, y) 1 + x + 3 * y))
        m.CenterCol = 1
        m.CenterRow = 1
        Dim result As MeasurementF = ImageProcess.RotateSpecial(m, ImageProcessUnSafe.RotateAngle.Rot90Grad)
        AssertImage(New Single(,) {{4, 5, 6}, {1, 2, 3}}, result(MeasurementBase.TristimlusType.TrisY))
        Assert.Equal(0, CInt(result.CenterCol))
        Assert.Equal(1, CInt(result.CenterRow))
    End Sub

    <Fact>
    Public Sub RotateByNinetyDegreesMatchesTheQuarterTurn()
        ' 1 2 3 / 4 5 6 / 7 8 9 about its centre: 7 4 1 / 8 5 2 / 9 6 3; nothing is cropped.
        Dim m As MeasurementF = Mono(MakeImage(3, 3, Function(x, y) 1 + x + 3 * y))
        m.CenterCol = 1
        m.CenterRow = 1
        Dim result As MeasurementF = ImageProcess.Rotate(m, 90)
        AssertImage(New Single(,) {{7, 8, 9}, {4, 5, 6}, {1, 2, 3}}, result(MeasurementBase.TristimlusType.TrisY))
        Assert.Equal(1, CInt(result.CenterCol))
        Assert.Equal(1, CInt(result.CenterRow))
    End Sub

#End Region

#Region " Fourier transform "

    <Fact>
    Public Sub FourierTransformRoundTripGivesTheImageBack()
        Dim img As Single(,) = MakeImage(4, 4, Function(x, y) x * x + 3 * y + 1)
        Dim forward As New FourierTransform(img)
        forward.Execute()
        ' The zero frequency sits at the centre, element 2 · 4 + 2, and is the sum of the image,
        ' 144, scaled by 1 / sqrt(16).
        Assert.Equal(144.0F / 4.0F, forward.Data(10).Re, 3)
        Assert.Equal(0.0F, forward.Data(10).Im, 3)
        Dim inverse As New InverseFourierTransform(forward.Data, 4, 4, New Size(4, 4), Fourier.PaddingMethod.None)
        inverse.Execute()
        AssertImage(img, inverse.ImgArr, 3)
    End Sub

    <Fact>
    Public Sub FourierTransformPadsToAPowerOfTwoAndCropsBack()
        ' A 3 x 3 image is padded with zeros to 4 x 4 and cut back to 3 x 3 by the inverse.
        Dim img As Single(,) = MakeImage(3, 3, Function(x, y) 1 + x + 3 * y)
        Dim forward As New FourierTransform(img, Fourier.PaddingMethod.None)
        forward.Execute()
        Assert.Equal(New Size(4, 4), forward.NewSize)
        Assert.Equal(16, forward.Data.Length)
        Dim inverse As New InverseFourierTransform(forward.Data, 4, 4, New Size(3, 3), Fourier.PaddingMethod.None)
        inverse.Execute()
        AssertImage(img, inverse.ImgArr, 3)
    End Sub

#End Region

#Region " Defects "

    ''' <summary>
    ''' 6 x 5 with a 2 x 2 blob at columns 0-1, rows 1-2, a line at column 4, rows 0-2, and a single
    ''' pixel at (2, 4).
    ''' </summary>
    Private Shared Function DefectImage() As Short(,)
        Dim Result(5, 4) As Short
        For Each p As Point In New Point() {New Point(0, 1), New Point(1, 1), New Point(0, 2), New Point(1, 2), New Point(4, 0), New Point(4, 1), New Point(4, 2), New Point(2, 4)}
            Result(p.X, p.Y) = 1
        Next
        Return Result
    End Function

    <Fact>
    Public Sub DefectsHaveCentroidAndAreaAndSortByCentroid()
        Dim NbrDefects As Integer
        ' MinSize 2 drops the single pixel.
        Dim defects As List(Of Defect) = ImageProcessUnSafe.GetDefectList(DefectImage(), 1, 2, TristimType.Y, NbrDefects, New Rectangle())
        Assert.Equal(2, NbrDefects)
        defects.Sort(New DefectCentroidComparer())
        ' The line's centroid (4, 1) lies above the blob's (0.5, 1.5).
        Assert.Equal(New PointF(4, 1), defects(0).Centroid)
        Assert.Equal(3.0F, defects(0).Area)
        Assert.Equal(New PointF(0.5F, 1.5F), defects(1).Centroid)
        Assert.Equal(4.0F, defects(1).Area)
        Assert.Equal(New Rectangle(0, 1, 1, 1), defects(1).BoundingBox)
        ' Within a row tolerance of 1 both are one row, ordered by column: the blob first.
        defects.Sort(New DefectCentroidComparer(1))
        Assert.Equal(New PointF(0.5F, 1.5F), defects(0).Centroid)
    End Sub

    <Fact>
    Public Sub SegmentJoinsPixelsWithinTheClusterSize()
        ' Neighbouring pixels only: three clusters. Steps of up to 3 pixels join all of them.
        Dim NbrDefects As Integer
        Dim labels As Short(,) = ImageProcess.Segment(DefectImage(), 1, NbrDefects, New Rectangle())
        Assert.Equal(3, NbrDefects)
        Assert.Equal(labels(0, 1), labels(1, 2))
        Assert.NotEqual(labels(0, 1), labels(4, 0))
        Assert.Equal(0S, labels(3, 3))
        ImageProcess.Segment(DefectImage(), 3, NbrDefects, New Rectangle())
        Assert.Equal(1, NbrDefects)
    End Sub

#End Region

#Region " Surface fit "

    <Fact>
    Public Sub PolynomialSurfaceFitCentresAndFitsABilinearSurface()
        ' z = 1 + 2x + 3y + 0.5xy on 5 x 4 is centred at (2, 1.5): with u = x - 2 and v = y - 1.5
        ' it reads 11 + 4v + 2.75u + 0.5uv, stored (x degree, y degree) as 11, 4, 2.75, 0.5.
        Dim z As Single(,) = MakeImage(5, 4, Function(x, y) 1 + 2 * x + 3 * y + 0.5F * x * y)
        Dim fit As New PolynomialSurfaceFit(z, 1)
        Assert.Equal(2.0, fit.CenterCol, 6)
        Assert.Equal(1.5, fit.CenterRow, 6)
        Assert.Equal(11.0, fit.Coeff(0), 4)
        Assert.Equal(4.0, fit.Coeff(1), 4)
        Assert.Equal(2.75, fit.Coeff(2), 4)
        Assert.Equal(0.5, fit.Coeff(3), 4)
        AssertImage(z, fit.FitImage(), 3)
    End Sub

    <Fact>
    Public Sub PolynomialSurfaceFitCanLeaveZeroPixelsOut()
        ' A hole of 0 at (1, 1) is left out with NonZeroOnly, so the fit there is the surface's
        ' 1 + 2 + 3 + 0.5 = 6.5; fitted with the hole the plane is pulled away from it.
        Dim z As Single(,) = MakeImage(5, 4, Function(x, y) 1 + 2 * x + 3 * y + 0.5F * x * y)
        z(1, 1) = 0
        Assert.Equal(6.5F, New PolynomialSurfaceFit(z, 1, True).FitImage()(1, 1), 3)
        Assert.NotEqual(6.5F, New PolynomialSurfaceFit(z, 1, False).FitImage()(1, 1))
    End Sub

#End Region

#Region " Channel selection and regions "

    <Fact>
    Public Sub AbsWithETrisAllWorksOnEveryChannel()
        ' eTrisAll is the same selection as All, as GetROIDefectList relies on.
        Dim m As New MeasurementF(MakeImage(2, 1, Function(x, y) -1), MakeImage(2, 1, Function(x, y) -2), MakeImage(2, 1, Function(x, y) -3))
        Dim result As MeasurementF = ImageProcess.Abs(m, TristimType.eTrisAll)
        Assert.Equal(1.0F, result(MeasurementBase.TristimlusType.TrisX)(1, 0))
        Assert.Equal(2.0F, result(MeasurementBase.TristimlusType.TrisY)(1, 0))
        Assert.Equal(3.0F, result(MeasurementBase.TristimlusType.TrisZ)(1, 0))
    End Sub

    <Fact>
    Public Sub RemoveNegativesOfCountsKeepsTheScaleFactor()
        ' Counts -5 and 40 at 0.5 per count become 0 and 40 counts, that is 0 and 20.
        Dim counts As Short(,) = {{-5S}, {40S}}
        Dim result As Measurement = ImageProcess.RemoveNegatives(New Measurement(counts, counts, counts, 0.5F))
        AssertImage(New Single(,) {{0}, {20}}, result.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY))
    End Sub

    <Fact>
    Public Sub ConvolutionOfCountsKeepsTheScaleFactor()
        ' A uniform 40 counts at 0.5 per count stays 40 counts under the Gaussian mask (sum 1),
        ' that is 20 everywhere.
        Dim counts As Short(,) = {{40S, 40S}, {40S, 40S}}
        Dim result As Measurement = ImageProcess.Convolution(New Measurement(counts, counts, counts, 0.5F), TristimType.Y, ImageProcessUnSafe.FilterMask.Gaussian)
        AssertImage(New Single(,) {{20, 20}, {20, 20}}, result.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY))
    End Sub

    <Fact>
    Public Sub ConvolutionWithTristimTypeThreeFiltersAllChannels()
        ' SpatialFilter passes CType(3, TristimType) for a plain convolution. With a 3 x 3 mean
        ' kernel and the edge pixel repeated: centre of 1..9 is 5; corner (0, 0) is
        ' (4·1 + 2·2 + 2·4 + 5) / 9 = 21 / 9. X and Z are 2 and 3 times Y.
        Dim y As Single(,) = MakeImage(3, 3, Function(c, r) 1 + c + 3 * r)
        Dim m As New MeasurementF(MakeImage(3, 3, Function(c, r) 2 * y(c, r)), y, MakeImage(3, 3, Function(c, r) 3 * y(c, r)))
        Dim kernel As Single(,) = MakeImage(3, 3, Function(c, r) 1 / 9.0F)
        Dim result As MeasurementF = ImageProcess.Convolution(m, CType(3, TristimType), kernel)
        Assert.Equal(5.0F, result(MeasurementBase.TristimlusType.TrisY)(1, 1), 4)
        Assert.Equal(21.0F / 9.0F, result(MeasurementBase.TristimlusType.TrisY)(0, 0), 4)
        Assert.Equal(10.0F, result(MeasurementBase.TristimlusType.TrisX)(1, 1), 4)
        Assert.Equal(15.0F, result(MeasurementBase.TristimlusType.TrisZ)(1, 1), 4)
    End Sub

    <Fact>
    Public Sub ThresholdRegionIncludesItsRightAndBottomEdge()
        ' Rectangle (1, 0, 1, 0) covers columns 1 and 2: only the 2 in column 2 falls below 4.
        ' An empty rectangle covers the whole row.
        Dim row As Single(,) = MakeImage(4, 1, Function(x, y) New Single() {1, 5, 2, 8}(x))
        ImageProcess.Threshold(row, 4.0F, New Rectangle(1, 0, 1, 0))
        AssertImage(New Single(,) {{1}, {5}, {0}, {8}}, row)
        ImageProcess.Threshold(row, 4.0F, New Rectangle())
        AssertImage(New Single(,) {{0}, {5}, {0}, {8}}, row)
    End Sub

#End Region

End Class
