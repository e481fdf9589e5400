Imports System.Drawing

Namespace Global.SybeRioCS

    ''' <remarks>
    ''' Neighbourhoods: a window or kernel of width w placed on column x covers the columns
    ''' x - w \ 2 to x + w - w \ 2 - 1 (and likewise for rows), so odd sizes are centred. Kernels are
    ''' applied without flipping (correlation), as SybeRio's own convolution code does.
    ''' </remarks>
    Partial Public Class ImageProcessUnSafe

#Region " Masks "

        ''' <summary>The named 5 x 5 mask, normalised to a sum of 1.</summary>
        Public Shared Function GetMaskArray(ByVal Mask As FilterMask) As Single(,)
            Dim Result(4, 4) As Single
            For y As Integer = 0 To 4
                For x As Integer = 0 To 4
                    Dim r As Double = Math.Sqrt((x - 2) ^ 2 + (y - 2) ^ 2)
                    Select Case Mask
                        Case FilterMask.Gaussian
                            Result(x, y) = CSng(Math.Exp(-r * r / 2))
                        Case FilterMask.LowerCone
                            Result(x, y) = CSng(r)
                        Case FilterMask.UpperCone
                            Result(x, y) = CSng(3 - r)
                    End Select
                Next
            Next
            Return Normalize(Result)
        End Function

        ''' <summary>The named 3 x 3 neighbourhood mask, normalised to a sum of 1.</summary>
        Public Shared Function GetMaskArray(ByVal Mask As LocalContrastMask) As Single(,)
            Dim Result(2, 2) As Single
            For y As Integer = 0 To 2
                For x As Integer = 0 To 2
                    Result(x, y) = 1
                Next
            Next
            If Mask = LocalContrastMask.Surround Then Result(1, 1) = 0
            Return Normalize(Result)
        End Function

        ''' <summary>A smoothing mask of BlockSize (at least 1 x 1), normalised to a sum of 1.</summary>
        Public Shared Function GetMaskArray(ByVal Filter As SmoothingFilter, ByVal BlockSize As Size) As Single(,)
            Dim w As Integer = Math.Max(1, BlockSize.Width)
            Dim h As Integer = Math.Max(1, BlockSize.Height)
            Dim Result(w - 1, h - 1) As Single
            Dim sx As Double = w / 6.0
            Dim sy As Double = h / 6.0
            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    If Filter = SmoothingFilter.Gaussian Then
                        Dim dx As Double = (x - (w - 1) / 2.0) / sx
                        Dim dy As Double = (y - (h - 1) / 2.0) / sy
                        Result(x, y) = CSng(Math.Exp(-(dx * dx + dy * dy) / 2))
                    Else
                        Result(x, y) = 1
                    End If
                Next
            Next
            Return Normalize(Result)
        End Function

        Private Shared Function Normalize(ByVal Mask As Single(,)) As Single(,)
            Dim Sum As Double = 0
            For Each v As Single In Mask
                Sum += v
            Next
            If Sum = 0 Then Return Mask
            For y As Integer = 0 To Mask.GetUpperBound(1)
                For x As Integer = 0 To Mask.GetUpperBound(0)
                    Mask(x, y) = CSng(Mask(x, y) / Sum)
                Next
            Next
            Return Mask
        End Function

        ''' <summary>
        ''' Spreads every mask element over a BlockSize block, so the mask compares blocks instead
        ''' of pixels; the weights are divided by the block area, keeping the sum of the mask.
        ''' </summary>
        Private Shared Function ExpandMask(ByVal Mask As Single(,), ByVal BlockSize As Size) As Single(,)
            Dim bw As Integer = Math.Max(1, BlockSize.Width)
            Dim bh As Integer = Math.Max(1, BlockSize.Height)
            If bw = 1 And bh = 1 Then Return Mask
            Dim mw As Integer = Mask.GetUpperBound(0) + 1
            Dim mh As Integer = Mask.GetUpperBound(1) + 1
            Dim Result(mw * bw - 1, mh * bh - 1) As Single
            For y As Integer = 0 To mh * bh - 1
                For x As Integer = 0 To mw * bw - 1
                    Result(x, y) = Mask(x \ bw, y \ bh) / (bw * bh)
                Next
            Next
            Return Result
        End Function

#End Region

#Region " Convolution "

        ''' <summary>
        ''' Applies Kernel to every pixel; pixels beyond the edge repeat the nearest edge pixel.
        ''' </summary>
        Public Shared Function Convolution(ByVal ImgArr As Single(,), ByVal Kernel As Single(,)) As Single(,)
            If ImgArr Is Nothing Or Kernel Is Nothing Then Return Nothing
            Dim W As Integer = ImgArr.GetUpperBound(0) + 1
            Dim H As Integer = ImgArr.GetUpperBound(1) + 1
            Dim kw As Integer = Kernel.GetUpperBound(0) + 1
            Dim kh As Integer = Kernel.GetUpperBound(1) + 1
            Dim Result(W - 1, H - 1) As Single
            Threading.Tasks.Parallel.For(0, H, Sub(y)
                                                   For x As Integer = 0 To W - 1
                                                       Dim Sum As Double = 0
                                                       For j As Integer = 0 To kh - 1
                                                           Dim yy As Integer = Math.Min(H - 1, Math.Max(0, y - kh \ 2 + j))
                                                           For i As Integer = 0 To kw - 1
                                                               Dim xx As Integer = Math.Min(W - 1, Math.Max(0, x - kw \ 2 + i))
                                                               Sum += Kernel(i, j) * ImgArr(xx, yy)
                                                           Next
                                                       Next
                                                       Result(x, y) = CSng(Sum)
                                                   Next
                                               End Sub)
            Return Result
        End Function

        ''' <summary>
        ''' Applies MaskArr1, and when MaskArr2 is given, subtracts the image under MaskArr2, which
        ''' makes a band pass from two smoothing masks.
        ''' </summary>
        Public Shared Function Convolution(ByVal ImgArr As Single(,), ByVal MaskArr1 As Single(,), ByVal MaskArr2 As Single(,)) As Single(,)
            Dim Result As Single(,) = Convolution(ImgArr, MaskArr1)
            If MaskArr2 IsNot Nothing And Result IsNot Nothing Then
                Dim Second As Single(,) = Convolution(ImgArr, MaskArr2)
                For y As Integer = 0 To Result.GetUpperBound(1)
                    For x As Integer = 0 To Result.GetUpperBound(0)
                        Result(x, y) -= Second(x, y)
                    Next
                Next
            End If
            Return Result
        End Function

        ''' <summary>
        ''' As Convolution with two masks, each mask element covering a BlockSize block of pixels
        ''' (see ExpandMask).
        ''' </summary>
        Public Shared Function Convolution(ByVal ImgArr As Single(,), ByVal MaskArr1 As Single(,), ByVal MaskArr2 As Single(,), ByVal BlockSize As Size) As Single(,)
            If MaskArr1 Is Nothing Then Return Nothing
            Dim M2 As Single(,) = Nothing
            If MaskArr2 IsNot Nothing Then M2 = ExpandMask(MaskArr2, BlockSize)
            Return Convolution(ImgArr, ExpandMask(MaskArr1, BlockSize), M2)
        End Function

        ''' <summary>
        ''' Weighted mean under MaskArr1 of the pixels above Threshold, for the pixels in Rect; pixels
        ''' outside Rect, and pixels with no valid neighbour, keep their value. Pixels beyond the
        ''' edge do not count. When MaskArr2 is given its result is subtracted, as in the two-mask
        ''' Convolution.
        ''' </summary>
        Public Shared Function Convolution(ByVal ImgArr As Single(,), ByVal MaskArr1 As Single(,), ByVal MaskArr2 As Single(,), ByVal Threshold As Single, ByVal Rect As Rectangle) As Single(,)
            Dim Result As Single(,) = MaskedMean(ImgArr, MaskArr1, Threshold, Rect)
            If MaskArr2 IsNot Nothing And Result IsNot Nothing Then
                Dim Second As Single(,) = MaskedMean(ImgArr, MaskArr2, Threshold, Rect)
                Dim L, T, R, B As Integer
                GetBounds(Rect, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1, L, T, R, B)
                For y As Integer = T To B
                    For x As Integer = L To R
                        Result(x, y) -= Second(x, y)
                    Next
                Next
            End If
            Return Result
        End Function

        ''' <summary>The two-mask Convolution of a Short image.</summary>
        Public Shared Function Convolution(ByVal ImgArr As Short(,), ByVal MaskArr1 As Single(,), ByVal MaskArr2 As Single(,)) As Short(,)
            Return ToShort(Convolution(ToSingle(ImgArr), MaskArr1, MaskArr2))
        End Function

        ''' <summary>The two-mask, block-size Convolution of a Short image.</summary>
        Public Shared Function Convolution(ByVal ImgArr As Short(,), ByVal MaskArr1 As Single(,), ByVal MaskArr2 As Single(,), ByVal BlockSize As Size) As Short(,)
            Return ToShort(Convolution(ToSingle(ImgArr), MaskArr1, MaskArr2, BlockSize))
        End Function

        ''' <summary>Convolution with a 3 x 3 kernel; any other size returns Nothing.</summary>
        Public Shared Function Convolution3x3(ByVal ImgArr As Single(,), ByVal Kernel As Single(,)) As Single(,)
            If Kernel Is Nothing OrElse Kernel.GetUpperBound(0) <> 2 OrElse Kernel.GetUpperBound(1) <> 2 Then Return Nothing
            Return Convolution(ImgArr, Kernel)
        End Function

        Private Shared Function MaskedMean(ByVal ImgArr As Single(,), ByVal Mask As Single(,), ByVal Threshold As Single, ByVal Rect As Rectangle) As Single(,)
            If ImgArr Is Nothing Or Mask Is Nothing Then Return Nothing
            Dim W As Integer = ImgArr.GetUpperBound(0) + 1
            Dim H As Integer = ImgArr.GetUpperBound(1) + 1
            Dim kw As Integer = Mask.GetUpperBound(0) + 1
            Dim kh As Integer = Mask.GetUpperBound(1) + 1
            Dim Result As Single(,) = CopyArray(ImgArr)
            Dim L, T, R, B As Integer
            GetBounds(Rect, W, H, L, T, R, B)
            Threading.Tasks.Parallel.For(T, B + 1, Sub(y)
                                                       For x As Integer = L To R
                                                           Dim Sum As Double = 0
                                                           Dim WSum As Double = 0
                                                           For j As Integer = 0 To kh - 1
                                                               Dim yy As Integer = y - kh \ 2 + j
                                                               If yy < 0 Or yy >= H Then Continue For
                                                               For i As Integer = 0 To kw - 1
                                                                   Dim xx As Integer = x - kw \ 2 + i
                                                                   If xx < 0 Or xx >= W Then Continue For
                                                                   If ImgArr(xx, yy) > Threshold Then
                                                                       Sum += Mask(i, j) * ImgArr(xx, yy)
                                                                       WSum += Mask(i, j)
                                                                   End If
                                                               Next
                                                           Next
                                                           If WSum <> 0 Then Result(x, y) = CSng(Sum / WSum)
                                                       Next
                                                   End Sub)
            Return Result
        End Function

#End Region

#Region " Smoothing and median "

        ''' <summary>
        ''' Mean over a BlockSize window of the pixels above Threshold, for every pixel in Rect.
        ''' Pixels outside Rect, and pixels whose window holds no pixel above Threshold, keep their
        ''' value; the window is cut at the image edge.
        ''' </summary>
        Public Shared Function Smooth(ByVal ImgArr As Single(,), ByVal BlockSize As Size, ByVal Rect As Rectangle, ByVal Threshold As Single) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim W As Integer = ImgArr.GetUpperBound(0) + 1
            Dim H As Integer = ImgArr.GetUpperBound(1) + 1
            Dim Stats As New LocalStats(ImgArr, Threshold)
            Dim Result As Single(,) = CopyArray(ImgArr)
            Dim L, T, R, B As Integer
            GetBounds(Rect, W, H, L, T, R, B)
            For y As Integer = T To B
                For x As Integer = L To R
                    Dim n As Long, s As Double, s2 As Double
                    Stats.Window(x, y, BlockSize, n, s, s2)
                    If n > 0 Then Result(x, y) = CSng(s / n)
                Next
            Next
            Return Result
        End Function

        Public Shared Function Smooth(ByVal ImgArr As Short(,), ByVal BlockSize As Size, ByVal Rect As Rectangle, ByVal Threshold As Single) As Short(,)
            Return ToShort(Smooth(ToSingle(ImgArr), BlockSize, Rect, Threshold))
        End Function

        ''' <summary>Smooth of a Short image over all pixels (no threshold).</summary>
        Public Shared Function JJJWSmooth(ByVal ImgArr As Short(,), ByVal BlockSize As Size, ByVal Rect As Rectangle) As Short(,)
            Return Smooth(ImgArr, BlockSize, Rect, Single.NegativeInfinity)
        End Function

        ''' <summary>Smooth of a Short image over the pixels above Threshold.</summary>
        Public Shared Function JJJWSmooth(ByVal ImgArr As Short(,), ByVal BlockSize As Size, ByVal Rect As Rectangle, ByVal Threshold As Single) As Short(,)
            Return Smooth(ImgArr, BlockSize, Rect, Threshold)
        End Function

        ''' <summary>
        ''' Median over a BlockSize window of the pixels above Threshold, for every pixel in Rect;
        ''' an even number of values gives the mean of the middle two. Pixels outside Rect, and
        ''' pixels whose window holds no pixel above Threshold, keep their value. The window is cut
        ''' at the image edge.
        ''' </summary>
        Public Shared Function MedianFilter(ByVal ImgArr As Single(,), ByVal BlockSize As Size, ByVal Rect As Rectangle, ByVal Threshold As Single) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim W As Integer = ImgArr.GetUpperBound(0) + 1
            Dim H As Integer = ImgArr.GetUpperBound(1) + 1
            Dim Result As Single(,) = CopyArray(ImgArr)
            Dim L, T, R, B As Integer
            GetBounds(Rect, W, H, L, T, R, B)
            Threading.Tasks.Parallel.For(T, B + 1, Sub(y)
                                                       Dim Values As New List(Of Single)
                                                       For x As Integer = L To R
                                                           Values.Clear()
                                                           Dim x0, x1, y0, y1 As Integer
                                                           WindowBounds(x, y, BlockSize, W, H, x0, x1, y0, y1)
                                                           For yy As Integer = y0 To y1
                                                               For xx As Integer = x0 To x1
                                                                   If ImgArr(xx, yy) > Threshold Then Values.Add(ImgArr(xx, yy))
                                                               Next
                                                           Next
                                                           If Values.Count > 0 Then Result(x, y) = Median(Values)
                                                       Next
                                                   End Sub)
            Return Result
        End Function

        ''' <summary>Median filter over all pixels (no threshold).</summary>
        Public Shared Function MedianFilter(ByVal ImgArr As Single(,), ByVal BlockSize As Size, ByVal Rect As Rectangle) As Single(,)
            Return MedianFilter(ImgArr, BlockSize, Rect, Single.NegativeInfinity)
        End Function

        Public Shared Function MedianFilter(ByVal ImgArr As Short(,), ByVal BlockSize As Size, ByVal Rect As Rectangle, ByVal Threshold As Single) As Short(,)
            Return ToShort(MedianFilter(ToSingle(ImgArr), BlockSize, Rect, Threshold))
        End Function

        Friend Shared Function Median(ByVal Values As List(Of Single)) As Single
            Values.Sort()
            Dim n As Integer = Values.Count
            If n Mod 2 = 1 Then Return Values(n \ 2)
            Return (Values(n \ 2 - 1) + Values(n \ 2)) / 2.0F
        End Function

        ''' <summary>Inclusive bounds of the BlockSize window on (x, y), cut at the image edge.</summary>
        Friend Shared Sub WindowBounds(ByVal x As Integer, ByVal y As Integer, ByVal BlockSize As Size, ByVal W As Integer, ByVal H As Integer, ByRef x0 As Integer, ByRef x1 As Integer, ByRef y0 As Integer, ByRef y1 As Integer)
            Dim bw As Integer = Math.Max(1, BlockSize.Width)
            Dim bh As Integer = Math.Max(1, BlockSize.Height)
            x0 = Math.Max(0, x - bw \ 2)
            x1 = Math.Min(W - 1, x + bw - bw \ 2 - 1)
            y0 = Math.Max(0, y - bh \ 2)
            y1 = Math.Min(H - 1, y + bh - bh \ 2 - 1)
        End Sub

        ''' <summary>
        ''' Window sums over the pixels above a threshold, from summed area tables, so each window
        ''' costs the same whatever its size.
        ''' </summary>
        Friend Class LocalStats
            Private ReadOnly mW As Integer
            Private ReadOnly mH As Integer
            Private ReadOnly mN As Long(,)
            Private ReadOnly mS As Double(,)
            Private ReadOnly mS2 As Double(,)

            Public Sub New(ByVal ImgArr As Single(,), ByVal Threshold As Single)
                mW = ImgArr.GetUpperBound(0) + 1
                mH = ImgArr.GetUpperBound(1) + 1
                mN = New Long(mW, mH) {}
                mS = New Double(mW, mH) {}
                mS2 = New Double(mW, mH) {}
                For y As Integer = 1 To mH
                    For x As Integer = 1 To mW
                        Dim v As Double = ImgArr(x - 1, y - 1)
                        Dim ok As Boolean = ImgArr(x - 1, y - 1) > Threshold
                        mN(x, y) = mN(x - 1, y) + mN(x, y - 1) - mN(x - 1, y - 1) + If(ok, 1, 0)
                        mS(x, y) = mS(x - 1, y) + mS(x, y - 1) - mS(x - 1, y - 1) + If(ok, v, 0)
                        mS2(x, y) = mS2(x - 1, y) + mS2(x, y - 1) - mS2(x - 1, y - 1) + If(ok, v * v, 0)
                    Next
                Next
            End Sub

            ''' <summary>Count, sum and sum of squares of the valid pixels in the window on (x, y).</summary>
            Public Sub Window(ByVal x As Integer, ByVal y As Integer, ByVal BlockSize As Size, ByRef n As Long, ByRef s As Double, ByRef s2 As Double)
                Dim x0, x1, y0, y1 As Integer
                WindowBounds(x, y, BlockSize, mW, mH, x0, x1, y0, y1)
                n = mN(x1 + 1, y1 + 1) - mN(x0, y1 + 1) - mN(x1 + 1, y0) + mN(x0, y0)
                s = mS(x1 + 1, y1 + 1) - mS(x0, y1 + 1) - mS(x1 + 1, y0) + mS(x0, y0)
                s2 = mS2(x1 + 1, y1 + 1) - mS2(x0, y1 + 1) - mS2(x1 + 1, y0) + mS2(x0, y0)
            End Sub
        End Class

#End Region

#Region " Gradients and local statistics "

        ''' <summary>
        ''' 3 x 3 Sobel gradient (see SobelMask), edges repeating the edge pixel. With
        ''' NormalizeToLocalAvg the gradient is divided by the 3 x 3 mean of the pixel (0 where that
        ''' mean is 0); the Relative mask is always divided so.
        ''' </summary>
        Public Shared Function Sobel(ByVal ImgArr As Single(,), ByVal Mask As SobelMask, ByVal NormalizeToLocalAvg As Boolean) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Gx As Single(,) = {{-1, -2, -1}, {0, 0, 0}, {1, 2, 1}}
            Dim Gy As Single(,) = {{-1, 0, 1}, {-2, 0, 2}, {-1, 0, 1}}
            Dim Gd As Single(,) = {{0, -1, -2}, {1, 0, -1}, {2, 1, 0}}
            Dim Result As Single(,)
            Select Case Mask
                Case SobelMask.Horizontal
                    Result = Convolution(ImgArr, Gx)
                Case SobelMask.Vertical
                    Result = Convolution(ImgArr, Gy)
                Case SobelMask.Diagonal
                    Result = Convolution(ImgArr, Gd)
                Case Else
                    Result = Magnitude(Convolution(ImgArr, Gx), Convolution(ImgArr, Gy))
                    NormalizeToLocalAvg = True
            End Select
            If NormalizeToLocalAvg Then
                Dim Mean As Single(,) = Smooth(ImgArr, New Size(3, 3), Nothing, Single.NegativeInfinity)
                For y As Integer = 0 To Result.GetUpperBound(1)
                    For x As Integer = 0 To Result.GetUpperBound(0)
                        Result(x, y) = If(Mean(x, y) = 0, 0.0F, Result(x, y) / Mean(x, y))
                    Next
                Next
            End If
            Return Result
        End Function

        Public Shared Function Sobel(ByVal ImgArr As Short(,), ByVal Mask As SobelMask, ByVal NormalizeToLocalAvg As Boolean) As Short(,)
            Return ToShort(Sobel(ToSingle(ImgArr), Mask, NormalizeToLocalAvg))
        End Function

        ''' <summary>
        ''' Standard deviation over the BlockSize window of every pixel; with NormalizeToLocalAvg
        ''' divided by the window mean (0 where that mean is 0), which gives a local contrast.
        ''' </summary>
        Public Shared Function CalcLocalStdDev(ByVal ImgArr As Single(,), ByVal BlockSize As Size, ByVal NormalizeToLocalAvg As Boolean) As Single(,)
            Return CalcLocalStdDevFast(ImgArr, BlockSize, Nothing, NormalizeToLocalAvg)
        End Function

        ''' <summary>
        ''' CalcLocalStdDev for the pixels in Rect, from summed area tables; pixels outside Rect are
        ''' 0. FromMean divides by the window mean.
        ''' </summary>
        Public Shared Function CalcLocalStdDevFast(ByVal ImgArr As Single(,), ByVal DetectorSize As Size, ByVal Rect As Rectangle, ByVal FromMean As Boolean) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim W As Integer = ImgArr.GetUpperBound(0) + 1
            Dim H As Integer = ImgArr.GetUpperBound(1) + 1
            Dim Stats As New LocalStats(ImgArr, Single.NegativeInfinity)
            Dim Result(W - 1, H - 1) As Single
            Dim L, T, R, B As Integer
            GetBounds(Rect, W, H, L, T, R, B)
            For y As Integer = T To B
                For x As Integer = L To R
                    Dim n As Long, s As Double, s2 As Double
                    Stats.Window(x, y, DetectorSize, n, s, s2)
                    Dim Mean As Double = s / n
                    Dim Sd As Double = Math.Sqrt(Math.Max(0, s2 / n - Mean * Mean))
                    If FromMean Then
                        Result(x, y) = If(Mean = 0, 0.0F, CSng(Sd / Mean))
                    Else
                        Result(x, y) = CSng(Sd)
                    End If
                Next
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Max - min over the BlockSize window of every pixel; with NormalizeToLocalAvg divided by
        ''' the window mean (0 where that mean is 0).
        ''' </summary>
        Public Shared Function CalcLocalRange(ByVal ImgArr As Single(,), ByVal BlockSize As Size, ByVal NormalizeToLocalAvg As Boolean) As Single(,)
            Return WindowFunction(ImgArr, BlockSize, Function(Min, Max, Mean) If(NormalizeToLocalAvg, If(Mean = 0, 0.0F, CSng((Max - Min) / Mean)), CSng(Max - Min)))
        End Function

        ''' <summary>
        ''' Modulation (Michelson contrast) over the BlockSize window of every pixel:
        ''' (max - min) / (max + min), 0 where max + min is 0.
        ''' </summary>
        Public Shared Function CalcMTF(ByVal ImgArr As Single(,), ByVal BlockSize As Size) As Single(,)
            Return WindowFunction(ImgArr, BlockSize, Function(Min, Max, Mean) If(Max + Min = 0, 0.0F, CSng((Max - Min) / (Max + Min))))
        End Function

        Private Shared Function WindowFunction(ByVal ImgArr As Single(,), ByVal BlockSize As Size, ByVal Fn As Func(Of Double, Double, Double, Single)) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim W As Integer = ImgArr.GetUpperBound(0) + 1
            Dim H As Integer = ImgArr.GetUpperBound(1) + 1
            Dim Result(W - 1, H - 1) As Single
            Threading.Tasks.Parallel.For(0, H, Sub(y)
                                                   For x As Integer = 0 To W - 1
                                                       Dim x0, x1, y0, y1 As Integer
                                                       WindowBounds(x, y, BlockSize, W, H, x0, x1, y0, y1)
                                                       Dim Min As Double = Double.MaxValue
                                                       Dim Max As Double = Double.MinValue
                                                       Dim Sum As Double = 0
                                                       For yy As Integer = y0 To y1
                                                           For xx As Integer = x0 To x1
                                                               Dim v As Double = ImgArr(xx, yy)
                                                               If v < Min Then Min = v
                                                               If v > Max Then Max = v
                                                               Sum += v
                                                           Next
                                                       Next
                                                       Result(x, y) = Fn(Min, Max, Sum / ((x1 - x0 + 1) * (y1 - y0 + 1)))
                                                   Next
                                               End Sub)
            Return Result
        End Function

        ''' <summary>
        ''' Local contrast of every pixel, (v - m) / m with m the mean of its BlockSize window (0
        ''' where m is 0).
        ''' </summary>
        Public Shared Function CalcLocalContrast(ByVal ImgArr As Single(,), ByVal BlockSize As Size) As Single(,)
            Dim Mean As Single(,) = Smooth(ImgArr, BlockSize, Nothing, Single.NegativeInfinity)
            Return MeasureDeviation(ImgArr, Mean)
        End Function

        ''' <summary>
        ''' Contrast of every pixel against the whole image, (v - m) / m with m the image mean (all
        ''' 0 when m is 0).
        ''' </summary>
        Public Shared Function CalcContrast(ByVal ImgArr As Single(,)) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Sum As Double = 0
            For Each v As Single In ImgArr
                Sum += v
            Next
            Dim m As Double = Sum / ImgArr.Length
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Single
            If m = 0 Then Return Result
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    Result(x, y) = CSng((ImgArr(x, y) - m) / m)
                Next
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Dispersion of the block means: the image is averaged over BlockSize windows, and every
        ''' pixel gets the standard deviation of those means over its RegionSize window divided by
        ''' their maximum there (0 where the maximum is 0).
        ''' </summary>
        Public Shared Function VectorDispersion(ByVal ImgArr As Single(,), ByVal BlockSize As Size, ByVal RegionSize As Size) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Means As Single(,) = Smooth(ImgArr, BlockSize, Nothing, Single.NegativeInfinity)
            Dim W As Integer = ImgArr.GetUpperBound(0) + 1
            Dim H As Integer = ImgArr.GetUpperBound(1) + 1
            Dim Stats As New LocalStats(Means, Single.NegativeInfinity)
            Dim Result(W - 1, H - 1) As Single
            For y As Integer = 0 To H - 1
                For x As Integer = 0 To W - 1
                    Dim n As Long, s As Double, s2 As Double
                    Stats.Window(x, y, RegionSize, n, s, s2)
                    Dim x0, x1, y0, y1 As Integer
                    WindowBounds(x, y, RegionSize, W, H, x0, x1, y0, y1)
                    Dim Max As Double = Double.MinValue
                    For yy As Integer = y0 To y1
                        For xx As Integer = x0 To x1
                            Max = Math.Max(Max, Means(xx, yy))
                        Next
                    Next
                    Dim Mean As Double = s / n
                    Dim Sd As Double = Math.Sqrt(Math.Max(0, s2 / n - Mean * Mean))
                    Result(x, y) = If(Max = 0, 0.0F, CSng(Sd / Max))
                Next
            Next
            Return Result
        End Function

#End Region

#Region " Colour luminance difference "

        ''' <summary>
        ''' Colour luminance difference of every BlockSize block mean against one reference:
        ''' sqrt((B·ΔL)² + (C·Δu'v')²), with ΔL = (Y - RefLv) / RefLv and Δu'v' the CIE 1976
        ''' distance of the block chromaticity from (RefU, RefV). The chromatic term needs X and Z
        ''' and a positive C. A reference Lv of 0 or below is replaced by the mean Y of Rect, and
        ''' a reference chromaticity of 0 or below by the mean chromaticity of Rect. Pixels whose
        ''' block mean Y is at or below EdgeValueY are 0. The result covers Rect (whole image when
        ''' empty), element (0, 0) being Rect's top left pixel.
        ''' </summary>
        Public Shared Function GlobalColorLuminanceDifference(ByVal ArrX As Single(,), ByVal ArrY As Single(,), ByVal ArrZ As Single(,), ByVal B As Single, ByVal C As Single, ByVal RefLv As Single, ByVal RefU As Single, ByVal RefV As Single, ByVal BlockSize As Size, ByVal EdgeValueY As Single, ByVal Rect As Rectangle) As Single(,)
            If ArrY Is Nothing Then Return Nothing
            Dim W As Integer = ArrY.GetUpperBound(0) + 1
            Dim H As Integer = ArrY.GetUpperBound(1) + 1
            Dim L, T, R, Bt As Integer
            GetBounds(Rect, W, H, L, T, R, Bt)
            Dim DoColor As Boolean = C > 0 And ArrX IsNot Nothing And ArrZ IsNot Nothing
            Dim MY As Single(,) = Smooth(ArrY, BlockSize, Nothing, Single.NegativeInfinity)
            Dim MX As Single(,) = Nothing, MZ As Single(,) = Nothing
            If DoColor Then
                MX = Smooth(ArrX, BlockSize, Nothing, Single.NegativeInfinity)
                MZ = Smooth(ArrZ, BlockSize, Nothing, Single.NegativeInfinity)
            End If
            If RefLv <= 0 Or (DoColor And (RefU <= 0 Or RefV <= 0)) Then
                Dim SX As Double = 0, SY As Double = 0, SZ As Double = 0
                For y As Integer = T To Bt
                    For x As Integer = L To R
                        SY += ArrY(x, y)
                        If DoColor Then SX += ArrX(x, y) : SZ += ArrZ(x, y)
                    Next
                Next
                Dim Count As Integer = (R - L + 1) * (Bt - T + 1)
                If RefLv <= 0 Then RefLv = CSng(SY / Count)
                If DoColor And (RefU <= 0 Or RefV <= 0) Then UV(SX, SY, SZ, RefU, RefV)
            End If
            Dim Result(R - L, Bt - T) As Single
            For y As Integer = T To Bt
                For x As Integer = L To R
                    If MY(x, y) <= EdgeValueY Or RefLv = 0 Then Continue For
                    Dim dL As Double = (MY(x, y) - RefLv) / RefLv
                    Dim dUV As Double = 0
                    If DoColor Then
                        Dim u, v As Single
                        UV(MX(x, y), MY(x, y), MZ(x, y), u, v)
                        dUV = Math.Sqrt((u - RefU) ^ 2 + (v - RefV) ^ 2)
                    End If
                    Result(x - L, y - T) = CSng(Math.Sqrt((B * dL) ^ 2 + (C * dUV) ^ 2))
                Next
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Colour luminance difference of every BlockSize block mean against its neighbourhood, the
        ''' weighted mean under MaskArr with each mask element covering one block (the default mask
        ''' is the eight neighbouring blocks). Otherwise as GlobalColorLuminanceDifference.
        ''' </summary>
        Public Shared Function LocalColorLuminanceDifference(ByVal ArrX As Single(,), ByVal ArrY As Single(,), ByVal ArrZ As Single(,), ByVal B As Single, ByVal C As Single, ByVal BlockSize As Size, ByVal MaskArr As Single(,), ByVal EdgeValueY As Single, ByVal Rect As Rectangle) As Single(,)
            If ArrY Is Nothing Or MaskArr Is Nothing Then Return Nothing
            Dim W As Integer = ArrY.GetUpperBound(0) + 1
            Dim H As Integer = ArrY.GetUpperBound(1) + 1
            Dim L, T, R, Bt As Integer
            GetBounds(Rect, W, H, L, T, R, Bt)
            Dim DoColor As Boolean = C > 0 And ArrX IsNot Nothing And ArrZ IsNot Nothing
            Dim Kernel As Single(,) = ExpandMask(Normalize(CopyArray(MaskArr)), BlockSize)
            Dim MY As Single(,) = Smooth(ArrY, BlockSize, Nothing, Single.NegativeInfinity)
            Dim RY As Single(,) = Convolution(ArrY, Kernel)
            Dim MX, MZ, RX, RZ As Single(,)
            MX = Nothing : MZ = Nothing : RX = Nothing : RZ = Nothing
            If DoColor Then
                MX = Smooth(ArrX, BlockSize, Nothing, Single.NegativeInfinity)
                MZ = Smooth(ArrZ, BlockSize, Nothing, Single.NegativeInfinity)
                RX = Convolution(ArrX, Kernel)
                RZ = Convolution(ArrZ, Kernel)
            End If
            Dim Result(R - L, Bt - T) As Single
            For y As Integer = T To Bt
                For x As Integer = L To R
                    If MY(x, y) <= EdgeValueY Or RY(x, y) = 0 Then Continue For
                    Dim dL As Double = (MY(x, y) - RY(x, y)) / RY(x, y)
                    Dim dUV As Double = 0
                    If DoColor Then
                        Dim u, v, ru, rv As Single
                        UV(MX(x, y), MY(x, y), MZ(x, y), u, v)
                        UV(RX(x, y), RY(x, y), RZ(x, y), ru, rv)
                        dUV = Math.Sqrt((u - ru) ^ 2 + (v - rv) ^ 2)
                    End If
                    Result(x - L, y - T) = CSng(Math.Sqrt((B * dL) ^ 2 + (C * dUV) ^ 2))
                Next
            Next
            Return Result
        End Function

        ''' <summary>CIE 1976 u' = 4X / (X + 15Y + 3Z), v' = 9Y / (X + 15Y + 3Z); 0 when the sum is 0.</summary>
        Private Shared Sub UV(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByRef u As Single, ByRef v As Single)
            Dim d As Double = X + 15 * Y + 3 * Z
            If d = 0 Then
                u = 0 : v = 0
            Else
                u = CSng(4 * X / d) : v = CSng(9 * Y / d)
            End If
        End Sub

#End Region

    End Class

End Namespace
