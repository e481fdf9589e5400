' Computes neighbourhood and whole-image order statistics from value histograms, and defines
' worker objects that hold their inputs and outputs in public fields. GetQuartiles counts the
' pixels under a row-span mask around a point and walks the counts upward to find three quartile
' values. InterquartileMean and GetFractionalMedian reduce a histogram to a weighted mean or an
' interpolated median. Each box filter is run in a fixed order: SumRow for the rows, then SumCol
' per column, then ScaleCol or AverageCol, then FillColEdges, and finally FillRowEdges. The
' tristimulus workers turn an integer into a TristimlusType, fetch that channel's array from a
' measurement and store their output in the matching X, Y or Z field.
Imports SybeRioCS

Partial Public Class ImageProcess

#Region "Declarations"
    ''' <summary>
    ''' Finds the pixel values at roughly 25%, 50% and 75% of the neighbours of p, leaving out p
    ''' itself. Each list entry is a row offset followed by the first and last column offsets of
    ''' that row's span. Q1, Q2 and Q3 are written only when their targets are reached, so the
    ''' caller's values survive when no neighbour is inside the image.
    ''' </summary>
    Public Shared Sub GetQuartiles(ByVal ushortArr(,) As UInt16, ByVal p As Point, ByVal radius As Single, ByRef Q1 As UInt16, ByRef Q2 As UInt16, _
                                   ByRef Q3 As UInt16, ByRef GetQuartilesRefList As List(Of Tuple(Of Int32, Int32, Int32)))

        Dim tmpXpos As Int32
        Dim tmpYpos As Int32
        ' Has one bin for each possible UInt16 value (0 to 65535), so any pixel value can be used
        ' directly as an index.
        Dim intArr(UInt16.MaxValue) As Int32
        Dim MaskInt As Int32
        Dim countSum As Int32 = 0
        Dim totalCnt As Int32
        Dim currentCnt As Int32
        Dim tempCnt As Int32
        Dim currentMaximumValue As UInt16 = 0
        Dim currentMinimumValue As UInt16 = UInt16.MaxValue
        Dim currentPixelValue As Int32

        ' Spans whose row lies outside the image are skipped entirely. Spans inside it are clipped
        ' at the left and right edges, so a mask near a border counts fewer pixels.
        For i As Int32 = 0 To GetQuartilesRefList.Count - 1
            tmpYpos = p.Y + GetQuartilesRefList(i).Item1
            If tmpYpos >= 0 AndAlso tmpYpos <= ushortArr.GetUpperBound(1) Then
                tmpXpos = Math.Max(0, p.X + GetQuartilesRefList(i).Item2)
                MaskInt = Math.Min(CInt(ushortArr.GetUpperBound(0)), p.X + GetQuartilesRefList(i).Item3)
                For j = tmpXpos To MaskInt
                    ' Leaves the centre pixel out of the statistics, so its own value cannot pull
                    ' the quartiles.
                    If Not (j = p.X AndAlso tmpYpos = p.Y) Then
                        intArr(ushortArr(j, tmpYpos)) += 1
                        currentMaximumValue = Math.Max(currentMaximumValue, ushortArr(j, tmpYpos))
                        ' The smallest value seen sets where the upward walk starts, which skips
                        ' the empty low bins.
                        currentMinimumValue = Math.Min(currentMinimumValue, ushortArr(j, tmpYpos))
                        countSum += 1
                    End If
                Next
            End If
        Next

        'get ~25%, ~50% and ~75% of the total cnt in the array
        totalCnt = CInt(countSum / 4)
        ' CInt rounds halves to even. For countSum = 10 the targets are 2 (from 2.5), 5 and 7.
        currentCnt = CInt(countSum / 2)
        tempCnt = currentCnt + totalCnt

        'iterate form the minimum pixel value to the maximum pixel value until we reach the total count of pixels for each quartile
        currentPixelValue = 0
        ' Accumulates the counts from the lowest value upward. For neighbours 10, 10, 20 and 30,
        ' countSum is 4 and the targets are 1, 2 and 3. At value 10 the running count is 2, which
        ' sets Q1 and Q2 to 10. At value 20 it is 3, which sets Q3 to 20 and ends the walk.
        For CurrentRow As Int32 = currentMinimumValue To intArr.GetUpperBound(0)
            If intArr(CurrentRow) > 0 Then
                currentPixelValue += intArr(CurrentRow)
                If currentPixelValue >= totalCnt Then
                    Q1 = CUShort(CurrentRow)
                    ' Raising the target above countSum means this branch cannot fire again, so Q1
                    ' keeps the first value that reached it.
                    totalCnt = countSum + 1
                End If
                If currentPixelValue >= currentCnt Then
                    Q2 = CUShort(CurrentRow)
                    currentCnt = countSum + 1
                End If
                If currentPixelValue >= tempCnt Then
                    Q3 = CUShort(CurrentRow)
                    ' Q3's target is the largest, so the walk can stop once it is met. If countSum
                    ' is 0, the walk covers only bin 65535, which is empty, and nothing is
                    ' assigned.
                    Exit Sub
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the count-weighted mean of the histogram indices from Q1 to Q3 inclusive, where each
    ''' index stands for a pixel value. For counts of 2 at value 5 and 1 at value 7 with Q1 = 5 and
    ''' Q3 = 7, the result is (10 + 7) / 3 ≈ 5.67.
    ''' </summary>
    Public Shared Function InterquartileMean(ByVal histogram() As Int32, ByVal Q1 As UInt16, ByVal Q3 As UInt16) As Double
        ' A Q3 past the last bin would index out of range, so 0 is returned instead.
        If histogram.GetUpperBound(0) < Q3 Then Return 0

        Dim sum As Double = 0
        Dim pixelCount As Int32 = 0

        For i As Int32 = Q1 To Q3
            sum += CDbl(i) * histogram(i)
            pixelCount = pixelCount + histogram(i)
        Next

        ' Covers an empty range, including Q1 > Q3, where the loop does not run. This avoids
        ' dividing by zero.
        If pixelCount = 0 Then Return 0.0
        Return (sum / pixelCount)
    End Function

    ''' <summary>
    ''' Builds a value histogram of the whole array and interpolates inside the bin where the
    ''' cumulative count crosses half of the pixels. The result is a fractional median rather than a
    ''' single bin value.
    ''' </summary>
    Public Shared Function GetFractionalMedian(ByVal shortArr(,) As Int16) As Double
        Dim sumCnt As Int32
        ' Has one bin per non-negative Int16 value.
        Dim imgHistArr(Int16.MaxValue) As Int32
        Dim cumulativeFrequency As Int32 = 0
        Dim PreviousRank As Int32 = 0
        Dim halfHistogramVal As Single
        Dim totalPixels As Int32 = (shortArr.GetUpperBound(0) + 1) * (shortArr.GetUpperBound(1) + 1)
        For i As Int32 = 0 To shortArr.GetUpperBound(0)
            For j As Int32 = 0 To shortArr.GetUpperBound(1)
                ' Zero and negative values are all counted in bin 0, because a negative value
                ' cannot be used as an index.
                If shortArr(i, j) > 0 Then
                    imgHistArr(shortArr(i, j)) = imgHistArr(shortArr(i, j)) + 1
                Else
                    imgHistArr(0) = imgHistArr(0) + 1
                End If
            Next
        Next

        ' Half of the pixel count can be fractional, for example 1.5 for three pixels. That is why
        ' the crossing point is interpolated.
        halfHistogramVal = (totalPixels / 2.0)

        For z As Int32 = 0 To imgHistArr.GetUpperBound(0)
            If imgHistArr(z) > 0 Then
                cumulativeFrequency = cumulativeFrequency + imgHistArr(z)
                ' Places the median between the previous non-empty bin and z, in proportion to how
                ' far into bin z the half point falls. For values 1, 3 and 3, the half point is
                ' 1.5. Bin 1 reaches 1, and bin 3 reaches 3, so the result is 1 + 2 × (2 − 1.5) /
                ' 2 = 1.5.
                If cumulativeFrequency >= halfHistogramVal Then Return (PreviousRank + ((z - PreviousRank) * (imgHistArr(z) - (cumulativeFrequency - halfHistogramVal))) / imgHistArr(z))
                ' Only non-empty bins update PreviousRank, so empty bins do not shorten the
                ' interpolation span.
                PreviousRank = z
            End If
        Next
        ' Reached only when every bin is empty, which means the array has no elements.
        Return 0.0
    End Function

#End Region   'Declarations

#Region "Nested Objects"
    ''' <summary>
    ''' Box-averages an Int16 array as two separable passes of running sums, so each output costs a
    ''' constant amount of work whatever the mask size. The sliding updates match the initial window
    ''' only when MaskSize.Width = 2·HalfWidth + 1, MaskSize.Height = 2·HalfHeight + 1, and each
    ''' PlusOne field is its half plus one.
    ''' </summary>
    Friend Class ShortBoxFilter
        Public MaskSize As System.Drawing.Size
        Public SourceArr(,) As Int16
        Public FirstCol As Integer
        Public FirstRow As Integer
        Public ResultArr(,) As Int16
        Public ScaleFactor As Single
        Public HalfWidth As Integer
        Public HalfWidthPlusOne As Integer
        Public HalfHeight As Integer
        Public HalfHeightPlusOne As Integer
        ''' <summary>
        ''' The sums are Integer rather than Int16, so adding many Int16 pixels does not overflow
        ''' the element type.
        ''' </summary>
        Public WindowSums(,) As Integer
        Public RowSums(,) As Integer
        Public LastCol As Integer
        Public LastRow As Integer

        Sub New()
        End Sub

        ''' <summary>
        ''' Arrays are reference types, so a copy shares SourceArr, RowSums, WindowSums and
        ''' ResultArr with the original. Writes made through any copy land in the same buffers.
        ''' </summary>
        Sub New(ByVal other As ShortBoxFilter)
            If other IsNot Nothing Then
                MaskSize = other.MaskSize
                HalfWidthPlusOne = other.HalfWidthPlusOne
                HalfHeightPlusOne = other.HalfHeightPlusOne
                LastCol = other.LastCol
                LastRow = other.LastRow
                WindowSums = other.WindowSums
                ScaleFactor = other.ScaleFactor
                FirstCol = other.FirstCol
                SourceArr = other.SourceArr
                HalfHeight = other.HalfHeight
                RowSums = other.RowSums
                FirstRow = other.FirstRow
                ResultArr = other.ResultArr
                HalfWidth = other.HalfWidth
            End If
        End Sub

#Region "Methods"
        ''' <summary>
        ''' Fills RowSums for one row with the horizontal window sum at each centre column from
        ''' FirstCol + HalfWidth to LastCol − HalfWidth.
        ''' </summary>
        Public Sub SumRow(ByVal Row As Integer)
            ' Initialize the window sum for this Row.
            For WinCol As Integer = FirstCol To FirstCol + MaskSize.Width - 1
                ' Uses +=, so the first centre cell must start at zero or the earlier total is
                ' added in.
                RowSums(FirstCol + HalfWidth, Row) += SourceArr(WinCol, Row)
            Next
            ' Calculate central col value (faster).
            For CentralCol As Integer = FirstCol + HalfWidthPlusOne To LastCol - HalfWidth
                ' Slides the window one column: it drops the column that left on the left and adds
                ' the one that entered on the right, instead of summing the whole width again.
                RowSums(CentralCol, Row) = RowSums(CentralCol - 1, Row) - SourceArr(CentralCol - HalfWidthPlusOne, Row) + SourceArr(CentralCol + HalfWidth, Row)
            Next
        End Sub

        ''' <summary>
        ''' Needs SumRow to have run for every row the column's windows cover, because it adds
        ''' RowSums vertically into WindowSums.
        ''' </summary>
        Public Sub SumCol(ByVal Col As Integer)
            ' Initialize the window sum for this Col.
            For WinRow As Integer = FirstRow To FirstRow + MaskSize.Height - 1
                WindowSums(Col, FirstRow + HalfHeight) += RowSums(Col, WinRow)
            Next
            ' Calculate central row value (faster).
            For CentralRow As Integer = FirstRow + HalfHeightPlusOne To LastRow - HalfHeight
                WindowSums(Col, CentralRow) = WindowSums(Col, CentralRow - 1) - RowSums(Col, CentralRow - HalfHeightPlusOne) + RowSums(Col, CentralRow + HalfHeight)
            Next
        End Sub

        ''' <summary>
        ''' Writes only the rows where a full window fits. With a 3×3 window summing to 90 and a
        ''' ScaleFactor of 1/9, the result is 10.
        ''' </summary>
        Public Sub ScaleCol(ByVal Col As Integer)
            For Row As Integer = FirstRow + HalfHeight To LastRow - HalfHeight
                ResultArr(Col, Row) = CShort(WindowSums(Col, Row) * ScaleFactor)
            Next
        End Sub

        ''' <summary>
        ''' Copies the first and last computed values of the column into the HalfHeight rows at the
        ''' top and bottom, which have no full window. This must run after ScaleCol for that column.
        ''' </summary>
        Public Sub FillColEdges(ByVal Col As Integer)
            Dim t1, t2 As Int16
            Dim Row As Integer

            t1 = ResultArr(Col, FirstRow + HalfHeight)
            t2 = ResultArr(Col, LastRow - HalfHeight)
            Row = 0

            ' The loop variable n only counts the iterations; Row supplies the offset from each
            ' end.
            For n As Integer = FirstRow To FirstRow + HalfHeight - 1
                ResultArr(Col, FirstRow + Row) = t1
                ResultArr(Col, LastRow - Row) = t2
                Row += 1
            Next
        End Sub

        ''' <summary>
        ''' Extends the first and last computed values of the row into the HalfWidth columns at each
        ''' side. This reads columns that are already filled, so it comes after every column has
        ''' been scaled and edge-filled, which also fills the corners.
        ''' </summary>
        Public Sub FillRowEdges(ByVal Row As Integer)
            Dim t1, t2 As Int16
            Dim n As Integer
            t1 = ResultArr(FirstCol + HalfWidth, Row)
            t2 = ResultArr(LastCol - HalfWidth, Row)
            n = 0
            For Col As Integer = FirstCol To FirstCol + HalfWidth - 1
                ResultArr(FirstCol + n, Row) = t1
                ResultArr(LastCol - n, Row) = t2
                n += 1
            Next
        End Sub
#End Region
    End Class

    ''' <summary>
    ''' Performs the same separable running-sum box filter as ShortBoxFilter, for Single data.
    ''' </summary>
    Friend Class SingleBoxFilter
        Public MaskSize As System.Drawing.Size
        Public SourceArr(,) As Single
        Public FirstCol As Integer
        Public FirstRow As Integer
        Public ResultArr(,) As Single
        Public ScaleFactor As Single
        Public HalfWidth As Int32
        Public HalfWidthPlusOne As Integer
        Public HalfHeight As Integer
        Public HalfHeightPlusOne As Integer
        ''' <summary>
        ''' The sums are kept in Double, so repeatedly subtracting and adding along a row or column
        ''' drifts less than it would in Single.
        ''' </summary>
        Public WindowSums(,) As Double
        Public RowSums(,) As Double
        Public LastCol As Integer
        Public LastRow As Integer

        Sub New()
        End Sub

        ''' <summary>
        ''' Copies each field; the arrays are shared with the original, not duplicated.
        ''' </summary>
        Sub New(ByVal other As SingleBoxFilter)
            If other IsNot Nothing Then
                ScaleFactor = other.ScaleFactor
                MaskSize = other.MaskSize
                HalfWidth = other.HalfWidth
                HalfHeight = other.HalfHeight
                FirstCol = other.FirstCol
                FirstRow = other.FirstRow
                RowSums = other.RowSums
                ResultArr = other.ResultArr
                SourceArr = other.SourceArr
                HalfWidthPlusOne = other.HalfWidthPlusOne
                HalfHeightPlusOne = other.HalfHeightPlusOne
                LastCol = other.LastCol
                WindowSums = other.WindowSums
                LastRow = other.LastRow
            End If
        End Sub

#Region "Methods"
        ''' <summary>
        ''' Builds the horizontal window sums in the same way as ShortBoxFilter.SumRow. The first
        ''' centre cell must also start at zero here.
        ''' </summary>
        Public Sub SumRow(ByVal Row As Integer)
            ' Initialize the window sum for this Row.
            For WinCol As Integer = FirstCol To FirstCol + MaskSize.Width - 1
                RowSums(FirstCol + HalfWidth, Row) = RowSums(FirstCol + HalfWidth, Row) + SourceArr(WinCol, Row)
            Next
            ' Calculate central col value (faster).
            For CentralCol As Integer = FirstCol + HalfWidthPlusOne To LastCol - HalfWidth
                RowSums(CentralCol, Row) = RowSums(CentralCol - 1, Row) - SourceArr(CentralCol - HalfWidthPlusOne, Row) + SourceArr(CentralCol + HalfWidth, Row)
            Next
        End Sub

        ''' <summary>
        ''' Adds the row sums vertically. It needs SumRow to have run for every row in the column's
        ''' windows.
        ''' </summary>
        Public Sub SumCol(ByVal Col As Integer)
            ' Initialize the window sum for this Col. 
            For WinRow As Integer = FirstRow To FirstRow + MaskSize.Height - 1
                WindowSums(Col, FirstRow + HalfHeight) = WindowSums(Col, FirstRow + HalfHeight) + RowSums(Col, WinRow)
            Next
            ' Calculate central row value (faster).
            For CentralRow As Integer = FirstRow + HalfHeightPlusOne To LastRow - HalfHeight
                WindowSums(Col, CentralRow) = WindowSums(Col, CentralRow - 1) - RowSums(Col, CentralRow - HalfHeightPlusOne) + RowSums(Col, CentralRow + HalfHeight)
            Next
        End Sub

        ''' <summary>
        ''' Scales each window sum that has a full window into ResultArr.
        ''' </summary>
        Public Sub ScaleCol(ByVal Col As Integer)
            For Row As Integer = FirstRow + HalfHeight To LastRow - HalfHeight
                ResultArr(Col, Row) = WindowSums(Col, Row) * ScaleFactor
            Next
        End Sub

        ''' <summary>
        ''' Fills the HalfHeight top and bottom rows of the column from the nearest computed value.
        ''' </summary>
        Public Sub FillColEdges(ByVal Col As Integer)
            Dim t1, t2 As Single
            Dim Row As Integer

            t1 = ResultArr(Col, FirstRow + HalfHeight)
            t2 = ResultArr(Col, LastRow - HalfHeight)

            Row = 0

            For n As Integer = FirstRow To FirstRow + HalfHeight - 1
                ResultArr(Col, FirstRow + Row) = t1
                ResultArr(Col, LastRow - Row) = t2
                Row += 1
            Next
        End Sub

        ''' <summary>
        ''' Fills the HalfWidth side columns of the row from the nearest computed value. It runs
        ''' after all the columns are done.
        ''' </summary>
        Public Sub FillRowEdges(ByVal Row As Integer)
            Dim t1, t2 As Single
            Dim n As Integer
            t1 = ResultArr(FirstCol + HalfWidth, Row)
            t2 = ResultArr(LastCol - HalfWidth, Row)
            n = 0
            For Col As Integer = FirstCol To FirstCol + HalfWidth - 1
                ResultArr(FirstCol + n, Row) = t1
                ResultArr(LastCol - n, Row) = t2
                n += 1
            Next
        End Sub
#End Region
    End Class

    ''' <summary>
    ''' Averages only the pixels above Threshold in each window. It keeps running sums and running
    ''' counts side by side and divides one by the other at the end.
    ''' </summary>
    Friend Class ThresholdBoxFilter
        Public MaskSize As System.Drawing.Size
        ''' <summary>
        ''' The counts are Short, so a window can count at most 32767 contributing pixels.
        ''' </summary>
        Public WindowCounts(,) As Short
        Public RowCounts(,) As Short
        Public SourceArr(,) As Short
        Public FirstCol As Integer
        Public FirstRow As Integer
        Public ResultArr(,) As Short
        Public HalfWidth As Integer
        Public HalfWidthPlusOne As Integer
        Public HalfHeight As Integer
        Public HalfHeightPlusOne As Integer
        Public WindowSums(,) As Integer
        Public RowSums(,) As Integer
        Public Threshold As Single
        Public LastCol As Integer
        Public LastRow As Integer

        Sub New()
        End Sub

        Sub New(ByVal other As ThresholdBoxFilter)
            If other IsNot Nothing Then
                SourceArr = other.SourceArr
                HalfWidthPlusOne = other.HalfWidthPlusOne
                LastCol = other.LastCol
                HalfHeightPlusOne = other.HalfHeightPlusOne
                RowSums = other.RowSums
                LastRow = other.LastRow
                WindowSums = other.WindowSums
                MaskSize = other.MaskSize
                Threshold = other.Threshold
                HalfWidth = other.HalfWidth
                HalfHeight = other.HalfHeight
                FirstCol = other.FirstCol
                FirstRow = other.FirstRow
                RowCounts = other.RowCounts
                WindowCounts = other.WindowCounts
                ResultArr = other.ResultArr
            End If
        End Sub

#Region "Methods"
        ''' <summary>
        ''' Counts each pixel above Threshold once in the row's window sum and count, then slides
        ''' the window across the row.
        ''' </summary>
        Public Sub SumRow(ByVal Row As Integer)
            Dim tempSum, tempCnt As Int16
            Dim ColSum As Int32

            ' Each qualifying pixel adds exactly one to the count.
            tempCnt = 1

            For WinCol As Integer = FirstCol To FirstCol + MaskSize.Width - 1
                If SourceArr(WinCol, Row) > Threshold Then
                    RowSums(FirstCol + HalfWidth, Row) = RowSums(FirstCol + HalfWidth, Row) + SourceArr(WinCol, Row)
                    RowCounts(FirstCol + HalfWidth, Row) += tempCnt
                End If
            Next
            ' Calculate central col value (faster).
            For CentralCol As Integer = FirstCol + HalfWidthPlusOne To LastCol - HalfWidth
                'subtract the value that went out of the mask
                If SourceArr(CentralCol - HalfWidthPlusOne, Row) > Threshold Then
                    ' ColSum and tempSum collect the net change for this one-column shift. The
                    ' leaving pixel and the entering pixel each count only if they are above
                    ' Threshold.
                    ColSum = -SourceArr(CentralCol - HalfWidthPlusOne, Row)
                    tempSum = CShort(-tempCnt)
                Else
                    ColSum = 0
                    tempSum = 0
                End If
                'add the value that is coming into the mask
                If SourceArr(CentralCol + HalfWidth, Row) > Threshold Then
                    ColSum = ColSum + SourceArr(CentralCol + HalfWidth, Row)
                    tempSum += tempCnt
                End If
                RowSums(CentralCol, Row) = RowSums(CentralCol - 1, Row) + ColSum
                ' The new count is the previous centre's count plus the net change, matching how
                ' RowSums is updated.
                RowCounts(CentralCol, Row) = CShort(RowCounts(CentralCol - 1, Row) + tempSum)
            Next
        End Sub

        ''' <summary>
        ''' Combines row results vertically. Here Threshold is compared with each row's sum rather
        ''' than with single pixels, so a row whose sum does not exceed it is left out along with
        ''' its count.
        ''' </summary>
        Public Sub SumCol(ByVal Col As Integer)
            Dim RowSum As Int32
            Dim tempSum As Int16

            For WinRow As Integer = FirstRow To FirstRow + MaskSize.Height - 1
                If RowSums(Col, WinRow) > Threshold Then
                    WindowSums(Col, FirstRow + HalfHeight) = WindowSums(Col, FirstRow + HalfHeight) + RowSums(Col, WinRow)
                    WindowCounts(Col, FirstRow + HalfHeight) = CShort(WindowCounts(Col, FirstRow + HalfHeight) + RowCounts(Col, WinRow))
                End If
            Next
            ' Calculate central row value (faster).
            For CentralRow As Integer = FirstRow + HalfHeightPlusOne To LastRow - HalfHeight
                'subtract the value that went out of the mask
                If RowSums(Col, CentralRow - HalfHeightPlusOne) > Threshold Then
                    RowSum = 0 - RowSums(Col, CentralRow - HalfHeightPlusOne)
                    tempSum = CShort(-RowCounts(Col, CentralRow - HalfHeightPlusOne))
                Else
                    RowSum = 0
                    tempSum = 0
                End If
                'add the value that is coming into the mask
                If RowSums(Col, CentralRow + HalfHeight) > Threshold Then
                    RowSum = RowSum + RowSums(Col, CentralRow + HalfHeight)
                    tempSum += RowCounts(Col, CentralRow + HalfHeight)
                End If
                ' The sliding update uses the same rule as the initial window, so rows dropped
                ' there are also dropped here.
                WindowSums(Col, CentralRow) = WindowSums(Col, CentralRow - 1) + RowSum
                WindowCounts(Col, CentralRow) = CShort(WindowCounts(Col, CentralRow - 1) + tempSum)
            Next
        End Sub

        ''' <summary>
        ''' Where a window had no qualifying pixels, ResultArr keeps whatever it held before. For a
        ''' sum of 300 over 4 counted pixels, the result is 75.
        ''' </summary>
        Public Sub AverageCol(ByVal Col As Integer)
            For Row As Integer = FirstRow + HalfHeight To LastRow - HalfHeight
                ' The / operator yields a Double, and CShort rounds it to the nearest Short, with
                ' halves going to even.
                If WindowCounts(Col, Row) > 0 Then ResultArr(Col, Row) = CShort(WindowSums(Col, Row) / WindowCounts(Col, Row))
            Next
        End Sub
        ''' <summary>
        ''' Copies the first and last averaged values into the uncomputed top and bottom rows of the
        ''' column.
        ''' </summary>
        Public Sub FillColEdges(ByVal Col As Integer)
            Dim t1, t2 As Int16
            Dim Row As Integer

            t1 = ResultArr(Col, FirstRow + HalfHeight)
            t2 = ResultArr(Col, LastRow - HalfHeight)
            Row = 0

            For n As Integer = FirstRow To FirstRow + HalfHeight - 1
                ResultArr(Col, FirstRow + Row) = t1
                ResultArr(Col, LastRow - Row) = t2
                Row += 1
            Next
        End Sub
        ''' <summary>
        ''' Copies the first and last values of the row into its HalfWidth side columns. It runs
        ''' after every column is complete.
        ''' </summary>
        Public Sub FillRowEdges(ByVal Row As Integer)
            Dim t1, t2 As Int16
            Dim n As Integer
            t1 = ResultArr(FirstCol + HalfWidth, Row)
            t2 = ResultArr(LastCol - HalfWidth, Row)
            n = 0
            For Col As Integer = FirstCol To FirstCol + HalfWidth - 1
                ResultArr(FirstCol + n, Row) = t1
                ResultArr(LastCol - n, Row) = t2
                n += 1
            Next
        End Sub
#End Region

    End Class

    ''' <summary>
    ''' Holds the settings for correcting distortion in one tristimulus channel of a measurement at
    ''' a time, and stores each corrected channel in its own result field.
    ''' </summary>
    Friend Class DistortionCorrector
        Public BinLevel As Size
        Public Coefficients() As Double
        Public Measurement As MeasurementF
        Public NbrColsNew As Integer
        Public NbrRowsNew As Integer
        Public Offset As Point
        Public XResult(,) As Single
        Public YResult(,) As Single
        Public ZResult(,) As Single

        Sub New()
        End Sub

        ''' <summary>
        ''' Copies each field. Measurement, Coefficients and the result arrays are shared with the
        ''' original rather than duplicated.
        ''' </summary>
        Sub New(ByVal other As DistortionCorrector)
            If other IsNot Nothing Then
                Measurement = other.Measurement
                Offset = other.Offset
                NbrColsNew = other.NbrColsNew
                XResult = other.XResult
                ZResult = other.ZResult
                Coefficients = other.Coefficients
                BinLevel = other.BinLevel
                NbrRowsNew = other.NbrRowsNew
                YResult = other.YResult
            End If
        End Sub

#Region "Methods"
        ''' <summary>
        ''' Converts Tris to a TristimlusType, corrects that channel of Measurement into a new array
        ''' of NbrColsNew by NbrRowsNew, and stores it by channel.
        ''' </summary>
        Public Sub CorrectTristimulus(ByVal Tris As Int32)
            Dim t As Single(,)
            Dim t2 As Single(,)
            Dim TrisType As MeasurementBase.TristimlusType = CType(Tris, MeasurementBase.TristimlusType)
            t = Measurement.GetTristimulusArray(TrisType)
            ' A channel that the measurement does not provide is skipped, and no result field
            ' changes.
            If t Is Nothing Then Exit Sub

            t2 = Nothing
            ' Comparing Offset with Nothing tests for the default Point (0, 0). A zero Offset
            ' without binning (BinLevel at most 1x1) corrects with neither, any other Offset
            ' without binning corrects from that Offset, and a larger BinLevel uses both.
            If Offset = Nothing And BinLevel.Width <= 1 And BinLevel.Height <= 1 Then
                t2 = ImageProcessUnSafe.CorrectDistortion(t, Coefficients, NbrColsNew, NbrRowsNew)
            ElseIf BinLevel.Width <= 1 And BinLevel.Height <= 1 Then
                t2 = ImageProcessUnSafe.CorrectDistortion(t, Coefficients, Offset, NbrColsNew, NbrRowsNew, 0)
            Else
                t2 = ImageProcessUnSafe.CorrectDistortion(t, Coefficients, Offset, BinLevel, NbrColsNew, NbrRowsNew)
            End If

            ' Any type other than X, Y or Z discards the corrected array.
            Select Case TrisType
                Case MeasurementBase.TristimlusType.X
                    XResult = t2
                Case MeasurementBase.TristimlusType.Y
                    YResult = t2
                Case MeasurementBase.TristimlusType.Z
                    ZResult = t2
            End Select
        End Sub
#End Region
    End Class

    ''' <summary>
    ''' Multiplies one tristimulus channel of Measurement by ScaleFactor.
    ''' </summary>
    Friend Class TristimulusScaler
        Public Measurement As MeasurementF
        Public ScaleFactor As Double

        Sub New()
        End Sub

        ''' <summary>
        ''' Copies both fields, and the copy refers to the same Measurement.
        ''' </summary>
        Sub New(ByVal other As TristimulusScaler)
            If other IsNot Nothing Then
                ScaleFactor = other.ScaleFactor
                Measurement = other.Measurement
            End If
        End Sub

#Region "Methods"
        Public Sub ScaleTristimulus(ByVal Tris As Int32)
            Dim t As Single(,)
            Dim TrisType As MeasurementBase.TristimlusType = CType(Tris, MeasurementBase.TristimlusType)
            t = Measurement.GetTristimulusArray(TrisType)
            If t Is Nothing Then Exit Sub
            ' Nothing is stored here. ScaleArray receives the very array the measurement returned.
            UnSafe.ScaleArray(t, ScaleFactor)
        End Sub
#End Region
    End Class

    ''' <summary>
    ''' Behaves the same as TristimulusScaler: it scales one channel of Measurement by ScaleFactor.
    ''' </summary>
    Friend Class SecondTristimulusScaler
        Public Measurement As MeasurementF
        Public ScaleFactor As Double

        Sub New()
        End Sub

        ''' <summary>
        ''' Copies both fields, and the copy refers to the same Measurement.
        ''' </summary>
        Sub New(ByVal other As SecondTristimulusScaler)
            If other IsNot Nothing Then
                ScaleFactor = other.ScaleFactor
                Measurement = other.Measurement
            End If
        End Sub

#Region "Methods"
        ''' <summary>
        ''' Converts Tris to a channel type and passes that channel's array to ScaleArray with
        ''' ScaleFactor. A missing channel is skipped.
        ''' </summary>
        Public Sub ScaleTristimulus(ByVal Tris As Int32)
            Dim t As Single(,)
            Dim TrisType As MeasurementBase.TristimlusType = CType(Tris, MeasurementBase.TristimlusType)
            t = Measurement.GetTristimulusArray(TrisType)
            If t Is Nothing Then Exit Sub
            UnSafe.ScaleArray(t, ScaleFactor)
        End Sub
#End Region
    End Class

    ''' <summary>
    ''' Fits a polynomial surface to one tristimulus channel of SourceMeasurement and evaluates it
    ''' at TargetMeasurement's size. The source and target can therefore differ in resolution.
    ''' </summary>
    Friend Class SurfaceFitter
        Public PolynomialDegree As Int32
        Public TargetMeasurement As MeasurementF
        Public SourceMeasurement As MeasurementF
        Public FitFlag As Boolean
        Public XResult(,) As Single
        Public YResult(,) As Single
        Public ZResult(,) As Single

        ''' <summary>
        ''' Copies each field; the measurements and result arrays are shared.
        ''' </summary>
        Sub New(ByVal other As SurfaceFitter)
            If other IsNot Nothing Then
                SourceMeasurement = other.SourceMeasurement
                XResult = other.XResult
                ZResult = other.ZResult
                PolynomialDegree = other.PolynomialDegree
                FitFlag = other.FitFlag
                TargetMeasurement = other.TargetMeasurement
                YResult = other.YResult
            End If
        End Sub

#Region "Methods"
        Sub New()
        End Sub
        ''' <summary>
        ''' Converts Tris to a channel type. A channel the source does not provide leaves every
        ''' result field unchanged.
        ''' </summary>
        Public Sub FitTristimulus(ByVal Tris As Int32)
            Dim t As Single(,) 'original array to fit
            Dim psf As PolynomialSurfaceFit
            Dim TrisType As MeasurementBase.TristimlusType = CType(Tris, MeasurementBase.TristimlusType)
            t = SourceMeasurement.GetTristimulusArray(TrisType)

            If t Is Nothing Then Exit Sub
            ' The fit is built from the source array alone; the target supplies only the output
            ' dimensions.
            psf = New PolynomialSurfaceFit(t, PolynomialDegree, FitFlag)

            Select Case TrisType
                Case MeasurementBase.TristimlusType.X
                    ' The same FitFlag is passed both when building the fit and when evaluating
                    ' it.
                    XResult = psf.FitImage(TargetMeasurement.NbrCols, TargetMeasurement.NbrRows, FitFlag)
                Case MeasurementBase.TristimlusType.Y
                    YResult = psf.FitImage(TargetMeasurement.NbrCols, TargetMeasurement.NbrRows, FitFlag)
                Case MeasurementBase.TristimlusType.Z
                    ZResult = psf.FitImage(TargetMeasurement.NbrCols, TargetMeasurement.NbrRows, FitFlag)
            End Select
        End Sub
#End Region 'Methods
    End Class

    Partial Friend Class TristimulusTransform
        Public IntArg1 As Int32
        Public SizeArg As SizeF
        Public IntArg2 As Int32
        Public FirstMeasurement As MeasurementF
        Public IntArg3 As Int32
        Public IntArg4 As Int32
        Public IntArg5 As Int32
        Public IntArg6 As Int32
        Public SecondMeasurement As MeasurementF
        Public XResult(,) As Single
        Public YResult(,) As Single
        Public ZResult(,) As Single

        ''' <summary>
        ''' Copies each field declared here; the measurements and result arrays are shared with the
        ''' original.
        ''' </summary>
        Sub New(ByVal other As TristimulusTransform)
            If other IsNot Nothing Then
                IntArg4 = other.IntArg4
                IntArg6 = other.IntArg6
                YResult = other.YResult
                FirstMeasurement = other.FirstMeasurement
                SecondMeasurement = other.SecondMeasurement
                SizeArg = other.SizeArg
                IntArg1 = other.IntArg1
                IntArg5 = other.IntArg5
                IntArg3 = other.IntArg3
                XResult = other.XResult
                ZResult = other.ZResult
                IntArg2 = other.IntArg2
            End If
        End Sub

        Sub New()

        End Sub


    End Class

#End Region   'Nested Objects

End Class
