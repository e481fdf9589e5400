''' <summary>
''' Holds the data a histogram analysis produces for display. HistogramDataSeries pairs Y values
''' with X values, a color and a label, and the constructor without a label sets it to "Y".
''' HistogramLabel carries colored text. HistogramAnalysisBase keeps the measurement, rectangle,
''' center, bin count and axis limits passed to its constructor, and derived classes supply Analyze.
''' The shared helper ChangeLocationsifOutsideofMeas clamps column and row bounds into the
''' measurement grid.
''' </summary>
Friend Class HistogramDataSeries

#Region " HistogramDataSeries: Member variables * Methods "
    Public Values As List(Of Single)
    Public ValuesX As List(Of Single)
    Public Color As Color
    Public Label As String

    Public Sub New()

    End Sub

    Public Sub New(ByVal values As List(Of Single), ByVal valuesx As List(Of Single), ByVal color As Color)
        Me.Values = values
        Me.ValuesX = valuesx
        Me.Color = color
        Me.Label = "Y"
    End Sub

    Public Sub New(ByVal values As List(Of Single), ByVal valuesx As List(Of Single), ByVal color As Color, ByVal label As String)
        Me.Values = values
        Me.ValuesX = valuesx
        Me.Color = color
        Me.Label = label
    End Sub
#End Region

End Class

Friend Class HistogramLabel

#Region " HistogramLabel: Member variables * Methods "
    Public Text As String
    Public Color As Color

    Public Sub New()

    End Sub

    Public Sub New(ByVal text As String, ByVal color As Color)
        Me.Text = text
        Me.Color = color
    End Sub
#End Region

End Class

Partial Friend MustInherit Class HistogramAnalysisBase

#Region " HistogramAnalysisBase: Member variables "
    Protected mVirtualDetector As RegionOfInterest
    Protected mNumberBins As Double '# of histogram bins
    Protected mYMaxValue As Double 'Histogram Y Axis max value
    Protected mMaxValue As Double 'Measured max value
    Protected mMinValue As Double 'Measured min value
    Protected mRect As ROIRectangle
    ''' <summary>
    ''' Initialized here, but the constructor always overwrites it with the RectCenter argument.
    ''' </summary>
    Protected mRectCenter As New PointF
    Protected mRectBegX As Double
    Protected mRectWidth As Double
    Protected mRectHeight As Double
    Protected mMeasurement As MeasurementBase
    Private mXAxisTitle As String = "" 'Horizontal axis title
    ''' <summary>
    ''' Created at declaration, so ChartDataSeries is never Nothing unless a caller assigns Nothing
    ''' through the setter.
    ''' </summary>
    Private mChartDataSeries As New List(Of HistogramDataSeries) 'List of data series to be shown in the histogram output
    Private mChartLabels As New List(Of HistogramLabel) 'List of labels to be shown below the Histogram title
#End Region

#Region " HistogramAnalysisBase: New "

    ''' <summary>
    ''' mVirtualDetector is not set here and stays Nothing until the VirtualDetector property is
    ''' assigned. XMaxValue and XMinValue become mMaxValue and mMinValue, which MaxValue and
    ''' MinValue return.
    ''' </summary>
    Public Sub New(ByVal measurement As MeasurementBase, ByVal Rectangle As ROIRectangle, ByVal RectCenter As PointF, ByVal NbrBins As Double, ByVal YMaxValue As Double, ByVal XMaxValue As Double, ByVal XMinValue As Double)
        mMeasurement = measurement
        mNumberBins = NbrBins
        mRect = Rectangle
        mRectCenter = RectCenter
        mYMaxValue = YMaxValue
        mMaxValue = XMaxValue
        mMinValue = XMinValue
    End Sub

#End Region

#Region " HistogramAnalysisBase: Properties * Methods "

#Region " Properties "

    Public Property VirtualDetector() As RegionOfInterest
        Get
            Return mVirtualDetector
        End Get
        Set(ByVal Value As RegionOfInterest)
            mVirtualDetector = Value
        End Set
    End Property

    Public Property Measurement() As MeasurementBase
        Get
            Return mMeasurement
        End Get
        Set(ByVal Value As MeasurementBase)
            mMeasurement = Value
        End Set
    End Property

    Public Property Rectangle() As ROIRectangle
        Get
            Return mRect
        End Get
        Set(ByVal Value As ROIRectangle)
            mRect = Value
        End Set
    End Property

    Public Property XAxisTitle() As String
        Get
            Return mXAxisTitle
        End Get
        Set(ByVal value As String)
            mXAxisTitle = value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands out the live list rather than a copy, so callers that add or remove series
    ''' change this analysis's output directly.
    ''' </summary>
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

    ''' <summary>
    ''' No setter: YMaxValue, MaxValue and MinValue are fixed by the constructor for the object's
    ''' lifetime.
    ''' </summary>
    Friend ReadOnly Property YMaxValue() As Double
        Get
            Return mYMaxValue
        End Get
    End Property

    Friend ReadOnly Property MaxValue() As Double
        Get
            Return mMaxValue
        End Get
    End Property

    Friend ReadOnly Property MinValue() As Double
        Get
            Return mMinValue
        End Get
    End Property
#End Region

#Region " Methods "
    ''' <summary>
    ''' Takes no arguments, so an override must work from the fields stored at construction.
    ''' </summary>
    Public MustOverride Sub Analyze()

    ''' <summary>
    ''' Each bound is clamped on its own: below zero becomes 0, and at or above the count becomes
    ''' count minus one. With NbrCols = 10, LoCol = -3 becomes 0 and UpCol = 12 becomes 9. The
    ''' bounds are never swapped, so a LoCol greater than UpCol stays that way. With zero columns or
    ''' rows, the second check leaves the value at -1.
    ''' </summary>
    Public Shared Sub ChangeLocationsifOutsideofMeas(ByVal m As MeasurementBase, ByRef LoCol As Integer, ByRef UpCol As Integer, ByRef LoRow As Integer, ByRef UpRow As Integer)
        If LoCol < 0 Then LoCol = 0
        If LoCol >= m.NbrCols Then LoCol = m.NbrCols - 1
        If UpCol < 0 Then UpCol = 0
        If UpCol >= m.NbrCols Then UpCol = m.NbrCols - 1
        If LoRow < 0 Then LoRow = 0
        If LoRow >= m.NbrRows Then LoRow = m.NbrRows - 1
        If UpRow < 0 Then UpRow = 0
        If UpRow >= m.NbrRows Then UpRow = m.NbrRows - 1
    End Sub

#End Region

#End Region

End Class
