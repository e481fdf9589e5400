''' <summary>
''' Abstract base for surfaces a Ray can hit; Ray.Intersect(Surface) calls this override, which
''' reports whether the ray hit or missed.
''' </summary>
Public MustInherit Class Surface

    Public MustOverride Function Intersect(ByVal RayObj As Ray) As Surface.IntersectionResult

    Public Enum IntersectionResult As Integer
        NormalIntersection = 0
        MissedSurface = 1
    End Enum
End Class
