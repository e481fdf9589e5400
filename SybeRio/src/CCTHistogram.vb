' Builds a histogram of correlated colour temperature over the pixels of a rectangular region of a
' measurement and appends it to ChartDataSeries as one red series. Analyze first reads any fixed X
' range and Y maximum held in the base fields. It then walks the region collecting every positive
' CCT while tracking the data minimum and maximum, and splits that range into equal bins. Each bin
' count becomes a percentage of the region's pixel area. The base fields mMinValue, mMaxValue and
' mYMaxValue are overwritten during the call, so their caller-set values are read before being
' replaced.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Collections.Generic
Imports System.Drawing

Friend Class CCTHistogram
    Inherits HistogramAnalysisBase

#Region "Constructor"
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="measurement">Source measurement for analysis</param>
    ''' <param name="Rectangle">ROI Rectangle in which the analysis will be performed</param>
    ''' <param name="RectCenter">Center of the ROI</param>
    ''' <param name="NbrBins">Number of bins (columns) in the histogram</param>
    ''' <param name="YMaxValue">Maximum value on the Y-Axes. If -1, will be determined automatically</param>
    ''' <param name="XMaxValue"> Maximum value in X axes</param>
    ''' <param name="XMinValue"> Minimum value in X axes</param>
    Public Sub New(ByVal measurement As MeasurementBase, ByVal Rectangle As ROIRectangle, ByVal RectCenter As PointF, ByVal NbrBins As Double, ByVal YMaxValue As Double, ByVal XMaxValue As Double, ByVal XMinValue As Double)
        MyBase.New(measurement, Rectangle, RectCenter, NbrBins, YMaxValue, XMaxValue, XMinValue)
        XAxisTitle = My.Resources.CorrelatedColorTempString & "(K)"
    End Sub

#End Region


#Region "Public Interface"
    Public Overrides Sub Analyze()

        Dim col As CIEColor = Nothing

        Dim ColumnHeightsCCT As New List(Of Single)
        Dim columnNbr As Integer
        Dim mConsistentXAxis As Boolean
        Dim mConsistentYAxis As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim NumBins As Integer
        Dim StartX As Single
        Dim ColumnWidth As Double
        Dim ColumnHeight As Single
        Dim YMaxCurrent As Double
        Dim YMinCurrent As Double
        Dim PixelArea As Single


        Dim x As Single()


        Dim PropAxisPts As New List(Of Single)


        NumBins = CInt(mNumberBins)
        ' Declared with upper bound NumBins, so it has NumBins + 1 slots; a value equal to the
        ' data maximum lands in the last one.
        Dim CCTBins(NumBins) As Double
        columnNbr = 0

        YMaxCurrent = System.Single.MinValue
        YMinCurrent = System.Single.MaxValue
        ' A value of -1 in mMaxValue means no fixed X range; otherwise the fixed range is kept in
        ' YMinCurrent and YMaxCurrent before mMaxValue and mMinValue are reset below to track the
        ' data.
        If mMaxValue = -1 Then
            mConsistentXAxis = False
        Else
            YMaxCurrent = mMaxValue
            YMinCurrent = mMinValue
            mConsistentXAxis = True

        End If

        ' Heights are shares of the whole region area, including pixels skipped below, not of the
        ' counted pixels.
        PixelArea = mRect.Width * mRect.Height

        mMaxValue = System.Single.MinValue
        mMinValue = System.Single.MaxValue

        ReDim x(CInt(mRect.Width * mRect.Height - 1))
        ' i..UpCol are X columns and j..UpRow are Y rows.
        i = CInt(mRectCenter.X - (mRect.Width / 2))
        ' CInt rounds halves to even: centre X 10 and width 1 give 9.5, so i is 10 and UpCol is
        ' 10.
        Dim UpCol As Integer = i + CInt(mRect.Width) - 1
        j = CInt(mRectCenter.Y - (mRect.Height / 2))
        Dim UpRow As Integer = j + CInt(mRect.Height) - 1
        ChangeLocationsifOutsideofMeas(mMeasurement, i, UpCol, j, UpRow)

        Dim iPt As Integer
        For iPt = i To UpCol
            Dim jPt As Integer
            For jPt = j To UpRow
                col = mMeasurement.GetColor(iPt, jPt)
                ' In polar measurements, pixels with zero luminance are left out of the count.
                If mMeasurement.CoordinateSystem = MeasurementBase.CoordinateSystemType.Polar And col.Lv = 0 Then Continue For

                'Just copying the Chart Math
                If col.CCTemp > 0 Then
                    x(columnNbr) = col.CCTemp
                    If x(columnNbr) < mMinValue Then mMinValue = x(columnNbr)
                    If x(columnNbr) > mMaxValue Then mMaxValue = x(columnNbr)
                    columnNbr += 1
                End If

            Next
        Next
        ' With zero average luminance the range collapses to 0 and one more entry is counted; an
        ' unwritten entry is still 0 from the ReDim, so it falls in bin 0.
        If mMeasurement.GetAverageColor.Lv = 0 Then
            mMinValue = 0
            mMaxValue = 0
            columnNbr += 1
        End If
        If mRect.Width = 0 Or mRect.Height = 0 Or (mMaxValue <= mMinValue) Then
            ' We want to avoid a division by zero!
            ColumnWidth = 1
        Else
            ' Example: a range of 3000 to 6000 K with 10 bins gives 300 K per bin.
            ColumnWidth = (mMaxValue - mMinValue) / NumBins
        End If

        For iPt = 0 To columnNbr - 1
            ' With that example, 4550 K gives Floor(1550 / 300) = 5, and 6000 K gives 10, the
            ' extra last slot.
            j = CInt(Math.Floor((x(iPt) - mMinValue) / ColumnWidth))
            CCTBins(j) += 1
        Next
        ' A value of -1 means the Y maximum is found from the data, starting from the smallest
        ' Single so the first column sets it.
        If mYMaxValue = -1 Then
            mYMaxValue = System.Single.MinValue
            mConsistentYAxis = False
        Else
            mConsistentYAxis = True
        End If
        StartX = CSng(mMinValue)

        ' Runs NumBins + 1 times, so the series has one more column than the bin count, each
        ' labelled by its start value: 3000, 3300 ... 6000 in the example.
        For iPt = 0 To NumBins
            If mConsistentXAxis Then
                ' With a fixed X range, bins whose start lies outside it are emptied rather than
                ' dropped, so the column count stays unchanged.
                If (iPt * ColumnWidth + mMinValue) < YMinCurrent Then CCTBins(iPt) = 0
                If (iPt * ColumnWidth + mMinValue) > YMaxCurrent Then CCTBins(iPt) = 0
            End If


            ' Example: 25 counts in a 10 by 10 region give 25.00 percent, rounded to two decimals.
            ColumnHeight = CSng(Math.Round(CCTBins(iPt) / PixelArea * 100, 2))

            ' Fit the ColumnHeight to the Height of the Chart if necessary.
            If mConsistentYAxis Then
                ' A fixed Y maximum caps the column; otherwise the running maximum grows to the
                ' tallest column.
                If ColumnHeight > mYMaxValue Then ColumnHeight = CSng(mYMaxValue)
            Else
                If ColumnHeight > mYMaxValue Then mYMaxValue = ColumnHeight
            End If
            ColumnHeightsCCT.Add(ColumnHeight)

            PropAxisPts.Add(StartX)
            StartX = StartX + CSng(ColumnWidth)
        Next
        ' Appended, so each call to Analyze adds another series to ChartDataSeries.
        ChartDataSeries.Add(New HistogramDataSeries(ColumnHeightsCCT, PropAxisPts, Color.Red, "CCT"))

    End Sub

#End Region
End Class
