' Repairs and masks the centred two-dimensional frequency spectrum of a measurement, with the zero
' frequency taken at column count \ 2 and row count \ 2 throughout. ReplaceZeroFrequencies fills
' zero spectrum samples with Gaussian-weighted averages of their non-zero neighbours, and
' GetGaussianKernel can size that kernel separately for each pixel. GetMoireMaskFilter builds a
' mask from peaks in the magnitude spectrum through GetMoireMaskImgArr; in these masks 1 keeps a
' frequency and 0 suppresses it. A polynomial path also exists: CreatePolynomialFit produces a
' fitted surface, and GetMoireMaskImgArrPolynomialFit compares the data against it using
' MaskQuadrantPolynomialFit and MaskCenterAxisPolynomial. RepairFrequencyAxis takes such a mask
' and rebuilds the masked samples on the two central axes. Most routines scan only the upper half
' and write each change again at the point-symmetric position, so both halves stay consistent.
Imports System.Drawing
Imports SybeRio.Interpolation
Imports SybeRioCS

Public Module MoireFunctions

    ''' <summary>
    ''' Runs the real-valued fill separately on the real part and on the imaginary part, with the
    ''' same parameters for both. A frequency whose real part is non-zero but whose imaginary part
    ''' is zero therefore gets only its imaginary part filled.
    ''' </summary>
    Public Sub ReplaceZeroFrequenciesComplex(ByRef mcf As MeasurementComplexF, _
                                             ByVal FilterSize As Size, _
                                             ByVal NumNonZeroPixels As Integer, _
                                             ByVal MaxRadius As Integer)
        ' ReplaceZeroFrequencies writes its result into ml through SetTristimulusArrays. The three
        ' channel arrays are then pushed back into mcf explicitly, so mcf does not depend on how
        ' ml is tied to it.
        Dim ml As MeasurementF = mcf.RealPart
        ReplaceZeroFrequencies(ml, FilterSize, NumNonZeroPixels, MaxRadius)
        mcf.SetRealPart(ml.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX), MeasurementBase.TristimlusType.TrisX)
        mcf.SetRealPart(ml.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY), MeasurementBase.TristimlusType.TrisY)
        mcf.SetRealPart(ml.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ), MeasurementBase.TristimlusType.TrisZ)

        ' ml is reused for the second part, so the real-part result must already be stored in mcf
        ' by this point.
        ml = mcf.ImaginaryPart
        ReplaceZeroFrequencies(ml, FilterSize, NumNonZeroPixels, MaxRadius)
        mcf.SetImaginaryPart(ml.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX), MeasurementBase.TristimlusType.TrisX)
        mcf.SetImaginaryPart(ml.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY), MeasurementBase.TristimlusType.TrisY)
        mcf.SetImaginaryPart(ml.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ), MeasurementBase.TristimlusType.TrisZ)

    End Sub

    ''' <summary>
    ''' Replaces each zero Y sample in rows 0 to CenterRow with a weighted average of the non-zero
    ''' samples around it, and mirrors the result to the point-symmetric position. For tristimulus
    ''' content the X and Z samples at the same positions are filled the same way. Whole passes
    ''' repeat, each one working on the previous pass's output, until a pass leaves no zero average
    ''' behind or ten passes have run.
    ''' </summary>
    Public Sub ReplaceZeroFrequencies(ByRef m As MeasurementF, _
                                      ByVal FilterSize As Size, _
                                      ByVal NumNonZeroPixels As Integer, _
                                      ByVal MaxRadius As Integer)

        Dim i As Integer
        Dim j As Integer
        Dim ItPassCount As Integer
        Dim core As Integer
        Dim Col As Integer
        Dim Row As Integer
        Dim EndColSmoothing As Integer
        Dim EndRowSmoothing As Integer
        Dim nCols As Integer
        Dim nRows As Integer
        Dim CenterCol As Integer
        Dim CenterRow As Integer
        Dim CoreSmoothingRow As Integer
        Dim FilterArr(,) As Single
        Dim FilterArrR(,) As Single
        Dim FilterArrB(,) As Single
        Dim ImgArr(,) As Single
        Dim ImgArrR(,) As Single
        Dim ImgArrB(,) As Single
        Dim FilteredArr As Single(,)
        Dim FilteredArrR As Single(,)
        Dim FilteredArrB As Single(,)
        Dim LeftCol As Integer
        Dim RightCol As Integer
        Dim BottomRow As Integer
        Dim TopRow As Integer
        Dim value As Single
        Dim CenterValue As Single
        Dim GaussianFilter As GaussianFilter = Nothing
        Dim GaussianArr(,) As Single = Nothing
        Dim PreGradient As Single
        Dim PostGradient As Single
        Dim StillZero As Boolean

        ' These defaults matter only when no fixed filter size is given, because only
        ' GetGaussianKernel reads them.
        If NumNonZeroPixels <= 0 Then NumNonZeroPixels = 24

        If MaxRadius <= 0 Then MaxRadius = 30

        ' Both sides positive selects one fixed kernel for every pixel, built with a second
        ' argument of half the filter size. Otherwise GaussianFilter stays Nothing, and the test
        ' further down builds a new adaptive kernel for each zero pixel.
        If FilterSize.Width > 0 And FilterSize.Height > 0 Then
            GaussianFilter = New GaussianFilter(FilterSize, New SizeF(FilterSize.Width / 2.0F, FilterSize.Height / 2.0F), True)
            GaussianArr = GaussianFilter.Kernel
        End If

        nCols = m.NbrCols
        nRows = m.NbrRows
        CenterCol = m.CenterCol
        CenterRow = m.CenterRow
        ' Only the Y channel decides which pixels count as zero (the test in the column loop
        ' below) and which neighbours carry weight. X and Z are averaged with weights chosen from
        ' the Y pattern.
        ImgArr = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        ' FilteredArr starts as an exact copy, both arrays having the same dimensions. Non-zero
        ' pixels therefore pass through unchanged, and only zero pixels are overwritten.
        FilteredArr = New Single(nCols - 1, nRows - 1) {}
        Array.Copy(ImgArr, FilteredArr, ImgArr.Length)

        ImgArrR = Nothing
        ImgArrB = Nothing
        FilteredArrR = Nothing
        FilteredArrB = Nothing
        ' X and Z are handled only for tristimulus content. Otherwise their arrays stay Nothing
        ' and are handed back as Nothing at the end.
        If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            ImgArrR = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX)
            ImgArrB = m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ)
            FilteredArrR = New Single(nCols - 1, nRows - 1) {}
            FilteredArrB = New Single(nCols - 1, nRows - 1) {}
            Array.Copy(ImgArrR, FilteredArrR, ImgArrR.Length)
            Array.Copy(ImgArrB, FilteredArrB, ImgArrB.Length)
        End If

        ' For a fixed kernel the window reaches core columns to the left and EndColSmoothing
        ' columns to the right, so it spans exactly Width columns. Width 5 gives 2 and 2, width 4
        ' gives 2 and 1; rows follow the same rule.
        core = FilterSize.Width \ 2
        EndColSmoothing = FilterSize.Width - core - 1
        CoreSmoothingRow = FilterSize.Height \ 2
        EndRowSmoothing = FilterSize.Height - CoreSmoothingRow - 1

        FilterArr = Nothing
        FilterArrR = Nothing
        FilterArrB = Nothing

        ItPassCount = 0

        Do
            StillZero = False

            ' Only the upper half, up to and including CenterRow, is scanned. Lower-half pixels
            ' receive their Y value through the mirrored write further down.
            For Row = 0 To CenterRow

                For Col = 0 To nCols - 1

                    ' From the second pass on, ImgArr and FilteredArr are the same array (see the
                    ' end of the pass). A value filled earlier in that pass is then already
                    ' non-zero here and also feeds later neighbours.
                    If ImgArr(Col, Row) <> 0 Then Continue For

                    ' If the current pixel is zero then we get to making our own Gaussian filter which will 
                    ' follow a gradient based on surrounding pixels.
                    If GaussianFilter Is Nothing Then
                        ' The adaptive kernel is square with an odd side of 2 * Radius + 1. core
                        ' is therefore Radius, and all four window extents are set to it. For
                        ' example, side 7 gives a window reaching 3 pixels in each direction.
                        GaussianArr = GetGaussianKernel(Col, Row, ImgArr, NumNonZeroPixels, MaxRadius)
                        FilterSize.Width = GaussianArr.GetUpperBound(0) + 1
                        FilterSize.Height = GaussianArr.GetUpperBound(1) + 1
                        core = FilterSize.Width \ 2
                        EndColSmoothing = core
                        CoreSmoothingRow = core
                        EndRowSmoothing = core
                    End If

                    ' Here, we set up the filter arrays which may be of different size than
                    ' the image
                    ReDim FilterArr(FilterSize.Width, FilterSize.Height)
                    ' Each zero pixel gets freshly allocated window arrays filled with zeros.
                    ' Window cells that fall outside the image, or that are skipped below, stay 0
                    ' and are treated exactly like missing samples.
                    If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                        ReDim FilterArrR(FilterSize.Width, FilterSize.Height)
                        ReDim FilterArrB(FilterSize.Width, FilterSize.Height)
                    End If

                    ' Crop out an array of the imgArr
                    LeftCol = Col - core
                    ' The window may extend beyond the image edges here; the bounds test below
                    ' drops those cells.
                    RightCol = Col + EndColSmoothing
                    TopRow = Row - CoreSmoothingRow
                    BottomRow = Row + EndRowSmoothing

                    ' Load up the array to be smoothed
                    For i = TopRow To BottomRow
                        For j = LeftCol To RightCol

                            ' Cells outside the image are left at 0. In the inner test, a cell is
                            ' copied only when its column is not nCols \ 2 and its row is not
                            ' nRows \ 2, so the whole central row and central column never
                            ' contribute to an average.
                            If (j >= 0 And j < nCols) AndAlso (i >= 0 And i < nRows) Then
                                If j <> nCols \ 2 And i <> nRows \ 2 Then
                                    ' Image coordinates are shifted into window coordinates. With
                                    ' Col = 10 and core = 2, LeftCol is 8, and image column 8
                                    ' lands in window column 0.
                                    FilterArr(j - LeftCol, i - TopRow) = ImgArr(j, i)
                                    If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                                        FilterArrR(j - LeftCol, i - TopRow) = ImgArrR(j, i)
                                        FilterArrB(j - LeftCol, i - TopRow) = ImgArrB(j, i)
                                    End If
                                End If
                            End If
                        Next
                    Next

                    ' Sum of the kernel weights at the non-zero pixels, used to normalize
                    ' the weighted average.
                    CenterValue = 0.0

                    ' CenterValue adds up the kernel weights only where the Y window is non-zero.
                    ' Dividing by it re-normalises the kernel to those pixels. For example, two
                    ' non-zero cells a and b with weights 0.1 and 0.3 give (0.1a + 0.3b) / 0.4.
                    For i = 0 To FilterSize.Height - 1
                        For j = 0 To FilterSize.Width - 1

                            ' Expand kernel where-ever the filtered image signal is non-zero
                            If FilterArr(j, i) <> 0 Then
                                CenterValue += GaussianArr(j, i)
                            End If

                        Next
                    Next

                    ' Image smooth using the structuring element
                    value = 0.0
                    PreGradient = 0.0
                    PostGradient = 0.0

                    ' With no non-zero neighbour in the window, CenterValue is 0, all three
                    ' averages stay 0, and StillZero forces another pass.
                    If CenterValue > 0.0 Then

                        For i = 0 To FilterSize.Height - 1
                            For j = 0 To FilterSize.Width - 1
                                ' Each term is divided by CenterValue as it is added, which gives
                                ' the same sum as dividing the total once. Zero window cells add
                                ' nothing.
                                value = (value + FilterArr(j, i) * GaussianArr(j, i) / CenterValue)
                                If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                                    ' PreGradient collects the X average and PostGradient the Z
                                    ' average, both using the Y-derived weights and normaliser.
                                    PreGradient = (PreGradient + FilterArrR(j, i) * GaussianArr(j, i) / CenterValue)
                                    PostGradient = (PostGradient + FilterArrB(j, i) * GaussianArr(j, i) / CenterValue)
                                End If
                            Next
                        Next
                    End If
                    ' Set the value and its point-symmetric counterpart
                    FilteredArr(Col, Row) = value
                    ' The mirror of (Col, Row) is (2*CenterCol - Col, 2*CenterRow - Row). Column 0
                    ' and row 0 are skipped: with CenterCol 256 and 512 columns, Col 0 would
                    ' mirror to index 512, one past the end. Only the Y array receives the
                    ' mirrored value.
                    If Col > 0 And Row > 0 Then _
                        FilteredArr(CenterCol + (CenterCol - Col) _
                                  , CenterRow + (CenterRow - Row)) = value

                    ' A zero average, whether from an empty window or from neighbours that cancel,
                    ' marks the pass as incomplete.
                    If value = 0.0 Then StillZero = True

                    If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                        FilteredArrR(Col, Row) = PreGradient
                        FilteredArrB(Col, Row) = PostGradient
                        ' A zero X or Z average also forces another pass, even when the Y value
                        ' was filled.
                        If PreGradient = 0.0 Or PostGradient = 0.0 Then StillZero = True
                    End If
                Next
            Next

            ' The count caps the loop at ten passes, so zeros that cannot be filled do not keep it
            ' running forever.
            ItPassCount = ItPassCount + 1

            If StillZero Then
                System.Diagnostics.Debug.WriteLine("Again!")
                ' At this point since we may not have generated a full set of complex values
                ' for all frequencies, we go back and re-run this algorithm on the image 
                ' obtained so far
                ImgArr = FilteredArr
                If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    ImgArrR = FilteredArrR
                    ImgArrB = FilteredArrB
                End If
            End If

        Loop Until StillZero = False Or ItPassCount = 10

        ' Arguments go in X, Y, Z order. For non-tristimulus content X and Z are Nothing, and only
        ' the filled Y array carries data.
        m.SetTristimulusArrays(FilteredArrR, FilteredArr, FilteredArrB)

    End Sub

    ''' <summary>
    ''' Grows a square ring around (Col, Row) one pixel at a time, counting strictly positive pixels
    ''' on each ring until NumNonZeroPixels have been seen or the radius reaches MaxRadius. It
    ''' returns a Gaussian kernel just large enough to cover that ring. Negative samples, which real
    ''' and imaginary parts can contain, are not counted.
    ''' </summary>
    Private Function GetGaussianKernel(ByVal Col As Integer, _
                                       ByVal Row As Integer, _
                                       ByVal ImgArr(,) As Single, _
                                       ByVal NumNonZeroPixels As Integer, _
                                       ByVal MaxRadius As Integer) As Single(,)
        Dim LeftCol As Integer
        Dim LeftColSmoothing As Integer
        Dim RightCol As Integer
        Dim RightColSmoothing As Integer
        Dim BottomRow As Integer
        Dim BottomRowSmoothing As Integer
        Dim TopRow As Integer
        Dim TopRowSmoothing As Integer
        Dim NumCols As Integer = ImgArr.GetUpperBound(0) + 1
        Dim NumRows As Integer = ImgArr.GetUpperBound(1) + 1
        Dim Radius As Integer
        Dim GaussianFilter As GaussianFilter
        Dim FilterSize As Size
        Dim FilterSide As Integer
        Dim NumNonZeroPixelsFound As Integer
        Dim i As Integer

        ' Radius 1 is the ring of the eight nearest neighbours. Each loop pass checks only the new
        ' outer ring, and the count carries over from the inner rings.
        Radius = 1
        NumNonZeroPixelsFound = 0

        Do
            LeftCol = Col - Radius
            RightCol = Col + Radius
            BottomRow = Row - Radius
            TopRow = Row + Radius
            ' The clamped bounds limit each side's scan to the image. The If guards below skip a
            ' whole side once that side of the ring lies outside the image.
            LeftColSmoothing = Math.Max(LeftCol, 0)
            RightColSmoothing = Math.Min(RightCol, NumCols - 1)
            BottomRowSmoothing = Math.Max(BottomRow, 0)
            TopRowSmoothing = Math.Min(TopRow, NumRows - 1)

            ' Left Side
            If LeftCol >= 0 Then
                For i = BottomRowSmoothing To TopRowSmoothing
                    If ImgArr(LeftCol, i) > 0.0 Then
                        NumNonZeroPixelsFound += 1
                        ' Exit Do leaves Radius without the increment at the bottom of the loop.
                        ' The kernel then covers exactly the ring where the count was reached;
                        ' reaching it at Radius 3 gives a 7 by 7 kernel.
                        If NumNonZeroPixelsFound >= NumNonZeroPixels Then Exit Do
                    End If
                Next
            End If

            ' Right Side
            If RightCol < NumCols Then
                For i = BottomRowSmoothing To TopRowSmoothing
                    If ImgArr(RightCol, i) > 0.0 Then
                        NumNonZeroPixelsFound += 1
                        If NumNonZeroPixelsFound >= NumNonZeroPixels Then Exit Do
                    End If
                Next
            End If

            ' Bottom
            If BottomRow >= 0 Then
                For i = LeftColSmoothing To RightColSmoothing
                    If ImgArr(i, BottomRow) > 0.0 Then
                        NumNonZeroPixelsFound += 1
                        If NumNonZeroPixelsFound >= NumNonZeroPixels Then Exit Do
                    End If
                Next
            End If

            ' Top
            If TopRow < NumRows Then
                For i = LeftColSmoothing To RightColSmoothing
                    If ImgArr(i, TopRow) > 0.0 Then
                        NumNonZeroPixelsFound += 1
                        If NumNonZeroPixelsFound >= NumNonZeroPixels Then Exit Do
                    End If
                Next
            End If

            ' Without an early exit, the loop stops once Radius equals MaxRadius, so the default
            ' of 30 gives at most a 61 by 61 kernel. Any MaxRadius of 2 or less still runs one
            ' ring and ends with Radius 2.
            Radius += 1
        Loop While Radius < MaxRadius

        ' The side is always odd, so the kernel has a single centre cell lined up with (Col, Row)
        ' in the caller's window.
        FilterSide = 2 * Radius + 1
        FilterSize = New Size(FilterSide, FilterSide)
        GaussianFilter = New GaussianFilter(FilterSize, New SizeF(FilterSize.Width / 2.0F, FilterSize.Height / 2.0F), True)
        GetGaussianKernel = GaussianFilter.Kernel

    End Function

#Region "Newly added moire functions"

    ''' <summary>
    ''' Selects which axis through the zero frequency a routine works on. LeftRight works along
    ''' columns on rows at or next to CenterRow; TopBottom works along rows on columns at or next to
    ''' CenterCol.
    ''' </summary>
    Public Enum CenterAxisType
        LeftRight
        TopBottom
    End Enum

    ''' <summary>
    ''' Builds one mask from the magnitude spectrum. Y is always processed; for tristimulus content
    ''' X and Z are processed as well, and the three masks are merged by
    ''' ImageProcessUnSafe.MergeMin. The column-to-row scale ratio is passed on so that row
    ''' distances can be converted into column-pixel units.
    ''' </summary>
    Public Function GetMoireMaskFilter(ByVal MoireParameters As MoireParameters, _
                                       ByRef mcf As MeasurementComplexF) As FrequencyFilter

        Dim yMask(,) As Single
        Dim xMask(,) As Single
        Dim zMask(,) As Single
        Dim modMCF As MeasurementF

        ' The magnitude is computed once, and every channel reads its array from this single
        ' result.
        modMCF = mcf.Magnitude
        yMask = GetMoireMaskImgArr(MoireParameters, modMCF.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY), mcf.ScaleFactorCol / mcf.ScaleFactorRow)

        If mcf.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            xMask = GetMoireMaskImgArr(MoireParameters, modMCF.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX), mcf.ScaleFactorCol / mcf.ScaleFactorRow)
            zMask = GetMoireMaskImgArr(MoireParameters, modMCF.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ), mcf.ScaleFactorCol / mcf.ScaleFactorRow)
            Return New FrequencyFilter(ImageProcessUnSafe.MergeMin(yMask, xMask, zMask))
        Else
            Return New FrequencyFilter(yMask)
        End If

    End Function

    ' this function will mask both the left frequency spike and the right frequecy spike since they have same morie pattern
    Private Function GetMoireMaskImgArr(ByVal MoireParameters As MoireParameters, _
                                        ByVal ImgArr(,) As Single, _
                                        ByVal RatioColtoRow As Single) As Single(,)

        ' Builds a mask for one channel's magnitude array in stages. It normalises the centre-line
        ' width, optionally median-filters the data, optionally marks local peaks, then masks the
        ' noisy central axes and globally bright pixels. After that it dilates all masked blocks
        ' and finally forces a disc around the zero frequency back to 1.
        Dim dist As Double, distCol As Double, distRow As Double, distRowSquare As Double
        Dim CenterCol As Integer, CenterRow As Integer
        Dim CurrentCol As Integer, CurrentRow As Integer
        Dim MinFrequencyPixels As Integer
        Dim DilateBlockPixelsX As Integer
        Dim DilateBlockPixelsY As Integer
        Dim SmoothArr(,) As Single
        Dim NbrDefects As Integer
        Dim NbrDefectPixels As Integer

        ' Center Line Width was stored as 1 plus the actual width for LabView compatibility reasons
        Dim CenterLineOffset As Integer
        ' An even positive width is bumped to the next odd number so the band is symmetric about
        ' the centre. Width 4 becomes 5, and the offset is (5 - 1) \ 2 = 2. The adjusted width is
        ' also what GetFilterMaskAverage receives.
        If MoireParameters.CenterLineWidth > 0 And 2 * (MoireParameters.CenterLineWidth \ 2) = MoireParameters.CenterLineWidth Then
            MoireParameters.CenterLineWidth = MoireParameters.CenterLineWidth + 1
        End If
        CenterLineOffset = (MoireParameters.CenterLineWidth - 1) \ 2
        ' Integer division truncates toward zero, so width 0 already gives offset 0. Negative
        ' widths, such as -3 giving -2, are clamped to 0 here.
        If CenterLineOffset < 0 Then CenterLineOffset = 0

        CenterCol = (ImgArr.GetUpperBound(0) + 1) \ 2
        CenterRow = (ImgArr.GetUpperBound(1) + 1) \ 2

        Dim nWidth As Integer = ImgArr.GetUpperBound(0) + 1
        Dim nHeight As Integer = ImgArr.GetUpperBound(1) + 1
        ' Rectangle for splitting the image in half
        Dim HeightRect As New Rectangle(0, 0, nWidth - 1, nHeight \ 2)
        ' Both rectangles cover the upper half and leave a band of CenterLineOffset around the
        ' centre column and row out of the search. With 512 columns and offset 2, Left_rect covers
        ' columns 0 to 253 and Right_rect starts at column 259 with width 253.
        Dim Left_rect As New Rectangle(0, 0, CenterCol - CenterLineOffset, CenterRow - CenterLineOffset)
        Dim Right_rect As New Rectangle(CenterCol + CenterLineOffset + 1, 0, CenterCol - CenterLineOffset - 1, CenterRow - CenterLineOffset)
        ' LeftArr, despite its name, is a full-size copy taken before the centre value is
        ' overwritten and before any median filtering. The axis smoothing and the global threshold
        ' both read this unaltered data.
        Dim LeftArr(,) As Single = New Single(nWidth - 1, nHeight - 1) {}
        Array.Copy(ImgArr, LeftArr, ImgArr.Length)

        Dim FinalArr(,) As Single = New Single(nWidth - 1, nHeight - 1) {}

        ' Make sure to eliminate the value at the center (zero frequency).  This value is usually very large, but
        ' has no relation to the moire pattern
        ImgArr(CenterCol, CenterRow) = 1

        ' Some global normalization and recombination
        If MoireParameters.LocalThresholdPct > 0.0 And MoireParameters.GlobalThresholdPct > 0.0 Then
            ' Two 3 by 3 median passes over the upper half, run only when both local and global
            ' thresholds are enabled. Their output feeds the local peak search that follows.
            ImgArr = ImageProcessUnSafe.MedianFilter(ImgArr, New Size(3, 3), HeightRect, 0.0F)
            ImgArr = ImageProcessUnSafe.MedianFilter(ImgArr, New Size(3, 3), HeightRect, 0.0F)
        End If

        If MoireParameters.LocalThresholdPct > 0.0 Then
            ' this is moire mask
            Dim m As Measurement = New Measurement(New MeasurementF(Nothing, ImgArr, Nothing), 0)
            Dim res As Measurement = New Measurement

            ' Pixels brighter than a 9 by 9 median by more than LocalThresholdPct are searched for
            ' separately in the left and the right rectangle, and the two results are added.
            res = ImageProcess.FindPixelDefects(m, _
                         TristimType.TrisY, _
                         ImageProcessUnSafe.PixelDefectMode.MarkBrighterThanMedian, _
                         ImageProcessUnSafe.AverageFilter.Median, _
                         MoireParameters.LocalThresholdPct, _
                         New Size(9, 9), _
                         Left_rect, 0, False, NbrDefects, NbrDefectPixels)
            res += ImageProcess.FindPixelDefects(m, _
                         TristimType.TrisY, _
                         ImageProcessUnSafe.PixelDefectMode.MarkBrighterThanMedian, _
                         ImageProcessUnSafe.AverageFilter.Median, _
                         MoireParameters.LocalThresholdPct, _
                         New Size(9, 9), _
                         Right_rect, 0, False, NbrDefects, NbrDefectPixels)

            ' The summed defect image is made binary and inverted, and its Y array then becomes
            ' the starting mask.
            res = ImageProcess.MakeBinary(res)
            res = ImageProcess.Invert(res, TristimType.TrisY, Nothing)
            FinalArr = New MeasurementF(res).GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Else
            ' Without local thresholding the mask starts at all 1, so later stages can only clear
            ' pixels.
            UnSafe.InitializeImage(FinalArr, 1.0F)
        End If

        ' mask the center axis (horizontal and vertical) since it usually contains noise components
        If MoireParameters.AxisThresholdPct > 0.0 Then
            ' The horizontal axis test uses data smoothed with a 5 by 1 box over the left half of
            ' the columns. The vertical test below uses a 1 by 5 box over the upper half of the
            ' rows. In each case the smoothing runs along the axis being tested.
            SmoothArr = ImageProcessUnSafe.Smooth(LeftArr, New Size(5, 1), New Rectangle(0, 0, LeftArr.GetUpperBound(0) \ 2, LeftArr.GetUpperBound(1)), 0.0F)
            FinalArr = MaskCenterAxis(SmoothArr, FinalArr, CenterLineOffset, MoireParameters.AxisThresholdPct, CenterAxisType.LeftRight)
            SmoothArr = ImageProcessUnSafe.Smooth(LeftArr, New Size(1, 5), New Rectangle(0, 0, LeftArr.GetUpperBound(0), LeftArr.GetUpperBound(1) \ 2), 0.0F)
            FinalArr = MaskCenterAxis(SmoothArr, FinalArr, CenterLineOffset, MoireParameters.AxisThresholdPct, CenterAxisType.TopBottom)
        End If

        ' Radius of the region centered on the origin that is never masked.
        MinFrequencyPixels = CInt(nWidth * MoireParameters.MinFrequencyPct / 100.0)
        ' we only mask the area beyond the 0.12 frequence line
        Dim Min12FrequencyPixels As Integer = CInt(nWidth * 0.12)

        ' Global stage: a pixel is cleared when its unaltered magnitude exceeds the average of
        ' comparable pixels by GlobalThresholdPct.
        Dim AverageValue As Single
        Dim threshold As Single
        If MoireParameters.GlobalThresholdPct > 0 Then
            ' The average covers the upper half only, leaving out the centre band and the
            ' MinFrequencyPixels disc.
            AverageValue = GetFilterMaskAverage(LeftArr, MinFrequencyPixels, MoireParameters.CenterLineWidth, RatioColtoRow)

            ' Threshold is the average times (1 + pct / 100). An average of 50 with 200 percent
            ' gives 150.
            threshold = AverageValue * MoireParameters.GlobalThresholdPct / 100.0F + AverageValue
            ' Upper-half rows only; with 512 rows the loop covers rows 0 to 255 and so never
            ' reaches centre row 256.
            For CurrentRow = 0 To LeftArr.GetUpperBound(1) \ 2
                ' make sure the center line is not masked
                distRow = Math.Abs(CurrentRow - CenterRow)
                ' Continue For here skips a whole row. With offset 2, rows up to 4 away from the
                ' centre row are never cleared by this stage.
                If distRow <= CenterLineOffset + 2 Then Continue For
                ' Row distance is divided by the column-to-row ratio, so the radial distance below
                ' is measured in column pixels.
                distRow /= RatioColtoRow
                distRowSquare = distRow * distRow

                For CurrentCol = 0 To LeftArr.GetUpperBound(0)
                    distCol = Math.Abs(CurrentCol - CenterCol)
                    If distCol <= CenterLineOffset + 2 Then Continue For

                    ' Only mask areas beyond the 0.12 frequency line.
                    dist = Math.Sqrt(distRowSquare + distCol * distCol)
                    ' Pixels closer to the origin than 12 percent of the width are never cleared
                    ' here; 512 columns give CInt(61.44) = 61 pixels.
                    If dist < Min12FrequencyPixels Then Continue For

                    ' The cleared pixel is also cleared at its point-symmetric position. Column 0
                    ' and row 0 have no mirror inside the array and are skipped.
                    If LeftArr(CurrentCol, CurrentRow) >= threshold Then
                        FinalArr(CurrentCol, CurrentRow) = 0.0
                        If CurrentCol > 0 And CurrentRow > 0 Then
                            FinalArr(CenterCol + (CenterCol - CurrentCol) _
                                        , CenterRow + (CenterRow - CurrentRow)) = 0.0F
                        End If
                    End If
                Next
            Next
        End If

        ' Now, dilate all blocks
        DilateBlockPixelsX = CInt(nWidth * MoireParameters.DilateBlockPctX / 100.0F)
        ' Block sizes are percentages of the array size. 512 columns at 1 percent gives CInt(5.12)
        ' = 5.
        DilateBlockPixelsY = CInt(nHeight * MoireParameters.DilateBlockPctY / 100.0F)
        ' Dilation grows every zero pixel into a block of these dimensions. It runs before the
        ' disc below is restored, so no block can reach into the protected low frequencies.
        FinalArr = DilateFilterMask(FinalArr, New Size(DilateBlockPixelsX, DilateBlockPixelsY))
        ' Bottom
        For CurrentRow = CenterRow - MinFrequencyPixels To CenterRow
            distRow = Math.Abs(CurrentRow - CenterRow) / RatioColtoRow
            distRowSquare = distRow * distRow
            For CurrentCol = CenterCol - MinFrequencyPixels To CenterCol + MinFrequencyPixels
                distCol = Math.Abs(CurrentCol - CenterCol)
                dist = Math.Sqrt(distRowSquare + distCol * distCol)
                If dist <= MinFrequencyPixels Then
                    FinalArr(CurrentCol, CurrentRow) = 1
                    ' On the centre row the mirror stays on the same row, so the disc is restored
                    ' symmetrically across the whole line.
                    If CurrentCol > 0 And CurrentRow > 0 Then
                        FinalArr(CenterCol + (CenterCol - CurrentCol) _
                                   , CenterRow + (CenterRow - CurrentRow)) = 1
                    End If
                End If
            Next
        Next

        Return FinalArr

    End Function

    ''' <summary>
    ''' Builds a mask by comparing the data with FitArr, which CreatePolynomialFit produces with the
    ''' same quadrant layout. Axis masking follows, and then the low-frequency disc is restored.
    ''' Dilation sizes here come from the upper bounds rather than the sizes: an upper bound of 511
    ''' at 2 percent gives 10.22, converted to 10.
    ''' </summary>
    Public Function GetMoireMaskImgArrPolynomialFit(ByVal MoireParameters As MoireParameters, _
                                                    ByVal ImgArr(,) As Single, _
                                                       ByVal FitArr(,) As Single, _
                                                       ByVal type As MeasurementBase.TristimlusType, _
                                                       ByVal RatioColtoRow As Single) As Single(,)
        Dim CenterCol As Integer
        Dim CenterRow As Integer
        Dim PolynomialDegree As Integer = MoireParameters.PolynomialDegree
        Dim dist As Double
        Dim DistCol As Double, DistRow As Double, DistRowSquare As Double
        Dim CurrentCol As Integer, CurrentRow As Integer
        Dim MinFrequencyPixels As Integer
        Dim MinFrequencyPixelsSquare As Integer
        Dim DilateBlockPixels As Size
        Dim LocalContrastThreshold As Single = MoireParameters.PolyFitLCThreshold

        'ImgArr is divided into four parts
        DilateBlockPixels = New Size(ImgArr.GetUpperBound(0) * MoireParameters.DilateBlockPctX / 100, ImgArr.GetUpperBound(1) * MoireParameters.DilateBlockPctY / 100)
        ' Quadrant masking already includes its own dilation, so no separate DilateFilterMask step
        ' follows in this path.
        Dim MaskArr(,) As Single = MaskQuadrantPolynomialFit(ImgArr, FitArr, LocalContrastThreshold, _
                                                             New Size(MoireParameters.SmoothSize, MoireParameters.SmoothSize), _
                                                             DilateBlockPixels)
        ' mask the center axis (horizontal and vertical) since it usually contains
        ' noise components
        If MoireParameters.AxisThresholdPct > 0.0 Then
            ' Each call tests one axis against a power-law fit and then dilates along that axis.
            ' The second call receives the first call's output, so both results accumulate.
            MaskArr = MoireFunctions.MaskCenterAxisPolynomial(ImgArr, MaskArr, MoireParameters, CenterAxisType.LeftRight)
            MaskArr = MoireFunctions.MaskCenterAxisPolynomial(ImgArr, MaskArr, MoireParameters, CenterAxisType.TopBottom)
        End If

        CenterCol = (ImgArr.GetUpperBound(0) + 1) \ 2
        CenterRow = (ImgArr.GetUpperBound(1) + 1) \ 2

        ' Radius of the region centered on the origin that is never masked.
        MinFrequencyPixels = CInt((ImgArr.GetUpperBound(0) + 1) * MoireParameters.MinFrequencyPct / 100.0)
        ' Comparing squared distances gives the same disc as the square-root test in
        ' GetMoireMaskImgArr without taking roots.
        MinFrequencyPixelsSquare = MinFrequencyPixels * MinFrequencyPixels
        ' we only mask the area beyond the 0.12 frequence line
        Dim Min12FrequencyPixels = CInt((ImgArr.GetUpperBound(0) + 1) * 0.12)

        ' DistRow is squared, so its sign does not matter and no Abs call is needed.
        For CurrentRow = CenterRow - MinFrequencyPixels To CenterRow
            DistRow = (CurrentRow - CenterRow) / RatioColtoRow
            DistRowSquare = DistRow * DistRow
            For CurrentCol = CenterCol - MinFrequencyPixels To CenterCol + MinFrequencyPixels
                DistCol = CurrentCol - CenterCol
                dist = DistRowSquare + DistCol * DistCol
                If dist <= MinFrequencyPixelsSquare Then
                    MaskArr(CurrentCol, CurrentRow) = 1.0F
                    If CurrentCol > 0 And CurrentRow > 0 Then
                        MaskArr(CenterCol + (CenterCol - CurrentCol) _
                                   , CenterRow + (CenterRow - CurrentRow)) = 1.0F
                    End If
                End If
            Next
        Next
        ' The disc is restored last, overriding anything the quadrant and axis stages cleared near
        ' the origin.
        Return MaskArr
    End Function

    ''' <summary>
    ''' Crops the upper-left and upper-right parts of the spectrum from both the data and the fit,
    ''' and smooths only the data. It computes |data - fit| / fit, applies the contrast ceiling,
    ''' makes the result binary and dilates it. The two crops are then placed back into a full-size
    ''' mask, with mirroring into the lower half.
    ''' </summary>
    Private Function MaskQuadrantPolynomialFit(ByVal ImgArr(,) As Single, _
                                               ByVal FitArr(,) As Single, _
                                               ByVal localContrastThreshold As Single, _
                                               ByVal SmoothSize As Size, _
                                               ByVal DilateSize As Size) As Single(,)
        Dim xcenter As Integer
        Dim ycenter As Integer
        Dim maskArray(,) As Single = New Single(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) {}
        ' Cells that the reassembly loop never writes keep this initial 1 and so stay unmasked.
        UnSafe.InitializeImage(maskArray, 1.0F)
        xcenter = (ImgArr.GetUpperBound(0) + 1) \ 2
        ycenter = (ImgArr.GetUpperBound(1) + 1) \ 2

        ' FOR left and right halves along x, divide along x by xcenter pixels, divide along y by ycenter pixels
        Dim LeftHalf As New Rectangle(0, 0, xcenter, ycenter)
        ' The right crop starts one column past the centre column. This matches CoreOffset in the
        ' reassembly below, so right-crop column 0 returns to image column xcenter + 1.
        Dim RightHalf As New Rectangle(xcenter + 1, 0, xcenter - 1, ycenter - 1)

        ' Incorporate goodness of fit
        Dim LeftImgArr(,) As Single
        Dim RightImgArr(,) As Single
        Dim LeftFitArr(,) As Single
        Dim RightFitArr(,) As Single
        LeftImgArr = CropOutArraySingle(ImgArr, LeftHalf)
        RightImgArr = CropOutArraySingle(ImgArr, RightHalf)
        LeftFitArr = CropOutArraySingle(FitArr, LeftHalf)
        RightFitArr = CropOutArraySingle(FitArr, RightHalf)
        LeftImgArr = ImageProcessUnSafe.Smooth(LeftImgArr, SmoothSize, New Rectangle(0, 0, 0, 0), -1000.0F)
        RightImgArr = ImageProcessUnSafe.Smooth(RightImgArr, SmoothSize, New Rectangle(0, 0, 0, 0), -1000.0F)
        ' The deviation is divided by the fit, so the later threshold acts on relative rather than
        ' absolute difference. CreatePolynomialFit replaces exact-zero fit values with 0.0001 for
        ' this reason.
        Dim DiffLeftArr(,) As Single = ArraySubtractSingle(LeftImgArr, LeftFitArr, 0, 0)
        Dim DiffRightArr(,) As Single = ArraySubtractSingle(RightImgArr, RightFitArr, 0, 0)
        Dim NormDiffLeftArr(,) As Single = ArrayDivideSingle(DiffLeftArr, LeftFitArr, 0, 0)
        Dim NormDiffRightArr(,) As Single = ArrayDivideSingle(DiffRightArr, RightFitArr, 0, 0)
        ImageProcessUnSafe.Abs(NormDiffLeftArr)
        ImageProcessUnSafe.Abs(NormDiffRightArr)
        ' The relative deviation is capped at localContrastThreshold by
        ' ImageProcessUnSafe.CeilingImage before MakeBinary turns it into a two-valued array.
        ImageProcessUnSafe.CeilingImage(NormDiffLeftArr, localContrastThreshold, 0.0F, New Rectangle(0, 0, 0, 0))
        ImageProcessUnSafe.CeilingImage(NormDiffRightArr, localContrastThreshold, 0.0F, New Rectangle(0, 0, 0, 0))
        DiffLeftArr = ImageProcessUnSafe.MakeBinary(NormDiffLeftArr)
        DiffRightArr = ImageProcessUnSafe.MakeBinary(NormDiffRightArr)
        ' Dilate out DiffLeftArr and DiffRightArr
        DiffLeftArr = DilateImgArrPolynomial(DiffLeftArr, DilateSize)
        DiffRightArr = DilateImgArrPolynomial(DiffRightArr, DilateSize)

        Dim CoreOffset As Integer
        ' With 512 columns, xcenter is 256 and CoreOffset is 257, the first image column of the
        ' right crop.
        CoreOffset = (maskArray.GetUpperBound(0) + 1) \ 2 + 1
        ' A left-crop pixel at (xCol, yRow) mirrors to (2*xcenter - xCol, 2*ycenter - yRow). A
        ' right-crop pixel mirrors to column xcenter - 1 - xCol for even widths; with xcenter 256,
        ' xCol 0 lands in column 255.
        For yRow As Integer = 0 To ycenter - 1
            For xCol As Integer = 0 To xcenter - 2
                ' For left half and right half ( xCol and xCol + CoreOffset )
                maskArray(xCol, yRow) = DiffLeftArr(xCol, yRow)
                maskArray(xCol + CoreOffset, yRow) = DiffRightArr(xCol, yRow)
                ' For all four halves
                If yRow > 0 Then
                    If xCol > 0 Then
                        maskArray(xcenter + (xcenter - xCol), ycenter + (ycenter - yRow)) = DiffLeftArr(xCol, yRow)
                    End If
                    maskArray(xcenter + (xcenter - (xCol + CoreOffset)), ycenter + (ycenter - yRow)) = DiffRightArr(xCol, yRow)
                End If
            Next
            ' set the middle line
            maskArray(xcenter - 1, yRow) = DiffLeftArr(DiffLeftArr.GetUpperBound(0), yRow)
            If yRow > 0 Then
                maskArray(xcenter + 1, ycenter + (ycenter - yRow)) = DiffLeftArr(DiffLeftArr.GetUpperBound(0), yRow)
            End If
            ' Mask out the bottom middle line
            If yRow > 0 Then
                ' Column 0 has no mirror inside the array, so in the lower half it takes the
                ' upper-half value of column 0 from the same mirrored row.
                maskArray(0, ycenter + (ycenter - yRow)) = DiffLeftArr(0, yRow)
            End If

        Next
        Return maskArray
    End Function

    ''' <summary>
    ''' Produces the fitted surface that GetMoireMaskImgArrPolynomialFit expects as FitArr. It uses
    ''' the same crops, smoothing and reassembly layout as MaskQuadrantPolynomialFit, so the two
    ''' arrays line up pixel for pixel. Before fitting, each crop's values are capped at a contrast
    ''' level taken from a small window near that crop's zero-frequency corner.
    ''' </summary>
    Public Function CreatePolynomialFit(ByVal ImgArr(,) As Single, ByVal MoireParameters As MoireParameters) As Single(,)
        Dim xCenter, yCenter As Integer
        Dim quadLeftImgArr(,) As Single
        Dim quadRightImgArr(,) As Single
        Dim quadrantArr(,) As Single
        Dim leftFitArr(,) As Single
        Dim rightFitArr(,) As Single
        Dim PolynomialDegree As Integer = MoireParameters.PolynomialDegree
        Dim NumSamples As Integer = MoireParameters.NumSamples
        Dim SmoothSize As New Size(MoireParameters.SmoothSize, MoireParameters.SmoothSize)

        xCenter = (ImgArr.GetUpperBound(0) + 1) \ 2
        yCenter = (ImgArr.GetUpperBound(1) + 1) \ 2

        Dim leftRect As New Rectangle(0, 0, xCenter, yCenter)
        Dim rightRect As New Rectangle(xCenter + 1, 0, xCenter - 1, yCenter - 1)

        quadLeftImgArr = CropOutArraySingle(ImgArr, leftRect)
        quadRightImgArr = CropOutArraySingle(ImgArr, rightRect)
        ' The data is smoothed before the contrast level is measured and before the fit, with the
        ' same SmoothSize that MaskQuadrantPolynomialFit uses on the data.
        quadLeftImgArr = ImageProcessUnSafe.Smooth(quadLeftImgArr, SmoothSize, New Rectangle(0, 0, 0, 0), -1000.0F)
        quadRightImgArr = ImageProcessUnSafe.Smooth(quadRightImgArr, SmoothSize, New Rectangle(0, 0, 0, 0), -1000.0F)

        ' Determine a local contrast threshold to be used later in masking out the image
        Dim LeftUpperImagePoint As New Point(quadLeftImgArr.GetUpperBound(0) * 0.97, quadLeftImgArr.GetUpperBound(1) * 0.97)
        ' The windows sit next to the zero-frequency corner of each crop. Point(Double, Double)
        ' rounds, so an upper bound of 255 gives left X 247 and right X 8, and offsetX = 3. Each
        ' window spans offsetX + 1 by offsetY + 1 pixels, which the averages below divide by.
        Dim RightUpperImagePoint As New Point(quadRightImgArr.GetUpperBound(0) * 0.03, quadRightImgArr.GetUpperBound(1) * 0.97)

        ' Conversion to Integer rounds, so an upper bound of 255 gives 2.55, which becomes 3.
        Dim offsetX As Integer = quadLeftImgArr.GetUpperBound(0) * 0.01
        Dim offsetY As Integer = quadLeftImgArr.GetUpperBound(1) * 0.01
        Dim QuadLeftAverage As Single
        Dim QuadRightAverage As Single
        Dim QuadLeftContrast As Single
        Dim QuadRightContrast As Single

        ' Sums the window pixels. The division below turns the sum into a mean, and 80 percent of
        ' that mean becomes the cap; a 4 by 4 window summing to 800 gives a mean of 50 and a cap
        ' of 40.
        QuadLeftAverage = 0.0
        For j As Integer = LeftUpperImagePoint.Y To LeftUpperImagePoint.Y + offsetY
            For i As Integer = LeftUpperImagePoint.X To LeftUpperImagePoint.X + offsetX
                QuadLeftAverage = QuadLeftAverage + quadLeftImgArr(i, j)
            Next
        Next
        QuadLeftContrast = 0.8F * QuadLeftAverage / ((offsetX + 1) * (offsetY + 1))
        QuadRightAverage = 0.0
        For j As Integer = RightUpperImagePoint.Y To RightUpperImagePoint.Y + offsetY
            For i As Integer = RightUpperImagePoint.X To RightUpperImagePoint.X + offsetX
                QuadRightAverage = QuadRightAverage + quadRightImgArr(i, j)
            Next
        Next
        QuadRightContrast = 0.8F * QuadRightAverage / ((offsetX + 1) * (offsetY + 1))

        ' Bound any local contrast so that local contrast  is at least no less than the set threshold
        ImageProcessUnSafe.CeilingImage(quadLeftImgArr, QuadLeftContrast, 0.0F, New Rectangle(0, 0, 0, 0))
        ImageProcessUnSafe.CeilingImage(quadRightImgArr, QuadRightContrast, 0.0F, New Rectangle(0, 0, 0, 0))

        ' Get the Left and Right parts of the fit compare to actual data
        leftFitArr = ImageProcess.FitMeasurement(quadLeftImgArr, PolynomialDegree, NumSamples, True)
        rightFitArr = ImageProcess.FitMeasurement(quadRightImgArr, PolynomialDegree, NumSamples, True)

        ' The new array is zero-filled. Positions the reassembly loop does not reach stay 0,
        ' unlike the mask, which starts at 1.
        quadrantArr = New Single(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) {}

        Dim CoreOffset As Integer
        ' Same offset as in MaskQuadrantPolynomialFit, so right-crop column xCol returns to image
        ' column xCenter + 1 + xCol.
        CoreOffset = (ImgArr.GetUpperBound(0) + 1) \ 2 + 1
        For yRow As Integer = 0 To yCenter - 1
            For xCol As Integer = 0 To xCenter - 2
                ' Make sure there are no 0 values.
                If leftFitArr(xCol, yRow) = 0.0F Then leftFitArr(xCol, yRow) = 0.0001F
                If rightFitArr(xCol, yRow) = 0.0 Then rightFitArr(xCol, yRow) = 0.0001F
                ' For left half and right half ( xCol and xCol + CoreOffset )
                quadrantArr(xCol, yRow) = leftFitArr(xCol, yRow)
                quadrantArr(xCol + CoreOffset, yRow) = rightFitArr(xCol, yRow)
                ' For all four halves
                If yRow > 0 Then
                    If xCol > 0 Then
                        quadrantArr(xCenter + (xCenter - xCol), yCenter + (yCenter - yRow)) = leftFitArr(xCol, yRow)
                    End If
                    quadrantArr(xCenter + (xCenter - (xCol + CoreOffset)), yCenter + (yCenter - yRow)) = rightFitArr(xCol, yRow)
                End If
            Next
            ' set the middle line
            quadrantArr(xCenter - 1, yRow) = leftFitArr(leftFitArr.GetUpperBound(0), yRow)
            If yRow > 0 Then
                quadrantArr(xCenter + 1, yCenter + (yCenter - yRow)) = leftFitArr(leftFitArr.GetUpperBound(0), yRow)
                ' Set the bottom middle line
                quadrantArr(0, yCenter + (yCenter - yRow)) = leftFitArr(0, yRow)
            End If
        Next
        Return quadrantArr

    End Function

    ''' <summary>
    ''' For every line parallel to the chosen axis inside the centre band, fits a power-law curve to
    ''' the samples along that line. Samples that stand out from the curve both absolutely and
    ''' relatively are cleared in the mask, together with their point-symmetric partners. The band
    ''' covers rows CenterRow - CenterOffset to CenterRow for LeftRight, and columns CenterCol -
    ''' CenterOffset to CenterCol + CenterOffset for TopBottom.
    ''' </summary>
    Private Function MaskCenterAxis(ByVal ImgArr(,) As Single, _
                            ByVal MaskImg(,) As Single, _
                            ByVal CenterOffset As Integer, _
                            ByVal AxisThresholdPct As Single, _
                            ByVal AxisType As CenterAxisType) As Single(,)
        ' this function is used to maskout the center line
        Dim nCols As Integer
        Dim nRows As Integer
        Dim CenterCol As Integer
        Dim CenterRow As Integer
        Dim StartPos As Integer
        Dim EndPos As Integer
        Dim CoreOffsetPct As Single = 2.0F   ' if the side of smooth area is too narrow, it fail to recognize
        Dim CoreOffset As Integer
        Dim FromPos As Integer
        Dim DeltaPos As Integer
        Dim CurrentPos As Integer

        nCols = ImgArr.GetUpperBound(0) + 1
        nRows = ImgArr.GetUpperBound(1) + 1
        CenterCol = (ImgArr.GetUpperBound(0) + 1) \ 2
        CenterRow = (ImgArr.GetUpperBound(1) + 1) \ 2

        ' Set up Orientations
        Select Case AxisType
            Case CenterAxisType.LeftRight
                StartPos = CenterRow - CenterOffset
                If StartPos < 0 Then StartPos = 0
                EndPos = CenterRow
                ' The walk skips 2 percent of the half-size at each end. With CenterCol 256,
                ' CoreOffset is CInt(5.12) = 5 and FromPos is 251, so j runs from 251 down to 5,
                ' giving 247 samples.
                CoreOffset = CInt(CenterCol * CoreOffsetPct / 100.0F)
                FromPos = CenterCol - CoreOffset
                If FromPos < 0 Then FromPos = 0
                DeltaPos = -1   ' delta position
            Case CenterAxisType.TopBottom
                StartPos = CenterCol - CenterOffset
                If StartPos < 0 Then StartPos = 0
                EndPos = CenterCol + CenterOffset
                If EndPos > nCols Then EndPos = nCols - 1
                CoreOffset = CInt(CenterRow * CoreOffsetPct / 100.0F)
                FromPos = CenterRow - CoreOffset
                If FromPos < 0 Then FromPos = 0
                DeltaPos = -1   ' delta position
            Case Else
                Return MaskImg
        End Select

        Dim Threshold As Single = 2.0F   ' if the delta is not more than this, it is ok.
        ' The array has Abs(FromPos - CoreOffset) + 1 entries, one per step of the walk below; 251
        ' - 5 gives 247.
        Dim spArray(Math.Abs(FromPos - CoreOffset)) As PointF
        Dim vals() As Single
        Dim i As Integer = 0
        For CurrentPos = StartPos To EndPos
            i = 0
            ' X is the step number starting at 1, so the curve is fitted against distance from the
            ' starting point and not against the image coordinate.
            For j As Integer = FromPos To CoreOffset Step DeltaPos
                spArray(i).X = i + 1
                Select Case AxisType
                    Case CenterAxisType.TopBottom
                        spArray(i).Y = ImgArr(CurrentPos, j)
                    Case CenterAxisType.LeftRight
                        spArray(i).Y = ImgArr(j, CurrentPos)
                End Select
                i = i + 1
            Next

            Dim regress As New PowerLawRegression(spArray)
            ' ipArray(i) is compared with spArray(i), the sample at the same step.
            Dim ipArray() As PointF = regress.EvaluatePowerFunction(1.0, i + 1, 1.0)

            Dim upperLimit As Integer = i
            i = 0
            ReDim vals(upperLimit)
            Dim DeltaAbs As Single
            For j As Integer = FromPos To CoreOffset Step DeltaPos

                DeltaAbs = Math.Abs(spArray(i).Y - ipArray(i).Y)
                vals(i) = DeltaAbs / ipArray(i).Y
                ' Both tests must pass. With a fitted value of 10 and a threshold of 25 percent, a
                ' sample of 13 (difference 3, relative 0.3) is cleared, while a sample of 11.5 is
                ' kept because its difference of 1.5 is not over 2.
                If DeltaAbs > Threshold AndAlso vals(i) > AxisThresholdPct / 100 Then
                    Dim xLeft As Integer
                    Dim yLeft As Integer

                    Select Case AxisType
                        Case CenterAxisType.TopBottom
                            ' mask the center line in horizontal position
                            MaskImg(CurrentPos, j) = 0.0
                            ' The mirror of (CurrentPos, j) is computed here and bounds-checked
                            ' below before it is written.
                            xLeft = CenterCol + (CenterCol - CurrentPos)
                            yLeft = CenterRow + (CenterRow - j)

                        Case CenterAxisType.LeftRight
                            ' mask the center line in vertical position
                            MaskImg(j, CurrentPos) = 0.0
                            xLeft = CenterCol + (CenterCol - j)
                            yLeft = CenterRow + (CenterRow - CurrentPos)
                    End Select
                    If xLeft >= 0 And xLeft <= nCols - 1 And yLeft >= 0 And yLeft <= nRows - 1 Then
                        MaskImg(xLeft, yLeft) = 0.0
                    End If
                End If
                i = i + 1
            Next
        Next
        Return MaskImg
    End Function

    ''' <summary>
    ''' Works only on the single line exactly on the chosen axis. It walks from StartPos down to
    ''' index 0, fits one power-law curve to the whole walk and clears outliers with their mirrors.
    ''' It then widens the cleared runs along the axis with DilateFilterMaskAxes.
    ''' </summary>
    Private Function MaskCenterAxisPolynomial(ByVal ImgArr(,) As Single, _
                                              ByVal MaskImg(,) As Single, _
                                              ByVal MoireParameters As MoireParameters, _
                                              ByVal AxisType As CenterAxisType) As Single(,)
        ' this function is used to maskout the center line
        Const FromPos As Integer = 0
        Const DeltaPos As Integer = -1   ' delta position
        Dim nCols As Integer
        Dim nRows As Integer
        Dim CenterCol As Integer
        Dim CenterRow As Integer
        Dim StartPos As Integer
        Dim EndPos As Integer
        Dim DeltaPct As Single = 6.0F
        Dim CoreOffsetPct As Single = 6.0F
        Dim DilateBlockPixels As Size

        nCols = ImgArr.GetUpperBound(0) + 1
        nRows = ImgArr.GetUpperBound(1) + 1
        CenterCol = (ImgArr.GetUpperBound(0) + 1) \ 2
        CenterRow = (ImgArr.GetUpperBound(1) + 1) \ 2

        ' Set up Orientations
        Select Case AxisType
            Case CenterAxisType.LeftRight
                ' With 512 columns, EndPos is CInt(30.72) = 31 and StartPos is 256 - 31 = 225. For
                ' TopBottom with CenterRow 256, EndPos is CInt(15.36) = 15 and StartPos is 241.
                EndPos = FromPos + CInt(nCols * CoreOffsetPct / 100.0F)
                StartPos = CenterCol - CInt(nCols * DeltaPct / 100.0F)
                If StartPos < 0 Then StartPos = 0
            Case CenterAxisType.TopBottom
                EndPos = CInt(CenterRow * DeltaPct / 100.0F)
                StartPos = CenterRow - EndPos
                If StartPos < 0 Then StartPos = 0
            Case Else
                Return MaskImg
        End Select

        Dim AverageThreshold As Single = 2.0F   ' if the delta is not more than this, it is ok.
        ' One entry per step from StartPos down to 0, so StartPos + 1 entries in total.
        Dim spArray(Math.Abs(StartPos - FromPos)) As PointF
        Dim vals() As Single
        Dim i As Integer = 0
        For j As Integer = StartPos To FromPos Step DeltaPos
            spArray(i).X = i + 1
            ' Steps with j below EndPos keep their default Y of 0. They still take part in the
            ' regression, but the test below never clears them.
            If j < EndPos Then
                i = i + 1
            Else
                Select Case AxisType
                    Case CenterAxisType.TopBottom
                        spArray(i).Y = ImgArr(CenterCol, j)
                    Case CenterAxisType.LeftRight
                        spArray(i).Y = ImgArr(j, CenterRow)
                End Select
                i = i + 1
            End If
        Next

        Dim regress As New PowerLawRegression(spArray)
        ' Unlike MaskCenterAxis, the regression is run explicitly before the curve is evaluated.
        regress.PerformRegression(True)
        Dim ipArray() As PointF = regress.EvaluatePowerFunction(1.0, i + 1, 1.0)

        Dim upperLimit As Integer = i
        i = 0
        ReDim vals(upperLimit)
        Dim DeltaAbs As Single
        For j As Integer = StartPos To FromPos Step DeltaPos

            DeltaAbs = Math.Abs(spArray(i).Y - ipArray(i).Y)
            vals(i) = DeltaAbs / ipArray(i).Y
            ' The j >= EndPos test protects the outermost samples next to the array edge from
            ' being cleared.
            If j >= EndPos AndAlso DeltaAbs > AverageThreshold AndAlso vals(i) > MoireParameters.AxisThresholdPct / 100 Then
                Dim x As Integer
                Dim y As Integer

                Select Case AxisType
                    Case CenterAxisType.TopBottom
                        ' mask the center line in horizontal position
                        MaskImg(CenterCol, j) = 0.0
                        x = CenterCol
                        y = CenterRow + (CenterRow - j)
                    Case CenterAxisType.LeftRight
                        ' mask the center line in vertical position
                        MaskImg(j, CenterRow) = 0.0
                        x = CenterCol + (CenterCol - j)
                        y = CenterRow
                End Select
                If x >= 0 And x <= nCols - 1 And y >= 0 And y <= nRows - 1 Then
                    MaskImg(x, y) = 0.0
                End If
            End If
            i = i + 1
        Next

        ' Dilate around the central axes
        DilateBlockPixels = New Size(nCols * MoireParameters.DilateBlockPctX / 100.0F, nRows * MoireParameters.DilateBlockPctY / 100.0F)
        MaskImg = DilateFilterMaskAxes(MaskImg, DilateBlockPixels, AxisType)
        Return MaskImg
    End Function

    ''' <summary>
    ''' Returns the mean of the upper-half samples that lie outside the centre-line band and outside
    ''' the MinFrequencyPixels disc. Row distances are scaled by the column-to-row ratio. With
    ''' nothing counted it returns 0.
    ''' </summary>
    Private Function GetFilterMaskAverage(ByVal ImgArr(,) As Single, _
                                          ByVal MinFrequencyPixels As Integer, _
                                          ByVal CenterLineWidth As Integer, _
                                          ByVal RatioColtoRow As Single) As Single
        Dim dist As Double, distCol As Double, distRow As Double, distRowSquare As Double
        ' The half-width stays fractional: width 5 gives 2.5, so rows and columns up to 2 away
        ' from the centre are excluded. The thresholding in GetMoireMaskImgArr skips up to offset
        ' + 2, which is 4 in the same case.
        Dim CenterLineOffset = Math.Abs(CenterLineWidth / 2.0F)
        Dim AverageValue As Double = 0.0
        Dim iCount As Integer = 0
        Dim CenterCol As Integer = (ImgArr.GetUpperBound(0) + 1) \ 2
        Dim CenterRow As Integer = (ImgArr.GetUpperBound(1) + 1) \ 2
        Dim CurrentCol As Integer, CurrentRow As Integer

        For CurrentRow = 0 To ImgArr.GetUpperBound(1) \ 2
            distRow = Math.Abs(CurrentRow - CenterRow)
            If distRow < CenterLineOffset Then Continue For
            distRow /= RatioColtoRow
            distRowSquare = distRow * distRow
            For CurrentCol = 0 To ImgArr.GetUpperBound(0)
                distCol = Math.Abs(CurrentCol - CenterCol)
                ' Mask out the center line
                If distCol < CenterLineOffset Then Continue For

                dist = Math.Sqrt(distRowSquare + distCol * distCol)
                If dist < MinFrequencyPixels Then Continue For
                AverageValue = AverageValue + ImgArr(CurrentCol, CurrentRow)
                iCount += 1
            Next
        Next
        If iCount > 0 Then
            AverageValue /= iCount
        End If
        Return AverageValue
    End Function

    ''' <summary>
    ''' Turns every zero pixel in rows 0 to CenterRow + 1 into a zero block in a copy of the array,
    ''' also clearing the point-symmetric cell of each block cell. Seeds are read from the unchanged
    ''' input, so blocks do not grow from other blocks' output.
    ''' </summary>
    Private Function DilateFilterMask(ByVal ImgArr(,) As Single, _
                                      ByVal BlockSize As Size) As Single(,)
        Dim LeftCol As Integer
        Dim RightCol As Integer
        Dim BottomRow As Integer
        Dim TopRow As Integer
        Dim NumCols As Integer
        Dim NumRows As Integer
        Dim CenterCol As Integer
        Dim CenterRow As Integer
        Dim CurrentCol As Integer
        Dim CurrentRow As Integer
        Dim DilateImg(,) As Single
        Dim ColOffsetLeft As Integer
        Dim ColOffsetRight As Integer
        Dim RowOffsetDown As Integer
        Dim RowOffsetUp As Integer

        ' Nothing comes back as Nothing. A zero-by-zero block returns the input array itself
        ' rather than a copy.
        If ImgArr Is Nothing Then Return Nothing
        If BlockSize.Width = 0 AndAlso BlockSize.Height = 0 Then Return ImgArr
        NumCols = ImgArr.GetUpperBound(0) + 1
        NumRows = ImgArr.GetUpperBound(1) + 1
        CenterCol = NumCols \ 2
        CenterRow = NumRows \ 2

        DilateImg = New Single(NumCols - 1, NumRows - 1) {}
        Array.Copy(ImgArr, DilateImg, ImgArr.Length)
        ' Block extents: width 5 gives 2 left and 2 right, width 4 gives 2 and 1, and width 2
        ' gives 1 and 1, so that case actually spans 3 pixels. Widths below 2 dilate nothing
        ' horizontally. Heights follow the same rule.
        If BlockSize.Width < 2 Then
            ColOffsetLeft = 0
            ColOffsetRight = 0
        ElseIf BlockSize.Width = 2 Then
            ColOffsetLeft = 1
            ColOffsetRight = 1
        Else
            ColOffsetLeft = BlockSize.Width \ 2
            ColOffsetRight = BlockSize.Width - ColOffsetLeft - 1
        End If
        If BlockSize.Height < 2 Then
            RowOffsetDown = 0
            RowOffsetUp = 0
        ElseIf BlockSize.Height = 2 Then
            RowOffsetDown = 1
            RowOffsetUp = 1
        Else
            RowOffsetDown = BlockSize.Height \ 2
            RowOffsetUp = BlockSize.Height - RowOffsetDown - 1
        End If
        For CurrentCol = 0 To NumCols - 1
            ' The row range reaches one row past the centre, so zeros just below the centre row
            ' also seed blocks.
            For CurrentRow = 0 To CenterRow + 1
                If ImgArr(CurrentCol, CurrentRow) <> 0 Then Continue For
                LeftCol = Math.Max(CInt(CurrentCol - ColOffsetLeft), 0)
                RightCol = Math.Min(CInt(CurrentCol + ColOffsetRight), NumCols - 1)
                BottomRow = Math.Max(CInt(CurrentRow - RowOffsetDown), 0)
                TopRow = Math.Min(CInt(CurrentRow + RowOffsetUp), NumRows - 1)

                For i As Integer = BottomRow To TopRow
                    For j As Integer = LeftCol To RightCol
                        DilateImg(j, i) = 0.0F
                        If j > 0 AndAlso i > 0 Then
                            ' Cells in column 0 or row 0 have no mirror inside the array and are
                            ' not mirrored.
                            DilateImg(CenterCol + (CenterCol - j), CenterRow + (CenterRow - i)) = 0.0F
                        End If
                    Next
                Next
            Next
        Next
        Return DilateImg
    End Function

    ''' <summary>
    ''' Same dilation and mirroring as DilateFilterMask, except that zero pixels on the centre
    ''' column or centre row never seed a block. Blocks from other seeds can still cover the axes.
    ''' </summary>
    Private Function DilateFilterMaskIgnoreCenterAxes(ByVal ImgArr(,) As Single, _
                                                      ByVal BlockSize As Size) As Single(,)
        Dim LeftCol As Integer
        Dim RightCol As Integer
        Dim BottomRow As Integer
        Dim TopRow As Integer
        Dim NumCols As Integer
        Dim NumRows As Integer
        Dim CenterCol As Integer
        Dim CenterRow As Integer
        Dim CurrentCol As Integer
        Dim CurrentRow As Integer
        Dim DilateImg(,) As Single
        Dim ColOffsetLeft As Integer
        Dim ColOffsetRight As Integer
        Dim RowOffsetDown As Integer
        Dim RowOffsetUp As Integer

        NumCols = ImgArr.GetUpperBound(0) + 1
        NumRows = ImgArr.GetUpperBound(1) + 1
        CenterCol = NumCols \ 2
        CenterRow = NumRows \ 2

        DilateImg = New Single(NumCols - 1, NumRows - 1) {}
        Array.Copy(ImgArr, DilateImg, ImgArr.Length)
        If BlockSize.Width < 2 Then
            ColOffsetLeft = 0
            ColOffsetRight = 0
        ElseIf BlockSize.Width = 2 Then
            ColOffsetLeft = 1
            ColOffsetRight = 1
        Else
            ColOffsetLeft = BlockSize.Width \ 2
            ColOffsetRight = BlockSize.Width - ColOffsetLeft - 1
        End If
        If BlockSize.Height < 2 Then
            RowOffsetDown = 0
            RowOffsetUp = 0
        ElseIf BlockSize.Height = 2 Then
            RowOffsetDown = 1
            RowOffsetUp = 1
        Else
            RowOffsetDown = BlockSize.Height \ 2
            RowOffsetUp = BlockSize.Height - RowOffsetDown - 1
        End If
        For CurrentCol = 0 To NumCols - 1
            If CurrentCol = CenterCol Then Continue For
            For CurrentRow = 0 To CenterRow + 1
                If CurrentRow = CenterRow Then Continue For
                If ImgArr(CurrentCol, CurrentRow) <> 0 Then Continue For
                LeftCol = Math.Max(CInt(CurrentCol - ColOffsetLeft), 0)
                RightCol = Math.Min(CInt(CurrentCol + ColOffsetRight), NumCols - 1)
                BottomRow = Math.Max(CInt(CurrentRow - RowOffsetDown), 0)
                TopRow = Math.Min(CInt(CurrentRow + RowOffsetUp), NumRows - 1)

                For i As Integer = BottomRow To TopRow
                    For j As Integer = LeftCol To RightCol
                        DilateImg(j, i) = 0.0F
                        If j > 0 AndAlso i > 0 Then
                            DilateImg(CenterCol + (CenterCol - j), CenterRow + (CenterRow - i)) = 0.0F
                        End If
                    Next
                Next
            Next
        Next
        Return DilateImg
    End Function

    ''' <summary>
    ''' Dilates a single crop without mirroring, scanning every row, because each crop holds only
    ''' one half of the spectrum.
    ''' </summary>
    Private Function DilateImgArrPolynomial(ByVal ImgArr(,) As Single, ByVal BlockSize As Size) As Single(,)
        Dim LeftCol As Integer
        Dim RightCol As Integer
        Dim BottomRow As Integer
        Dim TopRow As Integer
        Dim NumCols As Integer
        Dim NumRows As Integer
        Dim CenterCol As Integer
        Dim CenterRow As Integer
        Dim CurrentCol As Integer
        Dim CurrentRow As Integer
        Dim DilateImg(,) As Single
        Dim ColOffsetLeft As Integer
        Dim ColOffsetRight As Integer
        Dim RowOffsetDown As Integer
        Dim RowOffsetUp As Integer
        Dim ColLeft As Integer
        Dim ColRight As Integer

        NumCols = ImgArr.GetUpperBound(0) + 1
        NumRows = ImgArr.GetUpperBound(1) + 1
        CenterCol = NumCols \ 2
        CenterRow = NumRows \ 2

        DilateImg = New Single(NumCols - 1, NumRows - 1) {}
        Array.Copy(ImgArr, DilateImg, ImgArr.Length)
        If BlockSize.Width < 2 Then
            ColOffsetLeft = 0
            ColOffsetRight = 0
        ElseIf BlockSize.Width = 2 Then
            ColOffsetLeft = 1
            ColOffsetRight = 1
        Else
            ColOffsetLeft = BlockSize.Width \ 2
            ColOffsetRight = BlockSize.Width - ColOffsetLeft - 1
        End If
        If BlockSize.Height < 2 Then
            RowOffsetDown = 0
            RowOffsetUp = 0
        ElseIf BlockSize.Height = 2 Then
            RowOffsetDown = 1
            RowOffsetUp = 1
        Else
            RowOffsetDown = BlockSize.Height \ 2
            RowOffsetUp = BlockSize.Height - RowOffsetDown - 1
        End If

        For CurrentCol = 0 To NumCols - 1
            For CurrentRow = 0 To NumRows - 1
                ' ColLeft holds the row index just above the current pixel and ColRight the column
                ' just to its right. When both of those neighbours are also zero, the pixel stays
                ' a single zero and no block is drawn from it.
                If ImgArr(CurrentCol, CurrentRow) <> 0 Then Continue For
                ' once we get a zero pixel, we check the neighbouring pixels; if both of them
                ' are zero too, only this pixel is masked
                ColLeft = CurrentRow - 1
                ColRight = CurrentCol + 1
                If ColLeft >= 0 AndAlso ColRight <= NumCols - 1 AndAlso ImgArr(CurrentCol, ColLeft) = 0.0F AndAlso ImgArr(ColRight, CurrentRow) = 0.0F Then
                    DilateImg(CurrentCol, CurrentRow) = 0.0F
                    Continue For
                End If
                ' Otherwise the same block-extent rule as DilateFilterMask is applied, clamped to
                ' the crop.
                LeftCol = Math.Max(CInt(CurrentCol - ColOffsetLeft), 0)
                RightCol = Math.Min(CInt(CurrentCol + ColOffsetRight), NumCols - 1)
                BottomRow = Math.Max(CInt(CurrentRow - RowOffsetDown), 0)
                TopRow = Math.Min(CInt(CurrentRow + RowOffsetUp), NumRows - 1)

                For i As Integer = BottomRow To TopRow
                    For j As Integer = LeftCol To RightCol
                        DilateImg(j, i) = 0.0F
                    Next
                Next
            Next
        Next
        Return DilateImg
    End Function
    ' dilate around the center axes
    Private Function DilateFilterMaskAxes(ByVal ImgArr(,) As Single, _
                                                 ByVal BlockSize As Size, _
                         ByVal AxisType As CenterAxisType) As Single(,)
        ' Walks along one axis from index 0 up to the centre minus 1, using CoreSkipFlag to track
        ' whether the walk is inside a run of zeros in the input. At the first zero of each run it
        ' clears up to BlockSize pixels before the run. At the first non-zero pixel after a run it
        ' clears from that pixel onward, capped at centre - 1. Every cleared pixel is mirrored
        ' across the centre.
        Dim CenterCol As Integer
        Dim CenterRow As Integer
        Dim NumCols As Integer
        Dim NumRows As Integer
        Dim DilateImg(,) As Single

        NumCols = ImgArr.GetUpperBound(0) + 1
        NumRows = ImgArr.GetUpperBound(1) + 1
        CenterCol = NumCols \ 2
        CenterRow = NumRows \ 2

        DilateImg = New Single(NumCols - 1, NumRows - 1) {}
        Array.Copy(ImgArr, DilateImg, ImgArr.Length)

        Dim CoreSkipFlag As Boolean = False
        Dim bottom As Integer, top As Integer
        Dim CurrentCol As Integer, CurrentRow As Integer, left As Integer, right As Integer


        ' Set up Orientations
        Select Case AxisType
            Case CenterAxisType.LeftRight
                For CurrentCol = 0 To CenterCol - 1
                    ' already inside a masked block, continue
                    If CoreSkipFlag AndAlso ImgArr(CurrentCol, CenterRow) = 0 Then Continue For
                    ' outside a masked block and not masked, continue
                    If Not CoreSkipFlag AndAlso ImgArr(CurrentCol, CenterRow) <> 0 Then Continue For

                    If ImgArr(CurrentCol, CenterRow) = 0 Then
                        CoreSkipFlag = True
                        ' A run starting at index 0 has nothing before it, so only its far end is
                        ' widened.
                        If CurrentCol = 0 Then Continue For
                        ' With width 5 and a zero run over columns 100 to 109, this clears columns
                        ' 95 to 99. At column 110 the else branch then clears 110 to 115, so the
                        ' run grows by 5 before it and 6 after it.
                        bottom = Math.Max(CInt(CurrentCol - BlockSize.Width), 0)
                        top = Math.Max(CInt(CurrentCol - 1), 0)
                        For left = bottom To top
                            DilateImg(left, CenterRow) = 0.0F
                            If left > 0 Then
                                DilateImg(CenterCol + (CenterCol - left), CenterRow) = 0.0F
                            End If
                        Next

                    Else
                        CoreSkipFlag = False
                        left = Math.Min(CInt(CurrentCol + BlockSize.Width), CenterCol - 1)
                        ' mark block
                        For right = CurrentCol To left
                            DilateImg(right, CenterRow) = 0.0F
                            If right > 0 Then
                                DilateImg(CenterCol + (CenterCol - right), CenterRow) = 0.0F
                            End If
                        Next
                    End If
                Next

            Case CenterAxisType.TopBottom
                For CurrentRow = 0 To CenterRow - 1
                    ' already inside a masked block, continue
                    If CoreSkipFlag AndAlso ImgArr(CenterCol, CurrentRow) = 0 Then Continue For
                    ' outside a masked block and not masked, continue
                    If Not CoreSkipFlag AndAlso ImgArr(CenterCol, CurrentRow) <> 0 Then Continue For

                    If ImgArr(CenterCol, CurrentRow) = 0 Then
                        CoreSkipFlag = True
                        If CurrentRow = 0 Then Continue For
                        ' The vertical case applies the same run logic to column CenterCol, using
                        ' BlockSize.Height.
                        bottom = Math.Max(CInt(CurrentRow - BlockSize.Height), 0)
                        top = Math.Max(CInt(CurrentRow - 1), 0)
                        For right = bottom To top
                            DilateImg(CenterCol, right) = 0.0F
                            If right > 0 Then
                                DilateImg(CenterCol, CenterRow + (CenterRow - right)) = 0.0F
                            End If
                        Next

                    Else
                        CoreSkipFlag = False
                        left = Math.Min(CInt(CurrentRow + BlockSize.Height), CenterRow - 1)
                        ' mark block
                        For right = CurrentRow To left
                            DilateImg(CenterCol, right) = 0.0F
                            If right > 0 Then
                                DilateImg(CenterCol, CenterRow + (CenterRow - right)) = 0.0F
                            End If
                        Next
                    End If
                Next
        End Select
        Return DilateImg
    End Function

    ''' <summary>
    ''' Rebuilds the masked samples on the horizontal axis (row yCenter) and then on the vertical
    ''' axis (column xCenter). The modulus comes from a power-law fit of the masked Y modulus. The
    ''' phase comes from the channel's own phases, linearly bridged across each masked run. The two
    ''' are combined into real and imaginary parts, which are also written at the mirrored position.
    ''' </summary>
    Public Sub RepairFrequencyAxis(ByVal FilterMask As FrequencyFilter, ByRef mcf As MeasurementComplexF, ByVal trisType As MeasurementBase.TristimlusType)
        Dim xCenter, yCenter As Integer
        Dim Threshold As Single = 12.0F   ' % of total filter width
        Dim CoreOffset As Integer
        Dim StartPos As Integer
        Dim LeftPhase As Short
        Dim RightPhase As Short
        Dim value As Single
        Dim ImagValue As Single
        Dim FromPos As Integer
        Dim Modulus As Single
        Dim i As Integer
        Dim zeroPos As Integer
        Dim StartCount As Boolean
        Dim FilterArray(,) As Single
        Dim nCols As Integer = mcf.NbrCols
        Dim nRows As Integer = mcf.NbrRows
        Dim xLeft As Integer
        Dim yLeft As Integer

        xCenter = mcf.CenterCol
        yCenter = mcf.CenterRow
        FilterArray = FilterMask.Data

        ' then do the same procedure with a vertical cut along the Y frequency plane.
        ' from zero freq to the frequency not too close to the highest frequency in the frame.
        ' if it's beyond the threshold, we just repair it.

        ' x axial value
        FromPos = 0
        ' With xCenter = 256, CoreOffset is 256 - CInt(30.72) = 225 and StartPos is 256 -
        ' CInt(5.12) = 251. The walk runs from column 251 down to 0 with i = 251 - j. Columns
        ' within 2% of the centre are never repaired, and only the first 226 steps (columns 251
        ' down to 26) give the regression data; the columns nearest the highest frequency are
        ' only repaired.
        CoreOffset = xCenter - CInt(xCenter * Threshold / 100.0F)
        StartPos = xCenter - CInt(xCenter * 0.02)

        If CoreOffset < 0 Then CoreOffset = 0
        ' One regression point per step of the walk, so StartPos + 1 points in total.
        Dim interpolatePoints(Math.Abs(StartPos - FromPos)) As PointF
        Dim phase() As Single
        ReDim phase(Math.Abs(StartPos - FromPos))
        i = 0
        StartCount = False
        For j As Integer = StartPos To FromPos Step -1
            interpolatePoints(i).X = i + 1
            ' The modulus is always sampled from the Y channel, while the phase comes from
            ' trisType, so the repaired magnitude of every channel follows the Y spectrum. A point
            ' enters the regression only at i <= CoreOffset, and it is multiplied by the mask, so
            ' masked frequencies and the frequencies nearest the edge enter as Y = 0.
            Modulus = mcf.GetModulus(j, yCenter, MeasurementBase.TristimlusType.TrisY)
            ' beyond the coreoffset
            If i <= CoreOffset Then
                interpolatePoints(i).Y = Modulus * FilterArray(j, yCenter)
            End If
            ' phase is indexed by column j, while interpolatePoints is indexed by step i.
            phase(j) = mcf.GetPhase(j, yCenter, trisType)
            ' zeroPos keeps the first, highest, column of a masked run. When an unmasked column j
            ' appears, the phases from zeroPos down to j are bridged. A run over 200 to 190
            ' followed by an unmasked 189 rewrites 200 down to 189, including 189 itself.
            If FilterArray(j, yCenter) = 0.0 Then
                If Not StartCount Then
                    StartCount = True
                    zeroPos = j
                End If
            Else
                If StartCount Then
                    InterpolatePhase(phase, zeroPos, j)
                    StartCount = False
                End If
            End If
            i = i + 1
        Next
        ' if beyond the flat, then interpolate it.
        If StartCount Then
            ' A run that reaches column 0 is bridged down to 0. The end mean in InterpolatePhase
            ' then comes from phase(0) alone.
            InterpolatePhase(phase, zeroPos, FromPos)
        End If
        Dim r As New PowerLawRegression(interpolatePoints)
        r.PerformRegression(True)
        ' ip(i) lines up with step i, the same step that phase(j) and the mask test use in the
        ' loop below.
        Dim ip() As PointF = r.EvaluatePowerFunction(1.0, i + 1, 1.0)

        i = 0
        Dim val As Double
        For j As Integer = StartPos To FromPos Step -1
            If FilterArray(j, yCenter) = 0.0F Then
                ' The four cases give the signs of the cosine (RightPhase) and the sine
                ' (LeftPhase) of the phase. For example, a phase between -pi/2 and 0 has a
                ' positive cosine and a negative sine.
                val = phase(j)
                If val < -Math.PI / 2 Then
                    RightPhase = -1
                    LeftPhase = -1
                ElseIf val < 0 Then
                    RightPhase = 1
                    LeftPhase = -1
                ElseIf val < Math.PI / 2 Then
                    RightPhase = 1
                    LeftPhase = 1
                Else
                    RightPhase = -1
                    LeftPhase = 1
                End If
                ' because the slope of phase function is not uniform, so the modulus value 
                ' may be not correct
                value = RightPhase * Math.Sqrt((ip(i).Y ^ 2) / (1 + Math.Tan(val) ^ 2))
                ' The fitted modulus divided by sqrt(1 + tan^2) equals modulus times |cos|, and
                ' the sign restores the cosine. A modulus of 10 at phase pi/3 gives a real part of
                ' 10 * 0.5 = 5.
                mcf.SetRealPartPixel(j, yCenter, value, trisType)

                ' Get imaginary part
                ImagValue = LeftPhase * Math.Sqrt((ip(i).Y ^ 2) / (1 + 1 / Math.Tan(val) ^ 2))
                ' Dividing by sqrt(1 + cot^2) gives modulus times |sin|. The same example yields
                ' 10 * 0.866, about 8.66.
                mcf.SetImaginaryPartPixel(j, yCenter, ImagValue, trisType)

                ' The mirrored column receives the same real and imaginary values, and the bounds
                ' test skips mirrors outside the array.
                xLeft = xCenter + (xCenter - j)
                yLeft = yCenter
                If xLeft >= 0 And xLeft <= nCols - 1 And yLeft >= 0 And yLeft <= nRows - 1 Then
                    mcf.SetRealPartPixel(xLeft, yLeft, value, trisType)
                    mcf.SetImaginaryPartPixel(xLeft, yLeft, ImagValue, trisType)
                End If
            End If
            i = i + 1
        Next

        ' y axial value
        FromPos = 0
        ' The vertical pass repeats the horizontal one along column xCenter. With yCenter 256 it
        ' also gives CoreOffset 225 and StartPos 251.
        CoreOffset = yCenter - CInt(yCenter * Threshold / 100.0F)
        StartPos = yCenter - CInt(yCenter * 0.02)

        If CoreOffset < 0 Then CoreOffset = 0
        Dim interpolatePoints2(Math.Abs(StartPos - FromPos)) As PointF
        Dim phase2() As Single
        ReDim phase2(Math.Abs(StartPos - FromPos))
        i = 0
        ' The run state is reset so a masked run left over from the horizontal pass cannot carry
        ' into this one.
        zeroPos = 0
        StartCount = False
        For j As Integer = StartPos To FromPos Step -1

            interpolatePoints2(i).X = i + 1
            Modulus = mcf.GetModulus(xCenter, j, MeasurementBase.TristimlusType.TrisY)
            ' beyond the coreoffset
            If i <= CoreOffset Then
                interpolatePoints2(i).Y = Modulus * FilterArray(xCenter, j)
            End If
            phase2(j) = mcf.GetPhase(xCenter, j, trisType)
            If FilterArray(xCenter, j) = 0.0 Then
                If Not StartCount Then
                    StartCount = True
                    zeroPos = j
                End If
            Else
                If StartCount Then
                    InterpolatePhase(phase2, zeroPos, j)
                    StartCount = False
                End If
            End If
            i = i + 1
        Next
        ' if beyond the flat, then interpolate it.
        If StartCount Then
            InterpolatePhase(phase2, zeroPos, FromPos)
        End If
        Dim r2 As New PowerLawRegression(interpolatePoints2)
        r2.PerformRegression(True)
        ' ip2 is evaluated at the same step numbers as the points, so ip2(i) pairs with row j =
        ' StartPos - i.
        Dim ip2() As PointF = r2.EvaluatePowerFunction(1.0, i + 1, 1.0)

        i = 0
        For j As Integer = StartPos To FromPos Step -1
            If FilterArray(xCenter, j) = 0.0F Then
                val = phase2(j)
                If val < -Math.PI / 2 Then
                    RightPhase = -1
                    LeftPhase = -1
                ElseIf val < 0 Then
                    RightPhase = 1
                    LeftPhase = -1
                ElseIf val < Math.PI / 2 Then
                    RightPhase = 1
                    LeftPhase = 1
                Else
                    RightPhase = -1
                    LeftPhase = 1
                End If

                ' because the slope of phase function is not uniform, so the modulus value 
                ' may be not correct

                value = RightPhase * Math.Sqrt((ip2(i).Y ^ 2) / (1 + Math.Tan(val) ^ 2))
                mcf.SetRealPartPixel(xCenter, j, value, trisType)

                ' Get imaginary part
                ImagValue = LeftPhase * Math.Sqrt((ip2(i).Y ^ 2) / (1 + 1 / Math.Tan(val) ^ 2))
                mcf.SetImaginaryPartPixel(xCenter, j, ImagValue, trisType)

                xLeft = xCenter
                yLeft = yCenter + (yCenter - j)
                If xLeft >= 0 And xLeft <= nCols - 1 And yLeft >= 0 And yLeft <= nRows - 1 Then
                    mcf.SetRealPartPixel(xLeft, yLeft, value, trisType)
                    mcf.SetImaginaryPartPixel(xLeft, yLeft, ImagValue, trisType)
                End If
            End If
            i = i + 1
        Next
    End Sub

    ''' <summary>
    ''' Overwrites PhaseArr from PreviousZeroIndex down to CurrentNonZeroIndex with a straight line.
    ''' The line runs between the mean of up to 12 entries above PreviousZeroIndex (capped at the
    ''' array's end) and the mean of up to 12 entries from CurrentNonZeroIndex downwards.
    ''' PreviousZeroIndex must be above CurrentNonZeroIndex, since the slope divides by their
    ''' difference and the fill loop steps down.
    ''' </summary>
    Private Sub InterpolatePhase(ByRef PhaseArr() As Single, _
                                ByVal PreviousZeroIndex As Integer, _
                                ByVal CurrentNonZeroIndex As Integer)

        Dim i As Integer
        Dim DeltaIndex As Integer
        Dim PrePhase As Single
        Dim PostPhase As Single
        Dim EndPhase As Integer
        Dim StartPhase As Integer
        Dim pa As Single

        ' With PreviousZeroIndex 200 and CurrentNonZeroIndex 189, the leading mean covers entries
        ' 212 down to 201 (12 values), and the trailing mean covers 189 down to 177 (13 values).
        EndPhase = Math.Min(PreviousZeroIndex + 12, PhaseArr.GetUpperBound(0))
        StartPhase = Math.Max(CurrentNonZeroIndex - 12, 0)
        PrePhase = 0.0
        For i = EndPhase To PreviousZeroIndex + 1 Step -1
            PrePhase = PrePhase + PhaseArr(i)
        Next
        ' The divisor is at least 1, so a run ending at the top of the array does not divide by
        ' zero; the sum is then 0 and the line below falls back to the other mean.
        PrePhase = PrePhase / Math.Max(EndPhase - PreviousZeroIndex, 1)
        PostPhase = 0.0
        For i = CurrentNonZeroIndex To StartPhase Step -1
            PostPhase = PostPhase + PhaseArr(i)
        Next
        PostPhase = PostPhase / (CurrentNonZeroIndex - StartPhase + 1)
        ' When either mean is exactly 0 it takes the other one's value, and the bridge becomes
        ' flat.
        If PrePhase = 0 Then PrePhase = PostPhase
        If PostPhase = 0 Then PostPhase = PrePhase
        ' In the example the slope is (PostPhase - PrePhase) / 11. Entry 200 gets PrePhase plus
        ' one slope step, and each entry further down adds one more step.
        pa = (PostPhase - PrePhase) / (PreviousZeroIndex - CurrentNonZeroIndex)
        DeltaIndex = 1
        For i = PreviousZeroIndex To CurrentNonZeroIndex Step -1
            PhaseArr(i) = (PrePhase + (pa * DeltaIndex))
            DeltaIndex += 1
        Next

    End Sub

#End Region

End Module
