' Builds histograms of the CIE 1976 chromaticity coordinates u' and v' over a rectangular region
' of a measurement and appends them as a red u' series and a blue v' series. Analyze keeps only
' pixels whose u and v both lie strictly between 0 and 1. It tracks one minimum and maximum across
' both coordinates, so the two series share bin width and axis points. Each bin count is turned
' into a percentage of the region area, optionally clipped to a fixed X range and capped by a
' fixed Y maximum read from base fields. Analyze overwrites those fields during the call.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Collections.Generic
Imports System.Drawing

Friend Class CIE1976Histogram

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
        XAxisTitle = My.Resources.CIE1976String
    End Sub

#End Region


#Region "Public Interface"
    Public Overrides Sub Analyze()

        Dim col As CIEColor = Nothing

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
        Dim PixelArea As Double


        Dim u As Single()
        Dim v As Single()
        Dim x As Single()


        Dim PropAxisPts As New List(Of Single)
        Dim ColumnHeightsUp As New List(Of Single)
        Dim ColumnHeightsVp As New List(Of Single)


        NumBins = CInt(mNumberBins)
        ' Declared with upper bound NumBins, giving NumBins + 1 slots so that a value at the
        ' shared maximum has a bin.
        Dim UpBins(NumBins) As Double
        Dim VpBins(NumBins) As Double
        columnNbr = 0

        YMaxCurrent = System.Single.MinValue
        YMinCurrent = System.Single.MaxValue
        ' A value of -1 means no fixed X range; otherwise the fixed range is saved before the data
        ' range replaces mMaxValue and mMinValue.
        If mMaxValue = -1 Then
            mConsistentXAxis = False
        Else
            YMaxCurrent = mMaxValue
            YMinCurrent = mMinValue
            mConsistentXAxis = True

        End If

        ' Heights are percentages of the full region area, even though some pixels are skipped
        ' below.
        PixelArea = mRect.Width * mRect.Height

        mMaxValue = System.Single.MinValue
        mMinValue = System.Single.MaxValue

        ReDim u(CInt(mRect.Width * mRect.Height - 1))
        ReDim v(CInt(mRect.Width * mRect.Height - 1))

        ' i..UpCol spans X columns and j..UpRow spans Y rows. For example, centre Y 20 and
        ' height 8 give rows 16 to 23.
        i = CInt(mRectCenter.X - (mRect.Width / 2))
        ' CInt rounds halves to even: centre X 7.5 and width 4 give 5.5, which rounds to 6, so
        ' columns 6 to 9.
        Dim UpCol As Integer = i + CInt(mRect.Width) - 1
        j = CInt(mRectCenter.Y - (mRect.Height / 2))
        Dim UpRow As Integer = j + CInt(mRect.Height) - 1
        ChangeLocationsifOutsideofMeas(mMeasurement, i, UpCol, j, UpRow)
        ReDim x(CInt(mRect.Width * mRect.Height - 1))

        Dim iPt As Integer
        For iPt = i To UpCol
            Dim jPt As Integer
            For jPt = j To UpRow
                col = mMeasurement.GetColor(iPt, jPt)
                ' In polar measurements, pixels with zero luminance are not counted.
                If mMeasurement.CoordinateSystem = MeasurementBase.CoordinateSystemType.Polar And col.Lv = 0 Then Continue For

                'Just copying the Chart Math
                If (col.u > 0) And (col.u < 1) And (col.v > 0) And (col.v < 1) Then
                    ' u and v are stored only together, so the two arrays stay aligned by index.
                    u(columnNbr) = col.u
                    v(columnNbr) = col.v
                    columnNbr += 1

                    ' A single minimum and maximum covers both coordinates.
                    If col.u < mMinValue Then mMinValue = col.u
                    If col.u > mMaxValue Then mMaxValue = col.u

                    If col.v < mMinValue Then mMinValue = col.v
                    If col.v > mMaxValue Then mMaxValue = col.v
                End If

            Next
        Next
        ' With zero average luminance the range collapses to 0 and one more entry is counted; an
        ' unwritten entry is still 0 from the ReDim, so it goes to bin 0.
        If mMeasurement.GetAverageColor.Lv = 0 Then
            mMinValue = 0
            mMaxValue = 0
            columnNbr += 1
        End If
        ' A collapsed range uses 0.9 / NumBins as the width, for example 0.045 for 20 bins.
        If mRect.Width = 0 Or mRect.Height = 0 Or (mMaxValue <= mMinValue) Then
            ' We want to avoid a division by zero!
            ColumnWidth = 0.9 / NumBins
        Else
            ' Example: values spanning 0.20 to 0.60 with 20 bins give 0.02 per bin.
            ColumnWidth = (mMaxValue - mMinValue) / NumBins
        End If

        For iPt = 0 To columnNbr - 1
            ' A value equal to the shared maximum yields index NumBins, the last slot.
            j = CInt(Math.Floor((u(iPt) - mMinValue) / ColumnWidth))
            UpBins(j) += 1
            j = CInt(Math.Floor((v(iPt) - mMinValue) / ColumnWidth))
            VpBins(j) += 1
        Next
        ' A value of -1 lets the tallest column of either series set the Y maximum.
        If mYMaxValue = -1 Then
            mYMaxValue = System.Single.MinValue
            mConsistentYAxis = False
        Else
            mConsistentYAxis = True
        End If
        StartX = CSng(mMinValue)

        ' Runs NumBins + 1 times, so each series has NumBins + 1 columns.
        For iPt = 0 To NumBins
            If mConsistentXAxis Then
                ' With a fixed X range, bins starting outside it are zeroed rather than removed.
                If (iPt * ColumnWidth + mMinValue) < YMinCurrent Then UpBins(iPt) = 0
                If (iPt * ColumnWidth + mMinValue) > YMaxCurrent Then UpBins(iPt) = 0
            End If


            ' Example: 8 counts in a 20 by 10 region give 4.00 percent.
            ColumnHeight = CSng(Math.Round(UpBins(iPt) / PixelArea * 100, 2))


            ' Fit the ColumnHeight to the Height of the Chart if necessary.
            If mConsistentYAxis Then
                If ColumnHeight > mYMaxValue Then ColumnHeight = CSng(mYMaxValue)
            Else
                ' u' and v' both raise the same mYMaxValue, so one automatic Y maximum fits both
                ' series.
                If ColumnHeight > mYMaxValue Then mYMaxValue = ColumnHeight
            End If
            ColumnHeightsUp.Add(ColumnHeight)


            If mConsistentXAxis Then
                If (iPt * ColumnWidth + mMinValue) < YMinCurrent Then VpBins(iPt) = 0
                If (iPt * ColumnWidth + mMinValue) > YMaxCurrent Then VpBins(iPt) = 0
            End If


            ColumnHeight = CSng(Math.Round(VpBins(iPt) / PixelArea * 100, 2))

            ' Fit the ColumnHeight to the Height of the Chart if necessary.
            If mConsistentYAxis Then
                If ColumnHeight > mYMaxValue Then ColumnHeight = CSng(mYMaxValue)
            Else
                If ColumnHeight > mYMaxValue Then mYMaxValue = ColumnHeight
            End If
            ColumnHeightsVp.Add(ColumnHeight)

            ' Each axis point is the start of a bin, shared by the u' and v' columns.
            PropAxisPts.Add(StartX)

            StartX = StartX + CSng(ColumnWidth)
        Next


        ' Both series reuse the same PropAxisPts list.
        ChartDataSeries.Add(New HistogramDataSeries(ColumnHeightsUp, PropAxisPts, Color.Red, "u'"))
        ChartDataSeries.Add(New HistogramDataSeries(ColumnHeightsVp, PropAxisPts, Color.Blue, "v'"))

    End Sub

#End Region


End Class
