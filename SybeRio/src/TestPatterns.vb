' Defines three fixed test-point layouts. Each places a circular region of the given detector size
' at positions given as fractions of the image width and height on one measurement. Each class
' fills its own point list once in the constructor, and SetROIArray then builds one ROICircle per
' point into the inherited mROIArray, which TestPoints reads to collect colours. The measurement
' must be assigned before SetROIArray runs, since each circle's centre is set against it. Changing
' DetectorSize rebuilds every circle into a new array, which also makes TestPoints rebuild its
' cached colour list.
#Region "Imports Statements"
Imports System.Drawing, System.Drawing.Imaging, System.Runtime.InteropServices

#End Region

Public Class ANSI13Points
    Inherits TestPoints

#Region "Attributes"
    Private mTestPoints As New List(Of PointF)
    Private mDetectorSize As Single
#End Region

#Region "Public Properties"
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Replaces the whole array rather than resizing circles in place; ReDim yields a new array
    ''' object, and that is what TestPoints.GetColorList checks to drop its cache.
    ''' </summary>
    Private Sub SetROIArray()
        Dim i1 As Integer = 0
        ReDim mROIArray(mTestPoints.Count - 1)
        For Each Location As PointF In mTestPoints
            ' Detector size is taken in millimetres.
            mROIArray(i1) = New ROICircle(DistanceUnitType.Millimeters, mDetectorSize)
            ' The location scale is set to Relative before the centre is assigned, so the point's
            ' fractions are read relative to the image size.
            mROIArray(i1).LocationDistanceScale = DistanceScaleType.Relative
            mROIArray(i1).Center(mMeasurement) = mTestPoints(i1)
            i1 += 1
        Next
    End Sub

    Private Sub MakeTestPoints()
        ' Three by three grid at about one sixth, one half and five sixths of width and height,
        ' listed row by row with increasing Y.
        mTestPoints.Add(New PointF(0.167!, 0.167!))
        mTestPoints.Add(New PointF(0.5!, 0.167!))
        mTestPoints.Add(New PointF(0.833!, 0.167!))
        mTestPoints.Add(New PointF(0.167!, 0.5!))
        mTestPoints.Add(New PointF(0.5!, 0.5!))
        mTestPoints.Add(New PointF(0.833!, 0.5!))
        mTestPoints.Add(New PointF(0.167!, 0.833!))
        mTestPoints.Add(New PointF(0.5!, 0.833!))
        mTestPoints.Add(New PointF(0.833!, 0.833!))
        ' Four more points 5 percent in from each corner, for 13 in all.
        mTestPoints.Add(New PointF(0.05!, 0.05!))
        mTestPoints.Add(New PointF(0.95!, 0.05!))
        mTestPoints.Add(New PointF(0.05!, 0.95!))
        mTestPoints.Add(New PointF(0.95!, 0.95!))
    End Sub

#End Region

#Region "Public Methods"
#End Region

#Region "Constructors"
    ''' <summary>
    ''' MakeTestPoints appends, and it is called only here, so the list holds exactly 13 points.
    ''' </summary>
    Public Sub New(ByVal m As MeasurementBase, ByVal DetectorSize As Single)
        mMeasurement = m
        MakeTestPoints()
        mDetectorSize = DetectorSize
        SetROIArray()
    End Sub

#End Region


#Region "Public Properties"
    Public Property DetectorSize() As Single
        Get
            Return mDetectorSize
        End Get
        Set(ByVal Value As Single)
            ' Each change rebuilds all 13 circles with the new size.
            mDetectorSize = Value
            SetROIArray()
        End Set
    End Property
#End Region


End Class

Public Class ANSI9Points
    Inherits TestPoints

#Region "Attributes"
    Private mTestPoints As New List(Of PointF)
    Private mDetectorSize As Single
#End Region

#Region "Public Properties"
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Same construction as in ANSI13Points, over nine points.
    ''' </summary>
    Private Sub SetROIArray()
        Dim i1 As Integer = 0
        ReDim mROIArray(mTestPoints.Count - 1)
        For Each Location As PointF In mTestPoints
            mROIArray(i1) = New ROICircle(DistanceUnitType.Millimeters, mDetectorSize)
            mROIArray(i1).LocationDistanceScale = DistanceScaleType.Relative
            mROIArray(i1).Center(mMeasurement) = mTestPoints(i1)
            i1 += 1
        Next
    End Sub

    ''' <summary>
    ''' Only the three by three grid, without the corner points.
    ''' </summary>
    Private Sub MakeTestPoints()
        mTestPoints.Add(New PointF(0.167!, 0.167!))
        mTestPoints.Add(New PointF(0.5!, 0.167!))
        mTestPoints.Add(New PointF(0.833!, 0.167!))
        mTestPoints.Add(New PointF(0.167!, 0.5!))
        mTestPoints.Add(New PointF(0.5!, 0.5!))
        mTestPoints.Add(New PointF(0.833!, 0.5!))
        mTestPoints.Add(New PointF(0.167!, 0.833!))
        mTestPoints.Add(New PointF(0.5!, 0.833!))
        mTestPoints.Add(New PointF(0.833!, 0.833!))
    End Sub

#End Region

#Region "Public Methods"
#End Region

#Region "Constructors"
    Public Sub New(ByVal m As MeasurementBase, ByVal DetectorSize As Single)
        mMeasurement = m
        MakeTestPoints()
        mDetectorSize = DetectorSize
        SetROIArray()
    End Sub

#End Region


#Region "Public Properties"
    Public Property DetectorSize() As Single
        Get
            Return mDetectorSize
        End Get
        Set(ByVal Value As Single)
            mDetectorSize = Value
            ' Each change rebuilds all nine circles.
            SetROIArray()
        End Set
    End Property
#End Region


End Class

Public Class ANSI16Points
    Inherits TestPoints

#Region "Attributes"
    Private mTestPoints As New List(Of PointF)
    Private mDetectorSize As Single
#End Region

#Region "Public Properties"
#End Region

#Region "Private Methods"
    Private Sub SetROIArray()
        Dim i1 As Integer = 0
        ReDim mROIArray(mTestPoints.Count - 1)
        For Each Location As PointF In mTestPoints
            mROIArray(i1) = New ROICircle(DistanceUnitType.Millimeters, mDetectorSize)
            mROIArray(i1).LocationDistanceScale = DistanceScaleType.Relative
            mROIArray(i1).Center(mMeasurement) = mTestPoints(i1)
            i1 += 1
        Next
    End Sub

    ''' <summary>
    ''' Four by four grid at one eighth, three eighths, five eighths and seven eighths of width and
    ''' height, the centres of equal cells.
    ''' </summary>
    Private Sub MakeTestPoints()
        mTestPoints.Add(New PointF(0.125!, 0.125!))
        mTestPoints.Add(New PointF(0.375!, 0.125!))
        mTestPoints.Add(New PointF(0.625!, 0.125!))
        mTestPoints.Add(New PointF(0.875!, 0.125!))
        mTestPoints.Add(New PointF(0.125!, 0.375!))
        mTestPoints.Add(New PointF(0.375!, 0.375!))
        mTestPoints.Add(New PointF(0.625!, 0.375!))
        mTestPoints.Add(New PointF(0.875!, 0.375!))
        mTestPoints.Add(New PointF(0.125!, 0.625!))
        mTestPoints.Add(New PointF(0.375!, 0.625!))
        mTestPoints.Add(New PointF(0.625!, 0.625!))
        mTestPoints.Add(New PointF(0.875!, 0.625!))
        mTestPoints.Add(New PointF(0.125!, 0.875!))
        mTestPoints.Add(New PointF(0.375!, 0.875!))
        mTestPoints.Add(New PointF(0.625!, 0.875!))
        mTestPoints.Add(New PointF(0.875!, 0.875!))
    End Sub

#End Region

#Region "Public Methods"
#End Region

#Region "Constructors"
    Public Sub New(ByVal m As MeasurementBase, ByVal DetectorSize As Single)
        mMeasurement = m
        MakeTestPoints()
        mDetectorSize = DetectorSize
        SetROIArray()
    End Sub

#End Region


#Region "Public Properties"
    Public Property DetectorSize() As Single
        Get
            Return mDetectorSize
        End Get
        Set(ByVal Value As Single)
            mDetectorSize = Value
            ' Each change rebuilds all 16 circles.
            SetROIArray()
        End Set
    End Property
#End Region


End Class
