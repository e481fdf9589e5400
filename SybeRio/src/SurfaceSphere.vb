Imports System

''' <summary>
''' Intersects a ray with a sphere and moves the ray's coordinate to the chosen hit point. Intersect
''' scales the offset and direction by 1/Radius so the sphere becomes the unit sphere at the origin,
''' then solves a quadratic in t; the scaling leaves t unchanged.
''' </summary>
Public Class SurfaceSphere
    Inherits Surface

    Private mCenter As Vector
    Private mRadius As Single

#Region "Constructor"

    Public Sub New(Center As Vector, Radius As Single)
        MyBase.New()
        mRadius = Radius
        mCenter = Center
    End Sub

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

    Public Property Radius() As Single
        Get
            Return mRadius
        End Get
        Set(value As Single)
            mRadius = value
        End Set
    End Property

#End Region

#Region "Overrides"

    Public Overrides Function Intersect(RayObj As Ray) As Surface.IntersectionResult

        ' Because the same 1/Radius factor divides both offset and direction, a negative Radius
        ' yields the same A, B and C as its absolute value.
        Dim pqr(2, 2) As Double
        Dim Radius1 As Double = 1 / mRadius
        pqr(0, 0) = Radius1
        pqr(0, 1) = 0
        pqr(0, 2) = 0
        pqr(1, 0) = 0
        pqr(1, 1) = Radius1
        pqr(1, 2) = 0
        pqr(2, 0) = 0
        pqr(2, 1) = 0
        pqr(2, 2) = Radius1
        Dim TRaw As New RiMatrix(pqr)

        Dim p As Vector = TRaw * (RayObj.Coordinate - mCenter)
        Dim r As Vector = TRaw * RayObj.Direction

        ' With p + t·r on the unit sphere, A·t² + 2B·t + C = 0, and D is a quarter of that
        ' equation's discriminant.
        Dim A As Double = r.MagnitudeSquared
        Dim B As Double = p * r
        Dim C As Double = p.MagnitudeSquared - 1
        Dim D As Double = B * B - A * C

        If D < 0 Then Return Surface.IntersectionResult.MissedSurface

        Dim ConstantPart As Double = -B / A
        Dim t As Double

        ' Choosing a root: if both are ahead, the nearer; if both are behind, the one closer to
        ' the start; otherwise a non-negative root. D = 0 is a tangent with one root.
        If D > 0 Then
            Dim sqrtD As Double = System.Math.Sqrt(D) / A
            Dim t1 As Double = ConstantPart + sqrtD
            Dim t2 As Double = ConstantPart - sqrtD
            If t1 > 0 And t2 > 0 Then
                t = System.Math.Min(t1, t2)
            ElseIf t1 < 0 And t2 < 0 Then
                t = System.Math.Max(t1, t2)
            ElseIf t1 < 0 Then
                t = t2
            ElseIf t2 < 0 Then
                t = t1
            Else
                t = t1
            End If

        Else
            t = ConstantPart
        End If

        ' Example: centre at the origin, Radius 2, ray from (0,0,-4) along (0,0,1) gives A 0.25, B
        ' -1, C 3, D 0.25 and roots 6 and 2, so t = 2 and the coordinate becomes (0,0,-2).
        RayObj.Coordinate += (t * RayObj.Direction)

        Return Surface.IntersectionResult.NormalIntersection

    End Function

#End Region

End Class
