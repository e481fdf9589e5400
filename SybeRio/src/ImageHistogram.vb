' Turns the grey-value histograms of up to six image channels of a measurement into chart series.
' ImageHistogramAnalysisBase holds the measurement, which channels (indices 1 to 6) are selected,
' the bin count, optional axis limits and the output lists. ImageHistogram.Analyze first replaces
' the x limits with the grey range actually occupied by the selected channels. It then sums each
' channel's counts into equal-width bins, clips or tracks the y maximum, and appends one coloured
' series per selected channel to ChartDataSeries. All series share one list of x values.
#Region " IMPORTS "

Imports AForge.Imaging
Imports SybeRio.My.Resources

#End Region

#Region " IMAGE HISTOGRAM DATASERIES CLASS "

''' <summary>
''' Plain holder that pairs y values with their x positions and a draw colour; the constructor
''' stores the given list references as they are.
''' </summary>
Friend Class ImageHistogramDataSeries

#Region " PROPERTIES "

    Public Values As List(Of Single)
    Public ValuesX As List(Of Single)
    Public Color As Color

#End Region '"PROPERTIES"

#Region " CONSTRUCTOR "

    Public Sub New()
    End Sub

    Public Sub New(ByVal values As List(Of Single), ByVal valuesx As List(Of Single), ByVal color As Color)
        Me.Values = values
        Me.ValuesX = valuesx
        Me.Color = color
    End Sub

#End Region '"CONSTRUCTOR"
End Class

Friend Class ImageHistogramLabel

#Region " PROPERTIES "

    Public Text As String
    Public Color As Color

#End Region '"PROPERTIES"

#Region " CONSTRUCTOR "

    Public Sub New()
    End Sub

    Public Sub New(ByVal text As String, ByVal color As Color)
        Me.Text = text
        Me.Color = color
    End Sub

#End Region '"CONSTRUCTOR"
End Class

''' <summary>
''' Basis class for all image statistics types.
''' </summary>
Friend MustInherit Class ImageHistogramAnalysisBase


#Region "FIELDS"

    Protected mNumberBins As Integer
    ''' <summary>
    ''' A value of -1 passed for YMaxValue or XMaxValue means no limit. Analyze overwrites all three
    ''' fields with the computed range and y maximum, so the -1 meaning applies only to its first
    ''' run.
    ''' </summary>
    Protected mYMaxValue, mMaxValue, mMinValue As Integer

    ''' <summary>
    ''' Indexed by channel 1 to 6. Slot 0 is always False, and every loop over channels starts at 1.
    ''' </summary>
    Protected mImageChecked(6) As Boolean

    Protected mMeasurement As MeasurementBase

    Private mXAxisTitle As String = ""
    Private mChartDataSeries As List(Of HistogramDataSeries) = New List(Of HistogramDataSeries)
    Private mChartLabels As List(Of HistogramLabel) = New List(Of HistogramLabel)

#End Region

#Region "PROPERTIES"

    Public Property Measurement() As MeasurementBase
        Get
            Return mMeasurement
        End Get
        Set(ByVal value As MeasurementBase)
            mMeasurement = value
        End Set
    End Property

    ''' <summary>
    ''' title of the xAxis
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property XAxisTitle() As String
        Get
            Return mXAxisTitle
        End Get
        Set(ByVal value As String)
            mXAxisTitle = value
        End Set
    End Property

    Public Property ChartDataSeries() As List(Of HistogramDataSeries)
        Get
            Return mChartDataSeries
        End Get
        Set(ByVal value As List(Of HistogramDataSeries))
            mChartDataSeries = value
        End Set
    End Property

    Public Property ChartLabels() As List(Of HistogramLabel)
        Get
            Return mChartLabels
        End Get
        Set(ByVal value As List(Of HistogramLabel))
            mChartLabels = value
        End Set
    End Property

    Friend ReadOnly Property YMaxValue() As Integer
        Get
            Return mYMaxValue
        End Get
    End Property

    Friend ReadOnly Property MaxValue() As Integer
        Get
            Return mMaxValue
        End Get
    End Property

    Friend ReadOnly Property MinValue() As Integer
        Get
            Return mMinValue
        End Get
    End Property

#End Region '"PROPERTIES"

#Region "CONSTRUCTOR"

    ''' <summary>
    ''' Base constructor
    ''' </summary>
    ''' <param name="measurement">Parent measurement object</param>
    ''' <param name="NbrBins">Nbr of bins (only for histograms)</param>
    ''' <param name="Image1Checked">Image 1 checked</param>
    ''' <param name="Image2Checked">Image 2 checked</param>
    ''' <param name="Image3Checked">Image 3 checked</param>
    ''' <param name="Image4Checked">Image 4 checked</param>
    ''' <param name="Image5Checked">Image 5 checked</param>
    ''' <param name="Image6Checked">Image 6 checked</param>
    ''' <history>29.04.2005 removed color constructor arguments; color error code is not used 
    ''' anymore</history>
    Public Sub New(ByVal measurement As MeasurementBase, ByVal NbrBins As Integer, ByVal Image1Checked As Boolean, ByVal Image2Checked As Boolean, ByVal Image3Checked As Boolean, ByVal Image4Checked As Boolean, _
                   ByVal Image5Checked As Boolean, ByVal Image6Checked As Boolean, ByVal YMaxValue As Double, ByVal XMaxValue As Double, ByVal XMinValue As Double)

        mMeasurement = measurement

        mNumberBins = NbrBins

        mImageChecked(0) = False
        mImageChecked(1) = Image1Checked
        mImageChecked(2) = Image2Checked
        mImageChecked(3) = Image3Checked
        mImageChecked(4) = Image4Checked
        mImageChecked(5) = Image5Checked
        mImageChecked(6) = Image6Checked

        mYMaxValue = CInt(YMaxValue)
        mMaxValue = CInt(XMaxValue)
        mMinValue = CInt(XMinValue)
    End Sub

#End Region '"CONSTRUCTOR"

#Region " PUBLIC "

    Public MustOverride Sub Analyze()

#End Region '"PUBLIC"

End Class


#End Region '"IMAGE HISTOGRAM DATASERIES CLASS"

#Region " IMAGE HISTOGRAM CLASS "

Friend Class ImageHistogram
    Inherits ImageHistogramAnalysisBase


#Region "CONSTRUCTOR"

    Public Sub New(ByVal measurement As MeasurementBase, ByVal NbrBins As Integer, ByVal Image1Checked As Boolean, ByVal Image2Checked As Boolean, ByVal Image3Checked As Boolean, ByVal Image4Checked As Boolean, _
                   ByVal Image5Checked As Boolean, ByVal Image6Checked As Boolean, ByVal YMaxValue As Double, ByVal XMaxValue As Double, ByVal XMinValue As Double)
        MyBase.New(measurement, NbrBins, Image1Checked, Image2Checked, Image3Checked, Image4Checked, Image5Checked, Image6Checked, YMaxValue, XMaxValue, XMinValue)
        ' The x axis of this analysis shows grey values, with the title taken from the localized
        ' resource string.
        XAxisTitle = My.Resources.GrayValueString
    End Sub

#End Region '"CONSTRUCTOR"

#Region "PUBLIC"

#Region "GENERAL"

    Public Overrides Sub Analyze()

        Dim ChartValues As New List(Of Single)
        Dim Increment As Integer
        Dim CheckLimits As Boolean, CheckYMaxValue As Boolean

        Dim ChartValuesX As New List(Of Single)

        Dim BinSize As Integer
        ' Working copy of the bin count, so the clamp below leaves mNumberBins unchanged.
        Dim TempNumberBins As Integer = mNumberBins
        ' Value and MinValue keep the caller's x limits once the fields are replaced by the data
        ' range. These defaults are overwritten whenever limits apply.
        Dim Value As Integer = Integer.MinValue
        Dim MinValue As Integer = Integer.MaxValue
        Dim Image As Short
        Dim i As Integer, j As Integer, ChartValuesIndex As Integer
        Dim Histogram As Integer()
        Dim MinGray As Integer, MaxGray As Integer

        ' set limits
        If mMaxValue = -1 Then
            CheckLimits = False
        Else
            ' Saved here because the next two calls overwrite mMaxValue and mMinValue with the
            ' occupied grey range.
            Value = mMaxValue
            MinValue = mMinValue
            CheckLimits = True
        End If
        ' set max and min value over the checked images
        mMaxValue = CalculateCheckedChannelsMaxValue()
        ' This call runs while mMinValue still holds the constructor's XMinValue, which the polar
        ' branch of CalculateCheckedChannelsMinValue reads.
        mMinValue = CalculateCheckedChannelsMinValue()

        ' make sure NumberBins isn't bigger than the grayvalue range
        If TempNumberBins > mMaxValue - mMinValue + 1 Then TempNumberBins = mMaxValue - mMinValue + 1

        ' set binsize
        If mMaxValue <= mMinValue Then
            ' An empty or single-value range gives width 0. The x loop then adds one point, and
            ' because the countdown never returns to 0, all counts fall into bin 0.
            BinSize = 0
        Else
            ' The bin count has already been clamped to the number of grey values in the range,
            ' and each bin spans the range divided by the bins, rounded up. For 0..1000 with 100
            ' bins, BinSize is 10; for 0..9 with 256 bins, the count drops to 10 and BinSize is 1.
            BinSize = Math.Ceiling((mMaxValue - mMinValue) / TempNumberBins)
        End If

        ' setting values for xaxis
        Increment = mMinValue
        ' Each x value is the upper edge of a bin: 0..1000 with width 10 yields 10, 20, ..., 1000.
        ' The Do loop runs at least once, so the list is never empty.
        Do
            Increment += BinSize
            ChartValuesX.Add(Increment)
        Loop While Increment < mMaxValue

        ' set limits
        If mYMaxValue = -1 Then
            mYMaxValue = Integer.MinValue
            CheckYMaxValue = False
        Else
            CheckYMaxValue = True
        End If

        ' The upper bound is TempNumberBins, so the array holds one slot more than the bin count.
        ' For 0..1000 with width 10, grey value 1000 lands in that extra slot.
        Histogram = New Integer(TempNumberBins) {}
        Increment = BinSize
        ChartValuesIndex = 0
        For Image = 1 To 6
            ' if the actual image is to display or not
            If mImageChecked(Image) Then
                ' calc the histogram
                MinGray = mMinValue
                ' Each channel is summed from the shared minimum up to its own maximum, so a
                ' channel with a lower MaxGray fills fewer bins.
                MaxGray = mMeasurement(Image).MaxGray
                For i = MinGray To MaxGray
                    ' Increment counts down the grey values left in the current bin. With width 10
                    ' starting at 0, values 0 to 9 go to bin 0 and value 10 opens bin 1.
                    Histogram(ChartValuesIndex) += mMeasurement(Image).GetHistogram()(i)
                    Increment -= 1
                    If Increment = 0 Then
                        Increment = BinSize
                        ChartValuesIndex += 1
                    End If
                Next

                ' correcting histogram to xmax and ymax values. (to get the YMax on top of axes when using up.
                For j = 0 To TempNumberBins
                    If CheckLimits Then
                        ' Bin j starts at grey value j*BinSize+mMinValue. A bin whose start lies
                        ' outside the caller's limits is zeroed, while a bin starting inside keeps
                        ' its full count.
                        If (j * BinSize + mMinValue) < MinValue Then
                            Histogram(j) = 0
                        End If
                        If (j * BinSize + mMinValue) > Value Then
                            Histogram(j) = 0
                        End If
                    End If

                    ' With a caller limit, counts are capped at it. Without one, mYMaxValue starts
                    ' at Integer.MinValue and grows to the largest bin over all selected channels,
                    ' which gives the chart's y range.
                    If CheckYMaxValue Then
                        If Histogram(j) > mYMaxValue Then
                            Histogram(j) = mYMaxValue
                        End If
                    Else
                        If Histogram(j) > mYMaxValue Then
                            mYMaxValue = Histogram(j)
                        End If
                    End If

                    ' Move histogram to the values list
                    ChartValues.Add(Histogram(j))
                Next

                ' adding values to the serries.

                Select Case Image

                    Case 1 'gr-green
                        ' Every series receives the same ChartValuesX list instance, while
                        ' ChartValues is replaced after each channel.
                        ChartDataSeries.Add(New HistogramDataSeries(ChartValues, ChartValuesX, Color.Green))
                    Case 2 'rg-red
                        ChartDataSeries.Add(New HistogramDataSeries(ChartValues, ChartValuesX, Color.Red))
                    Case 3 'bm-blue
                        ChartDataSeries.Add(New HistogramDataSeries(ChartValues, ChartValuesX, Color.Blue))
                    Case 4 'gr2-darkgreen
                        ChartDataSeries.Add(New HistogramDataSeries(ChartValues, ChartValuesX, Color.DarkGreen))
                    Case 5 'rg2-darkred
                        ChartDataSeries.Add(New HistogramDataSeries(ChartValues, ChartValuesX, Color.DarkRed))
                    Case 6 'bm2-darkblue
                        ChartDataSeries.Add(New HistogramDataSeries(ChartValues, ChartValuesX, Color.DarkBlue))
                End Select
            End If

            ' The reset runs for every channel, selected or not, so each series starts from empty
            ' bins and a full countdown.
            ChartValues = New List(Of Single)
            Histogram = New Integer(TempNumberBins) {}
            ChartValuesIndex = 0
            Increment = BinSize
        Next
    End Sub

#End Region '"GENERAL"

#End Region '"PUBLIC"

#Region "PRIVATE"

    Private Function CalculateCheckedChannelsMaxValue() As Integer
        ' Largest MaxGray among the selected channels, or 0 when none is selected.
        Dim maxTmp As Integer = 0

        For imagechannel As Short = 1 To 6
            If mImageChecked(imagechannel) Then
                If mMeasurement(imagechannel).MaxGray > maxTmp Then maxTmp = mMeasurement(imagechannel).MaxGray
            End If
        Next

        Return maxTmp
    End Function

    Private Function CalculateCheckedChannelsMinValue() As Integer
        ' Minus one stands for "no occupied grey value found yet". Each channel's scan stops at its
        ' first non-empty bin.
        Dim minTmp As Integer = -1

        For imagechannel As Short = 1 To 6
            If mImageChecked(imagechannel) Then
                For i As Integer = 0 To mMeasurement(imagechannel).MaxGray
                    ' The first selected channel with any count sets minTmp at its first occupied
                    ' value. Later channels lower it only when they reach an occupied value below
                    ' it, and their scan stops there.
                    If mMeasurement(imagechannel).GetHistogram()(i) > 0 And minTmp = -1 Then
                        minTmp = i
                        Exit For
                    End If
                    If mMeasurement(imagechannel).GetHistogram()(i) > 0 And i < minTmp Then
                        minTmp = i
                        Exit For
                    End If
                Next
            End If
        Next

        ' When no selected channel has any occupied value, the minimum falls back to 0.
        If minTmp = -1 Then minTmp = 0

        ' In polar coordinates the scan result is discarded, and the minimum is the current
        ' mMinValue but at least 1; an XMinValue of -1 therefore gives 1.
        If mMeasurement.CoordinateSystem = MeasurementBase.CoordinateSystemType.Polar Then
            minTmp = Math.Max(mMinValue, 1)
        End If

        Return minTmp
    End Function

#End Region '"PRIVATE"

End Class


#End Region '"IMAGE HISTOGRAM CLASS"
