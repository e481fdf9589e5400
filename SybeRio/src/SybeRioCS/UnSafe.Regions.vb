Imports System.Drawing

Namespace Global.SybeRioCS

    Partial Public Class UnSafe

#Region " Block averages and sums "

        ''' <summary>
        ''' Mean of the pixels in Region. With WidthIsCount the region's Width and Height are pixel
        ''' counts (Right and Bottom lie just outside), otherwise Right and Bottom are the last pixel.
        ''' -1 when the region holds no pixel.
        ''' </summary>
        Public Shared Function GetBlockAvg(ByVal ImgArr As Single(,), ByVal Region As Rectangle, ByVal WidthIsCount As Boolean) As Single
            ' Count exists only because Mean takes it ByRef, and its value is dropped.
            ' Double.MinValue as the threshold lets every finite pixel through, so the mean covers
            ' the whole region.
            Dim Count As Integer
            ' The same array is wrapped once to list the region's points and once to read their
            ' values, so the points always index the array being averaged.
            Return Mean(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Region, WidthIsCount, False), Double.MinValue, Count)
        End Function

        ''' <summary>
        ''' The Short values widen to Double inside Mean, so the Double.MinValue threshold still
        ''' admits every pixel.
        ''' </summary>
        Public Shared Function GetBlockAvg(ByVal ImgArr As Short(,), ByVal Region As Rectangle, ByVal WidthIsCount As Boolean) As Single
            Dim Count As Integer
            Return Mean(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Region, WidthIsCount, False), Double.MinValue, Count)
        End Function

        ''' <summary>Mean of Region, whose Width and Height are pixel counts.</summary>
        Public Shared Function GetBlockAvg(ByVal ImgArr As Single(,), ByVal Region As Rectangle) As Single
            ' With WidthIsCount True, Region(10, 20, 3, 2) covers columns 10 to 12 and rows 20 to
            ' 21, which is 6 pixels. Passed with False, the same rectangle would cover columns 10
            ' to 13 and rows 20 to 22, which is 12 pixels.
            Return GetBlockAvg(ImgArr, Region, True)
        End Function

        Public Shared Function GetBlockAvg(ByVal ImgArr As Short(,), ByVal Region As Rectangle) As Single
            ' This is the Short twin of the call above, with the same counting rule for Width and
            ' Height.
            Return GetBlockAvg(ImgArr, Region, True)
        End Function

        ''' <summary>
        ''' Mean of the pixels of Region (inclusive) at or above Threshold; Count returns how many
        ''' there are. -1 when there are none.
        ''' </summary>
        Public Shared Function GetBlockAvg(ByVal ImgArr As Single(,), ByVal Region As Rectangle, ByVal Threshold As Single, ByRef Count As Integer) As Single
            ' WidthIsCount is False here, so Right and Bottom are the last pixels taken. Mean
            ' writes the number of pixels that passed into the caller's Count.
            Return Mean(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Region, False, False), Threshold, Count)
        End Function

        Public Shared Function GetBlockAvg(ByVal ImgArr As Short(,), ByVal Region As Rectangle, ByVal Threshold As Short, ByRef Count As Integer) As Single
            ' The Short threshold widens to Double, and a pixel equal to Threshold is kept.
            Return Mean(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Region, False, False), Threshold, Count)
        End Function

        ''' <summary>
        ''' Mean of Region (inclusive; whole image when empty); Min and Max return the smallest and
        ''' largest value there.
        ''' </summary>
        Public Shared Function GetBlockAvg(ByVal ImgArr As Single(,), ByVal Region As Rectangle, ByRef Min As Single, ByRef Max As Single) As Single
            ' Stats reports through Double locals. They are narrowed to Single only after the
            ' empty case has been ruled out.
            Dim Count As Integer, Sum, dMin, dMax As Double
            ' Absolute is False, so signed values are summed, and the Double.MinValue threshold
            ' keeps every pixel.
            Stats(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Region, False, True), Double.MinValue, False, Count, Sum, dMin, dMax)
            ' On an empty region Min and Max are not assigned, so they keep whatever the caller
            ' passed in.
            If Count = 0 Then Return -1
            Min = CSng(dMin) : Max = CSng(dMax)
            ' For pixels 2, 4 and 9, Sum is 15 and Count is 3, so the result is 5.
            Return CSng(Sum / Count)
        End Function

        ''' <summary>
        ''' Mean Y of the pixels of Region (inclusive) whose Y is at or above Threshold, with AvgX and
        ''' AvgZ the means of X and Z over the same pixels. -1 (and X, Z 0) when there are none.
        ''' </summary>
        Public Shared Function GetBlockAvg(ByVal ArrX As Single(,), ByVal ArrY As Single(,), ByVal ArrZ As Single(,), ByVal Region As Rectangle, ByVal Threshold As Single, ByRef Count As Integer, ByRef AvgX As Single, ByRef AvgZ As Single) As Single
            ' The point list is built from ArrY's bounds and reused unchanged to read ArrX and
            ' ArrZ at the same coordinates.
            Return MeanXYZ(Wrap(ArrX), Wrap(ArrY), Wrap(ArrZ), RectPixels(Wrap(ArrY), Region, False, False), Threshold, Count, AvgX, AvgZ)
        End Function

        Public Shared Function GetBlockAvg(ByVal ArrX As Short(,), ByVal ArrY As Short(,), ByVal ArrZ As Short(,), ByVal Region As Rectangle, ByVal Threshold As Short, ByRef Count As Integer, ByRef AvgX As Single, ByRef AvgZ As Single) As Single
            Return MeanXYZ(Wrap(ArrX), Wrap(ArrY), Wrap(ArrZ), RectPixels(Wrap(ArrY), Region, False, False), Threshold, Count, AvgX, AvgZ)
        End Function

        ''' <summary>
        ''' The threshold is tested on Y alone. X and Z are summed over every pixel whose Y passes,
        ''' whatever their own values are. For example, with Threshold 6, Y values 5, 7 and 9 and X
        ''' values 1, 2 and 3, the first pixel is skipped, Count is 2, the returned Y mean is 8 and
        ''' AvgX is 2.5.
        ''' </summary>
        Private Shared Function MeanXYZ(ByVal PX As Pixels, ByVal PY As Pixels, ByVal PZ As Pixels, ByVal Pts As List(Of Point), ByVal Threshold As Double, ByRef Count As Integer, ByRef AvgX As Single, ByRef AvgZ As Single) As Single
            Dim SX As Double = 0, SY As Double = 0, SZ As Double = 0
            ' Count is ByRef and may arrive holding the caller's value, so it is reset before
            ' counting.
            Count = 0
            For Each pt As Point In Pts
                Dim y As Double = PY.Value(pt.X, pt.Y)
                ' Only values strictly below Threshold are skipped, so a pixel equal to it counts.
                If y < Threshold Then Continue For
                Count += 1
                SY += y
                ' A channel given as Nothing is not read. Its sum stays 0, so its mean comes back
                ' as 0.
                If PX IsNot Nothing Then SX += PX.Value(pt.X, pt.Y)
                If PZ IsNot Nothing Then SZ += PZ.Value(pt.X, pt.Y)
            Next
            ' With no passing pixel, AvgX and AvgZ are set to 0 and -1 is returned, so callers
            ' must not divide by Count.
            If Count = 0 Then
                AvgX = 0 : AvgZ = 0
                Return -1
            End If
            ' All three means share the one Count, the number of pixels whose Y passed.
            AvgX = CSng(SX / Count) : AvgZ = CSng(SZ / Count)
            Return CSng(SY / Count)
        End Function

        ''' <summary>Mean of the magnitudes of the pixels in Region (see GetBlockAvg).</summary>
        Public Shared Function GetABSBlockAvg(ByVal ImgArr As Short(,), ByVal Region As Rectangle, ByVal WidthIsCount As Boolean) As Single
            Dim Count As Integer, Sum, Min, Max As Double
            ' Absolute True makes Stats work on magnitudes. Min and Max are filled but unused.
            Stats(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Region, WidthIsCount, False), Double.MinValue, True, Count, Sum, Min, Max)
            ' The -1 sentinel can only mean an empty region, because a mean of magnitudes is never
            ' negative.
            Return If(Count = 0, -1.0F, CSng(Sum / Count))
        End Function

        Public Shared Function GetABSBlockAvg(ByVal ImgArr As Single(,), ByVal Region As Rectangle, ByVal WidthIsCount As Boolean) As Single
            Dim Count As Integer, Sum, Min, Max As Double
            ' This is the Single twin of the call above: the same magnitude mean, with -1 for no
            ' pixels.
            Stats(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Region, WidthIsCount, False), Double.MinValue, True, Count, Sum, Min, Max)
            Return If(Count = 0, -1.0F, CSng(Sum / Count))
        End Function

        ''' <summary>Sum of the pixels in Region (WidthIsCount as for GetBlockAvg).</summary>
        Public Shared Function GetBlockSum(ByVal ImgArr As Single(,), ByVal Region As Rectangle, ByVal WidthIsCount As Boolean) As Single
            Dim Count As Integer, Sum, Min, Max As Double
            ' Count is not checked here, so an empty region yields the Sum left after Stats rather
            ' than a -1 sentinel.
            Stats(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Region, WidthIsCount, False), Double.MinValue, False, Count, Sum, Min, Max)
            ' Narrowing to Single keeps about 7 significant digits. Above 16,777,216, not every
            ' integer sum is exact.
            Return CSng(Sum)
        End Function

        Public Shared Function GetBlockSum(ByVal ImgArr As Short(,), ByVal Region As Rectangle, ByVal WidthIsCount As Boolean) As Single
            Dim Count As Integer, Sum, Min, Max As Double
            ' Short pixels are summed in Double before narrowing, so the accumulation itself does
            ' not overflow Short.
            Stats(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Region, WidthIsCount, False), Double.MinValue, False, Count, Sum, Min, Max)
            Return CSng(Sum)
        End Function

        ''' <summary>Sum of the magnitudes of the pixels in Region.</summary>
        Public Shared Function GetABSBlockSum(ByVal ImgArr As Single(,), ByVal Region As Rectangle, ByVal WidthIsCount As Boolean) As Single
            Dim Count As Integer, Sum, Min, Max As Double
            ' Absolute True sums magnitudes, so values -3 and 5 give 8 instead of 2.
            Stats(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Region, WidthIsCount, False), Double.MinValue, True, Count, Sum, Min, Max)
            Return CSng(Sum)
        End Function

        Public Shared Function GetABSBlockSum(ByVal ImgArr As Short(,), ByVal Region As Rectangle, ByVal WidthIsCount As Boolean) As Single
            Dim Count As Integer, Sum, Min, Max As Double
            ' This is the Short twin: a magnitude sum over the same points as GetBlockSum.
            Stats(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Region, WidthIsCount, False), Double.MinValue, True, Count, Sum, Min, Max)
            Return CSng(Sum)
        End Function

        ''' <summary>
        ''' Median of the pixels of Region (inclusive) at or above MinValue; Average returns their
        ''' mean, rounded. -1 when there are none.
        ''' </summary>
        Public Shared Function GetBlockMedian(ByVal ImgArr As Short(,), ByVal Region As Rectangle, ByVal MinValue As Integer, ByRef Average As Integer) As Single
            ' The kept values are gathered into a list because the median needs all of them, not
            ' just a running sum.
            Dim Values As New List(Of Single)
            Dim Sum As Double = 0
            For Each pt As Point In RectPixels(Wrap(ImgArr), Region, False, False)
                ' The array is indexed as (column, row), matching pt.X and pt.Y from RectPixels.
                Dim v As Short = ImgArr(pt.X, pt.Y)
                ' Values below MinValue are dropped from both the median and the average, and a
                ' value equal to MinValue is kept.
                If v < MinValue Then Continue For
                Values.Add(v)
                Sum += v
            Next
            ' On an empty set, Average is not assigned and keeps the caller's value.
            If Values.Count = 0 Then Return -1
            ' Math.Round rounds halves to even by default. Values 2 and 3 give a mean of 2.5 and
            ' an Average of 2, while a mean of 3.5 gives 4.
            Average = CInt(Math.Round(Sum / Values.Count))
            ' The median is taken over exactly the values that fed Average.
            Return ImageProcessUnSafe.Median(Values)
        End Function

#End Region

#Region " Circles and ellipses "

        ''' <summary>Mean of the pixels in the ellipse inscribed in Region; -1 when it holds none.</summary>
        Public Shared Function GetBlockAvgEllipse(ByVal ImgArr As Single(,), ByVal Region As RectangleF) As Single
            Dim Count As Integer
            ' The point set comes from EllipsePixels instead of a rectangle, and every pixel
            ' passes the Double.MinValue threshold.
            Return Mean(Wrap(ImgArr), EllipsePixels(Wrap(ImgArr), Region), Double.MinValue, Count)
        End Function

        Public Shared Function GetBlockAvgEllipse(ByVal ImgArr As Short(,), ByVal Region As RectangleF) As Single
            Dim Count As Integer
            Return Mean(Wrap(ImgArr), EllipsePixels(Wrap(ImgArr), Region), Double.MinValue, Count)
        End Function

        ''' <summary>Mean of the ellipse pixels at or above Threshold; Count returns how many. -1 when none.</summary>
        Public Shared Function GetBlockAvgEllipse(ByVal ImgArr As Single(,), ByVal Region As RectangleF, ByVal Threshold As Single, ByRef Count As Integer) As Single
            ' Only pixels at or above Threshold are averaged, and Count reports how many of them
            ' passed.
            Return Mean(Wrap(ImgArr), EllipsePixels(Wrap(ImgArr), Region), Threshold, Count)
        End Function

        Public Shared Function GetBlockAvgEllipse(ByVal ImgArr As Short(,), ByVal Region As RectangleF, ByVal Threshold As Short, ByRef Count As Integer) As Single
            Return Mean(Wrap(ImgArr), EllipsePixels(Wrap(ImgArr), Region), Threshold, Count)
        End Function

        ''' <summary>The three channel thresholded mean of GetBlockAvg over an ellipse.</summary>
        Public Shared Function GetBlockAvgEllipse(ByVal ArrX As Single(,), ByVal ArrY As Single(,), ByVal ArrZ As Single(,), ByVal Region As RectangleF, ByVal Threshold As Single, ByRef Count As Integer, ByRef AvgX As Single, ByRef AvgZ As Single) As Single
            ' The ellipse points are taken from ArrY's bounds and reused for X and Z, exactly as
            ' in the rectangle version.
            Return MeanXYZ(Wrap(ArrX), Wrap(ArrY), Wrap(ArrZ), EllipsePixels(Wrap(ArrY), Region), Threshold, Count, AvgX, AvgZ)
        End Function

        Public Shared Function GetBlockAvgEllipse(ByVal ArrX As Short(,), ByVal ArrY As Short(,), ByVal ArrZ As Short(,), ByVal Region As RectangleF, ByVal Threshold As Short, ByRef Count As Integer, ByRef AvgX As Single, ByRef AvgZ As Single) As Single
            Return MeanXYZ(Wrap(ArrX), Wrap(ArrY), Wrap(ArrZ), EllipsePixels(Wrap(ArrY), Region), Threshold, Count, AvgX, AvgZ)
        End Function

        ''' <summary>GetBlockAvgEllipse of the circle (ellipse) inscribed in Region.</summary>
        Public Shared Function GetBlockAvgCircle(ByVal ImgArr As Single(,), ByVal Region As RectangleF) As Single
            ' The Circle names only forward to the Ellipse code, so a non-square Region gives an
            ' ellipse, not a circle.
            Return GetBlockAvgEllipse(ImgArr, Region)
        End Function

        Public Shared Function GetBlockAvgCircle(ByVal ImgArr As Single(,), ByVal Region As RectangleF, ByVal Threshold As Single, ByRef Count As Integer) As Single
            Return GetBlockAvgEllipse(ImgArr, Region, Threshold, Count)
        End Function

        Public Shared Function GetBlockAvgCircle(ByVal ImgArr As Short(,), ByVal Region As RectangleF, ByVal Threshold As Short, ByRef Count As Integer) As Single
            Return GetBlockAvgEllipse(ImgArr, Region, Threshold, Count)
        End Function

        Public Shared Function GetBlockAvgCircle(ByVal ArrX As Single(,), ByVal ArrY As Single(,), ByVal ArrZ As Single(,), ByVal Region As RectangleF, ByVal Threshold As Single, ByRef Count As Integer, ByRef AvgX As Single, ByRef AvgZ As Single) As Single
            Return GetBlockAvgEllipse(ArrX, ArrY, ArrZ, Region, Threshold, Count, AvgX, AvgZ)
        End Function

        Public Shared Function GetBlockAvgCircle(ByVal ArrX As Short(,), ByVal ArrY As Short(,), ByVal ArrZ As Short(,), ByVal Region As RectangleF, ByVal Threshold As Short, ByRef Count As Integer, ByRef AvgX As Single, ByRef AvgZ As Single) As Single
            Return GetBlockAvgEllipse(ArrX, ArrY, ArrZ, Region, Threshold, Count, AvgX, AvgZ)
        End Function

        ''' <summary>Sum of the pixels in the ellipse inscribed in Region; PixelCount returns how many.</summary>
        Public Shared Function GetBlockSumEllipse(ByVal ImgArr As Single(,), ByVal Region As RectangleF, ByRef PixelCount As Integer) As Single
            ' A signed sum is returned, and PixelCount receives how many ellipse pixels were
            ' summed.
            Return EllipseSum(Wrap(ImgArr), Region, False, PixelCount)
        End Function

        Public Shared Function GetBlockSumEllipse(ByVal ImgArr As Short(,), ByVal Region As RectangleF, ByRef PixelCount As Integer) As Single
            Return EllipseSum(Wrap(ImgArr), Region, False, PixelCount)
        End Function

        ''' <summary>Sum of the magnitudes of the ellipse pixels; PixelCount returns how many.</summary>
        Public Shared Function GetABSBlockSumEllipse(ByVal ImgArr As Single(,), ByVal Region As RectangleF, ByRef PixelCount As Integer) As Single
            ' Absolute True makes EllipseSum add magnitudes instead of signed values.
            Return EllipseSum(Wrap(ImgArr), Region, True, PixelCount)
        End Function

        Public Shared Function GetABSBlockSumEllipse(ByVal ImgArr As Short(,), ByVal Region As RectangleF, ByRef PixelCount As Integer) As Single
            Return EllipseSum(Wrap(ImgArr), Region, True, PixelCount)
        End Function

        Public Shared Function GetBlockSumCircle(ByVal ImgArr As Single(,), ByVal Region As RectangleF, ByRef PixelCount As Integer) As Single
            ' The Circle sum goes straight to EllipseSum, so it matches GetBlockSumEllipse
            ' exactly.
            Return EllipseSum(Wrap(ImgArr), Region, False, PixelCount)
        End Function

        Public Shared Function GetABSBlockSumCircle(ByVal ImgArr As Single(,), ByVal Region As RectangleF, ByRef PixelCount As Integer) As Single
            ' This is the magnitude version of the Circle sum, identical to GetABSBlockSumEllipse.
            Return EllipseSum(Wrap(ImgArr), Region, True, PixelCount)
        End Function

        Public Shared Function GetBlockSumCircle(ByVal ImgArr As Short(,), ByVal Region As RectangleF, ByRef PixelCount As Integer) As Single
            Return EllipseSum(Wrap(ImgArr), Region, False, PixelCount)
        End Function

        Public Shared Function GetABSBlockSumCircle(ByVal ImgArr As Short(,), ByVal Region As RectangleF, ByRef PixelCount As Integer) As Single
            Return EllipseSum(Wrap(ImgArr), Region, True, PixelCount)
        End Function

        ''' <summary>
        ''' PixelCount is handed directly to Stats as its count output, so the caller sees how many
        ''' pixels were summed.
        ''' </summary>
        Private Shared Function EllipseSum(ByVal P As Pixels, ByVal Region As RectangleF, ByVal Absolute As Boolean, ByRef PixelCount As Integer) As Single
            ' Min and Max are required by Stats' signature but are not used.
            Dim Sum, Min, Max As Double
            Stats(P, EllipsePixels(P, Region), Double.MinValue, Absolute, PixelCount, Sum, Min, Max)
            ' There is no empty sentinel here: an ellipse with no pixels returns the Sum as left
            ' after Stats, with PixelCount telling the caller.
            Return CSng(Sum)
        End Function

#End Region

#Region " Extremes "

        ''' <summary>The largest value in Region (inclusive; whole image when empty); Min returns the smallest.</summary>
        Public Shared Function GetMaxValue(ByVal ImgArr As Single(,), ByVal Region As Rectangle, ByRef Min As Single) As Single
            Dim Count As Integer, Sum, dMin, dMax As Double
            ' Absolute is False, so the extremes are of the signed values.
            Stats(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Region, False, True), Double.MinValue, False, Count, Sum, dMin, dMax)
            ' An empty region returns 0 and does not assign Min, so 0 cannot be told apart from a
            ' real maximum of 0 without other checks.
            If Count = 0 Then Return 0
            Min = CSng(dMin)
            Return CSng(dMax)
        End Function

        Public Shared Function GetMaxValue(ByVal ImgArr As Short(,), ByVal Region As Rectangle, ByRef Min As Short) As Short
            Dim Count As Integer, Sum, dMin, dMax As Double
            Stats(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Region, False, True), Double.MinValue, False, Count, Sum, dMin, dMax)
            If Count = 0 Then Return 0
            ' The extremes come from Short pixels, so narrowing back with CShort stays in range
            ' and exact.
            Min = CShort(dMin)
            Return CShort(dMax)
        End Function

        ''' <summary>The largest value in the ellipse inscribed in Region; Min returns the smallest.</summary>
        Public Shared Function GetMaxValueEllipse(ByVal ImgArr As Single(,), ByVal Region As RectangleF, ByRef Min As Single) As Single
            Dim Count As Integer, Sum, dMin, dMax As Double
            ' This is the same extreme search over the ellipse's points instead of a rectangle.
            Stats(Wrap(ImgArr), EllipsePixels(Wrap(ImgArr), Region), Double.MinValue, False, Count, Sum, dMin, dMax)
            ' An empty ellipse returns 0 and leaves Min as passed in.
            If Count = 0 Then Return 0
            Min = CSng(dMin)
            Return CSng(dMax)
        End Function

        Public Shared Function GetMaxValueEllipse(ByVal ImgArr As Short(,), ByVal Region As RectangleF, ByRef Min As Short) As Short
            Dim Count As Integer, Sum, dMin, dMax As Double
            Stats(Wrap(ImgArr), EllipsePixels(Wrap(ImgArr), Region), Double.MinValue, False, Count, Sum, dMin, dMax)
            If Count = 0 Then Return 0
            Min = CShort(dMin)
            Return CShort(dMax)
        End Function

        Public Shared Function GetMaxValueInCircle(ByVal ImgArr As Single(,), ByVal Region As RectangleF, ByRef Min As Single) As Single
            ' This only forwards to the ellipse version, and Region keeps its own width and
            ' height.
            Return GetMaxValueEllipse(ImgArr, Region, Min)
        End Function

        Public Shared Function GetMaxValueInCircle(ByVal ImgArr As Short(,), ByVal Region As RectangleF, ByRef Min As Short) As Short
            Return GetMaxValueEllipse(ImgArr, Region, Min)
        End Function

        ''' <summary>
        ''' The pixels of the ellipse inscribed in Region at or above Threshold (ThresholdType Floor)
        ''' or at or below it (Ceiling).
        ''' </summary>
        Public Shared Function GetPixelListEllipse(ByVal ImgArr As Short(,), ByVal Region As RectangleF, ByVal Threshold As Short, ByVal ThresholdType As Global.SybeRio.ImageProcess.ThresholdType) As List(Of Point)
            ' The points are returned in the order EllipsePixels yields them.
            Dim Result As New List(Of Point)
            For Each pt As Point In EllipsePixels(Wrap(ImgArr), Region)
                Dim v As Short = ImgArr(pt.X, pt.Y)
                ' Only Ceiling keeps values at or below Threshold. Every other ThresholdType value
                ' falls to the at-or-above test.
                If ThresholdType = Global.SybeRio.ImageProcess.ThresholdType.Ceiling Then
                    If v <= Threshold Then Result.Add(pt)
                ElseIf v >= Threshold Then
                    Result.Add(pt)
                End If
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Smallest and largest BlockSize mean in Region (inclusive; whole image when empty), and
        ''' where they are. Each pixel stands for the mean of the BlockSize window around it (cut at
        ''' the image edge).
        ''' </summary>
        Public Shared Sub FindMinMaxInRegion(ByVal ImgArr As Single(,), ByVal BlockSize As Size, ByVal Region As Rectangle, ByRef MinValue As Single, ByRef MaxValue As Single, ByRef MinLoc As Point, ByRef MaxLoc As Point)
            ' A Nothing image returns at once, leaving every ByRef output untouched.
            If ImgArr Is Nothing Then Return
            ' Without smoothing, Means is the caller's own array, and it is only read.
            Dim Means As Single(,) = ImgArr
            ' Smoothing runs only when a window dimension exceeds 1. A BlockSize of (1, 1), or of
            ' 0 or less, uses the raw pixels.
            If BlockSize.Width > 1 Or BlockSize.Height > 1 Then Means = ImageProcessUnSafe.Smooth(ImgArr, BlockSize, Nothing, Single.NegativeInfinity)
            ' Region is clipped against the smoothed array, so the points index Means directly.
            Dim P As Pixels = Wrap(Means)
            ' The sentinels make the first pixel replace both. If Region yields no pixels,
            ' MinValue stays Single.MaxValue, MaxValue stays Single.MinValue, and the locations
            ' are not assigned.
            MinValue = Single.MaxValue : MaxValue = Single.MinValue
            For Each pt As Point In RectPixels(P, Region, False, True)
                Dim v As Single = Means(pt.X, pt.Y)
                ' The strict comparison keeps the first of several equal minima in visiting order.
                If v < MinValue Then MinValue = v : MinLoc = pt
                ' This is a separate If rather than an ElseIf, so a region of one pixel sets both
                ' the maximum and the minimum from it.
                If v > MaxValue Then MaxValue = v : MaxLoc = pt
            Next
        End Sub

        Public Shared Sub FindMinMaxInRegion(ByVal ImgArr As Short(,), ByVal BlockSize As Size, ByVal Region As Rectangle, ByRef MinValue As Single, ByRef MaxValue As Single, ByRef MinLoc As Point, ByRef MaxLoc As Point)
            ' The conversion to Single happens before smoothing, so the window means keep their
            ' fractions instead of being truncated to Short.
            FindMinMaxInRegion(ImageProcessUnSafe.ToSingle(ImgArr), BlockSize, Region, MinValue, MaxValue, MinLoc, MaxLoc)
        End Sub

        ''' <summary>FindMinMaxInRegion of single pixels.</summary>
        Public Shared Sub FindMinMaxInRegion(ByVal ImgArr As Single(,), ByVal Region As Rectangle, ByRef MinValue As Single, ByRef MaxValue As Single, ByRef MinLoc As Point, ByRef MaxLoc As Point)
            ' A (1, 1) window skips Smooth, so each pixel stands for itself.
            FindMinMaxInRegion(ImgArr, New Size(1, 1), Region, MinValue, MaxValue, MinLoc, MaxLoc)
        End Sub

        ''' <summary>
        ''' Centre of the pixels of Region (inclusive) at or above Threshold, weighted by their
        ''' values. The centre of Region when there are none.
        ''' </summary>
        Public Shared Function FindCentroid(ByVal ImgArr As Single(,), ByVal Threshold As Single, ByVal Region As Rectangle) As PointF
            ' Weighted True makes each pixel pull the centre in proportion to its value.
            Return Center(Wrap(ImgArr), Threshold, Region, True)
        End Function

        Public Shared Function FindCentroid(ByVal ImgArr As Short(,), ByVal Threshold As Short, ByVal Region As Rectangle) As PointF
            Return Center(Wrap(ImgArr), Threshold, Region, True)
        End Function

        ''' <summary>Unweighted centre of the pixels of Region at or above Threshold.</summary>
        Public Shared Function FindGeometricCenter(ByVal ImgArr As Single(,), ByVal Threshold As Single, ByVal Region As Rectangle) As PointF
            ' Weighted False gives every passing pixel a weight of 1, so the result is the mean of
            ' their coordinates.
            Return Center(Wrap(ImgArr), Threshold, Region, False)
        End Function

        ''' <summary>
        ''' This is shared by FindCentroid and FindGeometricCenter. The only difference between them
        ''' is the weight of each passing pixel.
        ''' </summary>
        Private Shared Function Center(ByVal P As Pixels, ByVal Threshold As Double, ByVal Region As Rectangle, ByVal Weighted As Boolean) As PointF
            Dim SX As Double = 0, SY As Double = 0, SW As Double = 0
            For Each pt As Point In RectPixels(P, Region, False, True)
                Dim v As Double = P.Value(pt.X, pt.Y)
                ' Pixels below Threshold add nothing to any of the three sums.
                If v < Threshold Then Continue For
                Dim w As Double = If(Weighted, v, 1.0)
                ' For pixel x = 2 with value 1 and x = 4 with value 3, the weighted x is (2 + 12)
                ' / 4 = 3.5, while the unweighted x is (2 + 4) / 2 = 3.
                SX += w * pt.X : SY += w * pt.Y : SW += w
            Next
            ' Zero total weight means no pixel passed, or, when weighted, the passing values
            ' summed to 0. Either way the fallback is the middle of Region, so Region(10, 20, 4,
            ' 6) gives (12, 23).
            If SW = 0 Then Return New PointF(Region.Left + Region.Width / 2.0F, Region.Top + Region.Height / 2.0F)
            ' The coordinates are pixel indices, so the centre is in image coordinates, not
            ' relative to Region.
            Return New PointF(CSng(SX / SW), CSng(SY / SW))
        End Function

#End Region

#Region " Virtual detectors "

        ''' <summary>
        ''' Readings of virtual detectors laid over a region: discs of diameter VDSize pixels whose
        ''' centres step VDSize pixels (at least 1) from the region's top left corner, kept where the
        ''' centre lies in the region. Each reading is the mean of the disc's pixels in the image,
        ''' with UseThreshold only those at or above Threshold; a disc without such pixels gives no
        ''' reading.
        ''' </summary>
        Private Shared Function DetectorReadings(ByVal P As Pixels, ByVal Left As Double, ByVal Top As Double, ByVal Right As Double, ByVal Bottom As Double, ByVal Inside As Func(Of Integer, Integer, Boolean), ByVal VDSize As Integer, ByVal UseThreshold As Boolean, ByVal Threshold As Single) As List(Of Single)
            Dim Result As New List(Of Single)
            ' The step is at least 1, so the loops still advance when VDSize is 0 or negative.
            Dim Stp As Integer = Math.Max(1, VDSize)
            ' The radius is half of VDSize and is clamped at 0, so a non-positive VDSize gives
            ' one-pixel detectors.
            Dim r As Double = Math.Max(0, VDSize / 2.0)
            ' ri is the half-width of the square scanned around each centre. VDSize 5 gives r =
            ' 2.5 and ri = 2, which is a 5 by 5 box.
            Dim ri As Integer = CInt(Math.Floor(r))
            ' Without UseThreshold, the cut is Double.MinValue, which lets every pixel through.
            Dim Thr As Double = If(UseThreshold, Threshold, Double.MinValue)
            ' The first centre row is the first whole row at or below Top, because Top may be
            ' fractional for an ellipse.
            Dim y As Integer = CInt(Math.Ceiling(Top))
            ' The comparison with Bottom is inclusive. Region(0, 0, 10, 10) with VDSize 4 puts
            ' centres on rows 0, 4 and 8.
            While y <= Bottom
                Dim x As Integer = CInt(Math.Ceiling(Left))
                While x <= Right
                    ' Only the centre is tested against the region. The disc around it may reach
                    ' past the region and is clipped only at the image edges.
                    If Inside(x, y) Then
                        Dim Sum As Double = 0
                        Dim n As Integer = 0
                        ' The row range is clipped to the image, so detectors near an edge average
                        ' fewer pixels.
                        For yy As Integer = Math.Max(0, y - ri) To Math.Min(P.NbrRows - 1, y + ri)
                            For xx As Integer = Math.Max(0, x - ri) To Math.Min(P.NbrCols - 1, x + ri)
                                ' This keeps the pixels within r of the centre, and VB's ^ gives a
                                ' Double. With VDSize 4 (r = 2), offset (2, 0) has a squared
                                ' distance of 4 and is kept, while (2, 1) has 5 and is dropped.
                                ' The small epsilon keeps offsets that lie exactly on the circle.
                                If (xx - x) ^ 2 + (yy - y) ^ 2 > r * r + 0.000001 Then Continue For
                                Dim v As Double = P.Value(xx, yy)
                                ' Thresholding applies per pixel inside the disc, not to the final
                                ' reading.
                                If v < Thr Then Continue For
                                Sum += v : n += 1
                            Next
                        Next
                        ' A disc with no passing pixel is dropped, so there can be fewer readings
                        ' than centres.
                        If n > 0 Then Result.Add(CSng(Sum / n))
                    End If
                    ' Stepping by Stp makes neighbouring discs touch without overlapping when
                    ' VDSize is at least 1.
                    x += Stp
                End While
                y += Stp
            End While
            Return Result
        End Function

        Private Shared Function RectReadings(ByVal P As Pixels, ByVal Region As Rectangle, ByVal VDSize As Integer, ByVal UseThreshold As Boolean, ByVal Threshold As Single) As List(Of Single)
            ' Rectangle Right and Bottom are Left + Width and Top + Height, and the loops include
            ' them. So Region(0, 0, 10, 10) with VDSize 5 gets centres at 0, 5 and 10, and 10 is
            ' kept while it lies inside the image.
            Return DetectorReadings(P, Region.Left, Region.Top, Region.Right, Region.Bottom, Function(x, y) x >= 0 And y >= 0 And x < P.NbrCols And y < P.NbrRows, VDSize, UseThreshold, Threshold)
        End Function

        Private Shared Function EllipseReadings(ByVal P As Pixels, ByVal Region As RectangleF, ByVal VDSize As Integer, ByVal UseThreshold As Boolean, ByVal Threshold As Single) As List(Of Single)
            ' The ellipse centre is the middle of Region, and its semi-axes are half of Region's
            ' width and height.
            Dim cx As Double = Region.Left + Region.Width / 2.0
            Dim cy As Double = Region.Top + Region.Height / 2.0
            ' The bounds checks come first, so InEllipse is only reached for centres inside the
            ' image.
            Return DetectorReadings(P, Region.Left, Region.Top, Region.Right, Region.Bottom, Function(x, y) x >= 0 And y >= 0 And x < P.NbrCols And y < P.NbrRows AndAlso InEllipse(x, y, cx, cy, Region.Width / 2.0, Region.Height / 2.0), VDSize, UseThreshold, Threshold)
        End Function

        ''' <summary>
        ''' This returns the largest reading and reports the smallest through Min.
        ''' </summary>
        Private Shared Function MaxMin(ByVal Readings As List(Of Single), ByRef Min As Single) As Single
            ' No readings give 0 for both, which callers cannot tell from readings that really
            ' were 0.
            If Readings.Count = 0 Then
                Min = 0
                Return 0
            End If
            ' The sentinels make the first reading replace both the minimum and the maximum.
            Min = Single.MaxValue
            Dim Max As Single = Single.MinValue
            For Each v As Single In Readings
                Min = Math.Min(Min, v)
                Max = Math.Max(Max, v)
            Next
            Return Max
        End Function

        ''' <summary>
        ''' Largest virtual detector reading (see DetectorReadings) over the rectangle Region
        ''' (inclusive); Min returns the smallest. Both 0 when there is no reading.
        ''' </summary>
        Public Shared Function GetMaxMinInRectangle(ByVal ImgArr As Single(,), ByVal Region As Rectangle, ByVal VDSize As Integer, ByRef Min As Single, ByVal UseThreshold As Boolean, ByVal Threshold As Single) As Single
            ' A threshold takes effect only when UseThreshold is True, and discs with no passing
            ' pixel give no reading.
            Return MaxMin(RectReadings(Wrap(ImgArr), Region, VDSize, UseThreshold, Threshold), Min)
        End Function

        Public Shared Function GetMaxMinInRectangle(ByVal ImgArr As Short(,), ByVal Region As Rectangle, ByVal VDSize As Integer, ByRef Min As Single, ByVal UseThreshold As Boolean, ByVal Threshold As Single) As Single
            Return MaxMin(RectReadings(Wrap(ImgArr), Region, VDSize, UseThreshold, Threshold), Min)
        End Function

        ''' <summary>GetMaxMinInRectangle over the ellipse inscribed in Region.</summary>
        Public Shared Function GetMaxMinInEllipse(ByVal ImgArr As Single(,), ByVal Region As RectangleF, ByVal VDSize As Integer, ByRef Min As Single, ByVal UseThreshold As Boolean, ByVal Threshold As Single) As Single
            ' Detector centres must fall inside the ellipse, but their discs may extend outside
            ' it.
            Return MaxMin(EllipseReadings(Wrap(ImgArr), Region, VDSize, UseThreshold, Threshold), Min)
        End Function

        Public Shared Function GetMaxMinInEllipse(ByVal ImgArr As Short(,), ByVal Region As RectangleF, ByVal VDSize As Integer, ByRef Min As Single, ByVal UseThreshold As Boolean, ByVal Threshold As Single) As Single
            Return MaxMin(EllipseReadings(Wrap(ImgArr), Region, VDSize, UseThreshold, Threshold), Min)
        End Function

        Public Shared Function GetMaxMinInCircle(ByVal ImgArr As Single(,), ByVal Region As RectangleF, ByVal VDSize As Integer, ByRef Min As Single, ByVal UseThreshold As Boolean, ByVal Threshold As Single) As Single
            ' This forwards to the ellipse version, so a non-square Region gives an ellipse.
            Return GetMaxMinInEllipse(ImgArr, Region, VDSize, Min, UseThreshold, Threshold)
        End Function

        Public Shared Function GetMaxMinInCircle(ByVal ImgArr As Short(,), ByVal Region As RectangleF, ByVal VDSize As Integer, ByRef Min As Single, ByVal UseThreshold As Boolean, ByVal Threshold As Single) As Single
            Return GetMaxMinInEllipse(ImgArr, Region, VDSize, Min, UseThreshold, Threshold)
        End Function

        ''' <summary>
        ''' Population standard deviation of the virtual detector readings over the rectangle
        ''' Region (inclusive), using the pixels at or above Threshold; Values returns the readings.
        ''' </summary>
        Public Shared Function GetStdDevInRectangle(ByVal ImgArr As Single(,), ByVal Region As Rectangle, ByVal VDSize As Integer, ByRef Values As List(Of Single), ByVal Threshold As Single) As Single
            ' Values is replaced by a new list of readings, so the caller can inspect the exact
            ' numbers behind the result.
            Values = RectReadings(Wrap(ImgArr), Region, VDSize, True, Threshold)
            Dim m As Single
            ' m receives CalcStdDev's second output, which is discarded here.
            Return CalcStdDev(Values, m)
        End Function

        Public Shared Function GetStdDevInRectangle(ByVal ImgArr As Short(,), ByVal Region As Rectangle, ByVal VDSize As Integer, ByRef Values As List(Of Single), ByVal Threshold As Single) As Single
            Values = RectReadings(Wrap(ImgArr), Region, VDSize, True, Threshold)
            ' The Short pixels widen to Double when read, so the readings are fractional means.
            Dim m As Single
            Return CalcStdDev(Values, m)
        End Function

        ''' <summary>GetStdDevInRectangle using every pixel.</summary>
        Public Shared Function GetStdDevInRectangle(ByVal ImgArr As Short(,), ByVal Region As Rectangle, ByVal VDSize As Integer, ByRef Values As List(Of Single)) As Single
            ' UseThreshold is False, so the 0 passed as Threshold is never applied.
            Values = RectReadings(Wrap(ImgArr), Region, VDSize, False, 0)
            Dim m As Single
            Return CalcStdDev(Values, m)
        End Function

        ''' <summary>GetStdDevInRectangle over the ellipse inscribed in Region.</summary>
        Public Shared Function GetStdDevInEllipse(ByVal ImgArr As Single(,), ByVal Region As RectangleF, ByVal VDSize As Integer, ByRef Values As List(Of Single), ByVal Threshold As Single) As Single
            ' These are the readings of detectors centred inside the ellipse, with Threshold
            ' applied to each disc's pixels.
            Values = EllipseReadings(Wrap(ImgArr), Region, VDSize, True, Threshold)
            Dim m As Single
            Return CalcStdDev(Values, m)
        End Function

        Public Shared Function GetStdDevInEllipse(ByVal ImgArr As Short(,), ByVal Region As RectangleF, ByVal VDSize As Integer, ByRef Values As List(Of Single), ByVal Threshold As Single) As Single
            ' This is the Short twin, with the same readings and the same treatment of discs that
            ' have no passing pixel.
            Values = EllipseReadings(Wrap(ImgArr), Region, VDSize, True, Threshold)
            Dim m As Single
            Return CalcStdDev(Values, m)
        End Function

        Public Shared Function GetStdDevInCircle(ByVal ImgArr As Single(,), ByVal Region As RectangleF, ByVal VDSize As Integer, ByRef Values As List(Of Single), ByVal Threshold As Single) As Single
            ' This forwards unchanged to GetStdDevInEllipse.
            Return GetStdDevInEllipse(ImgArr, Region, VDSize, Values, Threshold)
        End Function

        Public Shared Function GetStdDevInCircle(ByVal ImgArr As Short(,), ByVal Region As RectangleF, ByVal VDSize As Integer, ByRef Values As List(Of Single), ByVal Threshold As Single) As Single
            ' This forwards unchanged to the Short GetStdDevInEllipse.
            Return GetStdDevInEllipse(ImgArr, Region, VDSize, Values, Threshold)
        End Function

#End Region

    End Class

End Namespace
