' Holds per-channel colour targets and the integer and floating-point line segments used elsewhere
' for geometry, such as contour output. RGBTargetList groups four Target colours with optional
' module averages and cloud-extreme colours, plus flags for drawing and dragging. Target adds two
' delta-uv tolerances to a CIEColor. Line and LineF store two endpoints and test segment
' intersection: they first intersect the infinite lines through them with Ray, then check that the
' crossing point lies within both segments.
Imports System.Drawing
Public Class RGBTargetList
    Public Property RedTarget As Target
    Public Property RedModuleAvg As CIEColor
    Public Property GrnTarget As Target
    Public Property GrnModuleAvg As CIEColor
    Public Property BluTarget As Target
    Public Property BluModuleAvg As CIEColor
    Public Property WhtTarget As Target
    Public Property WhtModuleAvg As CIEColor
    Public Property DrawModuleAvg As Boolean
    Public Property DrawCloudExtremeLines As Boolean
    Public Property RedColorCloudExtremeGrn As CIEColor
    Public Property RedColorCloudExtremeBlu As CIEColor
    Public Property GrnColorCloudExtremeRed As CIEColor
    Public Property GrnColorCloudExtremeBlu As CIEColor
    Public Property BluColorCloudExtremeRed As CIEColor
    Public Property BluColorCloudExtremeGrn As CIEColor
    Public Property AllowTargetDrag As Boolean
    ''' <summary>
    ''' Both drawing flags start off; the module averages, cloud-extreme colours and second module
    ''' array stay Nothing until set, and AllowTargetDrag stays False.
    ''' </summary>
    Public Sub New(ByVal TargetRed As Target, ByVal TargetGrn As Target, ByVal TargetBlu As Target, ByVal TargetWht As Target)
        RedTarget = TargetRed
        GrnTarget = TargetGrn
        BluTarget = TargetBlu
        WhtTarget = TargetWht
        DrawModuleAvg = False
        DrawCloudExtremeLines = False
    End Sub

    Public Property SecondModuleCIEColorArray As CIEColor()


End Class
Public Class Target
    Inherits CIEColor
    Private mDeltaUVModule As Single
    Private mDeltaUVPixel As Single

    Public Sub New()
        mDeltaUVModule = 0
        mDeltaUVPixel = 0
    End Sub

    ''' <summary>
    ''' Chromaticity-only target: x and y go to the base as CIE 1931 xy coordinates, with no
    ''' luminance given.
    ''' </summary>
    Public Sub New(ByVal Cx As Single, ByVal Cy As Single, ByVal DeltaUVModul As Single, ByVal DeltaUVPixel As Single)
        MyBase.New(Cx, Cy, ColorSpace.CIE1931xy)
        mDeltaUVModule = DeltaUVModul
        mDeltaUVPixel = DeltaUVPixel
    End Sub

    ''' <summary>
    ''' Luminance plus chromaticity target: the base is built by its parameterless constructor and
    ''' then filled through SetLxy.
    ''' </summary>
    Public Sub New(ByVal Lv As Single, ByVal Cx As Single, ByVal Cy As Single, ByVal DeltaUVModul As Single, ByVal DeltaUVPixel As Single)
        mDeltaUVModule = DeltaUVModul
        mDeltaUVPixel = DeltaUVPixel
        SetLxy(Lv, Cx, Cy)
    End Sub

    Public Property DeltaUVModule() As Single
        Get
            Return mDeltaUVModule
        End Get
        Set(ByVal value As Single)
            mDeltaUVModule = value
        End Set
    End Property

    Public Property DeltaUVPixel() As Single
        Get
            Return mDeltaUVPixel
        End Get
        Set(ByVal value As Single)
            mDeltaUVPixel = value
        End Set
    End Property

End Class
Public Class Line
    Private mBegPt As Point
    Private mEndPt As Point

    Public Property BegPt() As Point
        Get
            Return mBegPt
        End Get
        Set(ByVal value As Point)
            mBegPt = value
        End Set
    End Property

    Public Property EndPt() As Point
        Get
            Return mEndPt
        End Get
        Set(ByVal value As Point)
            mEndPt = value
        End Set
    End Property

    Public Sub New(ByVal BegPt As Point, ByVal EndPt As Point)
        mBegPt = BegPt
        mEndPt = EndPt
    End Sub

    ''' <summary>
    ''' Euclidean distance between the endpoints, computed in Double so squaring large integer
    ''' differences cannot overflow Integer.
    ''' </summary>
    Public ReadOnly Property Length() As Double
        Get
            Dim dx As Double = mEndPt.X - mBegPt.X
            Dim dy As Double = mEndPt.Y - mBegPt.Y
            Return Math.Sqrt(dx * dx + dy * dy)
        End Get
    End Property

    Public ReadOnly Property x1() As Integer
        Get
            Return mBegPt.X
        End Get
    End Property

    Public ReadOnly Property x2() As Integer
        Get
            Return mEndPt.X
        End Get
    End Property

    Public ReadOnly Property y1() As Integer
        Get
            Return mBegPt.Y
        End Get
    End Property

    Public ReadOnly Property y2() As Integer
        Get
            Return mEndPt.Y
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the two infinite lines cross and the point lies on both segments.
    ''' IntPt keeps whatever Ray.Intersect produced, even when the segment check then returns False.
    ''' </summary>
    Public Function Intersect(ByVal Line As Line, ByRef IntPt As PointF) As Boolean
        Dim LineRay1 As New Ray(Me)
        Dim LineRay2 As New Ray(Line)
        If Not LineRay1.Intersect(LineRay2, IntPt) Then
            Return False
        End If
        Dim Length As Double
        Length = Me.Length
        ' The crossing point is on the segment when it is no farther than the segment's length
        ' from either endpoint. For a segment from (0, 0) to (10, 0), the point (12, 0) is 12 from
        ' the start and is rejected, while (4, 0) is within 10 of both ends.
        If Vector.DistanceBetween(IntPt, mBegPt) > Length OrElse _
            Vector.DistanceBetween(IntPt, mEndPt) > Length Then
            Return False
        Else
            Length = Line.Length
            If Vector.DistanceBetween(IntPt, Line.BegPt) > Length OrElse _
                Vector.DistanceBetween(IntPt, Line.EndPt) > Length Then
                Return False
            End If
        End If
        Return True
    End Function
End Class

''' <summary>
''' Floating-point counterpart of Line with the same intersection rule; BlobContours uses it for
''' half-cell contour segments.
''' </summary>
Public Class LineF
    Private mBegPt As PointF
    Private mEndPt As PointF

    Public Property BegPt() As PointF
        Get
            Return mBegPt
        End Get
        Set(ByVal value As PointF)
            mBegPt = value
        End Set
    End Property

    Public Property EndPt() As PointF
        Get
            Return mEndPt
        End Get
        Set(ByVal value As PointF)
            mEndPt = value
        End Set
    End Property

    Public Sub New(ByVal BegPt As PointF, ByVal EndPt As PointF)
        mBegPt = BegPt
        mEndPt = EndPt
    End Sub

    ''' <summary>
    ''' Uses Vector.DistanceBetween, the same measure the intersection test compares against.
    ''' </summary>
    Public ReadOnly Property Length() As Double
        Get
            Return Vector.DistanceBetween(mEndPt, mBegPt)
        End Get
    End Property

    Public ReadOnly Property x1() As Single
        Get
            Return mBegPt.X
        End Get
    End Property

    Public ReadOnly Property x2() As Single
        Get
            Return mEndPt.X
        End Get
    End Property

    Public ReadOnly Property y1() As Single
        Get
            Return mBegPt.Y
        End Get
    End Property

    Public ReadOnly Property y2() As Single
        Get
            Return mEndPt.Y
        End Get
    End Property


    Public Function Intersect(ByVal Line As LineF, ByRef IntPt As PointF) As Boolean
        Dim LineRay1 As New Ray(Me)
        Dim LineRay2 As New Ray(Line)
        If Not LineRay1.Intersect(LineRay2, IntPt) Then
            Return False
        End If
        Dim Length As Double
        Length = Me.Length
        If Vector.DistanceBetween(IntPt, mBegPt) > Length OrElse _
            Vector.DistanceBetween(IntPt, mEndPt) > Length Then
            Return False
        Else
            Length = Line.Length
            If Vector.DistanceBetween(IntPt, Line.BegPt) > Length OrElse _
                Vector.DistanceBetween(IntPt, Line.EndPt) > Length Then
                Return False
            End If
        End If
        Return True
    End Function
End Class
