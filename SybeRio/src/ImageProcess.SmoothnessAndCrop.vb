' Computes a per-pixel percent deviation of an image from polynomial trends fitted along rows,
' columns or both, and finds or applies crop rectangles for measurements. CalcSmoothness can build
' a defect mask through GetMaskImageForMuraAnalysis and mask the image to get the background that
' the fits sample. It smooths the foreground that is compared against the fit, returns the
' deviation image and passes the fitted surface back through BestFitImgArr. The CalcClipRange
' overloads turn a threshold method into one threshold per tristimulus channel and pass it to
' CommonFunctions.CalculateCropRect, and the XYZ overloads intersect the per-channel rectangles.
' Crop, CropOut and CropToNonZeroPixels forward to the measurement's own crop methods, the last
' after finding the bounding box of nonzero Y pixels.
Partial Public Class ImageProcess


#Region " Methods "

    ''' <summary>
    ''' Combines two optional detectors into one mask: a local one built from smoothed relative
    ''' Sobel edges cut at LocalThreshold percent of their mean, and a global one from
    ''' GlobalColorLuminanceDifference over BlockSize blocks cut at GlobalThreshold/100. With both
    ''' thresholds positive the two masks are joined by Union; with neither positive the result is
    ''' an all-zero array the size of ImgArr.
    ''' </summary>
    Private Shared Function GetMaskImageForMuraAnalysis(ByRef ImgArr As Single(,), _
        ByVal BlockSize As Size, ByVal LocalThreshold As Single, ByVal GlobalThreshold As Single) As Single(,)

        Dim MaskArr As Single(,)
        Dim Rect As Rectangle
        If LocalThreshold > 0 Then
            MaskArr = SybeRioCS.ImageProcessUnSafe.Sobel(ImgArr, _
                SybeRioCS.ImageProcessUnSafe.SobelMask.Relative, _
                False)

            MaskArr = SybeRioCS.ImageProcessUnSafe.Smooth(MaskArr, New Size(5, 5), Rect, -1)

            Dim ImgAvg As Single
            Dim Minimum, Maximum As Single
            ' Minimum and Maximum are filled by the call but only the mean edge strength is used.
            ImgAvg = SybeRioCS.UnSafe.GetAvgValue(MaskArr, Minimum, Maximum)
            ' The local threshold is a percentage of the mean edge strength: a mean of 20 with
            ' LocalThreshold 150 gives a cutoff of 30.
            Dim Threshold As Single = CSng(ImgAvg * LocalThreshold / 100R)
            ' The return value is not taken, so the thresholding acts on MaskArr in place.
            SybeRioCS.ImageProcessUnSafe.ThresholdImage(MaskArr, Threshold, 0)

            ' Three rounds of a 3x3 smooth, each followed by the same cutoff, so every pass
            ' reapplies the threshold to the freshly blurred mask.
            For I As Integer = 1 To 3
                MaskArr = SybeRioCS.ImageProcessUnSafe.Smooth(MaskArr, New Size(3, 3), Rect, -1)
                SybeRioCS.ImageProcessUnSafe.ThresholdImage(MaskArr, Threshold, 0)
            Next
        Else
            ' The upper bounds match ImgArr, so this gives a same-sized array of zeros for the
            ' global mask to replace.
            ReDim MaskArr(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1))
        End If

        If GlobalThreshold > 0 Then
            Dim Arr As Single(,) = SybeRioCS.ImageProcessUnSafe.GlobalColorLuminanceDifference(Nothing, ImgArr, Nothing, 1, 0, 0, 0, 0, BlockSize, 0, Rect)
            ' GlobalThreshold is a percentage turned into a fraction here: 5 becomes 0.05.
            SybeRioCS.ImageProcessUnSafe.ThresholdImage(Arr, CSng(GlobalThreshold / 100R), 0)
            ' Only when the local mask was actually computed is it merged; otherwise the zero
            ' array from the ReDim is simply replaced.
            If LocalThreshold > 0 Then
                MaskArr = SybeRioCS.ImageProcessUnSafe.Union(MaskArr, Arr)
            Else
                MaskArr = Arr
            End If
        End If

        Return MaskArr

    End Function

    ''' <summary>
    ''' For each processed row or column, fits a polynomial of PolynomialDegree through positive
    ''' background samples taken every StepSize pixels. It evaluates that polynomial along the line
    ''' and gives each positive foreground pixel as its percent deviation from the fit. Direction
    ''' picks rows (Horizontal), columns (Vertical) or both joined by Sum, Magnitude or Average.
    ''' BestFitImgArr receives the fitted values, averaged over both directions in the joined modes,
    ''' then 5x5 smoothed. Any other Direction returns Nothing and sets BestFitImgArr to Nothing.
    ''' </summary>
    Friend Shared Function CalcSmoothness(ByRef ImgArr As Single(,), ByVal Params As SmoothnessParams, _
        ByVal Rect As Rectangle, ByRef BestFitImgArr As Single(,)) As Single(,)

#If True Then

        ' A missing image returns at once and leaves BestFitImgArr as the caller passed it.
        If ImgArr Is Nothing Then Return Nothing
        ' Non-positive step size or degree fall back to 5, since both are used as loop steps and
        ' array bounds below.
        If Params.StepSize <= 0 Then Params.StepSize = 5
        If Params.PolynomialDegree <= 0 Then Params.PolynomialDegree = 5

        ' One fitter is built up front and reused for every row and column fit.
        Dim LeastSquaresFit As New SybeRio.Interpolation.PolynomialLeastSquaresFit(Params.PolynomialDegree)
        Dim BlockSize As Size = Params.BlockSize
        ' Block sides are kept at 1 or more, so the edge margins BlockSize \ 2 used below are
        ' never negative.
        If BlockSize.Width < 1 Then BlockSize.Width = 1
        If BlockSize.Height < 1 Then BlockSize.Height = 1

        Dim MaskImgArr As Single(,) = Nothing
        Dim BkgImgArr As Single(,) = Nothing
        ' The mask call below is given Params.BlockSize as passed in, not the clamped copy.
        If Params.LocalThreshold > 0 Or Params.GlobalThreshold > 0 Then
            MaskImgArr = GetMaskImageForMuraAnalysis(ImgArr, Params.BlockSize, _
            Params.LocalThreshold, Params.GlobalThreshold)
            ' Sampling later takes only values above zero, so whatever the masking leaves at zero
            ' or below never enters a fit.
            BkgImgArr = SybeRioCS.ImageProcessUnSafe.MaskImage(ImgArr, MaskImgArr, Rect, True)
        Else
            ' Without a mask the background is the input array itself.
            BkgImgArr = ImgArr
        End If

        Dim FgrImgArr As Single(,)
        ' Without RemoveDefects the foreground stays unmasked, so masked regions still show their
        ' deviation from the fit.
        If MaskImgArr IsNot Nothing And Params.RemoveDefects Then
            FgrImgArr = SybeRioCS.ImageProcessUnSafe.MaskImage(ImgArr, MaskImgArr, Rect, True)
        Else
            FgrImgArr = ImgArr
        End If

        ' The foreground is smoothed 3 pixels along the fit direction and a full block across it;
        ' the joined modes and any other direction use the full block.
        Dim Kernel As Size
        If Params.Direction = DirectionType.Horizontal Then
            Kernel.Width = 3
            Kernel.Height = BlockSize.Height
        ElseIf Params.Direction = DirectionType.Vertical Then
            Kernel.Width = BlockSize.Width
            Kernel.Height = 3
        Else
            Kernel.Width = BlockSize.Width
            Kernel.Height = BlockSize.Height
        End If

        ' A 1x1 kernel would change nothing, so smoothing is skipped; Horizontal and Vertical
        ' always smooth because one side is 3.
        If Kernel.Width > 1 Or Kernel.Height > 1 Then
            FgrImgArr = SybeRioCS.ImageProcessUnSafe.Smooth(FgrImgArr, Kernel, Rect, 0)
        End If

        Dim Col, Row As Integer
        ' Arrays are indexed (X, Y), so the first dimension counts columns and the second rows.
        Col = BkgImgArr.GetUpperBound(0) + 1
        Row = BkgImgArr.GetUpperBound(1) + 1

        Dim HorizImgArr, VertImgArr As Single(,)
        Dim HorizImgArr2, VertImgArr2 As Single(,)
        HorizImgArr = Nothing
        HorizImgArr2 = Nothing
        VertImgArr = Nothing
        VertImgArr2 = Nothing
        If Params.Direction = DirectionType.Horizontal Or _
            Params.Direction = DirectionType.Magnitude Or _
            Params.Direction = DirectionType.Sum Or _
            Params.Direction = DirectionType.Average Then

            ' For the joined modes the background for row fits is smoothed 3 wide and a block
            ' tall; Horizontal alone uses the full block.
            If Params.Direction = DirectionType.Magnitude Or _
                Params.Direction = DirectionType.Sum Or _
                Params.Direction = DirectionType.Average Then
                Kernel.Width = 3
                Kernel.Height = BlockSize.Height
            Else
                Kernel.Width = BlockSize.Width
                Kernel.Height = BlockSize.Height
            End If

            Dim BkgImgArr2 As Single(,)
            BkgImgArr2 = SybeRioCS.ImageProcessUnSafe.Smooth(BkgImgArr, Kernel, Nothing, 0)

            Dim RowsToProcess As Integer
            ReDim HorizImgArr(Col - 1, Row - 1)
            ReDim HorizImgArr2(Col - 1, Row - 1)

            ' RowsToProcess caps the samples per row. With Col 1002 and StepSize 5, CInt(200.4)
            ' gives 200, while the sampling loop visits 201 positions, so the early exit below
            ' keeps XY in bounds.
            RowsToProcess = CInt(Col / Params.StepSize)

            ' Powers X^Z are computed once per column so that each fitted value is a dot product
            ' of the coefficients with one table row; at X 999 and degree 5 an entry is about
            ' 9.95e14.
            Dim Poly(Col - 1, Params.PolynomialDegree) As Double
            Dim X, Y, Z As Integer
            For X = 0 To Col - 1
                For Z = 0 To Params.PolynomialDegree
                    Poly(X, Z) = X ^ Z
                Next
            Next

            ' Rows within half a block of the top or bottom are not fitted and stay zero in both
            ' outputs.
            For Y = BlockSize.Height \ 2 To Row - 1 - BlockSize.Height \ 2
                Dim NbrPts As Integer = 0
                ' A new sample buffer is made for each row, sized to the cap.
                Dim XY(RowsToProcess - 1) As System.Drawing.PointF
                For X = 0 To Col - 1 Step Params.StepSize
                    Dim Value As Single = BkgImgArr2(X, Y)
                    If Value > 0 Then
                        XY(NbrPts).X = X
                        XY(NbrPts).Y = Value
                        NbrPts += 1
                        ' Stops sampling once the buffer is full.
                        If NbrPts > RowsToProcess - 1 Then
                            Exit For
                        End If
                    End If
                Next X
                ' Trims the buffer to the samples found; with none it becomes an empty array, and
                ' the count check below then skips the fit.
                ReDim Preserve XY(NbrPts - 1)

                ' A fit needs more than half the possible samples: with a cap of 200 at least 101
                ' positive samples are needed, otherwise the row stays zero.
                If NbrPts > RowsToProcess / 2 Then
                    ' From the evaluation below, A(Z) is the coefficient multiplying X^Z.
                    Dim A As Double() = LeastSquaresFit.ComputeLeastSquares(XY)

                    ' Columns within half a block of either side are left at zero.
                    For X = BlockSize.Width \ 2 To Col - 1 - BlockSize.Width \ 2
                        Dim DoubleValue As Double = 0
                        For Z = 0 To Params.PolynomialDegree
                            DoubleValue += A(Z) * Poly(X, Z)
                        Next Z

                        ' The fitted value is stored before the foreground checks, so the best-fit
                        ' image holds the trend even where the foreground is zero.
                        HorizImgArr2(X, Y) = CSng(DoubleValue)

                        Dim Value As Single = FgrImgArr(X, Y)
                        ' Percent deviation from the trend: a pixel of 105 over a fit of 100 gives
                        ' 5, one of 90 gives -10. Pixels at or below zero, or a fit at or below
                        ' zero, give 0, which also avoids dividing by zero or by a negative trend.
                        If Value > 0 Then
                            If DoubleValue <= 0 Then
                                HorizImgArr(X, Y) = 0
                            Else
                                HorizImgArr(X, Y) = CSng(100 * (Value - DoubleValue) / DoubleValue)
                            End If
                        Else
                            HorizImgArr(X, Y) = 0
                        End If
                    Next X
                End If
            Next Y
        End If


        If Params.Direction = DirectionType.Vertical Or _
            Params.Direction = DirectionType.Magnitude Or _
            Params.Direction = DirectionType.Sum Or _
            Params.Direction = DirectionType.Average Then

            ' Column fits mirror the row fits: for the joined modes the background is smoothed a
            ' block wide and 3 tall.
            If Params.Direction = DirectionType.Magnitude Or _
                Params.Direction = DirectionType.Sum Or _
                Params.Direction = DirectionType.Average Then
                Kernel.Width = BlockSize.Width
                Kernel.Height = 3
            Else
                Kernel.Width = BlockSize.Width
                Kernel.Height = BlockSize.Height
            End If

            Dim BkgImgArr2 As Single(,)
            BkgImgArr2 = SybeRioCS.ImageProcessUnSafe.Smooth(BkgImgArr, Kernel, Nothing, 0)

            Dim ColsToProcess As Integer
            ReDim VertImgArr(Col - 1, Row - 1)
            ReDim VertImgArr2(Col - 1, Row - 1)
            ' The column sample cap follows the same rule, with Row in place of Col.
            ColsToProcess = CInt(Row / Params.StepSize)

            ' The power table is indexed by row position for the column fits.
            Dim Poly(Row - 1, Params.PolynomialDegree) As Double
            Dim X, Y, Z As Integer
            For Y = 0 To Row - 1
                For Z = 0 To Params.PolynomialDegree
                    Poly(Y, Z) = Y ^ Z
                Next
            Next

            ' Columns within half a block of the left or right edge are not fitted and stay zero
            ' in both outputs.
            For X = BlockSize.Width \ 2 To Col - 1 - BlockSize.Width \ 2
                Dim NbrPts As Integer = 0
                Dim XY(ColsToProcess - 1) As System.Drawing.PointF
                For Y = 0 To Row - 1 Step Params.StepSize
                    Dim Value As Single = BkgImgArr2(X, Y)
                    If Value > 0 Then
                        XY(NbrPts).X = Y
                        XY(NbrPts).Y = Value
                        NbrPts += 1
                        If NbrPts > ColsToProcess - 1 Then
                            Exit For
                        End If
                    End If
                Next Y
                ReDim Preserve XY(NbrPts - 1)

                ' As for rows, more than half the possible samples must be positive before a
                ' column is fitted.
                If NbrPts > ColsToProcess / 2 Then
                    Dim A As Double() = LeastSquaresFit.ComputeLeastSquares(XY)

                    For Y = BlockSize.Height \ 2 To Row - 1 - BlockSize.Height \ 2
                        Dim DoubleValue As Double = 0
                        For Z = 0 To Params.PolynomialDegree
                            DoubleValue += A(Z) * Poly(Y, Z)
                        Next Z

                        VertImgArr2(X, Y) = CSng(DoubleValue)

                        Dim Value As Single = FgrImgArr(X, Y)
                        If Value > 0 Then
                            If DoubleValue <= 0 Then
                                VertImgArr(X, Y) = 0
                            Else
                                ' Same percent deviation as in the row pass, with the same zero
                                ' cases.
                                VertImgArr(X, Y) = CSng(100 * (Value - DoubleValue) / DoubleValue)
                            End If
                        Else
                            VertImgArr(X, Y) = 0
                        End If
                    Next Y
                End If
            Next X
        End If

        ' Sum, Magnitude and Average all take the mean of the two fitted surfaces as their best
        ' fit.
        Select Case Params.Direction
            Case DirectionType.Horizontal
                BestFitImgArr = HorizImgArr2

            Case DirectionType.Vertical
                BestFitImgArr = VertImgArr2

            Case Else
                BestFitImgArr = SybeRioCS.ImageProcessUnSafe.Average(HorizImgArr2, VertImgArr2)
        End Select

        ' Whatever was chosen is smoothed with a 5x5 kernel before being handed back.
        BestFitImgArr = SybeRioCS.ImageProcessUnSafe.Smooth(BestFitImgArr, New Size(5, 5), Nothing, -9999999.0F)

        ' The deviation images are joined per Direction by the library's Add, Magnitude or
        ' Average; in the joined modes border pixels skipped by one pass are zero in that pass's
        ' image.
        Select Case Params.Direction
            Case DirectionType.Horizontal
                Return HorizImgArr

            Case DirectionType.Vertical
                Return VertImgArr

            Case DirectionType.Sum
                Return SybeRioCS.ImageProcessUnSafe.Add(HorizImgArr, VertImgArr)

            Case DirectionType.Magnitude
                Return SybeRioCS.ImageProcessUnSafe.Magnitude(HorizImgArr, VertImgArr)

            Case DirectionType.Average
                Return SybeRioCS.ImageProcessUnSafe.Average(HorizImgArr, VertImgArr)

            Case Else
                BestFitImgArr = Nothing
                Return Nothing
        End Select

#End If

    End Function

    ''' <summary>
    ''' Crop rectangle for one channel or for all three: for XYZ, channels X through Z are each
    ''' cropped by the TristimlusType overload and the results are intersected. The result is an
    ''' empty Rectangle (Nothing) when the bounds equal the whole image or when the intersection is
    ''' empty.
    ''' </summary>
    Public Shared Function CalcClipRange(ByVal Measurement As MeasurementF, ByVal TristimType As SybeRioCS.TristimType, _
        ByVal ThresholdMethod As ThresholdMethod, ByVal ThresholdValue As Single) As Rectangle

        ' Monochromatic measurements are always treated as the Y channel.
        If Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then TristimType = SybeRioCS.TristimType.Y

        Dim FirstTristim As MeasurementBase.TristimlusType = MeasurementBase.TristimlusType.TrisX
        Dim LastTristim As MeasurementBase.TristimlusType = MeasurementBase.TristimlusType.TrisZ
        If TristimType <> SybeRioCS.TristimType.XYZ Then
            ' The conversion keeps the numeric value, so the single-channel choice maps to the
            ' TristimlusType with the same number.
            FirstTristim = CType(TristimType, MeasurementBase.TristimlusType)
            LastTristim = FirstTristim
        End If

        Dim MinX As Integer = 0
        Dim MinY As Integer = 0
        Dim MaxX As Integer = Measurement.NbrCols - 1
        Dim MaxY As Integer = Measurement.NbrRows - 1
        ' Starts at the full image; each pass below narrows the bounds.
        Dim ClipRect As New Rectangle(MinX, MinY, MaxX - MinX, MaxY - MinY)

        ' The loop steps through every enum value from first to last inclusive.
        For Tristim As MeasurementBase.TristimlusType = FirstTristim To LastTristim
            ClipRect = CalcClipRange(Measurement, Tristim, ThresholdMethod, ThresholdValue)
            ' Intersection keeps the largest left and top and the smallest right and bottom:
            ' rectangles spanning (10,5)-(90,80) and (12,3)-(95,78) leave (12,5)-(90,78).
            MinX = Math.Max(MinX, ClipRect.Left)
            MinY = Math.Max(MinY, ClipRect.Top)
            MaxX = Math.Min(MaxX, ClipRect.Right)
            MaxY = Math.Min(MaxY, ClipRect.Bottom)
        Next

        ' Rectangle is a structure, so Nothing here is the all-zero empty rectangle the caller
        ' gets when no crop applies.
        If MinX = 0 And MinY = 0 And MaxX = Measurement.NbrCols - 1 And MaxY = Measurement.NbrRows - 1 Then
            ClipRect = Nothing
        ElseIf MinX < MaxX And MinY < MaxY Then
            ClipRect = New Rectangle(MinX, MinY, MaxX - MinX, MaxY - MinY)
        Else
            ClipRect = Nothing
        End If

        Return ClipRect

    End Function

    ''' <summary>
    ''' Turns ThresholdMethod and ThresholdValue into one threshold in the units of the stored
    ''' channel array, then lets CalculateCropRect derive the rectangle from that array. A method
    ''' not handled below leaves the threshold at 0.
    ''' </summary>
    Public Shared Function CalcClipRange(ByVal Measurement As MeasurementF, ByVal TristimType As MeasurementBase.TristimlusType, _
        ByVal ThresholdMethod As ThresholdMethod, ByVal ThresholdValue As Single) As Rectangle

        If Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then TristimType = MeasurementBase.TristimlusType.TrisY

        Dim Threshold As Single
        Select Case ThresholdMethod
            Case ImageProcess.ThresholdMethod.Absolute
                Threshold = ThresholdValue
                ' Absolute values are divided by the photometric conversion factor to reach array
                ' units: 100 with a factor of 2 becomes 50.
                Threshold = ThresholdValue / UOM.GetPhotometricConversionFactor(Measurement.SpectralResponse, Measurement.PhotometricTerm, Measurement.PhotometricUnit)

            Case ImageProcess.ThresholdMethod.PercentOfAverage
                Dim ImgAvg As Single
                Dim Minimum, Maximum As Single
                ImgAvg = SybeRioCS.UnSafe.GetAvgValue(Measurement.GetTristimulusArray(TristimType), Minimum, Maximum)
                ' A channel average of 40 with ThresholdValue 50 gives 20.
                Threshold = CSng(ImgAvg * ThresholdValue / 100R)

            Case ImageProcess.ThresholdMethod.PercentOfCenter
                ' A circle of size 10 on the pixel scale, placed at relative (0.5, 0.5), the image
                ' centre, is averaged to get the reference colour.
                Dim Circle As New ROICircle(DistanceScaleType.Pixels, 10)
                Circle.LocationDistanceScale = DistanceScaleType.Relative
                Circle.Center(Measurement) = New PointF(0.5F, 0.5F)
                Dim CenterColor As CIEColor = Measurement.GetColor(Circle)
                Dim CenterValue As Single
                ' Only X, Y and Z set CenterValue; any other channel value leaves it at 0, so the
                ' threshold becomes 0.
                Select Case TristimType
                    Case MeasurementBase.TristimlusType.TrisX
                        CenterValue = CenterColor.X
                    Case MeasurementBase.TristimlusType.TrisY
                        CenterValue = CenterColor.Y
                    Case MeasurementBase.TristimlusType.TrisZ
                        CenterValue = CenterColor.Z
                End Select
                ' The centre colour is converted back to array units before the percentage is
                ' taken.
                CenterValue /= UOM.GetPhotometricConversionFactor(Measurement.SpectralResponse, Measurement.PhotometricTerm, Measurement.PhotometricUnit)
                Threshold = CSng(CenterValue * ThresholdValue / 100R)

            Case ImageProcess.ThresholdMethod.PercentOfMaximum
                Dim MaxValue, MinValue As Single
                Dim MaxLocation, MinLocation As Point
                ' The maximum comes from FindMinMax with a 3x3 size argument and is used as
                ' returned.
                Measurement.FindMinMax(TristimType, New Size(3, 3), Nothing, MaxValue, MaxLocation, MinValue, MinLocation)
                Threshold = CSng(MaxValue * ThresholdValue / 100R)
        End Select

        Return CommonFunctions.CalculateCropRect(Measurement.GetTristimulusArray(TristimType), Threshold)

    End Function

    ''' <summary>
    ''' Same threshold rules as the single-precision overload, but the stored arrays are Short, so
    ''' values are further divided by TrisScaleFactor to reach raw counts. Absolute and
    ''' PercentOfAverage thresholds pass through CShort, which rounds to a whole count (12.6 becomes
    ''' 13) and raises OverflowException outside the Short range.
    ''' </summary>
    Public Shared Function CalcClipRange(ByVal Measurement As Measurement, ByVal TristimType As MeasurementBase.TristimlusType, _
        ByVal ThresholdMethod As ThresholdMethod, ByVal ThresholdValue As Single) As Rectangle

        If Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then TristimType = MeasurementBase.TristimlusType.TrisY

        Dim Threshold As Single
        Select Case ThresholdMethod
            Case ImageProcess.ThresholdMethod.Absolute
                ' Example: 200 with a conversion factor of 1 and TrisScaleFactor 0.1 becomes 2000
                ' counts.
                Threshold = CShort(ThresholdValue / UOM.GetPhotometricConversionFactor(Measurement.SpectralResponse, Measurement.PhotometricTerm, Measurement.PhotometricUnit) / Measurement.TrisScaleFactor)

            Case ImageProcess.ThresholdMethod.PercentOfAverage
                Dim ImgAvg As Single
                Dim Minimum, Maximum As Short
                ImgAvg = SybeRioCS.UnSafe.GetAvgValue(Measurement.GetTristimulusArray(TristimType), Minimum, Maximum)
                Threshold = CShort(ImgAvg * ThresholdValue / 100R)

            Case ImageProcess.ThresholdMethod.PercentOfCenter
                Dim Circle As New ROICircle(DistanceScaleType.Pixels, 10)
                Circle.LocationDistanceScale = DistanceScaleType.Relative
                Circle.Center(Measurement) = New PointF(0.5F, 0.5F)
                Dim CenterColor As CIEColor = Measurement.GetColor(Circle)
                Dim CenterValue As Single
                Select Case TristimType
                    Case MeasurementBase.TristimlusType.TrisX
                        CenterValue = CenterColor.X
                    Case MeasurementBase.TristimlusType.TrisY
                        CenterValue = CenterColor.Y
                    Case MeasurementBase.TristimlusType.TrisZ
                        CenterValue = CenterColor.Z
                End Select
                CenterValue /= UOM.GetPhotometricConversionFactor(Measurement.SpectralResponse, Measurement.PhotometricTerm, Measurement.PhotometricUnit)
                ' The extra division by TrisScaleFactor moves the centre value into the Short
                ' array's counts; at a scale of 0.1, 200 becomes 2000 and 50 percent gives 1000.
                CenterValue /= Measurement.TrisScaleFactor
                Threshold = CSng(CenterValue * ThresholdValue / 100R)

            Case ImageProcess.ThresholdMethod.PercentOfMaximum
                Dim MaxValue, MinValue As Single
                Dim MaxLocation, MinLocation As Point
                ' As in the single-precision overload, the maximum is used without unit
                ' conversion.
                Measurement.FindMinMax(TristimType, New Size(3, 3), Nothing, MaxValue, MaxLocation, MinValue, MinLocation)
                Threshold = CSng(MaxValue * ThresholdValue / 100R)
        End Select

        Return CommonFunctions.CalculateCropRect(Measurement.GetTristimulusArray(TristimType), Threshold)

    End Function

    ''' <summary>
    ''' Counterpart of the MeasurementF XYZ overload for Short-based measurements: same channel
    ''' range, same intersection and same empty-rectangle results.
    ''' </summary>
    Public Shared Function CalcClipRange(ByVal Measurement As Measurement, ByVal TristimType As SybeRioCS.TristimType, _
        ByVal ThresholdMethod As ThresholdMethod, ByVal ThresholdValue As Single) As Rectangle

        If Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then TristimType = SybeRioCS.TristimType.Y

        Dim FirstTristim As MeasurementBase.TristimlusType = MeasurementBase.TristimlusType.TrisX
        Dim LastTristim As MeasurementBase.TristimlusType = MeasurementBase.TristimlusType.TrisZ
        If TristimType <> SybeRioCS.TristimType.XYZ Then
            FirstTristim = CType(TristimType, MeasurementBase.TristimlusType)
            LastTristim = FirstTristim
        End If

        Dim MinX As Integer = 0
        Dim MinY As Integer = 0
        Dim MaxX As Integer = Measurement.NbrCols - 1
        Dim MaxY As Integer = Measurement.NbrRows - 1
        Dim ClipRect As New Rectangle(MinX, MinY, MaxX - MinX, MaxY - MinY)

        For Tristim As MeasurementBase.TristimlusType = FirstTristim To LastTristim
            ' Resolves to the Measurement overload taking a single TristimlusType.
            ClipRect = CalcClipRange(Measurement, Tristim, ThresholdMethod, ThresholdValue)
            MinX = Math.Max(MinX, ClipRect.Left)
            MinY = Math.Max(MinY, ClipRect.Top)
            MaxX = Math.Min(MaxX, ClipRect.Right)
            MaxY = Math.Min(MaxY, ClipRect.Bottom)
        Next

        If MinX = 0 And MinY = 0 And MaxX = Measurement.NbrCols - 1 And MaxY = Measurement.NbrRows - 1 Then
            ClipRect = Nothing
        ElseIf MinX < MaxX And MinY < MaxY Then
            ClipRect = New Rectangle(MinX, MinY, MaxX - MinX, MaxY - MinY)
        Else
            ClipRect = Nothing
        End If

        Return ClipRect

    End Function

    ''' <summary>
    ''' Crop changes the measurement through its own Crop; the ByRef parameter is never reassigned.
    ''' </summary>
    Public Shared Sub Crop(ByRef Measurement As MeasurementF, ByVal Rect As Rectangle)
        Measurement.Crop(Rect)
    End Sub

    Public Shared Sub Crop(ByRef Measurement As Measurement, ByVal Rect As Rectangle)
        Measurement.Crop(Rect)
    End Sub

    ''' <summary>
    ''' CropOut returns whatever the measurement's CropOut produces for Rect.
    ''' </summary>
    Public Shared Function CropOut(ByRef Measurement As MeasurementF, ByVal Rect As Rectangle) As MeasurementF
        Return Measurement.CropOut(Rect)
    End Function

    Public Shared Function CropOut(ByRef Measurement As Measurement, ByVal Rect As Rectangle) As Measurement
        Return Measurement.CropOut(Rect)
    End Function

    ''' <summary>
    ''' Finds the bounding box of nonzero pixels in the Y channel by scanning inward from each of
    ''' the four sides, then returns the CropOut of that box. Width and height are MaxX - MinX and
    ''' MaxY - MinY: nonzero columns 10 to 20 give X 10 and width 10. An all-zero channel finds
    ''' nothing, so the box runs from 0 to the last index on both axes.
    ''' </summary>
    Public Shared Function CropToNonZeroPixels(ByVal Measurement As MeasurementF) As MeasurementF

        Dim Arr As Single(,) = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim MaxCol As Integer = Arr.GetUpperBound(0) + 1
        Dim MaxRow As Integer = Arr.GetUpperBound(1) + 1
        Dim Found As Boolean = False

        Dim MinX As Integer = 0
        ' The first column, scanning left to right, that holds any nonzero value becomes MinX.
        For X As Integer = 0 To MaxCol - 1
            For Y As Integer = 0 To MaxRow - 1
                If Arr(X, Y) <> 0 Then
                    Found = True
                    MinX = X
                    Exit For
                End If
            Next
            If Found Then Exit For
        Next

        Found = False
        Dim MaxX As Integer = MaxCol - 1
        ' The scan from the right stops at MinX, so MaxX never falls below it.
        For X As Integer = MaxCol - 1 To MinX Step -1
            For Y As Integer = 0 To MaxRow - 1
                If Arr(X, Y) <> 0 Then
                    Found = True
                    MaxX = X
                    Exit For
                End If
            Next
            If Found Then Exit For
        Next

        Found = False
        Dim MinY As Integer = 0
        ' Rows are scanned top to bottom the same way to find MinY.
        For Y As Integer = 0 To MaxRow - 1
            For X As Integer = 0 To MaxCol - 1
                If Arr(X, Y) <> 0 Then
                    Found = True
                    MinY = Y
                    Exit For
                End If
            Next
            If Found Then Exit For
        Next

        Found = False
        Dim MaxY As Integer = MaxRow - 1
        ' The scan from the bottom stops at MinY, so MaxY never falls below it.
        For Y As Integer = MaxRow - 1 To MinY Step -1
            For X As Integer = 0 To MaxCol - 1
                If Arr(X, Y) <> 0 Then
                    Found = True
                    MaxY = Y
                    Exit For
                End If
            Next
            If Found Then Exit For
        Next

        Dim Rect As New Rectangle(MinX, MinY, MaxX - MinX, MaxY - MinY)
        Return Measurement.CropOut(Rect)

    End Function

    ''' <summary>
    ''' Short-array counterpart of the MeasurementF version, with the same four inward scans and the
    ''' same box and all-zero results.
    ''' </summary>
    Public Shared Function CropToNonZeroPixels(ByVal Measurement As Measurement) As Measurement

        Dim Arr As Short(,) = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim MaxCol As Integer = Arr.GetUpperBound(0) + 1
        Dim MaxRow As Integer = Arr.GetUpperBound(1) + 1
        Dim Found As Boolean = False

        Dim MinX As Integer = 0
        For X As Integer = 0 To MaxCol - 1
            For Y As Integer = 0 To MaxRow - 1
                If Arr(X, Y) <> 0 Then
                    Found = True
                    MinX = X
                    Exit For
                End If
            Next
            If Found Then Exit For
        Next

        Found = False
        Dim MaxX As Integer = MaxCol - 1
        ' The right-hand scan stops at MinX, so MaxX cannot land left of it.
        For X As Integer = MaxCol - 1 To MinX Step -1
            For Y As Integer = 0 To MaxRow - 1
                If Arr(X, Y) <> 0 Then
                    Found = True
                    MaxX = X
                    Exit For
                End If
            Next
            If Found Then Exit For
        Next

        Found = False
        Dim MinY As Integer = 0
        For Y As Integer = 0 To MaxRow - 1
            For X As Integer = 0 To MaxCol - 1
                If Arr(X, Y) <> 0 Then
                    Found = True
                    MinY = Y
                    Exit For
                End If
            Next
            If Found Then Exit For
        Next

        Found = False
        Dim MaxY As Integer = MaxRow - 1
        ' The bottom scan stops at MinY, so MaxY cannot land above it.
        For Y As Integer = MaxRow - 1 To MinY Step -1
            For X As Integer = 0 To MaxCol - 1
                If Arr(X, Y) <> 0 Then
                    Found = True
                    MaxY = Y
                    Exit For
                End If
            Next
            If Found Then Exit For
        Next

        Dim Rect As New Rectangle(MinX, MinY, MaxX - MinX, MaxY - MinY)
        Return Measurement.CropOut(Rect)

    End Function

#End Region

End Class
