' Wraps the low-level routines in ImageProcessUnSafe and UnSafe so they can be applied to whole
' measurements and images: filtering, min/max search, edge detection, cropping and binning. The
' measurement methods pick channels the same way. Y is handled when Y or All is requested, and X
' and Z only when the measurement's Content is TriStimulus. Filters work on a Clone and feed each
' pass's output into the next. Sobel and Bin build a fresh result from CloneBase and attach only
' the arrays they computed, leaving unselected channels Nothing.
Imports SybeRioCS

Partial Public Class ImageProcess


    ''' <summary>
    ''' Forwards to ImageProcessUnSafe.GetMaskArray and returns the coefficient array it produces
    ''' for the given mask.
    ''' </summary>
    Public Shared Function GetMaskArray(ByVal Mask As ImageProcessUnSafe.FilterMask) As Single(,)
        Return ImageProcessUnSafe.GetMaskArray(Mask)
    End Function


    ''' <summary>
    ''' Selects one channel by indexing the measurement with TristimType, then lets UnSafe search it
    ''' within Rect using BlockSize. The extremes and their positions come back only through the
    ''' ByRef arguments.
    ''' </summary>
    Public Shared Sub FindMinMaxInRegion(ByRef Measurement As Measurement, ByVal TristimType As MeasurementBase.TristimlusType, ByVal BlockSize As Size, ByVal Rect As Rectangle, ByRef MinVal As Single, ByRef MaxVal As Single, ByRef MinLoc As Point, ByRef MaxLoc As Point)
        UnSafe.FindMinMaxInRegion(Measurement(TristimType), BlockSize, Rect, MinVal, MaxVal, MinLoc, MaxLoc)
    End Sub

    ''' <summary>
    ''' Same as the Measurement overload, but for the single-precision MeasurementF; the channel is
    ''' chosen and searched the same way.
    ''' </summary>
    Public Shared Sub FindMinMaxInRegion(ByRef Measurement As MeasurementF, ByVal TristimType As MeasurementBase.TristimlusType, ByVal BlockSize As Size, ByVal Rect As Rectangle, ByRef MinVal As Single, ByRef MaxVal As Single, ByRef MinLoc As Point, ByRef MaxLoc As Point)
        UnSafe.FindMinMaxInRegion(Measurement(TristimType), BlockSize, Rect, MinVal, MaxVal, MinLoc, MaxLoc)
    End Sub

    ''' <summary>
    ''' Works on a Clone, so the caller's measurement is not changed. Each iteration smooths the
    ''' previous iteration's output, so the effect builds up; an NbrIterations of 0 or less returns
    ''' the unchanged clone. For a measurement whose Content is not TriStimulus, asking for X or Z
    ''' smooths nothing.
    ''' </summary>
    Public Shared Function Smooth(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal BlockSize As Size, ByVal NbrIterations As Integer, ByVal Rect As Rectangle, ByVal Threshold As Single) As MeasurementF
        Dim result As MeasurementF = Measurement.Clone()
        For iteration As Integer = 1 To NbrIterations
            If TristimType = SybeRioCS.TristimType.Y Or TristimType = SybeRioCS.TristimType.All Then
                result(MeasurementBase.TristimlusType.TrisY) = ImageProcessUnSafe.Smooth(result(MeasurementBase.TristimlusType.TrisY), BlockSize, Rect, Threshold)
            End If
            ' X and Z are touched only for tristimulus data. Content is read from the input, which
            ' matches the clone being filtered.
            If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                If TristimType = SybeRioCS.TristimType.X Or TristimType = SybeRioCS.TristimType.All Then
                    result(MeasurementBase.TristimlusType.TrisX) = ImageProcessUnSafe.Smooth(result(MeasurementBase.TristimlusType.TrisX), BlockSize, Rect, Threshold)
                End If
                If TristimType = SybeRioCS.TristimType.Z Or TristimType = SybeRioCS.TristimType.All Then
                    result(MeasurementBase.TristimlusType.TrisZ) = ImageProcessUnSafe.Smooth(result(MeasurementBase.TristimlusType.TrisZ), BlockSize, Rect, Threshold)
                End If
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Integer-threshold variant that calls JJJWSmooth. A Threshold of 0 or less selects the
    ''' JJJWSmooth overload without a threshold. A positive one is converted to Single and passed
    ''' on, e.g. 5 becomes 5.0F.
    ''' </summary>
    Public Shared Function Smooth(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal BlockSize As Size, ByVal NbrIterations As Integer, ByVal Rect As Rectangle, ByVal Threshold As Integer) As Measurement
        Dim result As Measurement = Measurement.Clone()
        For iteration As Integer = 1 To NbrIterations
            If TristimType = SybeRioCS.TristimType.Y Or TristimType = SybeRioCS.TristimType.All Then
                ' This threshold test is repeated per channel, so X, Y and Z always use the same
                ' JJJWSmooth overload within one call.
                If Threshold <= 0 Then
                    result(MeasurementBase.TristimlusType.TrisY) = ImageProcessUnSafe.JJJWSmooth(result(MeasurementBase.TristimlusType.TrisY), BlockSize, Rect)
                Else
                    result(MeasurementBase.TristimlusType.TrisY) = ImageProcessUnSafe.JJJWSmooth(result(MeasurementBase.TristimlusType.TrisY), BlockSize, Rect, CSng(Threshold))
                End If
            End If
            If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                If TristimType = SybeRioCS.TristimType.X Or TristimType = SybeRioCS.TristimType.All Then
                    If Threshold <= 0 Then
                        result(MeasurementBase.TristimlusType.TrisX) = ImageProcessUnSafe.JJJWSmooth(result(MeasurementBase.TristimlusType.TrisX), BlockSize, Rect)
                    Else
                        result(MeasurementBase.TristimlusType.TrisX) = ImageProcessUnSafe.JJJWSmooth(result(MeasurementBase.TristimlusType.TrisX), BlockSize, Rect, CSng(Threshold))
                    End If
                End If
                If TristimType = SybeRioCS.TristimType.Z Or TristimType = SybeRioCS.TristimType.All Then
                    If Threshold <= 0 Then
                        result(MeasurementBase.TristimlusType.TrisZ) = ImageProcessUnSafe.JJJWSmooth(result(MeasurementBase.TristimlusType.TrisZ), BlockSize, Rect)
                    Else
                        result(MeasurementBase.TristimlusType.TrisZ) = ImageProcessUnSafe.JJJWSmooth(result(MeasurementBase.TristimlusType.TrisZ), BlockSize, Rect, CSng(Threshold))
                    End If
                End If
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Median-filters the selected channels of a cloned MeasurementF, repeating NbrIterations times
    ''' on the running result. The Integer Threshold is widened to Single for the float routine.
    ''' </summary>
    Public Shared Function MedianFilter(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal BlockSize As Size, ByVal NbrIterations As Integer, ByVal Rect As Rectangle, ByVal Threshold As Integer) As MeasurementF
        Dim result As MeasurementF = Measurement.Clone()
        For iteration As Integer = 1 To NbrIterations
            If TristimType = SybeRioCS.TristimType.Y Or TristimType = SybeRioCS.TristimType.All Then
                result(MeasurementBase.TristimlusType.TrisY) = ImageProcessUnSafe.MedianFilter(result(MeasurementBase.TristimlusType.TrisY), BlockSize, Rect, CSng(Threshold))
            End If
            If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                If TristimType = SybeRioCS.TristimType.X Or TristimType = SybeRioCS.TristimType.All Then
                    result(MeasurementBase.TristimlusType.TrisX) = ImageProcessUnSafe.MedianFilter(result(MeasurementBase.TristimlusType.TrisX), BlockSize, Rect, CSng(Threshold))
                End If
                If TristimType = SybeRioCS.TristimType.Z Or TristimType = SybeRioCS.TristimType.All Then
                    result(MeasurementBase.TristimlusType.TrisZ) = ImageProcessUnSafe.MedianFilter(result(MeasurementBase.TristimlusType.TrisZ), BlockSize, Rect, CSng(Threshold))
                End If
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Same iteration and channel rules as the float version, but the Integer Threshold is passed
    ''' through unconverted to the MedianFilter overload for this measurement's channel type.
    ''' </summary>
    Public Shared Function MedianFilter(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal BlockSize As Size, ByVal NbrIterations As Integer, ByVal Rect As Rectangle, ByVal Threshold As Integer) As Measurement
        Dim result As Measurement = Measurement.Clone()
        For iteration As Integer = 1 To NbrIterations
            If TristimType = SybeRioCS.TristimType.Y Or TristimType = SybeRioCS.TristimType.All Then
                result(MeasurementBase.TristimlusType.TrisY) = ImageProcessUnSafe.MedianFilter(result(MeasurementBase.TristimlusType.TrisY), BlockSize, Rect, Threshold)
            End If
            If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                If TristimType = SybeRioCS.TristimType.X Or TristimType = SybeRioCS.TristimType.All Then
                    result(MeasurementBase.TristimlusType.TrisX) = ImageProcessUnSafe.MedianFilter(result(MeasurementBase.TristimlusType.TrisX), BlockSize, Rect, Threshold)
                End If
                If TristimType = SybeRioCS.TristimType.Z Or TristimType = SybeRioCS.TristimType.All Then
                    result(MeasurementBase.TristimlusType.TrisZ) = ImageProcessUnSafe.MedianFilter(result(MeasurementBase.TristimlusType.TrisZ), BlockSize, Rect, Threshold)
                End If
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Works only on Y. It thresholds Y at a percentage of its maximum, subtracts a median-filtered
    ''' copy and keeps the absolute difference. Isolated features therefore stand out while flat
    ''' regions go towards zero.
    ''' </summary>
    Public Shared Function FindCorners(ByRef Measurement As MeasurementF, ByVal ThresholdValue As Single, ByVal BlockSize As Size) As MeasurementF
        Dim yArray As Single(,) = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim maxValue As Single
        Dim medianArray As Single(,)
        Dim minValue As Single
        ' UnSafe.GetAvgValue returns the array's minimum and maximum through the ByRef arguments;
        ' only maxValue is used afterwards.
        UnSafe.GetAvgValue(yArray, minValue, maxValue)
        Dim result As MeasurementF
        ' ThresholdValue is a percentage of the peak: with maxValue 200 and ThresholdValue 25,
        ' thresholdLevel is 200 * 25 / 100 = 50.
        Dim thresholdLevel As Single = maxValue * ThresholdValue / 100.0F
        ' The return value is not used, so the thresholding takes effect on yArray itself before
        ' the median step reads it.
        ImageProcessUnSafe.ThresholdImage(yArray, thresholdLevel, 0.0F)
        Dim fullRect As Rectangle = New Rectangle()
        ' Called with a default, zero-sized Rectangle and Single.MinValue as the threshold.
        medianArray = ImageProcessUnSafe.MedianFilter(yArray, BlockSize, fullRect, Single.MinValue)
        ' Subtracting the median leaves the local departure of each pixel; Abs then makes both
        ' bright and dark departures positive.
        yArray = FriendFunctions.ArraySubtractSingle(yArray, medianArray, 0, 0)
        ImageProcessUnSafe.Abs(yArray)
        ' CloneBase supplies the metadata; only the Y array is set, so X and Z are Nothing in the
        ' result.
        result = Measurement.CloneBase()
        result.SetTristimulusArrays(Nothing, yArray, Nothing)
        Return result
    End Function

    ''' <summary>
    ''' Runs the Sobel mask on the integer image array and wraps the Short gradient in a new RiImage
    ''' with a fixed scale factor of 1.0F.
    ''' </summary>
    Public Shared Function Sobel(ByRef Image As RiImage, ByVal Mask As ImageProcessUnSafe.SobelMask, Optional ByVal NormalizeToLocalAvg As Boolean = False) As RiImage
        Dim scaleFactor As Single = 1.0F
        Dim gradientArray As Short(,) = ImageProcessUnSafe.Sobel(Image.ImageArray, Mask, NormalizeToLocalAvg)
        Return New RiImage(gradientArray, scaleFactor)
    End Function

    ''' <summary>
    ''' Float counterpart: the Single gradient array is wrapped directly, with no scale factor
    ''' argument.
    ''' </summary>
    Public Shared Function Sobel(ByRef Image As RiImageF, ByVal Mask As ImageProcessUnSafe.SobelMask, Optional ByVal NormalizeToLocalAvg As Boolean = False) As RiImageF
        Dim gradientArray As Single(,) = ImageProcessUnSafe.Sobel(Image.ImageArray, Mask, NormalizeToLocalAvg)
        Return New RiImageF(gradientArray)
    End Function

    ''' <summary>
    ''' Y is computed when Y or All is requested and also whenever the measurement is Monochromatic,
    ''' whatever TristimType says. X and Z are computed only for tristimulus data and only when
    ''' selected; any channel not computed stays Nothing.
    ''' </summary>
    Public Shared Function Sobel(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.SobelMask, Optional ByVal NormalizeToLocalAvg As Boolean = False) As Measurement
        Dim result As Measurement
        Dim xArray As Short(,) = Nothing
        Dim yArray As Short(,) = Nothing
        Dim zArray As Short(,) = Nothing
        If TristimType = SybeRioCS.TristimType.Y Or TristimType = SybeRioCS.TristimType.All Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            yArray = ImageProcessUnSafe.Sobel(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), Mask, NormalizeToLocalAvg)
        End If
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = SybeRioCS.TristimType.X Or TristimType = SybeRioCS.TristimType.All Then
                xArray = ImageProcessUnSafe.Sobel(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), Mask, NormalizeToLocalAvg)
            End If
            If TristimType = SybeRioCS.TristimType.Z Or TristimType = SybeRioCS.TristimType.All Then
                zArray = ImageProcessUnSafe.Sobel(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), Mask, NormalizeToLocalAvg)
            End If
        End If
        result = Measurement.CloneBase()
        ' The tristimulus scale factor is taken from the CloneBase result, carrying the input's
        ' scaling over to the Short gradient arrays.
        result.SetTristimulusArrays(xArray, yArray, zArray, result.TrisScaleFactor)
        ' Marks the result as a gradient so later code does not read the arrays as the original
        ' photometric values.
        result.PhotometricTerm = PhotometricTermType.Gradient
        Return result
    End Function

    ''' <summary>
    ''' Float version of the measurement Sobel with the same channel selection; SetTristimulusArrays
    ''' is called without a scale factor.
    ''' </summary>
    Public Shared Function Sobel(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.SobelMask, Optional ByVal NormalizeToLocalAvg As Boolean = False) As MeasurementF
        Dim result As MeasurementF
        Dim xArray As Single(,) = Nothing
        Dim yArray As Single(,) = Nothing
        Dim zArray As Single(,) = Nothing
        If TristimType = SybeRioCS.TristimType.Y Or TristimType = SybeRioCS.TristimType.All Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            yArray = ImageProcessUnSafe.Sobel(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), Mask, NormalizeToLocalAvg)
        End If
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = SybeRioCS.TristimType.X Or TristimType = SybeRioCS.TristimType.All Then
                xArray = ImageProcessUnSafe.Sobel(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), Mask, NormalizeToLocalAvg)
            End If
            If TristimType = SybeRioCS.TristimType.Z Or TristimType = SybeRioCS.TristimType.All Then
                zArray = ImageProcessUnSafe.Sobel(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), Mask, NormalizeToLocalAvg)
            End If
        End If
        result = Measurement.CloneBase()
        result.SetTristimulusArrays(xArray, yArray, zArray)
        result.PhotometricTerm = PhotometricTermType.Gradient
        Return result
    End Function

    ''' <summary>
    ''' Crops the caller's measurement in place when either dimension is odd, and returns without
    ''' cropping when both are even. An odd dimension gets an extent of count minus 2 and an even
    ''' one count minus 1. For example, 7 columns by 6 rows gives Rectangle(0, 0, 5, 5).
    ''' </summary>
    Public Shared Sub MakeEvenDimensions(ByRef Measurement As MeasurementF)
        Dim oddCols As Boolean = Not (Measurement.NbrCols Mod 2 = 0)
        Dim cropRect As Rectangle
        Dim oddRows As Boolean = Not (Measurement.NbrRows Mod 2 = 0)
        ' And on two Booleans evaluates both sides, which is harmless here since both are plain
        ' values.
        If oddCols And oddRows Then
            cropRect = New Rectangle(0, 0, Measurement.NbrCols - 2, Measurement.NbrRows - 2)
        ElseIf oddCols Then
            cropRect = New Rectangle(0, 0, Measurement.NbrCols - 2, Measurement.NbrRows - 1)
        ElseIf oddRows Then
            cropRect = New Rectangle(0, 0, Measurement.NbrCols - 1, Measurement.NbrRows - 2)
        Else
            Return
        End If
        Measurement.Crop(cropRect)
    End Sub

    ''' <summary>
    ''' Reduces resolution of the selected channels and adjusts the metadata to match. AveragePixels
    ''' chooses BinImage over DownSample. Channel selection follows Sobel: Y always for
    ''' Monochromatic, and X and Z only for TriStimulus.
    ''' </summary>
    Public Shared Function Bin(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal BinSize As Size, ByVal AveragePixels As Boolean) As MeasurementF
        Dim result As MeasurementF
        Dim xArray As Single(,) = Nothing
        Dim yArray As Single(,) = Nothing
        Dim zArray As Single(,) = Nothing
        If TristimType = SybeRioCS.TristimType.Y Or TristimType = SybeRioCS.TristimType.All Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            If AveragePixels Then
                yArray = ImageProcessUnSafe.BinImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), BinSize)
            Else
                yArray = ImageProcessUnSafe.DownSample(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), BinSize)
            End If
        End If
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = SybeRioCS.TristimType.X Or TristimType = SybeRioCS.TristimType.All Then
                If AveragePixels Then
                    xArray = ImageProcessUnSafe.BinImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), BinSize)
                Else
                    xArray = ImageProcessUnSafe.DownSample(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), BinSize)
                End If
            End If
            If TristimType = SybeRioCS.TristimType.Z Or TristimType = SybeRioCS.TristimType.All Then
                If AveragePixels Then
                    zArray = ImageProcessUnSafe.BinImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), BinSize)
                Else
                    zArray = ImageProcessUnSafe.DownSample(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), BinSize)
                End If
            End If
        End If
        result = Measurement.CloneBase()
        ' Bin levels compound: a measurement already at BinLevelCol 2 binned by a width of 4
        ' becomes 8. CShort throws OverflowException if the product exceeds 32767.
        result.BinLevelCol = CShort(BinSize.Width * Measurement.BinLevelCol)
        result.BinLevelRow = CShort(BinSize.Height * Measurement.BinLevelRow)
        ' Centers shrink by the bin size, and CInt rounds halves to even. A CenterCol of 101 with
        ' width 2 gives 50.5, which becomes 50, while 103 gives 51.5, which becomes 52.
        result.CenterCol = CInt(result.CenterCol / BinSize.Width)
        result.CenterRow = CInt(result.CenterRow / BinSize.Height)
        ' Each result pixel spans BinSize source pixels, so the per-axis scale factors are
        ' multiplied by the same amounts as the bin levels.
        result.ScaleFactorCol *= BinSize.Width
        result.ScaleFactorRow *= BinSize.Height
        result.SetTristimulusArrays(xArray, yArray, zArray)
        Return result
    End Function

End Class
