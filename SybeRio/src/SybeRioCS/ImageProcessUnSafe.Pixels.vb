Imports System.Drawing

Namespace Global.SybeRioCS

    Partial Public Class ImageProcessUnSafe

#Region " In place point operations "

        ''' <summary>Replaces every value by its absolute value, in place.</summary>
        Public Shared Sub Abs(ByVal ImgArr As Single(,))
            ' Nothing passed for a Rectangle is its default value, with all fields zero, the same
            ' as New Rectangle() in the ThresholdImage overloads; the region GetBounds makes of it
            ' decides which pixels change.
            Abs(ImgArr, Nothing)
        End Sub

        ''' <summary>
        ''' Arrays are indexed (x, y): the first dimension is the column and the second is the row,
        ''' as in every method here.
        ''' </summary>
        Public Shared Sub Abs(ByVal ImgArr As Single(,), ByVal Rect As Rectangle)
            If ImgArr Is Nothing Then Return
            Dim L, T, R, B As Integer
            ' GetBounds gets the width and height (upper bound plus one) and fills L, T, R and B
            ' by reference; the loops below treat all four as inclusive, so R and B are the last
            ' column and row touched.
            GetBounds(Rect, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1, L, T, R, B)
            ' Rows are the outer loop and columns the inner one; if T is past B or L is past R,
            ' the loops run zero times and the array is left unchanged.
            For y As Integer = T To B
                For x As Integer = L To R
                    ImgArr(x, y) = Math.Abs(ImgArr(x, y))
                Next
            Next
        End Sub

        ''' <summary>In place; -32768 becomes 32767.</summary>
        Public Shared Sub Abs(ByVal ImgArr As Short(,))
            ' Passes the default, all zero Rectangle, as the parameterless Single overload does.
            Abs(ImgArr, Nothing)
        End Sub

        Public Shared Sub Abs(ByVal ImgArr As Short(,), ByVal Rect As Rectangle)
            If ImgArr Is Nothing Then Return
            Dim L, T, R, B As Integer
            GetBounds(Rect, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1, L, T, R, B)
            For y As Integer = T To B
                For x As Integer = L To R
                    ' Widening to Integer first matters here: Math.Abs on a Short of -32768 throws
                    ' OverflowException, while the Integer form returns 32768, which ClampShort
                    ' then turns back into a Short.
                    ImgArr(x, y) = ClampShort(Math.Abs(CInt(ImgArr(x, y))))
                Next
            Next
        End Sub

        ''' <summary>Changes the sign of every value in Rect, in place.</summary>
        Public Shared Sub Negate(ByVal ImgArr As Single(,), ByVal Rect As Rectangle)
            If ImgArr Is Nothing Then Return
            Dim L, T, R, B As Integer
            GetBounds(Rect, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1, L, T, R, B)
            For y As Integer = T To B
                For x As Integer = L To R
                    ' Single negation cannot overflow: infinity becomes minus infinity and NaN
                    ' stays NaN.
                    ImgArr(x, y) = -ImgArr(x, y)
                Next
            Next
        End Sub

        ''' <summary>
        ''' The Short form of Negate over the region from GetBounds.
        ''' </summary>
        Public Shared Sub Negate(ByVal ImgArr As Short(,), ByVal Rect As Rectangle)
            If ImgArr Is Nothing Then Return
            Dim L, T, R, B As Integer
            GetBounds(Rect, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1, L, T, R, B)
            For y As Integer = T To B
                For x As Integer = L To R
                    ' Negating the Short directly would overflow for -32768, so the value is
                    ' widened first; ClampShort takes 32768 back to a Short, and every other value
                    ' negates exactly, for example -100 to 100.
                    ImgArr(x, y) = ClampShort(-CInt(ImgArr(x, y)))
                Next
            Next
        End Sub

        ''' <summary>
        ''' Turns the values in Rect upside down within their own range, in place: v becomes
        ''' Min + Max - v, with Min and Max taken over Rect, so the darkest pixel becomes the
        ''' brightest.
        ''' </summary>
        Public Shared Sub InvertImage(ByVal ImgArr As Single(,), ByVal Rect As Rectangle)
            If ImgArr Is Nothing Then Return
            Dim L, T, R, B As Integer
            GetBounds(Rect, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1, L, T, R, B)
            ' Min and Max start at the far ends of the range, so the first pixel replaces both; if
            ' the region holds no pixels they keep these values, but the second pass then writes
            ' nothing either.
            Dim Min As Single = Single.MaxValue, Max As Single = Single.MinValue
            For y As Integer = T To B
                For x As Integer = L To R
                    Min = Math.Min(Min, ImgArr(x, y))
                    Max = Math.Max(Max, ImgArr(x, y))
                Next
            Next
            ' The second pass must start only after the first has finished, because writing while
            ' still scanning would move Min and Max partway through. Example: values 10, 50 and
            ' 200 give Min 10 and Max 200 and become 200, 160 and 10.
            For y As Integer = T To B
                For x As Integer = L To R
                    ImgArr(x, y) = Min + Max - ImgArr(x, y)
                Next
            Next
        End Sub

        Public Shared Sub InvertImage(ByVal ImgArr As Short(,), ByVal Rect As Rectangle)
            If ImgArr Is Nothing Then Return
            Dim L, T, R, B As Integer
            GetBounds(Rect, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1, L, T, R, B)
            ' Integer accumulators let Min + Max below reach 65534 or -65536 without overflowing a
            ' Short.
            Dim Min As Integer = Integer.MaxValue, Max As Integer = Integer.MinValue
            For y As Integer = T To B
                For x As Integer = L To R
                    Min = Math.Min(Min, CInt(ImgArr(x, y)))
                    Max = Math.Max(Max, CInt(ImgArr(x, y)))
                Next
            Next
            For y As Integer = T To B
                For x As Integer = L To R
                    ' Since v lies between Min and Max, Min + Max - v does too, so the result
                    ' stays in the region's own range and fits a Short.
                    ImgArr(x, y) = ClampShort(Min + Max - CInt(ImgArr(x, y)))
                Next
            Next
        End Sub

        ''' <summary>
        ''' Replaces each value v by LUT(v), in place. Values below 0 use LUT(0) and values past the
        ''' end of the table use its last entry.
        ''' </summary>
        Public Shared Sub ApplyLUT(ByVal ImgArr As Short(,), ByVal LUT As Short())
            ' Passes the default, all zero Rectangle as the region.
            ApplyLUT(ImgArr, LUT, Nothing)
        End Sub

        Public Shared Sub ApplyLUT(ByVal ImgArr As Short(,), ByVal LUT As Short(), ByVal Rect As Rectangle)
            ' An empty table has no last entry to fall back on, so the image is left as it is.
            If ImgArr Is Nothing Or LUT Is Nothing OrElse LUT.Length = 0 Then Return
            Dim L, T, R, B As Integer
            GetBounds(Rect, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1, L, T, R, B)
            For y As Integer = T To B
                For x As Integer = L To R
                    ' The index is clamped into the table. With 256 entries, 300 reads LUT(255)
                    ' and -5 reads LUT(0). The table is only read, never changed.
                    Dim i As Integer = Math.Min(Math.Max(0, CInt(ImgArr(x, y))), LUT.Length - 1)
                    ImgArr(x, y) = LUT(i)
                Next
            Next
        End Sub

        ''' <summary>Sets every value below Threshold to Replacement, in place.</summary>
        Public Shared Sub ThresholdImage(ByVal ImgArr As Single(,), ByVal Threshold As Single, ByVal Replacement As Single)
            ' New Rectangle() is the all zero rectangle; GetBounds turns it into the region used.
            ThresholdImage(ImgArr, Threshold, Replacement, New Rectangle())
        End Sub

        ''' <summary>Sets every value in Rect below Threshold to Replacement, in place.</summary>
        Public Shared Sub ThresholdImage(ByVal ImgArr As Single(,), ByVal Threshold As Single, ByVal Replacement As Single, ByVal Rect As Rectangle)
            If ImgArr Is Nothing Then Return
            Dim L, T, R, B As Integer
            GetBounds(Rect, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1, L, T, R, B)
            For y As Integer = T To B
                For x As Integer = L To R
                    ' The comparison is strict, so a value equal to Threshold is kept; NaN
                    ' compares false and is kept as well.
                    If ImgArr(x, y) < Threshold Then ImgArr(x, y) = Replacement
                Next
            Next
        End Sub

        ''' <summary>Sets every value below Low or above High to Replacement, in place.</summary>
        Public Shared Sub ThresholdImage(ByVal ImgArr As Single(,), ByVal Low As Single, ByVal High As Single, ByVal Replacement As Single)
            ' This overload takes no region and scans the whole array. The limits themselves are
            ' kept: with Low 10 and High 20, 9 and 21 are replaced while 10 and 20 remain.
            If ImgArr Is Nothing Then Return
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    If ImgArr(x, y) < Low Or ImgArr(x, y) > High Then ImgArr(x, y) = Replacement
                Next
            Next
        End Sub

        Public Shared Sub ThresholdImage(ByVal ImgArr As Short(,), ByVal Threshold As Short, ByVal Replacement As Short)
            ' The Short form, with the default all zero Rectangle as its region.
            ThresholdImage(ImgArr, Threshold, Replacement, New Rectangle())
        End Sub

        Public Shared Sub ThresholdImage(ByVal ImgArr As Short(,), ByVal Threshold As Short, ByVal Replacement As Short, ByVal Rect As Rectangle)
            If ImgArr Is Nothing Then Return
            Dim L, T, R, B As Integer
            GetBounds(Rect, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1, L, T, R, B)
            For y As Integer = T To B
                For x As Integer = L To R
                    ' Short values are compared directly; a value equal to Threshold stays.
                    If ImgArr(x, y) < Threshold Then ImgArr(x, y) = Replacement
                Next
            Next
        End Sub

        Public Shared Sub ThresholdImage(ByVal ImgArr As Short(,), ByVal Low As Short, ByVal High As Short, ByVal Replacement As Short)
            If ImgArr Is Nothing Then Return
            ' As in the Single form, the whole array is scanned, and values equal to Low or High
            ' are kept.
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    If ImgArr(x, y) < Low Or ImgArr(x, y) > High Then ImgArr(x, y) = Replacement
                Next
            Next
        End Sub

        ''' <summary>Sets every value in Rect above Threshold to Replacement, in place.</summary>
        Public Shared Sub CeilingImage(ByVal ImgArr As Single(,), ByVal Threshold As Single, ByVal Replacement As Single, ByVal Rect As Rectangle)
            If ImgArr Is Nothing Then Return
            Dim L, T, R, B As Integer
            GetBounds(Rect, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1, L, T, R, B)
            For y As Integer = T To B
                For x As Integer = L To R
                    ' This mirrors ThresholdImage: only values strictly above Threshold change,
                    ' and values equal to it stay.
                    If ImgArr(x, y) > Threshold Then ImgArr(x, y) = Replacement
                Next
            Next
        End Sub

        Public Shared Sub CeilingImage(ByVal ImgArr As Short(,), ByVal Threshold As Short, ByVal Replacement As Short, ByVal Rect As Rectangle)
            ' Inside is True, so only pixels within the region are tested. T is inferred as Short
            ' from ImgArr, so the lambda compares Shorts. Because Img2 and Img3 are Nothing, the
            ' 0S replacements for them are never written.
            ApplyInOut(ImgArr, Nothing, Nothing, Function(v) v > Threshold, Replacement, 0S, 0S, Rect, True)
        End Sub

        ''' <summary>
        ''' Thresholds three channels by the first, in place: where Img1 in Rect is below Threshold,
        ''' Img1, Img2 and Img3 are set to Replacement1, 2 and 3.
        ''' </summary>
        Public Shared Sub ThresholdImage(ByVal Img1 As Short(,), ByVal Img2 As Short(,), ByVal Img3 As Short(,), ByVal Threshold As Short, ByVal Replacement1 As Short, ByVal Replacement2 As Short, ByVal Replacement3 As Short, ByVal Rect As Rectangle)
            ' Only Img1's value is tested; Img2 and Img3 change at the same positions whatever
            ' their own values are.
            ApplyInOut(Img1, Img2, Img3, Function(v) v < Threshold, Replacement1, Replacement2, Replacement3, Rect, True)
        End Sub

        ''' <summary>As the three channel ThresholdImage, for Img1 above Threshold.</summary>
        Public Shared Sub CeilingImage(ByVal Img1 As Short(,), ByVal Img2 As Short(,), ByVal Img3 As Short(,), ByVal Threshold As Short, ByVal Replacement1 As Short, ByVal Replacement2 As Short, ByVal Replacement3 As Short, ByVal Rect As Rectangle)
            ApplyInOut(Img1, Img2, Img3, Function(v) v > Threshold, Replacement1, Replacement2, Replacement3, Rect, True)
        End Sub

        ''' <summary>ThresholdImage applied to the pixels outside Rect instead of inside.</summary>
        Public Shared Sub ThresholdBorder(ByVal ImgArr As Short(,), ByVal Threshold As Short, ByVal Replacement As Short, ByVal Rect As Rectangle)
            ' Inside is False, so only pixels lying outside the bounds made from Rect are tested
            ' and replaced.
            ApplyInOut(ImgArr, Nothing, Nothing, Function(v) v < Threshold, Replacement, 0S, 0S, Rect, False)
        End Sub

        ''' <summary>CeilingImage applied to the pixels outside Rect instead of inside.</summary>
        Public Shared Sub CeilingBorder(ByVal ImgArr As Short(,), ByVal Threshold As Short, ByVal Replacement As Short, ByVal Rect As Rectangle)
            ApplyInOut(ImgArr, Nothing, Nothing, Function(v) v > Threshold, Replacement, 0S, 0S, Rect, False)
        End Sub

        Public Shared Sub ThresholdBorder(ByVal Img1 As Short(,), ByVal Img2 As Short(,), ByVal Img3 As Short(,), ByVal Threshold As Short, ByVal Replacement1 As Short, ByVal Replacement2 As Short, ByVal Replacement3 As Short, ByVal Rect As Rectangle)
            ' The three image form of ThresholdBorder, tested on Img1 alone.
            ApplyInOut(Img1, Img2, Img3, Function(v) v < Threshold, Replacement1, Replacement2, Replacement3, Rect, False)
        End Sub

        Public Shared Sub CeilingBorder(ByVal Img1 As Short(,), ByVal Img2 As Short(,), ByVal Img3 As Short(,), ByVal Threshold As Short, ByVal Replacement1 As Short, ByVal Replacement2 As Short, ByVal Replacement3 As Short, ByVal Rect As Rectangle)
            ApplyInOut(Img1, Img2, Img3, Function(v) v > Threshold, Replacement1, Replacement2, Replacement3, Rect, False)
        End Sub

        ''' <summary>
        ''' These Single forms share ApplyInOut with the Short ones; T is inferred as Single, so
        ''' Threshold is compared as a Single.
        ''' </summary>
        Public Shared Sub ThresholdImage(ByVal Img1 As Single(,), ByVal Img2 As Single(,), ByVal Img3 As Single(,), ByVal Threshold As Single, ByVal Replacement1 As Single, ByVal Replacement2 As Single, ByVal Replacement3 As Single, ByVal Rect As Rectangle)
            ApplyInOut(Img1, Img2, Img3, Function(v) v < Threshold, Replacement1, Replacement2, Replacement3, Rect, True)
        End Sub

        Public Shared Sub CeilingImage(ByVal Img1 As Single(,), ByVal Img2 As Single(,), ByVal Img3 As Single(,), ByVal Threshold As Single, ByVal Replacement1 As Single, ByVal Replacement2 As Single, ByVal Replacement3 As Single, ByVal Rect As Rectangle)
            ApplyInOut(Img1, Img2, Img3, Function(v) v > Threshold, Replacement1, Replacement2, Replacement3, Rect, True)
        End Sub

        Public Shared Sub ThresholdBorder(ByVal ImgArr As Single(,), ByVal Threshold As Single, ByVal Replacement As Single, ByVal Rect As Rectangle)
            ' The 0.0F replacements stand for the missing second and third images and are never
            ' written.
            ApplyInOut(ImgArr, Nothing, Nothing, Function(v) v < Threshold, Replacement, 0.0F, 0.0F, Rect, False)
        End Sub

        Public Shared Sub CeilingBorder(ByVal ImgArr As Single(,), ByVal Threshold As Single, ByVal Replacement As Single, ByVal Rect As Rectangle)
            ApplyInOut(ImgArr, Nothing, Nothing, Function(v) v > Threshold, Replacement, 0.0F, 0.0F, Rect, False)
        End Sub

        Public Shared Sub ThresholdBorder(ByVal Img1 As Single(,), ByVal Img2 As Single(,), ByVal Img3 As Single(,), ByVal Threshold As Single, ByVal Replacement1 As Single, ByVal Replacement2 As Single, ByVal Replacement3 As Single, ByVal Rect As Rectangle)
            ApplyInOut(Img1, Img2, Img3, Function(v) v < Threshold, Replacement1, Replacement2, Replacement3, Rect, False)
        End Sub

        Public Shared Sub CeilingBorder(ByVal Img1 As Single(,), ByVal Img2 As Single(,), ByVal Img3 As Single(,), ByVal Threshold As Single, ByVal Replacement1 As Single, ByVal Replacement2 As Single, ByVal Replacement3 As Single, ByVal Rect As Rectangle)
            ApplyInOut(Img1, Img2, Img3, Function(v) v > Threshold, Replacement1, Replacement2, Replacement3, Rect, False)
        End Sub

        ''' <summary>
        ''' Where Test holds for Img1, sets Img1, Img2 and Img3 (those given) to their replacement,
        ''' for the pixels inside Rect (Inside) or outside it. An empty Rect is the whole image, so
        ''' nothing lies outside it.
        ''' </summary>
        Private Shared Sub ApplyInOut(Of T)(ByVal Img1 As T(,), ByVal Img2 As T(,), ByVal Img3 As T(,), ByVal Test As Func(Of T, Boolean), ByVal Replacement1 As T, ByVal Replacement2 As T, ByVal Replacement3 As T, ByVal Rect As Rectangle, ByVal Inside As Boolean)
            ' Only Img1 is checked for Nothing; Img2 and Img3 may be Nothing and are then skipped
            ' pixel by pixel.
            If Img1 Is Nothing Then Return
            Dim L, Tp, R, B As Integer
            ' The region comes back as inclusive limits. The loops still cover all of Img1 and
            ' decide membership per pixel, because the outside case must reach pixels the region
            ' leaves out.
            GetBounds(Rect, Img1.GetUpperBound(0) + 1, Img1.GetUpperBound(1) + 1, L, Tp, R, B)
            For y As Integer = 0 To Img1.GetUpperBound(1)
                For x As Integer = 0 To Img1.GetUpperBound(0)
                    ' Example with L 2, R 5, Tp 1, B 3: pixel (4, 2) is inside, while (0, 2) and
                    ' (4, 0) are outside.
                    Dim IsIn As Boolean = x >= L And x <= R And y >= Tp And y <= B
                    ' A pixel changes only when its side of the region matches Inside and Test
                    ' holds for Img1's value there. Img1 is tested before any write, so the test
                    ' always sees the original value.
                    If IsIn <> Inside OrElse Not Test(Img1(x, y)) Then Continue For
                    Img1(x, y) = Replacement1
                    ' Img2 and Img3 are indexed at Img1's positions, so when given they must be at
                    ' least as large as Img1 in both dimensions, or indexing fails.
                    If Img2 IsNot Nothing Then Img2(x, y) = Replacement2
                    If Img3 IsNot Nothing Then Img3(x, y) = Replacement3
                Next
            Next
        End Sub

        ''' <summary>Sets every value to Value, in place.</summary>
        Public Shared Sub InitializeImage(ByVal ImgArr As Single(,), ByVal Value As Single)
            If ImgArr Is Nothing Then Return
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    ' Every element is written, whatever the size of the array.
                    ImgArr(x, y) = Value
                Next
            Next
        End Sub

        ''' <summary>Replaces every value equal to SearchValue by ReplaceValue, in place.</summary>
        Public Shared Sub ReplaceValue(ByVal ImgArr As Short(,), ByVal SearchValue As Short, ByVal ReplaceValue As Short)
            If ImgArr Is Nothing Then Return
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    ' For Short, exact equality is the whole test.
                    If ImgArr(x, y) = SearchValue Then ImgArr(x, y) = ReplaceValue
                Next
            Next
        End Sub

        Public Shared Sub ReplaceValue(ByVal ImgArr As Single(,), ByVal SearchValue As Single, ByVal ReplaceValue As Single)
            If ImgArr Is Nothing Then Return
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    ' For Single the equality is exact: a NaN SearchValue never matches because
                    ' NaN equals nothing, and 0 matches -0.
                    If ImgArr(x, y) = SearchValue Then ImgArr(x, y) = ReplaceValue
                Next
            Next
        End Sub

#End Region

#Region " Point operations into a new array "

        ''' <summary>A copy with every value multiplied by ScaleFactor.</summary>
        Public Shared Function ApplyScaleFactor(ByVal ImgArr As Single(,), ByVal ScaleFactor As Single) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            ' VB sizes the array by upper bounds, so Result has the same shape as ImgArr and
            ' starts all zero.
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Single
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    ' Products beyond Single's range become infinity.
                    Result(x, y) = ImgArr(x, y) * ScaleFactor
                Next
            Next
            Return Result
        End Function

        Public Shared Function ApplyScaleFactor(ByVal ImgArr As Short(,), ByVal ScaleFactor As Single) As Short(,)
            ' The Short form goes through Single. ToSingle converts, the Single overload scales
            ' into a new array, and ToShort converts the result back; the input array is not
            ' written.
            Return ToShort(ApplyScaleFactor(ToSingle(ImgArr), ScaleFactor))
        End Function

        ''' <summary>A copy thresholded like ThresholdImage: values in Rect below Threshold become Replacement.</summary>
        Public Shared Function ThresholdNewImage(ByVal ImgArr As Single(,), ByVal Threshold As Single, ByVal Replacement As Single, ByVal Rect As Rectangle) As Single(,)
            ' Copying first lets the in place ThresholdImage work on the copy and leaves ImgArr as
            ' it was.
            Dim Result As Single(,) = CopyArray(ImgArr)
            ThresholdImage(Result, Threshold, Replacement, Rect)
            Return Result
        End Function

        Public Shared Function ThresholdNewImage(ByVal ImgArr As Short(,), ByVal Threshold As Short, ByVal Replacement As Short, ByVal Rect As Rectangle) As Short(,)
            ' Same copy-then-threshold order as the Single form.
            Dim Result As Short(,) = CopyArray(ImgArr)
            ThresholdImage(Result, Threshold, Replacement, Rect)
            Return Result
        End Function

        ''' <summary>
        ''' A copy of ImgArr masked by MaskArr inside Rect: pixels whose mask is 0 become 0, or with
        ''' Inverse the pixels whose mask is not 0. Pixels outside Rect are copied unchanged.
        ''' </summary>
        Public Shared Function MaskImage(ByVal ImgArr As Single(,), ByVal MaskArr As Single(,), ByVal Rect As Rectangle, ByVal Inverse As Boolean) As Single(,)
            Dim Result As Single(,) = CopyArray(ImgArr)
            ' With no mask, the copy is returned unmasked.
            If Result Is Nothing Or MaskArr Is Nothing Then Return Result
            Dim L, T, R, B As Integer
            ' Each dimension of the region is sized from the smaller of the two arrays, so both
            ' can be indexed at every (x, y) in it; any extra part of a larger image is copied
            ' unchanged.
            GetBounds(Rect, Math.Min(Result.GetUpperBound(0), MaskArr.GetUpperBound(0)) + 1, Math.Min(Result.GetUpperBound(1), MaskArr.GetUpperBound(1)) + 1, L, T, R, B)
            For y As Integer = T To B
                For x As Integer = L To R
                    ' The two flags compare as a truth table. With Inverse False, pixels over a
                    ' mask value of 0 are cleared and pixels over 5 are kept; with Inverse True it
                    ' is the other way round.
                    If (MaskArr(x, y) = 0) <> Inverse Then Result(x, y) = 0
                Next
            Next
            Return Result
        End Function

        Public Shared Function MaskImage(ByVal ImgArr As Short(,), ByVal MaskArr As Short(,), ByVal Rect As Rectangle, ByVal Inverse As Boolean) As Short(,)
            Dim Result As Short(,) = CopyArray(ImgArr)
            If Result Is Nothing Or MaskArr Is Nothing Then Return Result
            Dim L, T, R, B As Integer
            ' Same overlap sizing as the Single form, so a smaller mask never indexes out of
            ' range.
            GetBounds(Rect, Math.Min(Result.GetUpperBound(0), MaskArr.GetUpperBound(0)) + 1, Math.Min(Result.GetUpperBound(1), MaskArr.GetUpperBound(1)) + 1, L, T, R, B)
            For y As Integer = T To B
                For x As Integer = L To R
                    ' Same truth table as the Single form.
                    If (MaskArr(x, y) = 0) <> Inverse Then Result(x, y) = 0
                Next
            Next
            Return Result
        End Function

        ''' <summary>A copy with the pixels inside Rect set to 0.</summary>
        Public Shared Function MaskImage(ByVal ImgArr As Single(,), ByVal Rect As Rectangle) As Single(,)
            Dim Result As Single(,) = CopyArray(ImgArr)
            ' A negative Width or Height returns the copy unmasked. Here Rect is used directly,
            ' not through GetBounds.
            If Result Is Nothing Or (Rect.Width < 0 Or Rect.Height < 0) Then Return Result
            ' Bottom and Right are Y + Height and X + Width, and the loops include them. Rect (2,
            ' 1, 3, 2) clears columns 2 to 5 and rows 1 to 3, limited to the array; a Rect lying
            ' wholly outside gives empty loops.
            For y As Integer = Math.Max(0, Rect.Top) To Math.Min(Result.GetUpperBound(1), Rect.Bottom)
                For x As Integer = Math.Max(0, Rect.Left) To Math.Min(Result.GetUpperBound(0), Rect.Right)
                    Result(x, y) = 0
                Next
            Next
            Return Result
        End Function

        Public Shared Function MaskImage(ByVal ImgArr As Short(,), ByVal Rect As Rectangle) As Short(,)
            Dim Result As Short(,) = CopyArray(ImgArr)
            If Result Is Nothing Or (Rect.Width < 0 Or Rect.Height < 0) Then Return Result
            ' Same limits and clipping as the Single form.
            For y As Integer = Math.Max(0, Rect.Top) To Math.Min(Result.GetUpperBound(1), Rect.Bottom)
                For x As Integer = Math.Max(0, Rect.Left) To Math.Min(Result.GetUpperBound(0), Rect.Right)
                    Result(x, y) = 0
                Next
            Next
            Return Result
        End Function

        ''' <summary>A copy keeping only the pixels equal to Value; all others become 0.</summary>
        Public Shared Function MaskImage(ByVal ImgArr As Short(,), ByVal Value As Short) As Short(,)
            If ImgArr Is Nothing Then Return Nothing
            ' The new array starts all zero, so only the matching pixels need writing.
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Short
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    ' With Value 0 the result is all zero either way.
                    If ImgArr(x, y) = Value Then Result(x, y) = Value
                Next
            Next
            Return Result
        End Function

        ''' <summary>1 where the value is not 0, else 0.</summary>
        Public Shared Function MakeBinary(ByVal ImgArr As Single(,)) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Single
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    ' Any value that is not 0 becomes 1, including negatives and NaN, since NaN <>
                    ' 0 is true.
                    If ImgArr(x, y) <> 0 Then Result(x, y) = 1
                Next
            Next
            Return Result
        End Function

        Public Shared Function MakeBinary(ByVal ImgArr As Short(,)) As Short(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Short
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    ' Negative Short values become 1 as well.
                    If ImgArr(x, y) <> 0 Then Result(x, y) = 1
                Next
            Next
            Return Result
        End Function

        ''' <summary>A copy with negative values set to 0.</summary>
        Public Shared Function RemoveNegatives(ByVal ImgArr As Single(,)) As Single(,)
            Dim Result As Single(,) = CopyArray(ImgArr)
            ' The three argument ThresholdImage sets values below 0 to 0, while 0 and positive
            ' values stay.
            If Result IsNot Nothing Then ThresholdImage(Result, 0.0F, 0.0F)
            Return Result
        End Function

        Public Shared Function RemoveNegatives(ByVal ImgArr As Short(,)) As Short(,)
            Dim Result As Short(,) = CopyArray(ImgArr)
            ' The Short three argument overload does the same for Short values.
            If Result IsNot Nothing Then ThresholdImage(Result, 0S, 0S)
            Return Result
        End Function

        ''' <summary>Logarithm to the given base of every value; values of 0 or below give 0.</summary>
        Public Shared Function Logarithm(ByVal ImgArr As Single(,), ByVal Base As Double) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Single
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    ' Math.Log(a, Base) gives the logarithm to that base, so 100 with Base 10
                    ' gives 2. Values of 0 or below are skipped and keep the array's default 0.
                    If ImgArr(x, y) > 0 Then Result(x, y) = CSng(Math.Log(ImgArr(x, y), Base))
                Next
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Maps the values in Rect onto 0..1 between MinValue and MaxValue (linearly, or on a log
        ''' scale with LogScale), clipping values outside that range. Pixels outside Rect are 0.
        ''' </summary>
        Public Shared Function BrightnessCorrection(ByVal ImgArr As Single(,), ByVal MinValue As Single, ByVal MaxValue As Single, ByVal LogScale As Boolean, ByVal Rect As Rectangle) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            ' Result starts all zero, so pixels outside the region stay 0 without being written.
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Single
            Dim L, T, R, B As Integer
            GetBounds(Rect, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1, L, T, R, B)
            Dim Lo As Double = MinValue
            Dim Hi As Double = MaxValue
            If LogScale Then
                ' In log mode the limits move into log10 space; the Single.Epsilon floor keeps a
                ' MinValue of 0 or below from giving minus infinity.
                Lo = Math.Log10(Math.Max(MinValue, Single.Epsilon))
                Hi = Math.Log10(Math.Max(MaxValue, Single.Epsilon))
            End If
            ' A Span of 0 or less, when MinValue is not below MaxValue, sets every pixel in the
            ' region to 0 instead of dividing by it.
            Dim Span As Double = Hi - Lo
            For y As Integer = T To B
                For x As Integer = L To R
                    ' Values are clipped before scaling. With MinValue 100 and MaxValue 300 on the
                    ' linear scale, 200 gives 0.5, 50 gives 0 and 400 gives 1.
                    Dim v As Double = Math.Min(Math.Max(ImgArr(x, y), MinValue), MaxValue)
                    ' On the log scale, MinValue 10 and MaxValue 1000 give Lo 1 and Hi 3, so a
                    ' value of 100 (log10 2) gives (2 - 1) / 2 = 0.5.
                    If LogScale Then v = Math.Log10(Math.Max(v, Single.Epsilon))
                    Result(x, y) = If(Span > 0, CSng((v - Lo) / Span), 0.0F)
                Next
            Next
            Return Result
        End Function

#End Region

#Region " Two and three image operations "

        Public Shared Function Add(ByVal ImgArr1 As Single(,), ByVal ImgArr2 As Single(,)) As Single(,)
            ' A plain Single sum per pixel; sums beyond Single's range become infinity.
            Return Combine(ImgArr1, ImgArr2, Function(a, b) a + b)
        End Function

        ''' <summary>The mean of the two images.</summary>
        Public Shared Function Average(ByVal ImgArr1 As Single(,), ByVal ImgArr2 As Single(,)) As Single(,)
            ' Summing before halving can overflow for values near Single's limit, giving infinity.
            Return Combine(ImgArr1, ImgArr2, Function(a, b) (a + b) / 2.0F)
        End Function

        ''' <summary>sqrt(a² + b²) per pixel, for two gradient or quadrature images.</summary>
        Public Shared Function Magnitude(ByVal ImgArr1 As Single(,), ByVal ImgArr2 As Single(,)) As Single(,)
            ' The squares are taken in Double. For a = 1E20, the square 1E40 is past Single's
            ' range but not past Double's, and the root, 1E20, fits a Single again. Example: 3 and
            ' 4 give 5.
            Return Combine(ImgArr1, ImgArr2, Function(a, b) CSng(Math.Sqrt(CDbl(a) * a + CDbl(b) * b)))
        End Function

        ''' <summary>Per pixel the value of larger magnitude, sign kept (the first on a tie).</summary>
        Public Shared Function MergeAbsMax(ByVal ImgArr1 As Single(,), ByVal ImgArr2 As Single(,)) As Single(,)
            ' With a -5 and b 3, |3| is not above |-5|, so -5 is kept; with a 2 and b -2 the tie
            ' keeps 2.
            Return Combine(ImgArr1, ImgArr2, Function(a, b) If(Math.Abs(b) > Math.Abs(a), b, a))
        End Function

        Public Shared Function MergeAbsMax(ByVal ImgArr1 As Single(,), ByVal ImgArr2 As Single(,), ByVal ImgArr3 As Single(,)) As Single(,)
            ' Images are merged in pairs: the first two go into a temporary image, which is then
            ' merged with the third, so ties go to the earliest image.
            Return MergeAbsMax(MergeAbsMax(ImgArr1, ImgArr2), ImgArr3)
        End Function

        ''' <summary>Per pixel the smallest of the three values.</summary>
        Public Shared Function MergeMin(ByVal ImgArr1 As Single(,), ByVal ImgArr2 As Single(,), ByVal ImgArr3 As Single(,)) As Single(,)
            ' The minimum of the first two images is built first and then compared with the third.
            Return Combine(Combine(ImgArr1, ImgArr2, Function(a, b) Math.Min(a, b)), ImgArr3, Function(a, b) Math.Min(a, b))
        End Function

        ''' <summary>Union of two masks: per pixel the first value where it is not 0, else the second.</summary>
        Public Shared Function Union(ByVal ImgArr1 As Single(,), ByVal ImgArr2 As Single(,)) As Single(,)
            ' With a 0 and b 7 the result is 7; with a 3 and b 7 it is 3.
            Return Combine(ImgArr1, ImgArr2, Function(a, b) If(a <> 0, a, b))
        End Function

        ''' <summary>Intersection of two masks: 1 where both are not 0, else 0.</summary>
        Public Shared Function Intersection(ByVal ImgArr1 As Short(,), ByVal ImgArr2 As Short(,)) As Short(,)
            ' Both images are required; the size comes from ImgArr1, so ImgArr2 must be at least
            ' as large.
            If ImgArr1 Is Nothing Or ImgArr2 Is Nothing Then Return Nothing
            Dim Result(ImgArr1.GetUpperBound(0), ImgArr1.GetUpperBound(1)) As Short
            For y As Integer = 0 To ImgArr1.GetUpperBound(1)
                For x As Integer = 0 To ImgArr1.GetUpperBound(0)
                    ' The output is 1 rather than either input's own label.
                    If ImgArr1(x, y) <> 0 And ImgArr2(x, y) <> 0 Then Result(x, y) = 1
                Next
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Relative deviation of an image from a reference, (a - b) / b per pixel; 0 where the
        ''' reference is 0.
        ''' </summary>
        Public Shared Function MeasureDeviation(ByVal ImgArr As Single(,), ByVal Reference As Single(,)) As Single(,)
            ' With a 110 and b 100 the result is 0.1, and with a 90 it is -0.1; a reference of 0
            ' gives 0 instead of infinity or NaN.
            Return Combine(ImgArr, Reference, Function(a, b) If(b = 0, 0.0F, (a - b) / b))
        End Function

        Private Shared Function Combine(ByVal ImgArr1 As Single(,), ByVal ImgArr2 As Single(,), ByVal Op As Func(Of Single, Single, Single)) As Single(,)
            ' If either image is missing, the result is Nothing, not an empty array.
            If ImgArr1 Is Nothing Or ImgArr2 Is Nothing Then Return Nothing
            ' Result is sized from ImgArr1. ImgArr2 is read at the same indexes, so it must be at
            ' least as large, and any extra part of it is ignored.
            Dim Result(ImgArr1.GetUpperBound(0), ImgArr1.GetUpperBound(1)) As Single
            For y As Integer = 0 To ImgArr1.GetUpperBound(1)
                For x As Integer = 0 To ImgArr1.GetUpperBound(0)
                    ' Op always gets ImgArr1's value first, and that order decides ties in
                    ' MergeAbsMax, which value Union keeps, and which image MeasureDeviation
                    ' divides by.
                    Result(x, y) = Op(ImgArr1(x, y), ImgArr2(x, y))
                Next
            Next
            Return Result
        End Function

#End Region

#Region " Pixel lists and object images "

        ''' <summary>The positions of all pixels that are not 0, row by row.</summary>
        Public Shared Function GetPixelList(ByVal ImgArr As Short(,)) As List(Of Point)
            Dim Result As New List(Of Point)
            ' A missing image gives an empty list, never Nothing.
            If ImgArr Is Nothing Then Return Result
            ' With y as the outer loop, the points come out ordered by row, then by column.
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    If ImgArr(x, y) <> 0 Then Result.Add(New Point(x, y))
                Next
            Next
            Return Result
        End Function

        ''' <summary>
        ''' A label image of NbrCols x NbrRows: the pixels of DefectList(n) are set to n + 1, the rest
        ''' are 0. Pixels outside the image are skipped.
        ''' </summary>
        Public Shared Function GetObjectImage(ByVal DefectList As List(Of Defect), ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Short(,)
            ' Dimensions here are upper bounds, so NbrCols - 1 gives NbrCols columns; every
            ' element starts at 0, the background.
            Dim Result(NbrCols - 1, NbrRows - 1) As Short
            If DefectList Is Nothing Then Return Result
            For n As Integer = 0 To DefectList.Count - 1
                ' The label is derived from the list position before the skip below, so a defect
                ' with no PixelList still uses up its number and the labels stay tied to
                ' positions.
                Dim Label As Short = ClampShort(n + 1)
                If DefectList(n).PixelList Is Nothing Then Continue For
                ' Where defects share pixels, the later defect's label overwrites the earlier one.
                For Each p As Point In DefectList(n).PixelList
                    ' Points outside the image are passed over rather than causing an index error.
                    If p.X >= 0 And p.Y >= 0 And p.X < NbrCols And p.Y < NbrRows Then Result(p.X, p.Y) = Label
                Next
            Next
            Return Result
        End Function

        ''' <summary>An image of NbrCols x NbrRows with the listed pixels set to Value.</summary>
        Public Shared Function GetObjectImage(ByVal PixelList As List(Of Point), ByVal NbrCols As Integer, ByVal NbrRows As Integer, ByVal Value As Short) As Short(,)
            Dim Result(NbrCols - 1, NbrRows - 1) As Short
            If PixelList Is Nothing Then Return Result
            For Each p As Point In PixelList
                ' Same bounds check as the labelled form; duplicate points simply write Value
                ' again.
                If p.X >= 0 And p.Y >= 0 And p.X < NbrCols And p.Y < NbrRows Then Result(p.X, p.Y) = Value
            Next
            Return Result
        End Function

        ''' <summary>
        ''' An image just covering the listed pixels, which are set to Value. Bounds returns the
        ''' covered area (Right and Bottom on the last pixel); element (i, j) of the result is pixel
        ''' (Bounds.Left + i, Bounds.Top + j). An empty list gives a 1 x 1 image of 0 and an empty
        ''' Bounds.
        ''' </summary>
        Public Shared Function GetObjectImage(ByVal PixelList As List(Of Point), ByVal Value As Short, ByRef Bounds As Rectangle) As Short(,)
            ' A missing list and an empty list are handled the same way.
            If PixelList Is Nothing OrElse PixelList.Count = 0 Then
                Bounds = New Rectangle()
                Return New Short(0, 0) {}
            End If
            ' The extremes start at the opposite ends of the Integer range, so the first point
            ' sets all four.
            Dim MinX As Integer = Integer.MaxValue, MinY As Integer = Integer.MaxValue
            Dim MaxX As Integer = Integer.MinValue, MaxY As Integer = Integer.MinValue
            For Each p As Point In PixelList
                MinX = Math.Min(MinX, p.X) : MaxX = Math.Max(MaxX, p.X)
                MinY = Math.Min(MinY, p.Y) : MaxY = Math.Max(MaxY, p.Y)
            Next
            ' Width and Height are the spans between the extreme pixels, so a single pixel gives a
            ' Bounds of width and height 0.
            Bounds = New Rectangle(MinX, MinY, MaxX - MinX, MaxY - MinY)
            ' Using the spans as upper bounds gives one more element than each span. Example:
            ' points (3, 4) and (5, 7) give Bounds (3, 4, 2, 3) and a 3 x 4 array.
            Dim Result(MaxX - MinX, MaxY - MinY) As Short
            For Each p As Point In PixelList
                ' Subtracting the minimum moves the points to start at 0, so (5, 7) above lands at
                ' (2, 3). Every point lies within the extremes just found, so no range check is
                ' needed.
                Result(p.X - MinX, p.Y - MinY) = Value
            Next
            Return Result
        End Function

#End Region

    End Class

End Namespace
