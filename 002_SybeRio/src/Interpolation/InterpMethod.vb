Namespace Interpolation

    ''' <summary>
    ''' InterpMethod is an enumeration of the available
    ''' Interpolation Methods.
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum InterpMethod
        ''' <summary>
        ''' Numbering starts at 1; 0 names no method and is what an unset field holds.
        ''' </summary>
        NearestNeighbor = 1
        CubicSpline = 2
        Bezier = 3
        Linear = 4
    End Enum

End Namespace
