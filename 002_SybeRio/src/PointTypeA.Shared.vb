Imports System.Math
Imports SybeRio.Math

Partial Public Class PointTypeA
    Inherits GoniPosition

    ''' <summary>
    ''' Angles in degrees map to X = cos(h)sin(v), Y = sin(h)sin(v), Z = cos(v), with v measured
    ''' from +Z. E.g. h=90, v=90 gives about (0, 1, 0).
    ''' </summary>
    Private Function TypeAToCartesian(ByVal HorizAngleDeg As Double, ByVal VertAngleDeg As Double) As Vector
        'Even though HorizAngle is measured in a cce direction in
        'TypeA coordinates, we use cos(HorizAngle) for the X and
        'sin(HorizAngle) for the Y, because the polar representation
        'there is in terms of the Z axis.  After this stage, all further
        'rotations are cce around the appropriate axis.
        If Double.IsNaN(VertAngleDeg) Then
            ' With a NaN vertical angle, X and Y are the unscaled cos and sin of h and Z carries
            ' the NaN.
            Return New Vector(Cos(HorizAngleDeg * RadiansPerDegree), Sin(HorizAngleDeg * RadiansPerDegree), VertAngleDeg)
        Else
            Dim Vector As Vector

            Dim VertAngleDegrees As Double = Modulo(VertAngleDeg, 360)
            Dim horizDegrees As Double = Modulo(HorizAngleDeg, 360)
            Dim Z As Double, XY As Double
            ' Subtracting 360 leaves sin and cos unchanged, so these range shifts do not alter the
            ' vector.
            If VertAngleDegrees > 180 Then VertAngleDegrees -= 360 'convert to -180..180 range
            If horizDegrees > 180 Then horizDegrees -= 360  'convert to -180 .. 180 range
            'default
            Dim X As Double = Cos(horizDegrees * RadiansPerDegree)
            Dim Y As Double = Sin(horizDegrees * RadiansPerDegree)
            Z = Cos(VertAngleDegrees * RadiansPerDegree)
            XY = Sin(VertAngleDegrees * RadiansPerDegree)
            Vector = New Vector(X * XY, Y * XY, Z)

            Return Vector
        End If

    End Function

    ''' <summary>
    ''' Cell solid angle = (2·HorizInc/360)·sin(Vert)·sin(VertInc); the 2 and /2 cancel. E.g.
    ''' Vert=90, HorizInc=10, VertInc=1 gives 0.0556·0.01745, about 0.00097 sr.
    ''' </summary>
    Public Shared Function SolidAngle(ByVal VertAngleDeg As Double, ByVal HorizIncDeg As Double, ByVal VertIncDeg As Double) As Double
        '//Input angles are measured in degrees
        '//Return value is the solid angle of the region in steradians
        '//HorizInc is the HorizAngle for the entire region (both above and below the center pole, in degrees)
        '//VertInc is the VertAngle spread for an increment (one - quarter of a lune in degrees)
        '//VertAngle is the angle from the center pole of the lune to the center of this region(in degrees).
        Return 2 * HorizIncDeg / 360 * (2 * System.Math.Sin(VertAngleDeg * Math.RadiansPerDegree) * System.Math.Sin(VertIncDeg * Math.RadiansPerDegree) / 2) 'accurate results for wide angle measurements

    End Function

End Class
