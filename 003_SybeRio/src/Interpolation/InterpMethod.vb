Namespace Interpolation
''' <summary>
''' Values start at 1, so an unset value (0) matches no member.
''' </summary>
Public Enum InterpMethod
    NearestNeighbor = 1
    CubicSpline = 2
    Bezier = 3
    Linear = 4
End Enum
End Namespace
