Imports SybeRio

''' <summary>
''' What the adaptive color calibration asks of a measurement: its image, exposures set from a
''' color's intensity, a reference cross, and the brightness of a color on a primary detector (at
''' the reference point) and a secondary one (mirrored through the image centre), each with the
''' background around it.
''' </summary>
Partial Public Class PMMeasurement
    Implements IDisposable

    Private ReadOnly mColorImages As New Dictionary(Of Integer, RiImageF)

    ''' <summary>
    ''' The luminance (Y) image of the measurement, or Nothing before it is taken.
    ''' </summary>
    Public ReadOnly Property Image As RiImageF
        Get
            If NbrCols = 0 Then Return Nothing
            Return New RiImageF(GetTristimulusArrayF(TristimlusType.TrisY))
        End Get
    End Property

    ''' <summary>
    ''' Takes the measurement again with its setup.
    ''' </summary>
    Public Sub TakeMeasurement()
        DoMeasurement()
    End Sub

    ''' <summary>
    ''' Sets the exposures for a color of the given intensity relative to the brightest (e.g. 0.5:
    ''' exposures twice as long as for the brightest).
    ''' </summary>
    Public Sub SetExposureTimeFromIntensity(ByVal IntensityFactor As Single)
        If IntensityFactor <= 0 Then Return
        Dim exposures() As Single = mApplyMeasurementSetup.Exposure
        For i As Integer = 0 To exposures.Length - 1
            exposures(i) /= IntensityFactor
        Next
        mApplyMeasurementSetup.Exposure = exposures
    End Sub

    ''' <summary>
    ''' Sets the exposures that bring the brightest pixel near saturation.
    ''' </summary>
    Public Sub GetExposureTimeFromCameraSD()
        mApplyMeasurementSetup.SetOptimumExposureSettings(False)
    End Sub

    ''' <summary>
    ''' Draws a cross of the given size and line thickness at X, Y over the image.
    ''' </summary>
    Public Sub AddColorCross(ByVal Overlay As BitmapOverlay, ByVal X As Integer, ByVal Y As Integer, ByVal CrossColor As Color, ByVal Width As Integer, ByVal Height As Integer, ByVal Thickness As Integer)
        Dim cross As New ROIMarker(DistanceScaleType.Pixels, Math.Max(Width, Height))
        cross.Location = New PointF(X, Y)
        cross.PenColor = New Pen(CrossColor, Thickness)
        Overlay.Add(cross)
    End Sub

    ''' <summary>
    ''' Measures the reference image on the primary detector at ReferencePoint and on the secondary
    ''' detector (RetPoint, the point mirrored through the image centre), each with its background;
    ''' False when a detector is not wholly on the image.
    ''' </summary>
    Public Function ApplySecondaryDetector(ByVal ColorSpace As ColorSpace, ByVal NbrColors As Integer, ByVal Diameter As Single, ByVal Width As Single, ByVal Height As Single, ByVal ReferencePoint As Point,
                                           ByRef PBrightness As Single, ByRef PBGBrightness As Single, ByRef SBrightness As Single, ByRef SBGBrightness As Single,
                                           ByRef RetPoint As PointF, ByVal UseCircle As Boolean, ByVal Image As RiImageF) As Boolean
        If Image Is Nothing Then Return False
        Dim pixels(,) As Single = Image.GetImageArray
        RetPoint = New PointF(pixels.GetUpperBound(0) - ReferencePoint.X, pixels.GetUpperBound(1) - ReferencePoint.Y)
        Dim size As SizeF = If(UseCircle, New SizeF(Diameter, Diameter), New SizeF(Width, Height))
        Dim inside As Boolean = DetectorBrightness(pixels, ReferencePoint, size, UseCircle, PBrightness, PBGBrightness)
        Return DetectorBrightness(pixels, RetPoint, size, UseCircle, SBrightness, SBGBrightness) AndAlso inside
    End Function

    ''' <summary>
    ''' Takes the measurement again for the color numbered Index and returns its image.
    ''' </summary>
    Public Function AddColor(ByVal ColorSpace As ColorSpace, ByVal Index As Integer) As RiImageF
        DoMeasurement()
        mColorImages(Index) = Image
        Return mColorImages(Index)
    End Function

    ''' <summary>
    ''' The brightness of the color numbered Index (its AddColor image) on the primary detector at
    ''' ReferencePoint and the secondary one at RetPoint, each with its background.
    ''' </summary>
    Public Sub GetSecondBrightness(ByVal ColorSpace As ColorSpace, ByVal Index As Integer, ByVal Diameter As Single, ByVal Width As Single, ByVal Height As Single,
                                   ByRef PBrightness As Single, ByRef PBGBrightness As Single, ByRef SBrightness As Single, ByRef SBGBrightness As Single,
                                   ByVal ReferencePoint As Point, ByRef RetPoint As PointF, ByVal UseCircle As Boolean)
        Dim colorImage As RiImageF = Nothing
        If Not mColorImages.TryGetValue(Index, colorImage) OrElse colorImage Is Nothing Then Return
        Dim pixels(,) As Single = colorImage.GetImageArray
        Dim size As SizeF = If(UseCircle, New SizeF(Diameter, Diameter), New SizeF(Width, Height))
        DetectorBrightness(pixels, ReferencePoint, size, UseCircle, PBrightness, PBGBrightness)
        DetectorBrightness(pixels, RetPoint, size, UseCircle, SBrightness, SBGBrightness)
    End Sub

    ''' <summary>
    ''' The mean pixel value on the detector (a circle or rectangle of Size centred on Center) and
    ''' on the ring of the same width around it; False when the detector is not wholly on the image.
    ''' </summary>
    Private Shared Function DetectorBrightness(ByVal Pixels(,) As Single, ByVal Center As PointF, ByVal Size As SizeF, ByVal Circle As Boolean, ByRef Brightness As Single, ByRef Background As Single) As Boolean
        Dim halfW As Double = Math.Max(0.5, Size.Width / 2)
        Dim halfH As Double = Math.Max(0.5, Size.Height / 2)
        Dim inSum, ringSum As Double
        Dim inCount, ringCount As Integer
        For c As Integer = CInt(Math.Floor(Center.X - 2 * halfW)) To CInt(Math.Ceiling(Center.X + 2 * halfW))
            For r As Integer = CInt(Math.Floor(Center.Y - 2 * halfH)) To CInt(Math.Ceiling(Center.Y + 2 * halfH))
                If c < 0 OrElse r < 0 OrElse c > Pixels.GetUpperBound(0) OrElse r > Pixels.GetUpperBound(1) Then Continue For
                Dim dx As Double = (c - Center.X) / halfW
                Dim dy As Double = (r - Center.Y) / halfH
                Dim reach As Double = If(Circle, Math.Sqrt(dx * dx + dy * dy), Math.Max(Math.Abs(dx), Math.Abs(dy)))
                If reach <= 1 Then
                    inSum += Pixels(c, r)
                    inCount += 1
                ElseIf reach <= 2 Then
                    ringSum += Pixels(c, r)
                    ringCount += 1
                End If
            Next
        Next
        Brightness = CSng(If(inCount = 0, 0, inSum / inCount))
        Background = CSng(If(ringCount = 0, 0, ringSum / ringCount))
        Return Center.X - halfW >= 0 AndAlso Center.Y - halfH >= 0 AndAlso Center.X + halfW <= Pixels.GetUpperBound(0) AndAlso Center.Y + halfH <= Pixels.GetUpperBound(1)
    End Function

    ''' <summary>
    ''' Lets go of the measurement's setup and color images.
    ''' </summary>
    Public Sub Close()
        ReleaseMeasurement()
        mColorImages.Clear()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

End Class
