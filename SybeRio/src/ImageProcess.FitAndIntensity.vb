' Convolves a measurement's X, Y and Z arrays with a kernel through the Fourier transform, fits
' polynomial surfaces to images, grows images by extrapolating such a surface, and rebuilds
' goniometric measurements as illuminance, intensity or projection images. Convolve picks one of
' three ListConvolve variants; each pads the image, pads the kernel to the same size, multiplies
' both transforms, transforms back, rescales and crops to the input size. The extrapolating
' variant first grows the image through ExtrapolateMeasurement and ExtrapolateArray, which
' evaluate a PolynomialSurfaceFit outside the original pixels, and AdjustMeasurement reuses
' ListConvolve on an all-ones image. Per-channel and per-row parallel loops each write only their
' own array, slot or row, so they need no locking. Every function is Shared and works on clones or
' new arrays built from its arguments.
#Region " Imports "

Imports System.Drawing
Imports System.Math
Imports System.Diagnostics
Imports SybeRioCS

#End Region

Partial Public Class ImageProcess

#Region " Filter Functions "

    ''' <summary>
    ''' Pads each channel by half the kernel size on every side, transforms image and padded kernel,
    ''' multiplies them and transforms back, then crops away the padding. Channels that are Nothing
    ''' in the result are skipped rather than rescaled.
    ''' </summary>
    Public Shared Function ListConvolve(ByVal Kernel As Single(,), ByVal Measurement As MeasurementF) As MeasurementF
        Dim m As MeasurementF = Measurement.Clone
        Dim ArrX As Single(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        Dim ArrY As Single(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim ArrZ As Single(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
        ' The first array index is the column and the second the row, so kWidth counts kernel
        ' columns; integer division gives a pad of 2 for both a 4- and a 5-wide kernel.
        Dim kWidth As Integer = Kernel.GetUpperBound(0) + 1
        Dim kHeight As Integer = Kernel.GetUpperBound(1) + 1
        FriendFunctions.PadArray(ArrX, kWidth \ 2, kWidth \ 2, kHeight \ 2, kHeight \ 2)
        FriendFunctions.PadArray(ArrY, kWidth \ 2, kWidth \ 2, kHeight \ 2, kHeight \ 2)
        FriendFunctions.PadArray(ArrZ, kWidth \ 2, kWidth \ 2, kHeight \ 2, kHeight \ 2)
        ' The padded arrays are stored back in the clone, so its transform below covers the grown
        ' size.
        m.SetTristimulusArrays(ArrX, ArrY, ArrZ)
        ' pad the kernel out to the size used for the image
        Dim pKernel(Kernel.GetUpperBound(0), Kernel.GetUpperBound(1)) As Single
        Array.Copy(Kernel, pKernel, Kernel.Length)
        ' Zeros are added only on the right and bottom, so the kernel stays anchored at (0, 0) and
        ' its size matches the padded image, which the frequency-domain product needs.
        FriendFunctions.PadArray(pKernel, 0, ArrY.GetUpperBound(0) + 1 - kWidth, 0, ArrY.GetUpperBound(1) + 1 - kHeight)
        ' now we have arrays that are of the same size
        Dim pm As MeasurementF = m.CloneBase
        ' CloneBase gives a copy of the settings, so the kernel goes into the Y slot alone and X
        ' and Z are left as Nothing.
        pm.SetTristimulusArrays(Nothing, pKernel, Nothing)
        Dim FM As MeasurementComplexF = m.FourierTransform()
        Dim FM1 As MeasurementComplexF = pm.FourierTransform()
        ' do complex multiplication in frequency domain
        Dim r As MeasurementComplexF = FM1 * FM
        ' normalize result
        Dim div As Double = Sqrt(r.NbrCols * r.NbrRows)
        Dim m3 As MeasurementF = r.FourierTransform()
        ' Each channel is divided by the square root of the pixel count; for a padded 104 x 84
        ' image that is Sqrt(8736), about 93.47.
        Parallel.For(0, 3, Sub(jjj)
                               Dim Tris As MeasurementBase.TristimlusType
                               Select Case jjj
                                   Case 0
                                       Tris = MeasurementBase.TristimlusType.TrisX
                                   Case 1
                                       Tris = MeasurementBase.TristimlusType.TrisY
                                   Case Else
                                       Tris = MeasurementBase.TristimlusType.TrisZ
                               End Select
                               Dim Arr As Single(,) = m3(Tris)
                               If Arr IsNot Nothing Then
                                   SybeRioCS.UnSafe.ScaleArray(Arr, 1.0 / div)
                                   m3(Tris) = Arr
                               End If
                           End Sub)

        ' Pixel (0, 0) lands at twice the padding; Width and Height are the last column and row
        ' kept, so the result has the input size.
        Dim rect As New Rectangle(2 * (kWidth \ 2), 2 * (kHeight \ 2), Measurement.NbrCols - 1, Measurement.NbrRows - 1)
        ' With a 5 x 5 kernel on a 100 x 80 image the arrays grow to 104 x 84; output sample 4
        ' sums padded inputs 0 to 4, which is centred on padded index 2, the first original pixel,
        ' so the crop starts at (4, 4).
        m3.Crop(rect)
        ' The crop leaves the same pixel grid as the input, so its centre is copied back
        ' unchanged.
        m3.CenterCol = Measurement.CenterCol
        m3.CenterRow = Measurement.CenterRow
        Return m3
    End Function

    ''' <summary>
    ''' Same steps as ListConvolve; only the routine that pads the image arrays differs, and
    ''' Convolve chooses this one for ConvolutionTypeEnum.ExtendEdges.
    ''' </summary>
    Public Shared Function ListConvolveWithExtend(ByVal Kernel As Single(,), ByVal Measurement As MeasurementF) As MeasurementF
        Dim m As MeasurementF = Measurement.Clone
        Dim ArrX As Single(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        Dim ArrY As Single(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim ArrZ As Single(,) = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)

        Dim kWidth As Integer = Kernel.GetUpperBound(0) + 1
        Dim kHeight As Integer = Kernel.GetUpperBound(1) + 1

        CommonFunctions.PadArrayAndCopy(ArrX, kWidth \ 2, kWidth \ 2, kHeight \ 2, kHeight \ 2)
        CommonFunctions.PadArrayAndCopy(ArrY, kWidth \ 2, kWidth \ 2, kHeight \ 2, kHeight \ 2)
        CommonFunctions.PadArrayAndCopy(ArrZ, kWidth \ 2, kWidth \ 2, kHeight \ 2, kHeight \ 2)
        m.SetTristimulusArrays(ArrX, ArrY, ArrZ)
        ' pad the kernel out to the size used for the image
        Dim pKernel(Kernel.GetUpperBound(0), Kernel.GetUpperBound(1)) As Single
        Array.Copy(Kernel, pKernel, Kernel.Length)
        ' The kernel is still padded with FriendFunctions.PadArray, so only the image borders
        ' differ from ListConvolve.
        FriendFunctions.PadArray(pKernel, 0, ArrY.GetUpperBound(0) + 1 - kWidth, 0, ArrY.GetUpperBound(1) + 1 - kHeight)
        ' now we have arrays that are of the same size
        Dim pm As MeasurementF = m.CloneBase
        pm.SetTristimulusArrays(Nothing, pKernel, Nothing)
        Dim FM As MeasurementComplexF = m.FourierTransform()
        Dim FM1 As MeasurementComplexF = pm.FourierTransform()
        ' do complex multiplication in frequency domain
        Dim r As MeasurementComplexF = FM1 * FM
        ' normalize result
        Dim div As Double = Sqrt(r.NbrCols * r.NbrRows)
        Dim m3 As MeasurementF = r.FourierTransform()
        Parallel.For(0, 3, Sub(jjj)
                               Dim Tris As MeasurementBase.TristimlusType
                               Select Case jjj
                                   Case 0
                                       Tris = MeasurementBase.TristimlusType.TrisX
                                   Case 1
                                       Tris = MeasurementBase.TristimlusType.TrisY
                                   Case Else
                                       Tris = MeasurementBase.TristimlusType.TrisZ
                               End Select
                               Dim Arr As Single(,) = m3(Tris)
                               If Arr IsNot Nothing Then
                                   SybeRioCS.UnSafe.ScaleArray(Arr, 1.0 / div)
                                   m3(Tris) = Arr
                               End If
                           End Sub)

        Dim rect As New Rectangle(2 * (kWidth \ 2), 2 * (kHeight \ 2), Measurement.NbrCols - 1, Measurement.NbrRows - 1)
        m3.Crop(rect)
        m3.CenterCol = Measurement.CenterCol
        m3.CenterRow = Measurement.CenterRow
        Return m3
    End Function

    ''' <summary>
    ''' Fits a polynomial surface of the given degree to each channel, fitting on a smaller
    ''' resampled copy when the image is larger than NumSamples along its longer side, then
    ''' evaluates the fit at the full input size. NumSamples of 1 or less fits on the full image.
    ''' </summary>
    Public Shared Function FitMeasurement(ByVal Measurement As MeasurementF, ByVal Degree As Integer, Optional ByVal NumSamples As Integer = 200, Optional ByVal NonZeroOnly As Boolean = False) As MeasurementF
        Dim Sampled As MeasurementF = Nothing
        Dim SampleRatio As SizeF
        Dim Result As MeasurementF
        Dim NewCols As Integer = Measurement.NbrCols
        Dim NewRows As Integer = Measurement.NbrRows
        Dim MaxDim As Integer
        Dim PixelSize As Single
        Dim PhysHeight As Single
        Dim SpotSize As Single
        Dim Rois As RegionOfInterest()
        Dim PhysWidth As Single
        Dim FitX As Single(,)
        Dim FitY As Single(,)
        Dim FitZ As Single(,)
        ' Only an image whose longer side exceeds NumSamples is resampled; a 150 x 100 image with
        ' NumSamples 200 is fitted as it is.
        If NumSamples > 1 Then
            MaxDim = Math.Max(Measurement.NbrCols, Measurement.NbrRows)
            If MaxDim <= NumSamples Then
                Sampled = Measurement
            Else
                ' The longer side becomes NumSamples and the shorter keeps the aspect ratio: 1000
                ' x 600 with NumSamples 200 gives 200 x 120.
                If Measurement.NbrCols > Measurement.NbrRows Then
                    NewCols = NumSamples
                    NewRows = CInt(CSng(NumSamples) * CSng(Measurement.NbrRows) / Measurement.NbrCols)
                Else
                    NewRows = NumSamples
                    NewCols = CInt(CSng(NumSamples) * CSng(Measurement.NbrCols) / Measurement.NbrRows)
                End If
                ' Physical width and height are brought into one unit through the measurement's
                ' distance conversion factor and multiplied by 1000, so the pixel size below is in
                ' those scaled units.
                PhysWidth = 1000.0! * Measurement.PhysicalWidth / UOM.GetDistanceConversionFactor(Measurement.DistanceUnit)
                PhysHeight = 1000.0! * Measurement.PhysicalHeight / UOM.GetDistanceConversionFactor(Measurement.DistanceUnit)
                ' The smaller of the two per-axis sizes is used so that both resampled axes fit
                ' inside the physical extent.
                PixelSize = Math.Min(PhysWidth / NewCols, PhysHeight / NewRows)
                SpotSize = 2.0!
                Rois = Nothing
                Sampled = MakeSyntheticMeasurement(Measurement, NewCols, NewRows, PixelSize, SpotSize, Rois)
            End If
        Else
            Sampled = Measurement
        End If
        SampleRatio = New SizeF(CSng(Measurement.NbrCols / NewCols), CSng(Measurement.NbrRows / NewRows))
        FitX = Nothing
        FitY = Nothing
        FitZ = Nothing
        ' Each task fits one channel and writes only its own FitX, FitY or FitZ variable, so the
        ' three tasks share nothing they write.
        Parallel.For(0, 3, Sub(jjj)
                               Dim Tris As MeasurementBase.TristimlusType
                               Select Case jjj
                                   Case 0
                                       Tris = MeasurementBase.TristimlusType.TrisX
                                   Case 1
                                       Tris = MeasurementBase.TristimlusType.TrisY
                                   Case Else
                                       Tris = MeasurementBase.TristimlusType.TrisZ
                               End Select
                               Dim SampleArr As Single(,) = Sampled.GetTristimulusArrayF(Tris)
                               ' A missing channel leaves its fit as Nothing, and so it is Nothing
                               ' in the result as well.
                               If SampleArr Is Nothing Then Return
                               Dim Fit As New PolynomialSurfaceFit(SampleArr, Degree, NonZeroOnly)
                               ' Evaluating at the original column and row counts turns a fit made
                               ' on, say, 200 x 120 samples back into a 1000 x 600 array.
                               Dim FitArr As Single(,) = Fit.FitImage(Measurement.NbrCols, Measurement.NbrRows, NonZeroOnly)
                               Select Case jjj
                                   Case 0
                                       FitX = FitArr
                                   Case 1
                                       FitY = FitArr
                                   Case Else
                                       FitZ = FitArr
                               End Select
                           End Sub)
        ' CloneBase supplies the settings of the input, and the fitted arrays replace its pixel
        ' data.
        Result = Measurement.CloneBase
        Result.SetTristimulusArrays(FitX, FitY, FitZ)
        Return Result
    End Function

    ''' <summary>
    ''' Array version of FitMeasurement: resamples with MakeSyntheticImgArr instead of a synthetic
    ''' measurement, then fits and evaluates at the size of ImgArr.
    ''' </summary>
    Public Shared Function FitMeasurement(ByVal ImgArr As Single(,), ByVal Degree As Integer, Optional ByVal NumSamples As Integer = 200, Optional ByVal NonZeroOnly As Boolean = False) As Single(,)
        Dim Sampled As Single(,)
        Dim NewCols As Integer = ImgArr.GetUpperBound(0) + 1
        Dim NewRows As Integer = ImgArr.GetUpperBound(1) + 1
        Dim Fit As PolynomialSurfaceFit
        Dim MaxDim As Integer
        If NumSamples > 1 Then
            MaxDim = Math.Max(NewCols, NewRows)
            If MaxDim <= NumSamples Then
                Sampled = ImgArr
            Else
                ' NewRows is computed first because it needs the original NewCols; 1000 x 600 with
                ' NumSamples 200 gives 200 columns and CInt(120.0) = 120 rows.
                If NewCols > NewRows Then
                    NewRows = CInt(NumSamples * NewRows / NewCols)
                    NewCols = NumSamples
                Else
                    NewCols = CInt(NumSamples * NewCols / NewRows)
                    NewRows = NumSamples
                End If
                ' The arguments 3 and 0 match the 3 x 3 block averaging described in
                ' ExtrapolateArray.
                Sampled = MakeSyntheticImgArr(ImgArr, NewCols, NewRows, 3, 0)
            End If
        Else
            Sampled = ImgArr
        End If
        ' A resampling that returns Nothing makes the whole fit return Nothing instead of failing
        ' in PolynomialSurfaceFit.
        If Sampled Is Nothing Then
            Return Nothing
        Else
            Fit = New PolynomialSurfaceFit(Sampled, Degree, NonZeroOnly)
            Return Fit.FitImage(ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1, NonZeroOnly)
        End If
    End Function

    ''' <summary>
    ''' Dispatches on ConvolutionMethod; ExtrapolationDegree is used only by the Extrapolate method.
    ''' </summary>
    Public Shared Function Convolve(ByVal Measurement As MeasurementF, ByVal Kernel As Single(,), ByVal ConvolutionMethod As ConvolutionTypeEnum, Optional ByVal ExtrapolationDegree As Integer = 6) As MeasurementF
        Select Case ConvolutionMethod
            Case ConvolutionTypeEnum.Normal
                Return ListConvolve(Kernel, Measurement)
            Case ConvolutionTypeEnum.ExtendEdges
                Return ListConvolveWithExtend(Kernel, Measurement)
            Case ConvolutionTypeEnum.Extrapolate
                Return ListConvolveWithExtrapolate(Kernel, Measurement, ExtrapolationDegree)
        End Select
        ' Reached only for a ConvolutionTypeEnum value that none of the three cases matches.
        Return Nothing
    End Function


    ''' <summary>
    ''' Returns a copy of the measurement grown by nl columns on the left, nr on the right, nt rows
    ''' at the top and nb at the bottom. The original pixels keep their values (and the centre
    ''' moves with them); each new pixel takes the value of a polynomial surface of the given
    ''' degree fitted, channel by channel, to the whole image. With NumSamples above 1 the fit is
    ''' made, as in FitMeasurement, on the image averaged down to NumSamples along its longer side.
    ''' MaxPixelsToExtrapolate above 0 limits how far out the surface is followed: a pixel further
    ''' from the image takes the value at that distance. 0 leaves either one out.
    ''' </summary>
    Public Shared Function ExtrapolateMeasurement(ByVal Measurement As MeasurementF, ByVal Degree As Integer, ByVal nl As Integer, ByVal nr As Integer, ByVal nt As Integer, ByVal nb As Integer, Optional ByVal NumSamples As Integer = 0, Optional ByVal MaxPixelsToExtrapolate As Integer = 0) As MeasurementF
        ' One slot per channel, indexed 0 to 2 for X, Y and Z, so each parallel task writes only
        ' its own slot and a missing channel stays Nothing.
        Dim Extended(2)(,) As Single
        Parallel.For(0, 3, Sub(jjj)
                               Dim Tris As MeasurementBase.TristimlusType
                               Select Case jjj
                                   Case 0
                                       Tris = MeasurementBase.TristimlusType.TrisX
                                   Case 1
                                       Tris = MeasurementBase.TristimlusType.TrisY
                                   Case Else
                                       Tris = MeasurementBase.TristimlusType.TrisZ
                               End Select
                               Dim Arr As Single(,) = Measurement.GetTristimulusArrayF(Tris)
                               If Arr Is Nothing Then Return
                               Extended(jjj) = ExtrapolateArray(Arr, Degree, nl, nr, nt, nb, NumSamples, MaxPixelsToExtrapolate)
                           End Sub)
        Dim Result As MeasurementF = Measurement.CloneBase
        Result.SetTristimulusArrays(Extended(0), Extended(1), Extended(2))
        ' Original pixel (0, 0) moves to (nl, nt) in the grown array, so the centre moves by the
        ' same amounts.
        Result.CenterColF = Measurement.CenterColF + nl
        Result.CenterRowF = Measurement.CenterRowF + nt
        Return Result
    End Function

    ''' <summary>
    ''' The array work of ExtrapolateMeasurement for one (col, row) array.
    ''' </summary>
    Private Shared Function ExtrapolateArray(ByVal ImgArr As Single(,), ByVal Degree As Integer, ByVal nl As Integer, ByVal nr As Integer, ByVal nt As Integer, ByVal nb As Integer, ByVal NumSamples As Integer, ByVal MaxPixelsToExtrapolate As Integer) As Single(,)
        ' ImgArr is indexed (column, row), which fixes NbrCols to dimension 0 and NbrRows to
        ' dimension 1.
        Dim NbrCols As Integer = ImgArr.GetUpperBound(0) + 1
        Dim NbrRows As Integer = ImgArr.GetUpperBound(1) + 1
        ' Sample (i, j) stands for image pixel (OffsetCol + i * StepCol, OffsetRow + j * StepRow).
        Dim Sampled As Single(,) = ImgArr
        Dim StepCol As Double = 1.0R
        Dim StepRow As Double = 1.0R
        Dim Offset As Double = 0.0R
        ' Without resampling the sample grid is the pixel grid itself: step 1 and offset 0.
        If NumSamples > 1 AndAlso Math.Max(NbrCols, NbrRows) > NumSamples Then
            Dim SampleCols As Integer = NumSamples
            Dim SampleRows As Integer = NumSamples
            If NbrCols > NbrRows Then
                ' The shorter side keeps the aspect ratio but never drops below 2 samples, which
                ' keeps SampleCols - 1 and SampleRows - 1 non-zero in the step division below.
                SampleRows = Math.Max(2, CInt(NumSamples * NbrRows / NbrCols))
            Else
                SampleCols = Math.Max(2, CInt(NumSamples * NbrCols / NbrRows))
            End If
            ' MakeSyntheticImgArr averages 3 x 3 blocks whose top-left corners are spread evenly
            ' from 0 to (size - 1) - 3, so a sample lies at the block centre, one pixel further on.
            Sampled = MakeSyntheticImgArr(ImgArr, SampleCols, SampleRows, 3, 0)
            ' For 1000 columns and 200 samples the step is 996 / 199, about 5.005, so sample 0
            ' sits at pixel 1 and sample 199 at pixel 997, the centre of the last block.
            StepCol = (NbrCols - 1 - 3) / CDbl(SampleCols - 1)
            StepRow = (NbrRows - 1 - 3) / CDbl(SampleRows - 1)
            Offset = 1.0R
        End If
        ' The fit is made on the resampled array, so its coordinates are sample indices and not
        ' pixel indices.
        Dim Fit As New PolynomialSurfaceFit(Sampled, Degree)
        ' The grown array holds nl + nr more columns and nt + nb more rows than the input.
        Dim NewArr(NbrCols + nl + nr - 1, NbrRows + nt + nb - 1) As Single
        ' Each task fills one whole row of NewArr, so no element is written by two tasks.
        Parallel.For(0, NbrRows + nt + nb, Sub(NewRow As Integer)
                                                Dim Row As Integer = NewRow - nt
                                                For NewCol As Integer = 0 To NbrCols + nl + nr - 1
                                                    Dim Col As Integer = NewCol - nl
                                                    If Col >= 0 AndAlso Col < NbrCols AndAlso Row >= 0 AndAlso Row < NbrRows Then
                                                        NewArr(NewCol, NewRow) = ImgArr(Col, Row)
                                                    Else
                                                        Dim c As Integer = Col
                                                        Dim r As Integer = Row
                                                        ' Each axis is clamped on its own: with a limit of
                                                        ' 50, a pixel 80 columns left of the image is
                                                        ' evaluated at column -50, and a corner pixel is
                                                        ' clamped on both axes.
                                                        If MaxPixelsToExtrapolate > 0 Then
                                                            c = Math.Min(Math.Max(c, -MaxPixelsToExtrapolate), NbrCols - 1 + MaxPixelsToExtrapolate)
                                                            r = Math.Min(Math.Max(r, -MaxPixelsToExtrapolate), NbrRows - 1 + MaxPixelsToExtrapolate)
                                                        End If
                                                        ' Pixel coordinates go back to sample coordinates by
                                                        ' removing the offset and dividing by the step, and
                                                        ' are then taken relative to the fit's centre; with
                                                        ' step 5.005 and offset 1, column -5 maps to about
                                                        ' -1.199 samples before the centre is subtracted.
                                                        Dim x As Double = (c - Offset) / StepCol - Fit.CenterCol
                                                        Dim y As Double = (r - Offset) / StepRow - Fit.CenterRow
                                                        NewArr(NewCol, NewRow) = CSng(Fit.Evaluate(x, y))
                                                    End If
                                                Next
                                            End Sub)
        Return NewArr
    End Function

    ''' <summary>
    ''' Grows the image by half the kernel size on each side with an extrapolated polynomial surface
    ''' instead of padding, then convolves and crops as ListConvolve does.
    ''' </summary>
    Public Shared Function ListConvolveWithExtrapolate(ByVal Kernel As Single(,), ByVal Measurement As MeasurementF, ByVal Degree As Integer) As MeasurementF
        Dim kWidth As Integer = Kernel.GetUpperBound(0) + 1
        Dim kHeight As Integer = Kernel.GetUpperBound(1) + 1

        Dim NumSamples As Integer = 200
        ' Passed as MaxPixelsToExtrapolate, so the surface is followed no more than 50 pixels
        ' beyond the image edge and held constant further out.
        Dim NumMinPtsRequired As Integer = 50
        ' Extrapolate
        Dim m As MeasurementF = ExtrapolateMeasurement(Measurement, Degree, kWidth \ 2, kWidth \ 2, kHeight \ 2, kHeight \ 2, NumSamples, NumMinPtsRequired)

        ' pad the kernel out to the size used for the image
        Dim pKernel(Kernel.GetUpperBound(0), Kernel.GetUpperBound(1)) As Single
        Array.Copy(Kernel, pKernel, Kernel.Length)
        ' The extrapolated measurement already carries the border, so the kernel is padded
        ' straight to its size instead of to a separately padded array.
        FriendFunctions.PadArray(pKernel, 0, m.NbrCols - kWidth, 0, m.NbrRows - kHeight)
        ' now we have arrays that are of the same size

        Dim pm As MeasurementF = m.CloneBase
        pm.SetTristimulusArrays(Nothing, pKernel, Nothing)
        Dim FM As MeasurementComplexF = m.FourierTransform()
        Dim FM1 As MeasurementComplexF = pm.FourierTransform()      ' only one channel
        ' do complex multiplication in frequency domain
        Dim r As MeasurementComplexF = FM1 * FM
        ' normalize result
        Dim div As Double = Sqrt(r.NbrCols * r.NbrRows)

        Dim m3 As MeasurementF = r.FourierTransform()
        Parallel.For(0, 3, Sub(jjj)
                               Dim Tris As MeasurementBase.TristimlusType
                               Select Case jjj
                                   Case 0
                                       Tris = MeasurementBase.TristimlusType.TrisX
                                   Case 1
                                       Tris = MeasurementBase.TristimlusType.TrisY
                                   Case Else
                                       Tris = MeasurementBase.TristimlusType.TrisZ
                               End Select
                               Dim Arr As Single(,) = m3(Tris)
                               If Arr IsNot Nothing Then
                                   SybeRioCS.UnSafe.ScaleArray(Arr, 1.0 / div)
                                   m3(Tris) = Arr
                               End If
                           End Sub)

        ' The crop has the same origin as in ListConvolve because the extrapolated border has the
        ' same width as that padding.
        Dim rect As New Rectangle(2 * (kWidth \ 2), 2 * (kHeight \ 2), Measurement.NbrCols - 1, Measurement.NbrRows - 1)
        m3.Crop(rect)
        ' ExtrapolateMeasurement shifted the centre by the border width; after the crop the
        ' input's centre applies again.
        m3.CenterCol = Measurement.CenterCol
        m3.CenterRow = Measurement.CenterRow
        Return m3
    End Function

    ''' <summary>
    ''' Divides the measurement by the kernel's response to a uniform image, built by convolving an
    ''' all-ones image of the same size with the kernel scaled to a sum of 1.
    ''' </summary>
    Public Shared Function AdjustMeasurement(ByVal Kernel As Single(,), ByVal Measurement As MeasurementF) As MeasurementF
        ' The kernel's sum must be non-zero, since its reciprocal scales the kernel copy below.
        Dim pkSource As Double = SybeRioCS.UnSafe.PixelSum(Kernel)
        Dim pKernel As Single(,) = New Single(Kernel.GetUpperBound(0), Kernel.GetUpperBound(1)) {} ' Photometer kernel
        Array.Copy(Kernel, pKernel, Kernel.Length)
        ' After scaling, the copy's elements add up to 1, so a uniform field of 1 convolves to 1
        ' wherever the whole kernel lies over the image.
        SybeRioCS.UnSafe.ScaleArray(pKernel, (1 / pkSource))

        ' An array of ones at the measurement size; ListConvolve turns it into the kernel's
        ' per-pixel response.
        Dim imgArray(Measurement.NbrCols - 1, Measurement.NbrRows - 1) As Single
        SybeRioCS.UnSafe.InitializeImage(imgArray, 1.0!)
        Dim Kernel2 As MeasurementF = Measurement.CloneBase
        Kernel2.SetTristimulusArrays(Nothing, imgArray, Nothing)
        Dim Mm As MeasurementF = ListConvolve(pKernel, Kernel2)
        ' Kernel2 holds only a Y array, so for tristimulus content that response is copied into
        ' all three channels before the division.
        If Measurement.Content = MeasurementF.MeasurementContentType.TriStimulus Then
            Dim YArr As Single(,) = Mm.GetTristimulusArrayF(MeasurementF.TristimlusType.TrisY)
            Mm.SetTristimulusArrays(YArr, YArr, YArr)
        End If
        Return Measurement / Mm
    End Function

#End Region

#Region " Misc Functions "


    ''' <summary>
    ''' Rebuilds a goniometric measurement of type A to D as an illuminance image in lux on a plane
    ''' at newDistance, with resolutionX columns and resolutionY rows. Each pixel's value comes from
    ''' MeasurementImage.GetIrradiance on the source.
    ''' </summary>
    Public Shared Function CreateIlluminanceMeasurement(ByVal m As MeasurementBase, ByVal newDistance As Single, ByVal resolutionX As Integer, ByVal resolutionY As Integer) As Measurement
        ' Any other goniometer type, or no measurement at all, gives Nothing.
        If m Is Nothing OrElse m.GoniType < GoniometerType.TypeA OrElse m.GoniType > GoniometerType.TypeD Then Return Nothing
        Dim Meas As MeasurementF = Nothing
        If TypeOf m Is Measurement Then
            Meas = New MeasurementF(DirectCast(m, Measurement))
        ElseIf TypeOf m Is MeasurementF Then
            Meas = DirectCast(m, MeasurementF).Clone
        Else
            Return Nothing
        End If

        ' New arrays hold zeros, so a pixel whose irradiance call fails below stays 0.
        Dim arr3 As Single(,) = New Single(resolutionX - 1, resolutionY - 1) {}
        Meas(MeasurementBase.TristimlusType.TrisY) = arr3
        ' X and Z arrays are created only for a photometric response, matching the colour step in
        ' the pixel loop.
        If Meas.SpectralResponse = SpectralResponseType.Photometric Then
            Dim arr1 As Single(,) = New Single(resolutionX - 1, resolutionY - 1) {}
            Dim arr2 As Single(,) = New Single(resolutionX - 1, resolutionY - 1) {}
            Meas(MeasurementBase.TristimlusType.TrisX) = arr1
            Meas(MeasurementBase.TristimlusType.TrisZ) = arr2
        End If
        Meas.DistanceUnit = DistanceUnitType.Meters
        Meas.PhotometricTerm = PhotometricTermType.Illuminance
        Meas.PhotometricUnit = PhotometricUnitType.Illuminance_Lux
        Meas.CoordinateSystem = MeasurementF.CoordinateSystemType.Cartesian
        Dim xD As Single
        Dim GT As GoniometerType = m.GoniType
        Dim DutD As Single = m.DUTDistance
        Dim yD As Single
        Select Case GT
            Case GoniometerType.TypeA, GoniometerType.TypeB, GoniometerType.TypeD
                ' Sin(a) / Sin(PI / 2 - a) is Tan(a), so yD is the plane width covered by the left
                ' and right angles; for -30 and 30 degrees at 10 m it is about 11.55 m.
                yD = newDistance * (Math.Abs(Sin(m.PhysicalLeft * CSng(PI / 180)) / Sin(PI / 2 - (m.PhysicalLeft * CSng(PI / 180)))) + Math.Abs(Sin(m.PhysicalRight * CSng(PI / 180)) / Sin(PI / 2 - (m.PhysicalRight * CSng(PI / 180)))))
                xD = newDistance * (Math.Abs(Sin(m.PhysicalTop * CSng(PI / 180)) / Sin(PI / 2 - (m.PhysicalTop * CSng(PI / 180)))) + Math.Abs(Sin(m.PhysicalBottom * CSng(PI / 180)) / Sin(PI / 2 - (m.PhysicalBottom * CSng(PI / 180)))))
                ' Pixels are kept square: the longer side fixes the size, and 11.55 m over 200
                ' columns gives about 0.0577 m per pixel.
                If Meas.NbrCols > Meas.NbrRows Then
                    Meas.ScaleFactorCol = yD / Meas.NbrCols
                    Meas.ScaleFactorRow = CSng(Meas.ScaleFactorCol)
                Else
                    Meas.ScaleFactorRow = xD / Meas.NbrRows
                    Meas.ScaleFactorCol = CSng(Meas.ScaleFactorRow)
                End If
                ' The centre lies where the plane distance is zero; a left edge at -30 degrees, 10
                ' m away, puts it 5.77 / 0.0577 = 100 columns from the left.
                Meas.CenterColF = -(newDistance * Sin(m.PhysicalLeft * CSng(PI / 180)) / Sin(PI / 2 - (m.PhysicalLeft * CSng(PI / 180)))) / Meas.ScaleFactorCol
                Meas.CenterRowF = (newDistance * Sin(m.PhysicalTop * CSng(PI / 180)) / Sin(PI / 2 - (m.PhysicalTop * CSng(PI / 180)))) / Meas.ScaleFactorRow
            Case GoniometerType.TypeC
                ' For type C the extent comes from the angle of the left pixel on the centre row,
                ' taken as symmetric about the centre.
                Dim angle As PointF = m.PixelToAngle(New Point(0, m.CenterRow))

                Dim totalRnge As Single = newDistance * 2 * Math.Abs(Sin(angle.X * CSng(PI / 180)) / Sin(PI / 2 - (angle.X * CSng(PI / 180))))
                If Meas.NbrCols > Meas.NbrRows Then
                    Meas.ScaleFactorCol = totalRnge / Meas.NbrCols
                    Meas.ScaleFactorRow = CSng(Meas.ScaleFactorCol)
                Else
                    Meas.ScaleFactorRow = totalRnge / Meas.NbrRows
                    Meas.ScaleFactorCol = CSng(Meas.ScaleFactorRow)
                End If

                ' The centre moves by half the change in size; 400 source columns cut to 200 with
                ' centre column 200 give a new centre of 100.
                Meas.CenterCol = CInt(Meas.CenterCol - (m.NbrCols - resolutionX) / 2)
                Meas.CenterRow = CInt(Meas.CenterRow - (m.NbrRows - resolutionY) / 2)
        End Select

        Dim AreaSA As Single = Meas.ScaleFactorCol / 3
        Dim AreaSB As Single = Meas.ScaleFactorRow / 3
        Meas.DUTDistance = newDistance
        Dim stopwatch As Stopwatch = New Stopwatch
        stopwatch.Start()
        ' Each task fills its own column, so no pixel is written twice. The column position is (index
        ' - N/2 + 0.5) times the pixel size, so with 200 columns the first pixel centre is at
        ' -99.5 pixels.
        Parallel.For(0, Meas.NbrCols, Sub(ii)
                                          ' Row k is read from the bottom, (NbrRows - 1 - k), so
                                          ' row 0 gets the largest plane y and the image is not
                                          ' flipped.
                                          For k As Integer = 0 To Meas.NbrRows - 1
                                              Try
                                                  Dim YY As Single = MeasurementImage.GetIrradiance(m, ii * Meas.ScaleFactorCol - (Meas.NbrCols / 2 * Meas.ScaleFactorCol - Meas.ScaleFactorCol / 2), (AreaSA / 2) * Meas.ScaleFactorCol, (Meas.NbrRows - 1 - k) * Meas.ScaleFactorRow - (Meas.NbrRows / 2 * Meas.ScaleFactorRow - Meas.ScaleFactorRow / 2), (AreaSB / 2) * Meas.ScaleFactorRow, newDistance, False)
                                                  Meas(MeasurementBase.TristimlusType.TrisY, ii, k) = YY
                                                  If Meas.SpectralResponse = SpectralResponseType.Photometric Then
                                                      Dim color As CIEColor = m.GetColor(YY)
                                                      Meas(MeasurementBase.TristimlusType.TrisX, ii, k) = color.X
                                                      Meas(MeasurementBase.TristimlusType.TrisZ, ii, k) = color.Z
                                                  End If
                                              Catch ex As Exception
                                                  ' A failing pixel is reported to the debug output
                                                  ' and skipped, so the remaining pixels are still
                                                  ' filled.
                                                  Debug.Print(ex.ToString)
                                              End Try
                                          Next
                                      End Sub)

        stopwatch.Stop()
        Return New Measurement(Meas, 0.0!)


    End Function

    ''' <summary>
    ''' Turns a plane measurement taken at DUTDistance into a luminous intensity image in candela
    ''' over angles laid out as the goniometer type GType requires. Each output pixel maps to a
    ''' point on the plane, is looked up in the source and is multiplied by the squared distance and
    ''' divided by the cosine of the angle off axis.
    ''' </summary>
    Public Shared Function CreateIntensityMeasurement(ByVal m As MeasurementBase, ByVal GType As GoniometerType) As Measurement
        Dim Meas As MeasurementF = Nothing
        If TypeOf m Is Measurement Then
            Meas = New MeasurementF(DirectCast(m, Measurement))
        ElseIf TypeOf m Is MeasurementF Then
            Meas = DirectCast(m, MeasurementF).Clone
        Else
            Return Nothing
        End If
        Meas.GoniType = GType
        Meas.PhotometricTerm = PhotometricTermType.Intensity
        Meas.DistanceUnit = DistanceUnitType.Degrees
        Meas.PhotometricUnit = PhotometricUnitType.Intensity_Candela

        ' Factor for the source's own units, divided out below so the result is in candela.
        Dim ConvFact As Single = UOM.GetPhotometricConversionFactor(m.SpectralResponse, m.PhotometricTerm, m.PhotometricUnit)
        Dim DefaultColor As CIEColor = Nothing


        Dim DUTDistance As Single = m.DUTDistance
        Dim rows As Integer = m.NbrRows
        Dim cols As Integer = m.NbrCols
        Dim xphi As Double = 0.01
        Dim phiMin As Double = 0.01


        ' Minor is the plane x of the left edge on the centre row; MinorEnd, Major and MajorEnd
        ' below are the right, bottom and top edges, all in the units of the conversion factor.
        Dim newCenter As New PointF(0, CSng(m.CenterRow))
        Dim PhysPoint As PointF = m.PixelFToPhysical(newCenter)
        Dim Minor As Double = PhysPoint.X / UOM.GetDistanceConversionFactor(m.DistanceUnit)
        newCenter.X = CSng(m.CenterCol)
        newCenter.Y = CSng(m.NbrRows - 1)
        PhysPoint = m.PixelFToPhysical(newCenter)
        Dim Major As Double = PhysPoint.Y / UOM.GetDistanceConversionFactor(m.DistanceUnit)
        Dim Plain As Double = Math.Sqrt(Math.Pow(Minor, 2) + Math.Pow(Major, 2))
        ' Max is the distance from the DUT to a point at Minor and Major on the plane, used to
        ' turn plane offsets into angles for types A and B.
        Dim Max As Double = Math.Sqrt(Math.Pow(Plain, 2) + Math.Pow(DUTDistance, 2))

        newCenter.X = m.NbrCols - 1
        newCenter.Y = CSng(m.CenterRow)
        PhysPoint = m.PixelFToPhysical(newCenter)
        Dim MinorEnd As Double = PhysPoint.X / UOM.GetDistanceConversionFactor(m.DistanceUnit)
        newCenter.X = CSng(m.CenterCol)
        newCenter.Y = 0
        PhysPoint = m.PixelFToPhysical(newCenter)
        Dim MajorEnd As Double = PhysPoint.Y / UOM.GetDistanceConversionFactor(m.DistanceUnit)

        Dim thetaMax As Double
        Dim Txmin As Double
        Dim Tymin As Double
        Dim Txmax As Double
        Dim Tymax As Double
        Dim Tx As Double
        Dim Ty As Double
        ' Type D takes both angles with Atan; types A and B take one of them with Asin over Max,
        ' matching how Position is rebuilt for each type in the pixel loop.
        Select Case GType
            Case GoniometerType.TypeD
                Txmin = Atan(Minor / DUTDistance)
                Txmax = Atan(MinorEnd / DUTDistance)
                Tymin = Atan(Major / DUTDistance)
                Tymax = Atan(MajorEnd / DUTDistance)
            Case GoniometerType.TypeA
                Txmin = Atan(Minor / DUTDistance)
                Txmax = Atan(MinorEnd / DUTDistance)
                Tymin = Asin(Major / Max)
                Tymax = Asin(MajorEnd / Max)
            Case GoniometerType.TypeB
                Txmin = Asin(Minor / Max)
                Txmax = Asin(MinorEnd / Max)
                Tymin = Atan(Major / DUTDistance)
                Tymax = Atan(MajorEnd / DUTDistance)
            ' Type C covers a full turn; the output is a square grid whose side is twice the pixel
            ' distance from the centre to the edge that lies furthest out on the plane.
            Case GoniometerType.TypeC
                Txmin = 0
                Txmax = PI * 2
                Tymin = 0
                Tx = Math.Abs(Minor)
                rows = m.CenterCol * 2
                If Math.Abs(MinorEnd) > Tx Then
                    Tx = Math.Abs(MinorEnd)
                    rows = (m.NbrCols - m.CenterCol) * 2
                End If
                If Math.Abs(Major) > Tx Then
                    Tx = Math.Abs(Major)
                    rows = (m.NbrRows - m.CenterRow) * 2
                End If
                If Math.Abs(MajorEnd) > Tx Then
                    Tx = Math.Abs(MajorEnd)
                    rows = m.CenterRow * 2
                End If
                ' phiMin is the largest angle off axis that the source covers; type C pixels
                ' beyond it are set to black.
                phiMin = Atan(Tx / DUTDistance)
                cols = rows
        End Select
        If GType = GoniometerType.TypeC Then
            thetaMax = phiMin * 2 / rows
            Ty = thetaMax
        Else
            ' With a single column or row the step stays 0, and the centre assignments below are
            ' skipped to avoid dividing by it.
            If cols - 1 > 0 Then thetaMax = CSng((Txmax - Txmin) / (cols - 1))
            If rows - 1 > 0 Then Ty = CSng((Tymax - Tymin) / (rows - 1))
        End If
        Dim SA As Single = thetaMax * 180 / CSng(PI)
        Dim SB As Single = Ty * 180 / CSng(PI)
        Meas.ScaleFactorCol = SA
        Meas.ScaleFactorRow = SB
        If GType = GoniometerType.TypeC Then
            Meas.CoordinateSystem = MeasurementF.CoordinateSystemType.Polar
            Meas.CenterCol = CInt(cols / 2)
            Meas.CenterRow = CInt(rows / 2)
        Else
            ' Column 0 is at Txmin and row 0 at Tymax, so with Txmin = -0.5 rad and a step of
            ' 0.005 rad the centre is column 100.
            If thetaMax <> 0 Then Meas.CenterColF = CSng(-Txmin / thetaMax)
            If Ty <> 0 Then Meas.CenterRowF = CSng(Tymax / Ty)
        End If
        Dim arr1 As Single(,) = New Single(cols - 1, rows - 1) {}
        Dim arr2 As Single(,) = New Single(cols - 1, rows - 1) {}
        Dim arr3 As Single(,) = New Single(cols - 1, rows - 1) {}
        ' Any GType outside A to D leaves the arrays unused and returns an empty Measurement.
        If Not m Is Nothing And GType >= GoniometerType.TypeA And GType <= GoniometerType.TypeD Then
            For ii As Integer = 0 To cols - 1
                Dim omega As Double = Txmin + (ii * thetaMax)
                For k As Integer = 0 To rows - 1
                    Dim phi As Double = Tymax - (k * Ty)
                    Dim Position As PointF
                    Dim Anguli_Degree As PointF
                    Select Case GType
                        Case GoniometerType.TypeD
                            ' Type D lays both angles straight onto the plane: x = D Tan(omega)
                            ' and y = D Tan(phi).
                            Position.X = CSng(DUTDistance * Tan(omega))
                            Position.Y = CSng(DUTDistance * Tan(phi))
                        Case GoniometerType.TypeA
                            Position.X = DUTDistance * Tan(omega)
                            ' Type A measures phi from the line to (x, 0), so y is that line's
                            ' length times Tan(phi), with the sign of phi restored.
                            Position.Y = CSng(Sqrt((Math.Pow(Position.X, 2) + Math.Pow(DUTDistance, 2)) * (Math.Pow(Tan(phi), 2))))
                            If phi < 0 Then Position.Y = -Position.Y
                        Case GoniometerType.TypeB
                            Position.Y = CSng(DUTDistance * Tan(phi))
                            Position.X = CSng(Sqrt((Math.Pow(Position.Y, 2) + Math.Pow(DUTDistance, 2)) * (Math.Pow(Tan(omega), 2))))
                            If omega < 0 Then Position.X = -Position.X
                        Case GoniometerType.TypeC
                            ' For type C the angles come from the output grid itself, and the
                            ' direction vector is scaled to meet the plane at DUTDistance.
                            Anguli_Degree = Meas.PixelToAngle(New Point(ii, k))
                            xphi = Anguli_Degree.X * CSng(PI / 180)
                            omega = Anguli_Degree.Y * CSng(PI / 180)
                            Dim newVec As New Vector(CSng(xphi), CSng(omega), GoniometerType.TypeC)
                            Position.X = CSng(DUTDistance * newVec.C(0) / newVec.C(2))
                            Position.Y = CSng(DUTDistance * newVec.C(1) / newVec.C(2))
                    End Select
                    ' Plane positions are in the units of the conversion factor and go back to
                    ' source units before the pixel lookup.
                    Dim Wm As New PointF(Position.X * UOM.GetDistanceConversionFactor(m.DistanceUnit), Position.Y * UOM.GetDistanceConversionFactor(m.DistanceUnit))
                    Dim Mm As PointF = m.PhysicalToPixelF(Wm)
                    Dim phis As Double = Atan(Sqrt((Math.Pow(Position.X, 2)) + (Math.Pow(Position.Y, 2))) / DUTDistance)
                    Dim color As CIEColor
                    ' For types A, B and D, xphi and phiMin both keep 0.01, so only the bounds
                    ' test can blank a pixel.
                    If (Mm.X < 0) Or (Mm.X > m.NbrCols - 1) Or (Mm.Y < 0) Or (Mm.Y > m.NbrRows - 1) Or xphi > phiMin Then
                        color = New CIEColor(0.0!, 0.0!, 0.0!)
                    Else
                        color = m.GetColor(Mm.X, Mm.Y)
                    End If
                    ' Intensity is the plane value times the squared distance to the point, x
                    ' squared + y squared + D squared, divided by the cosine of the angle off axis
                    ' and by the unit factor.
                    Dim x1 As Double = color.X * (Math.Pow(Position.X, 2) + Math.Pow(Position.Y, 2) + Math.Pow(DUTDistance, 2)) / Cos(phis) / ConvFact
                    Dim y1 As Double = color.Y * (Math.Pow(Position.X, 2) + Math.Pow(Position.Y, 2) + Math.Pow(DUTDistance, 2)) / Cos(phis) / ConvFact
                    Dim z1 As Double = color.Z * (Math.Pow(Position.X, 2) + Math.Pow(Position.Y, 2) + Math.Pow(DUTDistance, 2)) / Cos(phis) / ConvFact
                    arr1(ii, k) = CSng(x1)
                    arr2(ii, k) = CSng(y1)
                    arr3(ii, k) = CSng(z1)
                Next
            Next

            Meas(MeasurementBase.TristimlusType.TrisX) = arr1
            Meas(MeasurementBase.TristimlusType.TrisY) = arr2
            Meas(MeasurementBase.TristimlusType.TrisZ) = arr3


            Meas.Content = m.Content
            Dim Measu As New Measurement(Meas, 0.0!)
            Measu.DatabaseID = 0
            Return Measu
        Else
            Dim Measu As New Measurement
            Measu.DatabaseID = 0
            Return Measu

        End If
    End Function


    ''' <summary>
    ''' Moves a plane measurement to a new DUT distance: the plane extent scales with newDUTDistance
    ''' / DUTDistance and the values are scaled by the inverse square of that ratio.
    ''' </summary>
    Public Shared Function CreateProjectionMeasurement(ByVal m As MeasurementBase, ByVal newDUTDistance As Single,
                                                       ByVal applyDUTOffset As Boolean) As Measurement
        ' Both distances must be positive; zero or less returns Nothing.
        If m.DUTDistance <= 0 OrElse newDUTDistance <= 0 Then Return Nothing
        Dim Meas As MeasurementF = Nothing
        If TypeOf m Is Measurement Then
            Meas = New MeasurementF(DirectCast(m, Measurement))
        ElseIf TypeOf m Is MeasurementF Then
            Meas = DirectCast(m, MeasurementF).Clone
        Else
            Return Nothing
        End If
        Dim scf1 As Single = UOM.GetDistanceConversionFactor(m.DistanceUnit)

        Dim SAC2 As New PointF(m.PhysicalLeft / scf1, m.PhysicalTop / scf1)
        Dim SAC1 As New PointF(m.PhysicalRight / scf1, m.PhysicalBottom / scf1)
        ' Asin(x / Sqrt(x squared + D squared)) is the angle of the edge, so the new edge is newD
        ' Tan(angle) = x * newD / D; an edge 2 m out at 10 m lands 1 m out at 5 m.
        Dim anguloSALato As Double = Asin(SAC2.X / Sqrt(Math.Pow(SAC2.X, 2) + Math.Pow(m.DUTDistance, 2)))
        Dim anguloSBTapa As Double = Asin(SAC2.Y / Sqrt(Math.Pow(SAC2.Y, 2) + Math.Pow(m.DUTDistance, 2)))
        SAC2.X = CSng(newDUTDistance * Sin(anguloSALato) / Sin(PI / 2 - anguloSALato))
        SAC2.Y = CSng(newDUTDistance * Sin(anguloSBTapa) / Sin(PI / 2 - anguloSBTapa))
        anguloSALato = Asin(SAC1.X / Sqrt(Math.Pow(SAC1.X, 2) + Math.Pow(m.DUTDistance, 2)))
        anguloSBTapa = Asin(SAC1.Y / Sqrt(Math.Pow(SAC1.Y, 2) + Math.Pow(m.DUTDistance, 2)))
        SAC1.X = CSng(newDUTDistance * Sin(anguloSALato) / Sin(PI / 2 - anguloSALato))
        SAC1.Y = CSng(newDUTDistance * Sin(anguloSBTapa) / Sin(PI / 2 - anguloSBTapa))

        ' Dividing the new extent by the pixel count keeps the same number of pixels over a plane
        ' of the new size.
        Meas.ScaleFactorCol = Math.Abs(SAC1.X - SAC2.X) / Meas.NbrCols
        Meas.ScaleFactorRow = Math.Abs(SAC2.Y - SAC1.Y) / Meas.NbrRows

        Meas.DUTDistance = newDUTDistance

        Dim factor3 As Single = (m.ScaleFactorRow * m.ScaleFactorCol) / (Meas.ScaleFactorCol * Meas.ScaleFactorRow)
        Dim m1 As Single = newDUTDistance * newDUTDistance
        Dim AreaSA As Single = Meas.ScaleFactorCol / 3
        Dim AreaSB As Single = Meas.ScaleFactorRow / 3
        Dim theta As Double = PI / 2
        ' Pixels are recomputed from the source only when an offset is requested and the DUT
        ' position is non-zero; otherwise the cloned values are kept.
        If applyDUTOffset AndAlso (m.DUTPositionX <> 0.0! OrElse m.DUTPositionY <> 0.0!) Then
            Dim X As Single(,) = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX)
            Dim Y As Single(,) = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
            Dim Z As Single(,) = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ)
            ' Here ii is the row and k the column, the reverse of CreateIlluminanceMeasurement,
            ' and each task writes only its own row.
            Parallel.For(0, Meas(MeasurementF.TristimlusType.TrisY).GetUpperBound(1) + 1,
                         Sub(ii)
                             For k As Integer = 0 To Meas.NbrCols - 1
                                 Dim YY As Single = MeasurementImage.GetIrradiance(m, k * Meas.ScaleFactorCol - (Meas.NbrCols / 2 * Meas.ScaleFactorCol - Meas.ScaleFactorCol / 2), (AreaSA / 2) * Meas.ScaleFactorCol, ((Meas.NbrRows - 1 - ii) * Meas.ScaleFactorRow) - (Meas.NbrRows / 2 * Meas.ScaleFactorRow - Meas.ScaleFactorRow / 2), (AreaSB / 2) * Meas.ScaleFactorRow, newDUTDistance, applyDUTOffset)
                                 Meas(MeasurementF.TristimlusType.TrisY, k, ii) = YY
                                 If Meas.SpectralResponse = SpectralResponseType.Photometric Then
                                     Dim color As CIEColor = m.GetColor(YY)
                                     Meas(MeasurementF.TristimlusType.TrisX, k, ii) = color.X
                                     Meas(MeasurementF.TristimlusType.TrisZ, k, ii) = color.Z
                                 End If
                             Next
                         End Sub)

        End If

        Dim Meas1 As Measurement = New Measurement(Meas, 0.0!)

        With Meas1
            ' The inverse-square factor is applied in both cases: going from 10 m to 5 m
            ' multiplies TrisScaleFactor by 4.
            .TrisScaleFactor = .TrisScaleFactor * CSng(m.DUTDistance ^ 2 / m1)
        End With
        Meas1.DatabaseID = 0

        Return Meas1
    End Function
#End Region

End Class
