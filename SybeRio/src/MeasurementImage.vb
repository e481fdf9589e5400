Imports System.Math

''' <summary>
''' The light a measured source throws onto a plane, for ImageProcess.CreateIlluminanceMeasurement
''' and CreateProjectionMeasurement.
''' </summary>
Friend NotInheritable Class MeasurementImage

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The mean value over the patch x ± HalfWidth, y ± HalfHeight of a plane Distance in front of
    ''' the source measured by m (metres; x to the right and y up from the point straight ahead;
    ''' with ApplyDUTOffset, from the point straight ahead of the source placed at DUTPositionX,
    ''' DUTPositionY). The patch is sampled 3 x 3; samples outside m count 0.
    ''' An angular measurement (distance unit Degrees) holds the intensity I per direction: the
    ''' value is the illuminance E = I cos(θ) / r² = I d / r³ (r the distance to the point, d the
    ''' plane's). Example: 1000 cd, d = 2 m and a point 2 m off axis give r = 2.83 m and E = 88.4
    ''' lx. TypeC is addressed by azimuth and polar angle, as PixelToAngle reads it; the other types
    ''' by the horizontal and vertical angles whose tangents are x / d and y / d, the geometry the
    ''' callers' plane extents use.
    ''' A spatial measurement taken at DUTDistance gives the value where the same line of sight
    ''' crosses it, at (x, y) * DUTDistance / Distance from the source.
    ''' Values are in the base photometric unit (the displayed value over the conversion factor).
    ''' </summary>
    Friend Shared Function GetIrradiance(ByVal m As MeasurementBase, ByVal x As Single, ByVal HalfWidth As Single,
                                                 ByVal y As Single, ByVal HalfHeight As Single, ByVal Distance As Single,
                                                 ByVal ApplyDUTOffset As Boolean) As Single
        Dim OffsetX As Single = 0
        Dim OffsetY As Single = 0
        If ApplyDUTOffset Then
            OffsetX = m.DUTPositionX
            OffsetY = m.DUTPositionY
        End If
        Dim Factor As Single = m.PhotometricConversionFactor()
        If Factor = 0 Then Factor = 1
        Dim Sum As Double = 0
        For j As Integer = -1 To 1
            For i As Integer = -1 To 1
                Dim px As Double = x + i * HalfWidth - OffsetX
                Dim py As Double = y + j * HalfHeight - OffsetY
                Sum += ValueAt(m, px, py, Distance, Factor)
            Next
        Next
        Return CSng(Sum / 9)
    End Function

    ''' <summary>One sample of GetIrradiance, (x, y) relative to the source.</summary>
    Private Shared Function ValueAt(ByVal m As MeasurementBase, ByVal x As Double, ByVal y As Double, ByVal Distance As Double, ByVal Factor As Single) As Double
        Dim Pixel As PointF
        Dim Angular As Boolean = (m.DistanceUnit = DistanceUnitType.Degrees)
        If Angular Then
            If m.GoniType = GoniometerType.TypeC OrElse m.GoniType = GoniometerType.GonioTypeC Then
                Dim Polar As Double = Atan2(Sqrt(x * x + y * y), Distance) * 180 / PI
                Dim Azimuth As Double = Atan2(y, x) * 180 / PI
                If Azimuth < 0 Then Azimuth += 360
                Pixel = m.AngletoPixel(New PointF(CSng(Azimuth), CSng(Polar)))
            Else
                Dim Horizontal As Double = Atan2(x, Distance) * 180 / PI
                Dim Vertical As Double = Atan2(y, Distance) * 180 / PI
                Pixel = m.PhysicalToPixelF(New PointF(CSng(Horizontal), CSng(Vertical)))
            End If
        Else
            Dim Scale As Double = m.DUTDistance / Distance * UOM.GetDistanceConversionFactor(m.DistanceUnit)
            Pixel = m.PhysicalToPixelF(New PointF(CSng(x * Scale), CSng(y * Scale)))
        End If
        If Pixel.X < 0 OrElse Pixel.Y < 0 OrElse Pixel.X > m.NbrCols - 1 OrElse Pixel.Y > m.NbrRows - 1 Then Return 0
        Dim Value As Double = m.GetColor(Pixel.X, Pixel.Y).Y / Factor
        If Not Angular Then Return Value
        Dim r As Double = Sqrt(x * x + y * y + Distance * Distance)
        Return Value * Distance / (r * r * r)
    End Function

End Class
