Namespace Interpolation

    ''' <summary>
    ''' Images interpolated between images taken at known values (e.g. calibration images at
    ''' several temperatures).
    ''' </summary>
    Public Module ImageInterpolation

        ''' <summary>
        ''' The image at X, pixel by pixel linear between the two images whose values (rising in
        ''' Values) bracket X; outside the values the nearest image is returned as a copy. Method
        ''' Nearest takes the nearer of the two and Hold the lower one (the upper where X is its value).
        ''' </summary>
        Public Function Interpolate(ByVal Values() As Double, ByVal Images() As RiImageF, ByVal X As Double, Optional ByVal Method As InterpMethod = InterpMethod.Linear) As RiImageF
            If X <= Values(0) Then Return Images(0).Clone
            Dim last As Integer = Values.Length - 1
            If X >= Values(last) Then Return Images(last).Clone
            Dim upper As Integer = 1
            While Values(upper) < X
                upper += 1
            End While
            If Method = InterpMethod.Hold Then Return Images(If(Values(upper) = X, upper, upper - 1)).Clone
            If Method = InterpMethod.Nearest Then Return Images(If(X - Values(upper - 1) < Values(upper) - X, upper - 1, upper)).Clone
            Dim fraction As Single = CSng((X - Values(upper - 1)) / (Values(upper) - Values(upper - 1)))
            Return Images(upper - 1) * (1 - fraction) + Images(upper) * fraction
        End Function

    End Module

End Namespace
