Imports SybeRio

Namespace Calibration.LensDistortion

    ''' <summary>
    ''' The dot grid of the lens distortion calibration: where the dots are drawn on the image, and
    ''' the distortion correction worked out at each dot.
    ''' </summary>
    Partial Class LensDistortionCalibrationForm

        ''' <summary>
        ''' Grid units per image pixel: the dots are two pixels apart.
        ''' </summary>
        Private Const kDelta As Single = 0.5F

        Private mDotLocationsArray(-1, -1) As PointF

        ''' <summary>
        ''' Where each dot of the grid (by index along X and Y) is drawn on the control; sized to the
        ''' current number of dots.
        ''' </summary>
        Private ReadOnly Property mDotLocations As PointF(,)
            Get
                If mDotLocationsArray.GetLength(0) <> mNumberDots.X OrElse mDotLocationsArray.GetLength(1) <> mNumberDots.Y Then
                    ReDim mDotLocationsArray(Math.Max(0, mNumberDots.X) - 1, Math.Max(0, mNumberDots.Y) - 1)
                End If
                Return mDotLocationsArray
            End Get
        End Property

        ''' <summary>
        ''' A monochrome measurement of one image.
        ''' </summary>
        Private Shared Function MeasurementFromImage(ByVal Image As RiImageF) As Measurement
            Dim images(6) As RiImageF
            images(Math.Max(1, Math.Min(6, CInt(Image.FilterPosition)))) = Image
            Dim result As New Measurement
            result.CreateMeasurement(images, New ColorMatrix().Matrix)
            Return result
        End Function

        ''' <summary>
        ''' How much wider than tall one grid unit shows when the image is fitted to the control: the
        ''' control's pixels per image pixel across over those down.
        ''' </summary>
        Private Shared Function CalcScreentoRadGridRatio(ByVal Zoom As Single, ByVal ControlHeight As Integer, ByVal ImageHeight As Integer, ByVal ControlWidth As Integer, ByVal ImageWidth As Integer) As Double
            If ImageWidth = 0 OrElse ImageHeight = 0 OrElse ControlHeight = 0 Then Return 1
            Return (ControlWidth / ImageWidth) / (ControlHeight / ImageHeight)
        End Function

        ''' <summary>
        ''' Marks each dot location on the image with a cross of the given color.
        ''' </summary>
        Private Sub DrawUndistortedPoints(ByVal Locations(,) As PointF, ByVal NumberDots As Point, ByVal Label As String, ByVal MarkerColor As Color, ByVal AspectRatio As Double, ByVal FitToWindow As Boolean)
            Dim regions As New List(Of RegionOfInterest)
            If RiBitmapCtl1.ROIArray IsNot Nothing Then regions.AddRange(RiBitmapCtl1.ROIArray)
            For j As Integer = 0 To NumberDots.X - 1
                For i As Integer = 0 To NumberDots.Y - 1
                    Dim marker As New ROIMarker(DistanceScaleType.Pixels, 5)
                    marker.Location = Locations(j, i)
                    marker.PenColor = New Pen(MarkerColor)
                    regions.Add(marker)
                Next
            Next
            RiBitmapCtl1.ROIArray = regions.ToArray
        End Sub

        ''' <summary>
        ''' The distortion at one dot: x09 and y09 the shift from the distorted to the undistorted
        ''' position, x07 and y07 that shift relative to the distorted position, and w the ratio of
        ''' the undistorted to the distorted distance from the grid origin.
        ''' </summary>
        Private Shared Function CalculateDistortionCoefficientsAtPoint(ByVal UndistortedX As Single, ByVal UndistortedY As Single, ByVal DistortedX As Single, ByVal DistortedY As Single) As LensDistortionManager.DistortionCoefficients
            Dim result As New LensDistortionManager.DistortionCoefficients
            result.x09 = UndistortedX - DistortedX
            result.y09 = UndistortedY - DistortedY
            result.x07 = If(DistortedX = 0, 0, result.x09 / DistortedX)
            result.y07 = If(DistortedY = 0, 0, result.y09 / DistortedY)
            Dim distorted As Double = Math.Sqrt(DistortedX * DistortedX + DistortedY * DistortedY)
            result.w = If(distorted = 0, 1, Math.Sqrt(UndistortedX * UndistortedX + UndistortedY * UndistortedY) / distorted)
            Return result
        End Function

        ''' <summary>
        ''' Keeps the coefficients of each dot (slots x09, x07, y09, y07, w of DistCoefs) as the
        ''' calibration's coefficients.
        ''' </summary>
        Private Sub SetLensDistortionCorrectionConstant(ByVal DistCoefs(,,) As Double, ByVal NumberX As Integer, ByVal NumberY As Integer)
            ReDim mDistCoefs(NumberX - 1, NumberY - 1)
            For i As Integer = 0 To NumberX - 1
                For j As Integer = 0 To NumberY - 1
                    mDistCoefs(i, j).x09 = DistCoefs(0, i, j)
                    mDistCoefs(i, j).x07 = DistCoefs(1, i, j)
                    mDistCoefs(i, j).y09 = DistCoefs(2, i, j)
                    mDistCoefs(i, j).y07 = DistCoefs(3, i, j)
                    mDistCoefs(i, j).w = DistCoefs(4, i, j)
                Next
            Next
        End Sub

    End Class

    Partial Class LensDistortionManager

        Partial Friend Structure DistortionCoefficients
            ''' <summary>
            ''' The correction at one dot of the calibration grid (see
            ''' LensDistortionCalibrationForm.CalculateDistortionCoefficientsAtPoint).
            ''' </summary>
            Dim x09 As Double
            Dim x07 As Double
            Dim y09 As Double
            Dim y07 As Double
            Dim w As Double
        End Structure

    End Class

End Namespace
