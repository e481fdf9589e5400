''' <summary>
''' Represents the plane of points x with normal·x = mD and moves a ray onto it.
''' </summary>
Public Class SurfacePlane
    Inherits Surface
    Private mNormal As Vector
    Private mD As Single

#Region " Contstructors"
    Public Sub New(Normal As Vector, D As Single)
        MyBase.New()
        mNormal = Normal
        mD = D
    End Sub
    Public Sub New(Normal As Vector, Point As Vector)
        MyBase.New()
        mNormal = Normal
        mD = Normal * Point
    End Sub
    Public Sub New(Point1 As Vector, Point2 As Vector, Point3 As Vector)
        Dim v1 = Point2 - Point1
        Dim v2 = Point3 - Point1
        v1.Normalize()
        v2.Normalize()
        ' The sign of the normal follows the point order: swapping Point2 and Point3 flips both it
        ' and mD.
        mNormal = Vector.CrossProduct(v1, v2)
        mNormal.Normalize()
        mD = mNormal * Point1
    End Sub
#End Region

#Region " Overrides"
    Public Overrides Function Intersect(RayObj As Ray) As Surface.IntersectionResult

        ' Solves normal·(coordinate + t·direction) = mD for t; for example, normal (0,0,1), mD 3,
        ' coordinate (0,0,1) and direction (0,0,2) give t = 1 and land at (0,0,3).
        Dim Numer As Double = mD - mNormal * RayObj.Coordinate
        Dim Denom As Double = mNormal * RayObj.Direction

        If Denom = 0 Then Return Surface.IntersectionResult.MissedSurface

        Dim t As Double = Numer / Denom


        RayObj.Coordinate += (t * RayObj.Direction)

        Return Surface.IntersectionResult.NormalIntersection
    End Function
#End Region

End Class
