' Builds histograms of the CIE 1931 chromaticity coordinates Cx and Cy over a rectangular region
' of a measurement and appends them as a red Cx series and a green Cy series. Analyze collects
' only pixels whose Cx and Cy both lie strictly between 0 and 1. It keeps one minimum and maximum
' across both coordinates, so the two series share bin width and axis points. Counts become
' percentages of the region area. An optional fixed X range zeroes bins outside it and an optional
' fixed Y maximum caps heights; both limits come from base fields that Analyze then overwrites.
Option Explicit On
Option Strict On
Option Infer Off

Imports System.Collections.Generic
Imports System.Drawing

Friend Class CIE1931Histogram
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
        XAxisTitle = My.Resources.CIE1931String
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


        Dim CxValues As Single()
        Dim CyValues As Single()
        Dim x As Single()


        Dim PropAxisPts As New List(Of Single)
        Dim ColumnHeightsCx As New List(Of Single)
        Dim ColumnHeightsCy As New List(Of Single)

        NumBins = CInt(mNumberBins)
        ' Each bins array has NumBins + 1 slots, because VB array bounds are inclusive.
        Dim CxBins(NumBins) As Double
        Dim CyBins(NumBins) As Double
        columnNbr = 0

        YMaxCurrent = System.Single.MinValue
        YMinCurrent = System.Single.MaxValue
        ' A value of -1 means no fixed X range; otherwise the fixed range is saved before
        ' mMaxValue and mMinValue are reset to track the data.
        If mMaxValue = -1 Then
            mConsistentXAxis = False
        Else
            YMaxCurrent = mMaxValue
            YMinCurrent = mMinValue
            mConsistentXAxis = True

        End If

        ' Heights are shares of the whole region area, not of the pixels that pass the filter
        ' below.
        PixelArea = mRect.Width * mRect.Height

        mMaxValue = System.Single.MinValue
        mMinValue = System.Single.MaxValue

        ReDim CxValues(CInt(mRect.Width * mRect.Height - 1))
        ReDim CyValues(CInt(mRect.Width * mRect.Height - 1))

        ' i..UpCol runs over X and j..UpRow over Y. For example, centre
        ' X 50 and width 10 give columns 45 to 54.
        i = CInt(Math.Floor(mRectCenter.X - (mRect.Width / 2) + 0.5))
        ' Floor of value plus 0.5 rounds halves upward, unlike CInt; centre X 12.5 and width 4
        ' give columns 11 to 14.
        Dim UpCol As Integer = CInt(Math.Floor(mRectCenter.X + (mRect.Width / 2) + 0.5)) - 1
        j = CInt(Math.Floor(mRectCenter.Y - (mRect.Height / 2) + 0.5))
        Dim UpRow As Integer = CInt(Math.Floor(mRectCenter.Y + (mRect.Height / 2) + 0.5)) - 1
        ChangeLocationsifOutsideofMeas(mMeasurement, i, UpCol, j, UpRow)
        ReDim x(CInt(mRect.Width * mRect.Height - 1))

        Dim iPt As Integer
        For iPt = i To UpCol
            Dim jPt As Integer
            For jPt = j To UpRow

                col = mMeasurement.GetColor(iPt, jPt)
                ' In polar measurements, pixels with zero luminance are skipped entirely.
                If mMeasurement.CoordinateSystem = MeasurementBase.CoordinateSystemType.Polar And col.Lv = 0 Then Continue For

                'Just copying the Chart Math
                If (col.Cx > 0) And (col.Cx < 1) And (col.Cy > 0) And (col.Cy < 1) Then
                    ' A pixel failing any bound is dropped for both coordinates, so CxValues and
                    ' CyValues stay aligned by index.
                    CxValues(columnNbr) = col.Cx
                    CyValues(columnNbr) = col.Cy
                    columnNbr += 1

                    ' One shared minimum and maximum spans both coordinates, giving both series
                    ' the same bins.
                    If col.Cx < mMinValue Then mMinValue = col.Cx
                    If col.Cx > mMaxValue Then mMaxValue = col.Cx

                    If col.Cy < mMinValue Then mMinValue = col.Cy
                    If col.Cy > mMaxValue Then mMaxValue = col.Cy
                End If

            Next
        Next
        ' With zero average luminance the range collapses to 0 and one more entry is counted; an
        ' unwritten entry is still 0 from the ReDim and falls in bin 0.
        If mMeasurement.GetAverageColor.Lv = 0 Then
            mMinValue = 0
            mMaxValue = 0
            columnNbr += 1
        End If
        ' When the range collapses, the width falls back to 0.9 / NumBins, for example 0.09 for 10
        ' bins.
        If mRect.Width = 0 Or mRect.Height = 0 Or (mMaxValue <= mMinValue) Then
            ' We want to avoid a division by zero!
            ColumnWidth = 0.9 / NumBins
        Else
            ' Example: coordinates spanning 0.30 to 0.50 with 10 bins give 0.02 per bin.
            ColumnWidth = (mMaxValue - mMinValue) / NumBins
        End If

        For iPt = 0 To columnNbr - 1
            ' A coordinate equal to the shared maximum indexes NumBins, the extra slot of each
            ' bins array.
            j = CInt(Math.Floor((CxValues(iPt) - mMinValue) / ColumnWidth))
            CxBins(j) += 1
            j = CInt(Math.Floor((CyValues(iPt) - mMinValue) / ColumnWidth))
            CyBins(j) += 1
        Next
        ' A value of -1 means the Y maximum comes from the data, starting from the smallest
        ' Single.
        If mYMaxValue = -1 Then
            mYMaxValue = System.Single.MinValue
            mConsistentYAxis = False
        Else
            mConsistentYAxis = True
        End If
        StartX = CSng(mMinValue)

        ' The Cx and Cy columns are built in the same pass, so each axis point lines up with one
        ' column of each series.
        For iPt = 0 To NumBins
            If mConsistentXAxis Then
                ' Bins whose start lies outside a fixed X range are zeroed but still emitted,
                ' keeping both series the same length.
                If (iPt * ColumnWidth + mMinValue) < YMinCurrent Then CxBins(iPt) = 0
                If (iPt * ColumnWidth + mMinValue) > YMaxCurrent Then CxBins(iPt) = 0
            End If


            ' Example: 25 counts in a 10 by 10 region give 25.00 percent.
            ColumnHeight = CSng(Math.Round(CxBins(iPt) / PixelArea * 100, 2))

            ' Fit the ColumnHeight to the Height of the Chart if necessary.
            If mConsistentYAxis Then
                If ColumnHeight > mYMaxValue Then ColumnHeight = CSng(mYMaxValue)
            Else
                ' Both series raise the same mYMaxValue, so an automatic Y maximum covers the
                ' taller of the two.
                If ColumnHeight > mYMaxValue Then mYMaxValue = ColumnHeight
            End If
            ColumnHeightsCx.Add(ColumnHeight)

            If mConsistentXAxis Then
                If (iPt * ColumnWidth + mMinValue) < YMinCurrent Then CyBins(iPt) = 0
                If (iPt * ColumnWidth + mMinValue) > YMaxCurrent Then CyBins(iPt) = 0
            End If


            ColumnHeight = CSng(Math.Round(CyBins(iPt) / PixelArea * 100, 2))

            ' Fit the ColumnHeight to the Height of the Chart if necessary.
            If mConsistentYAxis Then
                If ColumnHeight > mYMaxValue Then ColumnHeight = CSng(mYMaxValue)
            Else
                If ColumnHeight > mYMaxValue Then mYMaxValue = ColumnHeight
            End If
            ColumnHeightsCy.Add(ColumnHeight)

            ' Axis points start at the shared minimum and step by ColumnWidth, one per column.
            PropAxisPts.Add(StartX)
            StartX = StartX + CSng(ColumnWidth)

        Next

        ' Both series share the same PropAxisPts list.
        ChartDataSeries.Add(New HistogramDataSeries(ColumnHeightsCx, PropAxisPts, Color.Red, "Cx"))
        ChartDataSeries.Add(New HistogramDataSeries(ColumnHeightsCy, PropAxisPts, Color.Green, "Cy"))
    End Sub

#End Region

End Class
