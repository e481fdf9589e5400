''' <summary>
''' Defines region-of-interest layouts built on TestPoints. Each constructor stores the measurement
''' in the inherited mMeasurement field and sets up the inherited Points list. Points are fractions
''' of the image, with 0.5, 0.5 at the centre. VESA9Points places nine points, CenterPoint one and
''' EntireImage none. DetectorSize is only stored, and changing it does not rebuild the points.
''' </summary>
Public Class VESA9Points

    Inherits SybeRio.TestPoints

    Private mTestPoints As List(Of PointF)
    Private mDetectorSize As Single

    Public Sub New(ByVal m As MeasurementBase, ByVal DetectorSize As Single)

        mMeasurement = m
        mDetectorSize = DetectorSize

        ' MakeTestPoints must run first because SetROIArray clears the list without a Nothing
        ' check.
        MakeTestPoints()

        SetROIArray()

    End Sub

    Public Property DetectorSize() As Single
        Get
            Return mDetectorSize
        End Get
        Set(ByVal value As Single)
            mDetectorSize = value

        End Set
    End Property

    Private Sub SetROIArray()

        mTestPoints.Clear()
        ' The centre comes first, followed by the 0.1/0.5/0.9 grid in row order, with the centre
        ' skipped.
        mTestPoints.Add(New PointF(0.5, 0.5))
        mTestPoints.Add(New PointF(0.1, 0.1))
        mTestPoints.Add(New PointF(0.5, 0.1))
        mTestPoints.Add(New PointF(0.9, 0.1))
        mTestPoints.Add(New PointF(0.1, 0.5))
        mTestPoints.Add(New PointF(0.9, 0.5))
        mTestPoints.Add(New PointF(0.1, 0.9))
        mTestPoints.Add(New PointF(0.5, 0.9))
        mTestPoints.Add(New PointF(0.9, 0.9))

        Me.Points = mTestPoints

    End Sub


    Private Sub MakeTestPoints()

        mTestPoints = New List(Of PointF)

    End Sub

End Class

Public Class CenterPoint

    Inherits SybeRio.TestPoints

    Private mTestPoints As List(Of PointF)
    Private mDetectorSize As Single


    Public Sub New(ByVal m As MeasurementBase, ByVal DetectorSize As Single)

        mMeasurement = m
        mDetectorSize = DetectorSize

        SetROIArray()

    End Sub

    Public Property DetectorSize() As Single
        Get
            Return mDetectorSize
        End Get
        Set(ByVal value As Single)
            mDetectorSize = value

        End Set
    End Property

    Private Sub SetROIArray()

        ' The list is created lazily here, so this class needs no separate setup call.
        If mTestPoints Is Nothing Then mTestPoints = New List(Of PointF)
        mTestPoints.Clear()
        mTestPoints.Add(New PointF(0.5, 0.5))

        Me.Points = mTestPoints
    End Sub

End Class

Public Class EntireImage

    Inherits SybeRio.TestPoints

    Public Sub New(ByVal m As MeasurementBase)
        mMeasurement = m

        ' Leaves the inherited list empty, so this layout defines no test points.
        Me.Points.Clear()

    End Sub

End Class
