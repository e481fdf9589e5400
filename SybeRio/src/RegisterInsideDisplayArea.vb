Imports System.Drawing

''' <summary>
''' Registration step for the display area. It exposes the found points, the rotated measurement
''' and the crop rectangle so callers can inspect each stage.
''' </summary>
Public Class RegisterInsideDisplayArea
    Inherits RegisterBase

    ''' <summary>
    ''' These events carry no data except MeasurementRotated, so handlers read InitialPoints or
    ''' RotatedMeasurement from this object.
    ''' </summary>
    Public Event InitialPointsFound()
    Public Event MeasurementRotated(ByVal RotatedMeasurement As MeasurementBase)
    Public Event FinalPointsFound()

    ''' <summary>
    ''' Private to the edge-search helpers, which take it to choose the search direction.
    ''' </summary>
    Private Enum Direction
        Left = 0
        Right = 1
        Up = 2
        Down = 3
    End Enum

    ''' <summary>
    ''' The unit is given only by each property name (MM, Pct, Pixels, Deg). No setter converts
    ''' or checks range, so callers must pass values in those units.
    ''' </summary>
    Public Property FixtureTollerance As Single
    Public Property DetectorSizeMM As Single
    Public Property DistanceFromCenterPct As Single
    Public Property MarginPixels As Integer
    Public Property MaxRotAngleDeg As Single
    Public Property MaxSizeErrorMM As Single
    Public Property MaxIterations As Integer
    Public Property DisplaySizeMM As SizeF
    Public Property CorrectDistortion As Boolean = True
    Public Property IsBezel As Boolean = True 'IF IsBezel=TRUE then look for the BLACK REGION and cut around it
    Public Property RightBezelWidth As Integer
    Public Property TopBezelWidth As Integer
    Public Property BottomBezelWidth As Integer
    Public Property LeftBezelWidth As Integer
    Private mCropRect As Rectangle

    ''' <summary>
    ''' PerformRegistrationAgain crops to this same rectangle, so it also defines the result of
    ''' every repeat registration that corrects no distortion.
    ''' </summary>
    Public ReadOnly Property CropRect As Rectangle
        Get
            Return mCropRect
        End Get
    End Property
    Private mInitialPoints() As RegionOfInterest
    Private mRotatedMeasurement As MeasurementBase

    ''' <summary>
    ''' Returns the stored array itself, not a copy, so changing an element changes this
    ''' object's state.
    ''' </summary>
    Public ReadOnly Property InitialPoints() As RegionOfInterest()
        Get
            Return mInitialPoints
        End Get
    End Property
    ''' <summary>
    ''' Returns the stored reference; a caller that changes this measurement changes the one
    ''' held here.
    ''' </summary>
    Public ReadOnly Property RotatedMeasurement() As MeasurementBase
        Get
            Return mRotatedMeasurement
        End Get
    End Property

    Public Sub New()
        MyBase.New(1)
    End Sub
    Public Sub New(ByVal ClipThreshold As Single)
        MyBase.New(ClipThreshold)
    End Sub
    Public Sub New(ByVal ClipThreshold As Single, ByVal AdditionalClipping As AdditionalClipping)
        MyBase.New(ClipThreshold, AdditionalClipping)
    End Sub
    Public Sub New(ByVal ClipThreshold As Single, ByVal AdditionalClipping As String, ByVal DisplaySizeMM As SizeF, _
                   ByVal DetectorSizeMM As Single, ByVal DistanceFromCenter As Single, ByVal Margin As Integer)
        MyBase.New(1)

    End Sub
    Public Sub New(ByVal RotationAngle As Single, ByVal CropRect As Rectangle)
        MyBase.New(1)


    End Sub
    ''' <summary>
    ''' Corners are given upper left, upper right, lower right, lower left. With CorrectDistortion a
    ''' Measurement is warped so that the four corners become the corners of the image, by
    ''' RegisterActiveDisplayArea's distortion correction; otherwise m itself (the caller passes a
    ''' copy) is cropped to the rectangle inside the corners, the innermost edge of each pair.
    ''' </summary>
    Public Overrides Function PerformRegistration(ByVal m As MeasurementBase, ByVal CornerPoints As System.Collections.Generic.List(Of System.Drawing.Point)) As MeasurementBase
        If CorrectDistortion AndAlso TypeOf m Is Measurement Then
            mDistortionCorrection = New RegisterActiveDisplayArea(ClipThreshold, AdditionalClipping)
            Return mDistortionCorrection.Execute(DirectCast(m, Measurement), CornerPoints.ConvertAll(Function(p) New PointF(p.X, p.Y)))
        End If
        mDistortionCorrection = Nothing
        mCropRect = Rectangle.FromLTRB(Math.Max(CornerPoints(0).X, CornerPoints(3).X), Math.Max(CornerPoints(0).Y, CornerPoints(1).Y),
                                       Math.Min(CornerPoints(1).X, CornerPoints(2).X), Math.Min(CornerPoints(2).Y, CornerPoints(3).Y))
        m.Crop(mCropRect)
        Return m
    End Function
    ''' <summary>
    ''' The distortion correction of the last registration, which is repeated with its corners.
    ''' </summary>
    Private mDistortionCorrection As RegisterActiveDisplayArea
    ''' <summary>
    ''' Goes through ApplyRegistration, so no corner points are supplied on this path.
    ''' </summary>
    Public Overrides Function Execute(ByVal m As MeasurementBase) As MeasurementBase
        Return ApplyRegistration(m)
    End Function
    ''' <summary>
    ''' Finds the corners of the lit display area on m and registers a copy of m to them.
    ''' </summary>
    Public Overrides Function ApplyRegistration(ByVal m As MeasurementBase) As MeasurementBase
        Return PerformRegistration(CloneMeasurementBase(m), FindCorners(m))
    End Function

    Private Function FindEdge(ByVal m As MeasurementBase, ByVal StartPoint As Point, ByVal Direction As Direction, ByVal Grad As MeasurementBase) As Point

    End Function

    Private Function RefineEdgeLocation(ByVal p As Point, ByVal Direction As Direction, ByVal Grad As MeasurementBase, ByVal Margin As Integer) As Point

    End Function

    Private Function GetPixelMeasBase(ByVal Measurement As MeasurementBase, ByVal Col As Integer, ByVal Row As Integer, ByVal TristimlusType As MeasurementBase.TristimlusType) As Single

    End Function

    Private Function MeasureDUTRotation(ByVal Points() As Point) As Single

    End Function

    Private Function MeasureDUTRotation(ByVal LeftPoints() As Point, ByVal RightPoints() As Point, ByRef RotAngleDeg1 As Single, ByRef RotAngleDeg2 As Single) As Single

    End Function

    Private Function LineIntersectionPoint(ByVal P1 As Point, ByVal P2 As Point, ByVal P3 As Point, _
        ByVal P4 As Point) As Point

    End Function
    Private Function RegisterBezel(ByVal m As MeasurementBase) As MeasurementBase
    End Function
    Private Function FindDarkEdge(ByVal m As MeasurementBase, ByVal StartPoint As Point, ByVal Direction As Direction, ByVal Grad As MeasurementBase) As Point

    End Function
    ''' <summary>
    ''' Uses only the stored rectangle; no new edge search is made.
    ''' </summary>
    Protected Overrides Function PerformRegistrationAgain(ByVal m As MeasurementBase) As MeasurementBase
        If mDistortionCorrection IsNot Nothing AndAlso TypeOf m Is Measurement Then
            Return mDistortionCorrection.Execute(DirectCast(m, Measurement), mDistortionCorrection.CornerPointList)
        End If
        m.Crop(mCropRect)
        Return m
    End Function
End Class
''' <summary>
''' Wraps a rotated measurement as EventArgs. The MeasurementRotated event above passes the
''' measurement as a plain parameter instead.
''' </summary>
Public Class MeasurementRotatedEventArgs
    Inherits System.EventArgs

    Public Property RotatedMeasurement As MeasurementBase

    Public Sub New(ByVal RotatedMeasurement As MeasurementBase)

        Me.RotatedMeasurement = RotatedMeasurement

    End Sub

End Class
