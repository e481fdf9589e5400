' Builds fixed sets of measurement regions on top of TestPoints. VESA9Points places nine circular
' regions on a 3×3 grid at relative positions 0.1, 0.5 and 0.9, CenterPoint places one at 0.5,
' 0.5, and EntireImage uses a single whole-image region. The circle sizes come from DetectorSize
' in millimetres, and changing it rebuilds the regions.
Option Strict On
Option Compare Binary

Public Class VESA9Points
    Inherits TestPoints

    Private mTestPoints As New List(Of PointF)
    Private mDetectorSize As Single

    Public Sub New(ByVal m As MeasurementBase, ByVal DetectorSize As Single)
        mMeasurement = m
        ' MakeTestPoints has to run before SetROIArray, because the array is sized from
        ' mTestPoints.Count. The nine points give indices 0 to 8.
        MakeTestPoints()
        mDetectorSize = DetectorSize
        SetROIArray()
    End Sub

    Public Property DetectorSize As Single
        Get
            Return mDetectorSize
        End Get
        Set(ByVal value As Single)
            mDetectorSize = value
            SetROIArray()
        End Set
    End Property

    Private Sub SetROIArray()
        ' ReDim without Preserve throws away the previous regions, so each DetectorSize change
        ' builds new circles.
        ReDim mROIArray(mTestPoints.Count - 1)
        Dim i As Integer = 0
        For Each P In mTestPoints
            mROIArray(i) = New ROICircle(DistanceUnitType.Millimeters, mDetectorSize)
            mROIArray(i).LocationDistanceScale = DistanceScaleType.Relative
            ' The Center setter is given mMeasurement, so each constructor must set that field
            ' before this runs.
            mROIArray(i).Center(mMeasurement) = mTestPoints(i)
            i += 1
        Next
   End Sub

    Private Sub MakeTestPoints()
        mTestPoints.Add(New PointF(0.1F, 0.1F))
        mTestPoints.Add(New PointF(0.5F, 0.1F))
        mTestPoints.Add(New PointF(0.9F, 0.1F))
        mTestPoints.Add(New PointF(0.1F, 0.5F))
        mTestPoints.Add(New PointF(0.5F, 0.5F))
        mTestPoints.Add(New PointF(0.9F, 0.5F))
        mTestPoints.Add(New PointF(0.1F, 0.9F))
        mTestPoints.Add(New PointF(0.5F, 0.9F))
        mTestPoints.Add(New PointF(0.9F, 0.9F))
    End Sub
End Class

Public Class CenterPoint
    Inherits TestPoints

    Private mTestPoints As New List(Of PointF)
    Private mDetectorSize As Single


    Public Sub New(ByVal m As MeasurementBase, ByVal DetectorSize As Single)
        mMeasurement = m
        mDetectorSize = DetectorSize
        SetROIArray()
    End Sub

    Public Property DetectorSize As Single
        Get
            Return mDetectorSize
        End Get
        Set(ByVal value As Single)
            mDetectorSize = value
            SetROIArray()
        End Set
    End Property

    Private Sub SetROIArray()
        ' There is always exactly one region here, held at index 0.
        ReDim mROIArray(0)
        mROIArray(0) = New ROICircle(DistanceUnitType.Millimeters, mDetectorSize)
        mROIArray(0).LocationDistanceScale = DistanceScaleType.Relative
        mROIArray(0).Center(mMeasurement) = New PointF(0.5F, 0.5F)
    End Sub

End Class

Public Class EntireImage
    Inherits TestPoints

    Public Sub New(ByVal m As MeasurementBase)
        mMeasurement = m
        ReDim mROIArray(0)
        ' This region needs no detector size and no centre, so this class has no DetectorSize
        ' property.
        mROIArray(0) = New ROIEntireImage
    End Sub


End Class
