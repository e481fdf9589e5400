Namespace Interpolation
''' <summary>
''' Values start at 1, so an unset value (0) matches no member.
''' </summary>
Public Enum InterpMethod
    NearestNeighbor = 1
    CubicSpline = 2
    Bezier = 3
    Linear = 4
    ' Names of the multi-point calibration settings: nearest, spline, linear (single and clamped), the
    ' default (linear) and hold (the nearest lower value).
    Nearest = NearestNeighbor
    Spline = CubicSpline
    Slinear = Linear
    Clinear = Linear
    [Default] = Linear
    Hold = 5
End Enum
End Namespace
