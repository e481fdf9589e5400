''' <summary>
''' Abstract base that holds the shared state for a histogram analysis: the region of interest, the
''' measurement, the bin count, the value limits and the rectangle geometry. Derived classes
''' implement Analyze and work on the protected fields directly. Results can be exposed through the
''' ChartDataSeries and ChartLabels lists and the X axis title. Outside code can only read the Y
''' maximum and the value limits, so only derived classes can change them.
''' </summary>
Friend MustInherit Class HistogramAnalysisBase
    Protected mVirtualDetector As RegionOfInterest
    ''' <summary>
    ''' Bin count is held as a Double, so a derived class must round it before using it as a count.
    ''' </summary>
    Protected mNumberBins As Double
    Protected mYMaxValue As Double
    Protected mMaxValue As Double
    Protected mMinValue As Double
    Protected mRectCenter As System.Drawing.PointF
    Protected mRectBegX As Double
    Protected mRectWidth As Double
    Protected mRectHeight As Double
    Protected mMeasurement As MeasurementBase
    ''' <summary>
    ''' The base class gives no default, so each concrete analysis must supply its own.
    ''' </summary>
    Public MustOverride Sub Analyze()

    Public Property VirtualDetector() As RegionOfInterest
        Get
            Return mVirtualDetector
        End Get
        Set(ByVal value As RegionOfInterest)
            mVirtualDetector = value
        End Set
    End Property

    Public Property Measurement() As MeasurementBase
        Get
            Return mMeasurement
        End Get
        Set(ByVal value As MeasurementBase)
            mMeasurement = value
        End Set
    End Property

    ''' <summary>
    ''' Auto-implemented and separate from the mRect fields; nothing shown keeps them in step.
    ''' </summary>
    Public Property Rectangle() As ROIRectangle

    Private mXAxisTitle As String

    Public Sub New(ByVal measurement As MeasurementBase, ByVal Rectangle As ROIRectangle, ByVal RectCenter As Drawing.PointF, ByVal NbrBins As Double, ByVal YMaxValue As Double, ByVal XMaxValue As Double, ByVal XMinValue As Double)

    End Sub

    Private mChartDataSeries As List(Of HistogramDataSeries)

    Public Property XAxisTitle() As String
        Get
            Return mXAxisTitle
        End Get
        Set(ByVal value As String)
            mXAxisTitle = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the list object itself, so callers can add or remove series in place; it is Nothing
    ''' until a list is assigned.
    ''' </summary>
    Public Property ChartDataSeries() As List(Of HistogramDataSeries)
        Get
            Return mChartDataSeries
        End Get
        Set(ByVal value As List(Of HistogramDataSeries))
            mChartDataSeries = value
        End Set
    End Property

    ''' <summary>
    ''' Works like ChartDataSeries: the list is shared by reference and is Nothing until one is
    ''' assigned.
    ''' </summary>
    Public Property ChartLabels() As List(Of HistogramLabel)
        Get
            Return mChartLabels
        End Get
        Set(ByVal value As List(Of HistogramLabel))
            mChartLabels = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only here; only derived classes write mYMaxValue.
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

    Private mChartLabels As List(Of HistogramLabel)

    Public Shared Sub ChangeLocationsifOutsideofMeas(ByVal m As MeasurementBase, ByRef LoCol As Integer, ByRef UpCol As Integer, ByRef LoRow As Integer, ByRef UpRow As Integer)

    End Sub

End Class
