Imports System.Drawing

Namespace Global.SybeRioCS

    ''' <summary>
    ''' Array level helpers for SybeRio's measurement and image classes: conversions, statistics of
    ''' regions and virtual detectors. Arrays are indexed (Col, Row). A Rectangle region is read
    ''' inclusively (Right and Bottom on the last pixel) and clipped to the image, except where a
    ''' member says its width and height are pixel counts. An empty region (Nothing) means the whole
    ''' image where a member says so. Ellipses and circles are the ellipse inscribed in their
    ''' bounding RectangleF: centre (Left + Width / 2, Top + Height / 2), semi-axes Width / 2 and
    ''' Height / 2.
    ''' </summary>
    Partial Public Class UnSafe

#Region " Pixel access "

        ''' <summary>Read access to a Short or Single image, so the statistics are written once.</summary>
        Private MustInherit Class Pixels
            Public MustOverride ReadOnly Property NbrCols As Integer
            Public MustOverride ReadOnly Property NbrRows As Integer
            Public MustOverride Function Value(ByVal x As Integer, ByVal y As Integer) As Double
        End Class

        Private NotInheritable Class ShortPixels
            Inherits Pixels
            Private ReadOnly mArr As Short(,)
            Public Sub New(ByVal Arr As Short(,))
                mArr = Arr
            End Sub
            Public Overrides ReadOnly Property NbrCols As Integer
                Get
                    Return mArr.GetUpperBound(0) + 1
                End Get
            End Property
            Public Overrides ReadOnly Property NbrRows As Integer
                Get
                    Return mArr.GetUpperBound(1) + 1
                End Get
            End Property
            Public Overrides Function Value(ByVal x As Integer, ByVal y As Integer) As Double
                Return mArr(x, y)
            End Function
        End Class

        Private NotInheritable Class SinglePixels
            Inherits Pixels
            Private ReadOnly mArr As Single(,)
            Public Sub New(ByVal Arr As Single(,))
                mArr = Arr
            End Sub
            Public Overrides ReadOnly Property NbrCols As Integer
                Get
                    Return mArr.GetUpperBound(0) + 1
                End Get
            End Property
            Public Overrides ReadOnly Property NbrRows As Integer
                Get
                    Return mArr.GetUpperBound(1) + 1
                End Get
            End Property
            Public Overrides Function Value(ByVal x As Integer, ByVal y As Integer) As Double
                Return mArr(x, y)
            End Function
        End Class

        Private Shared Function Wrap(ByVal Arr As Short(,)) As Pixels
            If Arr Is Nothing Then Return Nothing
            Return New ShortPixels(Arr)
        End Function

        Private Shared Function Wrap(ByVal Arr As Single(,)) As Pixels
            If Arr Is Nothing Then Return Nothing
            Return New SinglePixels(Arr)
        End Function

        ''' <summary>The pixels of a region as a list of positions, clipped to the image.</summary>
        Private Shared Function RectPixels(ByVal P As Pixels, ByVal Region As Rectangle, ByVal WidthIsCount As Boolean, ByVal EmptyIsWhole As Boolean) As List(Of Point)
            Dim Result As New List(Of Point)
            Dim L, T, R, B As Integer
            If EmptyIsWhole And Region.Width = 0 And Region.Height = 0 Then
                L = 0 : T = 0 : R = P.NbrCols - 1 : B = P.NbrRows - 1
            Else
                L = Math.Max(0, Region.Left)
                T = Math.Max(0, Region.Top)
                R = Math.Min(P.NbrCols - 1, If(WidthIsCount, Region.Right - 1, Region.Right))
                B = Math.Min(P.NbrRows - 1, If(WidthIsCount, Region.Bottom - 1, Region.Bottom))
            End If
            For y As Integer = T To B
                For x As Integer = L To R
                    Result.Add(New Point(x, y))
                Next
            Next
            Return Result
        End Function

        ''' <summary>The pixels inside the ellipse inscribed in Region, clipped to the image.</summary>
        Private Shared Function EllipsePixels(ByVal P As Pixels, ByVal Region As RectangleF) As List(Of Point)
            Dim Result As New List(Of Point)
            Dim cx As Double = Region.Left + Region.Width / 2.0
            Dim cy As Double = Region.Top + Region.Height / 2.0
            Dim a As Double = Region.Width / 2.0
            Dim b As Double = Region.Height / 2.0
            For y As Integer = Math.Max(0, CInt(Math.Floor(Region.Top))) To Math.Min(P.NbrRows - 1, CInt(Math.Ceiling(Region.Bottom)))
                For x As Integer = Math.Max(0, CInt(Math.Floor(Region.Left))) To Math.Min(P.NbrCols - 1, CInt(Math.Ceiling(Region.Right)))
                    If InEllipse(x, y, cx, cy, a, b) Then Result.Add(New Point(x, y))
                Next
            Next
            Return Result
        End Function

        Private Shared Function InEllipse(ByVal x As Double, ByVal y As Double, ByVal cx As Double, ByVal cy As Double, ByVal a As Double, ByVal b As Double) As Boolean
            Dim dx As Double = x - cx
            Dim dy As Double = y - cy
            Dim tx As Double = If(a > 0, (dx / a) ^ 2, If(Math.Abs(dx) < 0.000001, 0.0, 2.0))
            Dim ty As Double = If(b > 0, (dy / b) ^ 2, If(Math.Abs(dy) < 0.000001, 0.0, 2.0))
            Return tx + ty <= 1.000001
        End Function

        ''' <summary>
        ''' Mean, count, minimum and maximum of the listed pixels whose value is at least Threshold;
        ''' Absolute takes magnitudes. An empty selection gives a count of 0.
        ''' </summary>
        Private Shared Sub Stats(ByVal P As Pixels, ByVal Pts As List(Of Point), ByVal Threshold As Double, ByVal Absolute As Boolean, ByRef Count As Integer, ByRef Sum As Double, ByRef Min As Double, ByRef Max As Double)
            Count = 0 : Sum = 0 : Min = Double.MaxValue : Max = Double.MinValue
            For Each pt As Point In Pts
                Dim v As Double = P.Value(pt.X, pt.Y)
                If Absolute Then v = Math.Abs(v)
                If v < Threshold Then Continue For
                Count += 1
                Sum += v
                If v < Min Then Min = v
                If v > Max Then Max = v
            Next
        End Sub

        Private Shared Function Mean(ByVal P As Pixels, ByVal Pts As List(Of Point), ByVal Threshold As Double, ByRef Count As Integer) As Single
            Dim Sum, Min, Max As Double
            Stats(P, Pts, Threshold, False, Count, Sum, Min, Max)
            Return If(Count = 0, -1.0F, CSng(Sum / Count))
        End Function

#End Region

#Region " Conversions "

        ''' <summary>Single values from counts: each value times ScaleFactor.</summary>
        Public Shared Function ShortToSingle(ByVal ImgArr As Short(,), ByVal ScaleFactor As Single) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Single
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    Result(x, y) = ImgArr(x, y) * ScaleFactor
                Next
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Counts from Single values, scaled so the largest magnitude becomes 32767. ScaleFactor
        ''' returns the counts per unit used (0 when every value is 0, which then gives all 0).
        ''' </summary>
        Public Shared Function SingleToShort(ByVal ImgArr As Single(,), ByRef ScaleFactor As Single) As Short(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim MaxAbs As Double = 0
            For Each v As Single In ImgArr
                MaxAbs = Math.Max(MaxAbs, Math.Abs(v))
            Next
            ScaleFactor = If(MaxAbs > 0, CSng(Short.MaxValue / MaxAbs), 0.0F)
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Short
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    Result(x, y) = ImageProcessUnSafe.ClampShort(ImgArr(x, y) * CDbl(ScaleFactor))
                Next
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Counts from Single values at ScaleFactor units per count (count = value / ScaleFactor,
        ''' limited to the Short range). A ScaleFactor of 0 or below is first chosen so that the
        ''' peak becomes 32767, and returned: the peak is the largest magnitude, or with NumSigmas
        ''' above 0 the mean plus NumSigmas standard deviations, so a few bright pixels do not take
        ''' up the range (they are limited instead). An image of zeros gets a ScaleFactor of 1.
        ''' </summary>
        Public Shared Function SingleToShort(ByVal ImgArr As Single(,), ByVal NumSigmas As Single, ByRef ScaleFactor As Single) As Short(,)
            If ImgArr Is Nothing Then Return Nothing
            If ScaleFactor <= 0 Then
                Dim Peak As Double
                If NumSigmas > 0 Then
                    Dim Mean As Single
                    Dim Sd As Single = CalcStdDev(ImgArr, Mean)
                    Peak = Mean + NumSigmas * Sd
                Else
                    For Each v As Single In ImgArr
                        Peak = Math.Max(Peak, Math.Abs(v))
                    Next
                End If
                ScaleFactor = If(Peak > 0, CSng(Peak / Short.MaxValue), 1.0F)
            End If
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Short
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    Result(x, y) = ImageProcessUnSafe.ClampShort(ImgArr(x, y) / CDbl(ScaleFactor))
                Next
            Next
            Return Result
        End Function

        ''' <summary>Unsigned counts to Short; values above 32767 are limited to 32767.</summary>
        Public Shared Function UShortToShort(ByVal ImgArr As UShort(,)) As Short(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Short
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    Result(x, y) = CShort(Math.Min(CInt(ImgArr(x, y)), Short.MaxValue))
                Next
            Next
            Return Result
        End Function

        ''' <summary>The raw bytes of the array, in memory order; ByteToShort reverses it.</summary>
        Public Shared Function ShortToByte(ByVal ImgArr As Short(,)) As Byte()
            Return ToBytes(ImgArr)
        End Function

        ''' <summary>The raw bytes of the array, in memory order; ByteToSingle reverses it.</summary>
        Public Shared Function SingleToByte(ByVal ImgArr As Single(,)) As Byte()
            Return ToBytes(ImgArr)
        End Function

        Public Shared Function SingleToByte(ByVal Values As Single()) As Byte()
            Return ToBytes(Values)
        End Function

        ''' <summary>The raw bytes of the array; ByteToInteger reverses it.</summary>
        Public Shared Function IntegerToByte(ByVal Values As Integer()) As Byte()
            Return ToBytes(Values)
        End Function

        Public Shared Function ByteToShort(ByVal Bytes As Byte(), ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Short(,)
            Dim Result(NbrCols - 1, NbrRows - 1) As Short
            Buffer.BlockCopy(Bytes, 0, Result, 0, Math.Min(Bytes.Length, Buffer.ByteLength(Result)))
            Return Result
        End Function

        Public Shared Function ByteToUShort(ByVal Bytes As Byte(), ByVal NbrCols As Integer, ByVal NbrRows As Integer) As UShort(,)
            Dim Result(NbrCols - 1, NbrRows - 1) As UShort
            Buffer.BlockCopy(Bytes, 0, Result, 0, Math.Min(Bytes.Length, Buffer.ByteLength(Result)))
            Return Result
        End Function

        Public Shared Function ByteToSingle(ByVal Bytes As Byte(), ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single(,)
            Dim Result(NbrCols - 1, NbrRows - 1) As Single
            Buffer.BlockCopy(Bytes, 0, Result, 0, Math.Min(Bytes.Length, Buffer.ByteLength(Result)))
            Return Result
        End Function

        Public Shared Function ByteToInteger(ByVal Bytes As Byte()) As Integer()
            Dim Result(Bytes.Length \ 4 - 1) As Integer
            Buffer.BlockCopy(Bytes, 0, Result, 0, Result.Length * 4)
            Return Result
        End Function

        Private Shared Function ToBytes(ByVal Values As Array) As Byte()
            If Values Is Nothing Then Return Nothing
            Dim Result(Buffer.ByteLength(Values) - 1) As Byte
            Buffer.BlockCopy(Values, 0, Result, 0, Result.Length)
            Return Result
        End Function

        ''' <summary>
        ''' Resamples the image bilinearly so that its upper bounds become NewSize (the result has
        ''' NewSize.Width + 1 columns and NewSize.Height + 1 rows); the corner pixels stay on the
        ''' corners.
        ''' </summary>
        Public Shared Function InterpolateImage(ByVal ImgArr As Single(,), ByVal NewSize As Size) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim MaxX As Integer = ImgArr.GetUpperBound(0)
            Dim MaxY As Integer = ImgArr.GetUpperBound(1)
            Dim Result(NewSize.Width, NewSize.Height) As Single
            For y As Integer = 0 To NewSize.Height
                Dim sy As Double = If(NewSize.Height = 0, 0.0, y * CDbl(MaxY) / NewSize.Height)
                For x As Integer = 0 To NewSize.Width
                    Dim sx As Double = If(NewSize.Width = 0, 0.0, x * CDbl(MaxX) / NewSize.Width)
                    Result(x, y) = ImageProcessUnSafe.Sample(ImgArr, Math.Min(sx, MaxX), Math.Min(sy, MaxY))
                Next
            Next
            Return Result
        End Function

        Public Shared Function InterpolateImage(ByVal ImgArr As Short(,), ByVal NewSize As Size) As Short(,)
            Return ImageProcessUnSafe.ToShort(InterpolateImage(ImageProcessUnSafe.ToSingle(ImgArr), NewSize))
        End Function

        ''' <summary>
        ''' Converts counts to values (times ScaleFactor) and moves the image by (ShiftX, ShiftY)
        ''' pixels with bilinear interpolation (see ImageProcessUnSafe.Shift).
        ''' </summary>
        Public Shared Function shiftArray(ByVal ImgArr As Short(,), ByVal ShiftX As Single, ByVal ShiftY As Single, ByVal ScaleFactor As Single) As Single(,)
            Return ImageProcessUnSafe.Shift(ShortToSingle(ImgArr, ScaleFactor), ShiftX, ShiftY)
        End Function

        ''' <summary>
        ''' Adds one colour calibrated image to the tristimulus sums, in place: X += Img·cX·Scale,
        ''' Y += Img·cY·Scale, Z += Img·cZ·Scale.
        ''' </summary>
        Public Shared Sub ColorCalArrayScale(ByVal Img As Short(,), ByVal X As Single(,), ByVal Y As Single(,), ByVal Z As Single(,), ByVal cX As Single, ByVal cY As Single, ByVal cZ As Single, ByVal Scale As Single)
            For r As Integer = 0 To Img.GetUpperBound(1)
                For c As Integer = 0 To Img.GetUpperBound(0)
                    Dim v As Single = Img(c, r) * Scale
                    X(c, r) += v * cX
                    Y(c, r) += v * cY
                    Z(c, r) += v * cZ
                Next
            Next
        End Sub

        ''' <summary>ColorCalArrayScale for an image already in values (Scale 1).</summary>
        Public Shared Sub ColorCalArrayScale(ByVal Img As Single(,), ByVal X As Single(,), ByVal Y As Single(,), ByVal Z As Single(,), ByVal cX As Single, ByVal cY As Single, ByVal cZ As Single)
            For r As Integer = 0 To Img.GetUpperBound(1)
                For c As Integer = 0 To Img.GetUpperBound(0)
                    Dim v As Single = Img(c, r)
                    X(c, r) += v * cX
                    Y(c, r) += v * cY
                    Z(c, r) += v * cZ
                Next
            Next
        End Sub

#End Region

#Region " Whole array operations "

        ''' <summary>Multiplies every value by ScaleFactor, in place.</summary>
        Public Shared Sub ScaleArray(ByVal ImgArr As Single(,), ByVal ScaleFactor As Double)
            If ImgArr Is Nothing Then Return
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    ImgArr(x, y) = CSng(ImgArr(x, y) * ScaleFactor)
                Next
            Next
        End Sub

        Public Shared Sub InitializeImage(ByVal ImgArr As Single(,), ByVal Value As Single)
            ImageProcessUnSafe.InitializeImage(ImgArr, Value)
        End Sub

        Public Shared Sub InitializeImage(ByVal ImgArr As Short(,), ByVal Value As Short)
            If ImgArr Is Nothing Then Return
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    ImgArr(x, y) = Value
                Next
            Next
        End Sub

        ''' <summary>The sum of all values.</summary>
        Public Shared Function PixelSum(ByVal ImgArr As Single(,)) As Double
            Dim Sum As Double = 0
            For Each v As Single In ImgArr
                Sum += v
            Next
            Return Sum
        End Function

        ''' <summary>The sum of the values above Threshold; PixelCount returns how many there are.</summary>
        Public Shared Function GetPixelSum(ByVal ImgArr As Single(,), ByVal Threshold As Single, ByRef PixelCount As Integer) As Single
            Dim Sum As Double = 0
            PixelCount = 0
            For Each v As Single In ImgArr
                If v > Threshold Then Sum += v : PixelCount += 1
            Next
            Return CSng(Sum)
        End Function

        Public Shared Function GetPixelSum(ByVal ImgArr As Short(,), ByVal Threshold As Short, ByRef PixelCount As Integer) As Long
            Dim Sum As Long = 0
            PixelCount = 0
            For Each v As Short In ImgArr
                If v > Threshold Then Sum += v : PixelCount += 1
            Next
            Return Sum
        End Function

        ''' <summary>The largest value of the three arrays (those given); Min returns the smallest.</summary>
        Public Shared Function GetMaxValue(ByVal ArrX As Single(,), ByVal ArrY As Single(,), ByVal ArrZ As Single(,), ByRef Min As Single) As Single
            Dim Max As Single = Single.MinValue
            Min = Single.MaxValue
            For Each Arr As Single(,) In New List(Of Single(,)) From {ArrX, ArrY, ArrZ}
                If Arr Is Nothing Then Continue For
                For Each v As Single In Arr
                    If v > Max Then Max = v
                    If v < Min Then Min = v
                Next
            Next
            Return Max
        End Function

        Public Shared Function GetPixelSum(ByVal ImgArr As UShort(,), ByVal Threshold As Integer, ByRef PixelCount As Integer) As Long
            Dim Sum As Long = 0
            PixelCount = 0
            For Each v As UShort In ImgArr
                If v > Threshold Then Sum += v : PixelCount += 1
            Next
            Return Sum
        End Function

        ''' <summary>The smallest value.</summary>
        Public Shared Function GetMinValue(ByVal ImgArr As Single(,)) As Single
            Dim Min As Single = Single.MaxValue
            For Each v As Single In ImgArr
                If v < Min Then Min = v
            Next
            Return Min
        End Function

        ''' <summary>The largest value; Min returns the smallest.</summary>
        Public Shared Function GetMaxValue(ByVal ImgArr As Single(,), ByRef Min As Single) As Single
            Dim Max As Single = Single.MinValue
            Min = Single.MaxValue
            For Each v As Single In ImgArr
                If v > Max Then Max = v
                If v < Min Then Min = v
            Next
            Return Max
        End Function

        ''' <summary>
        ''' The mean of all values; Min and Max return the extremes.
        ''' </summary>
        Public Shared Function GetAvgValue(ByVal ImgArr As Single(,), ByRef Min As Single, ByRef Max As Single) As Single
            Dim Sum, dMin, dMax As Double
            Dim Count As Integer
            Stats(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Nothing, False, True), Double.MinValue, False, Count, Sum, dMin, dMax)
            Min = CSng(dMin) : Max = CSng(dMax)
            Return If(Count = 0, 0.0F, CSng(Sum / Count))
        End Function

        Public Shared Function GetAvgValue(ByVal ImgArr As Short(,), ByRef Min As Short, ByRef Max As Short) As Single
            Dim Sum, dMin, dMax As Double
            Dim Count As Integer
            Stats(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Nothing, False, True), Double.MinValue, False, Count, Sum, dMin, dMax)
            If Count = 0 Then Return 0
            Min = CShort(dMin) : Max = CShort(dMax)
            Return CSng(Sum / Count)
        End Function

        ''' <summary>
        ''' The mean of the values above Threshold; StdDev and Avg return their standard deviation
        ''' and mean.
        ''' </summary>
        Public Shared Function GetAvgValue(ByVal ImgArr As Single(,), ByVal Threshold As Single, ByRef StdDev As Single, ByRef Avg As Single) As Single
            Dim Values As New List(Of Single)
            For Each v As Single In ImgArr
                If v > Threshold Then Values.Add(v)
            Next
            StdDev = CalcStdDev(Values, Avg)
            Return Avg
        End Function

        Public Shared Function GetAvgValue(ByVal ImgArr As Short(,), ByVal Threshold As Short, ByRef StdDev As Short, ByRef Avg As Short) As Single
            Dim Values As New List(Of Single)
            For Each v As Short In ImgArr
                If v > Threshold Then Values.Add(v)
            Next
            Dim m As Single
            StdDev = ImageProcessUnSafe.ClampShort(CalcStdDev(Values, m))
            Avg = ImageProcessUnSafe.ClampShort(m)
            Return m
        End Function

        ''' <summary>
        ''' Population standard deviation of all values; Mean returns their mean.
        ''' </summary>
        Public Shared Function CalcStdDev(ByVal ImgArr As Single(,), ByRef Mean As Single) As Single
            Return CalcStdDev(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Nothing, False, True), Mean)
        End Function

        Public Shared Function CalcStdDev(ByVal ImgArr As Short(,), ByRef Mean As Single) As Single
            Return CalcStdDev(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Nothing, False, True), Mean)
        End Function

        ''' <summary>CalcStdDev of the pixels in Rect (whole image when empty).</summary>
        Public Shared Function CalcStdDev(ByVal ImgArr As Single(,), ByVal Rect As Rectangle, ByRef Mean As Single) As Single
            Return CalcStdDev(Wrap(ImgArr), RectPixels(Wrap(ImgArr), Rect, False, True), Mean)
        End Function

        ''' <summary>Population standard deviation of a list; Mean returns its mean (0 for an empty list).</summary>
        Public Shared Function CalcStdDev(ByVal Values As List(Of Single), ByRef Mean As Single) As Single
            Mean = 0
            If Values Is Nothing OrElse Values.Count = 0 Then Return 0
            Dim Sum As Double = 0
            For Each v As Single In Values
                Sum += v
            Next
            Dim m As Double = Sum / Values.Count
            Dim SumSq As Double = 0
            For Each v As Single In Values
                SumSq += (v - m) * (v - m)
            Next
            Mean = CSng(m)
            Return CSng(Math.Sqrt(SumSq / Values.Count))
        End Function

        Private Shared Function CalcStdDev(ByVal P As Pixels, ByVal Pts As List(Of Point), ByRef Mean As Single) As Single
            Dim Values As New List(Of Single)(Pts.Count)
            For Each pt As Point In Pts
                Values.Add(CSng(P.Value(pt.X, pt.Y)))
            Next
            Return CalcStdDev(Values, Mean)
        End Function

        ''' <summary>
        ''' Histogram of a Short image with one bin per count 0 to its highest value, as RiImageStats
        ''' keeps it (negative values go to bin 0). TotalGray returns the sum of all values.
        ''' </summary>
        Public Shared Function CreateHistogramShort(ByVal ImgArr As Short(,), ByRef TotalGray As Double) As Integer()
            Dim Histogram(Short.MaxValue) As Integer
            Dim MaxGray As Short = 0
            TotalGray = 0
            For Each v As Short In ImgArr
                Histogram(Math.Max(0S, v)) += 1
                TotalGray += v
                If v > MaxGray Then MaxGray = v
            Next
            ReDim Preserve Histogram(MaxGray)
            Return Histogram
        End Function

        ''' <summary>Histogram of an unsigned image with one bin per count 0 to its highest value.</summary>
        Public Shared Function CreateHistogramUShort(ByVal ImgArr As UShort(,)) As Integer()
            Dim Histogram(UShort.MaxValue) As Integer
            Dim MaxGray As UShort = 0
            For Each v As UShort In ImgArr
                Histogram(v) += 1
                If v > MaxGray Then MaxGray = v
            Next
            ReDim Preserve Histogram(MaxGray)
            Return Histogram
        End Function

#End Region

#Region " Ranges "

        ''' <summary>A range of whole numbers Start to End, both included, that can be split for parallel loops.</summary>
        Public Class Range
            Private ReadOnly mStart As Integer
            Private ReadOnly mEnd As Integer

            Public Sub New(ByVal Start As Integer, ByVal [End] As Integer)
                mStart = Start
                mEnd = [End]
            End Sub

            Public ReadOnly Property Start As Integer
                Get
                    Return mStart
                End Get
            End Property

            Public ReadOnly Property [End] As Integer
                Get
                    Return mEnd
                End Get
            End Property

            ''' <summary>
            ''' Splits the range into at most Count consecutive parts of nearly equal length that
            ''' together cover it once.
            ''' </summary>
            Public Function CreateSubRanges(ByVal Count As Integer) As List(Of Range)
                Dim Result As New List(Of Range)
                Dim Length As Integer = mEnd - mStart + 1
                If Length <= 0 Then Return Result
                Count = Math.Max(1, Math.Min(Count, Length))
                Dim First As Integer = mStart
                For i As Integer = 0 To Count - 1
                    Dim PartLength As Integer = Length \ Count + If(i < Length Mod Count, 1, 0)
                    Result.Add(New Range(First, First + PartLength - 1))
                    First += PartLength
                Next
                Return Result
            End Function
        End Class

#End Region

    End Class

End Namespace
