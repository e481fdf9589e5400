Imports System.Math
Imports SybeRio.Math
Partial Public Class PointTypeB
    Inherits GoniPosition

    Private Function TypeBToCartesian(ByVal HorizAngleDeg As Double, ByVal VertAngleDeg As Double) As Vector
        'In TypeB coordinates, both angles increase counterclockwise.
        'Therefore, after moving to Cartesian coordinates (where X and Y
        'are different coordinates from HorizAngle and VertAngle),
        'all further rotations are in the cce direction around the
        'appropriate axis.
        'Note that the horizontal angle in this coordinate system is
        'opposite to that of TypeA coordinates.  As a result, in Cartesian
        'coordinates, we use cos(VertAngle) as the X on the horizontal
        'plane and measure the sin(HorizAngle) as the Y.
        Dim Vector As Vector
        ' VB Mod keeps the sign of the dividend. E.g. -450 Mod 360 = -90, so results lie strictly
        ' between -360 and 360.
        Dim VertAngleDegrees As Double = VertAngleDeg Mod 360
        Dim HorizDegrees As Double = HorizAngleDeg Mod 360
        ' Exactly ±90 takes the rotation branch below.
        If VertAngleDegrees <> 90 AndAlso VertAngleDegrees <> -90 Then
            ' A vertical angle beyond ±90 is brought into -180..180, then negated while the horizontal
            ' angle is turned by 180. E.g. vert 300 with horiz 30 becomes vert 60 with horiz 210.
            If VertAngleDegrees > 90 OrElse VertAngleDegrees < -90 Then
                If VertAngleDegrees > 180 Then VertAngleDegrees -= 360
                If VertAngleDegrees < -180 Then VertAngleDegrees += 360
                VertAngleDegrees = -VertAngleDegrees
                HorizDegrees += 180
            End If

            ' The same spherical form as TypeA: X = cos(h)sin(v), Y = sin(h)sin(v), Z = cos(v).
            Dim Z As Double = Cos(VertAngleDegrees * RadiansPerDegree)
            Dim y As Double = Sin(HorizDegrees * RadiansPerDegree)
            Dim XY As Double = Sin(VertAngleDegrees * RadiansPerDegree)
            Dim X As Double = Cos(HorizDegrees * RadiansPerDegree)
            Vector = New Vector(X * XY, y * XY, Z)
        Else
            ' At ±90 the start vector is (sin v, 0, cos v), about (±1, 0, 0), which is then turned
            ' about Z by h, the same point as the formula above.
            Dim Vertical As Vector = New Vector(Sin(VertAngleDegrees * RadiansPerDegree), 0, Cos(VertAngleDegrees * RadiansPerDegree))
            'and here the rotation matrix would come in handy
            Vector = New RotationMatrix(HorizDegrees * RadiansPerDegree, Axes.Z).Transform(Vertical)
        End If

        Return Vector
    End Function

    ''' <summary>
    ''' The TypeA cell formula with the roles swapped: (2·VertInc/360)·sin(Horiz)·sin(HorizInc).
    ''' E.g. Horiz=90, VertInc=10, HorizInc=1 gives about 0.00097 sr.
    ''' </summary>
    Public Shared Function SolidAngle(ByVal HorizAngleDeg As Double, _
                                      ByVal HorizIncDeg As Double, _
                                      ByVal VertIncDeg As Double) As Double
        '//Input angles are measured in degrees
        '//Return value is the solid angle of the region in steradians
        '//HorizInc is the HorizAngle for the entire region
        '//(both above and below the center pole, in degrees)
        '//VertInc is the VertAngle spread for an increment
        '//(one-quarter of a lune in degrees)
        '//VertAngle is the angle from the center pole of the lune
        '//to the center of this region(in degrees).
        Return 2 * VertIncDeg / 360 * (2 * Sin(HorizAngleDeg * RadiansPerDegree) * Sin(HorizIncDeg * RadiansPerDegree) / 2) 'numerically accurate for wider angles (best resolution 1 deg in VertInc)

    End Function

End Class
