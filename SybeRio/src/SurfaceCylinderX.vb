Imports System

''' <summary>
''' Intersects a ray with a cylinder that runs parallel to X, with its axis at Center shifted by
''' Radius in Z so that the wall passes through Center, and moves the ray's coordinate in place to
''' the hit.
''' </summary>
Public Class SurfaceCylinderX
    Inherits Surface

    Private mCenter As Vector
    Private mRadius As Double

#Region "Constructor"

    Public Sub New(Center As Vector, Radius As Single)
        MyBase.New()
        mRadius = Radius
        mCenter = Center
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Square function.
    ''' </summary>
    ''' <param name="a">The argument.</param>
    ''' <returns>a squared.</returns>
    Private Function SQR(a As Double) As Double
        Return a * a
    End Function
#End Region


#Region "Properties"

    Public Property Center() As Vector
        Get
            Return mCenter
        End Get
        Set(value As Vector)
            mCenter = value
        End Set
    End Property

    Public Property Radius() As Double
        Get
            Return mRadius
        End Get
        Set(value As Double)
            mRadius = value
        End Set
    End Property

#End Region

#Region "Overrides"

    Public Overrides Function Intersect(RayObj As Ray) As Surface.IntersectionResult
        Dim A As Double
        Dim B As Double
        Dim C As Double
        Dim D As Double

        Dim t As Single
        Dim sqrtD As Double

        ' A is the squared length of the direction's Y and Z parts; zero means the ray runs
        ' parallel to the cylinder axis and cannot cross the wall.
        A = SQR(RayObj.Direction.C(1)) + SQR(RayObj.Direction.C(2))

        If A = 0 Then Return Surface.IntersectionResult.MissedSurface

        ' D, B and C set up the quadratic in t for the offset from the axis; sqrtD below holds the
        ' discriminant B² - C/A, not its root.
        D = (RayObj.Coordinate.C(1) - mCenter.C(1)) * RayObj.Direction.C(1) + (RayObj.Coordinate.C(2) - mCenter.C(2) - mRadius) * RayObj.Direction.C(2)

        B = -D / A

        C = SQR(RayObj.Coordinate.C(1) - mCenter.C(1)) + SQR(RayObj.Coordinate.C(2) - mCenter.C(2) - mRadius) - SQR(mRadius)

        D = C / A

        sqrtD = SQR(B) - D

        If sqrtD < 0 Then Return Surface.IntersectionResult.MissedSurface

        ' The sign of Radius picks the root: the smaller one for Radius ≥ 0, the larger one for
        ' negative Radius.
        If mRadius < 0 Then
            t = CType(B + System.Math.Sqrt(sqrtD), Single)
        Else
            t = CType(B - System.Math.Sqrt(sqrtD), Single)
        End If

        ' Example: Center (0,0,0), Radius 2, ray from (0,0,-5) along (0,0,1) gives A=1, B=7, C=45,
        ' discriminant 4, t=5, so the coordinate moves to (0,0,0); t is a Single.
        RayObj.Coordinate += (t * RayObj.Direction)

        Return Surface.IntersectionResult.NormalIntersection

    End Function

#End Region

End Class
