Imports SybeRio

''' <summary>
''' What Calibrations reads of the one-color calibration form, and the readings of the reference
''' through the calibration's filters.
''' </summary>
Partial Class OneColorCalibrationForm

    ''' <summary>
    ''' True for a four-color (red, green, blue and XB filter) calibration.
    ''' </summary>
    Friend WriteOnly Property FourFilterCalibration As Boolean
        Set(ByVal value As Boolean)
            DoFourFilterCal = value
        End Set
    End Property

    ''' <summary>
    ''' The calibration made (Nothing until Create Calibration is clicked).
    ''' </summary>
    Friend ReadOnly Property ColorCalibration As ColorCalibration
        Get
            Return NewColorCalibration
        End Get
    End Property

    ''' <summary>
    ''' Reads the reference on the detector through the camera's red, green, blue and XB filters at
    ''' each ND filter position (the brightness arrays are indexed by ND position), and sets the
    ''' filters' positions on the camera's wheel.
    ''' </summary>
    Private Sub ReadReferenceBrightness(ByVal RedBrightness() As Single, ByVal GreenBrightness() As Single, ByVal BlueBrightness() As Single, ByVal XBBrightness() As Single)
        Dim camera As CameraInformationCls = CameraInformationCls.GetInstance
        GreenPosition = camera.GreenFilterPosition
        RedPosition = camera.RedFilterPosition
        BluePosition = camera.BlueFilterPosition
        XBPosition = camera.XBFilterPosition

        Dim images()() As RiImageF = Nothing
        Dim brightness()() As Single = Nothing
        Dim ndTaken() As Boolean = Nothing
        With Calibrations.GetInstance
            .GetColorCalibrationImages(mMeasurementSetup, ndTaken, images, 0)
            .GetColorBrightnessArrays(mMeasurementSetup, Drawing.Point.Round(New PointF(mMeasurementSetup.Detector.Location.XCenter, mMeasurementSetup.Detector.Location.YCenter)),
                                      mDetectorSize, mMeasurementSetup.Detector.Location.Width, mMeasurementSetup.Detector.Location.Height,
                                      If(mMeasurementSetup.Detector.UseCircle, 1, 0), images, brightness, UsePixelSum)
        End With
        For Each reading As KeyValuePair(Of Integer, Single()) In {New KeyValuePair(Of Integer, Single())(RedPosition, RedBrightness), New KeyValuePair(Of Integer, Single())(GreenPosition, GreenBrightness),
                                                                  New KeyValuePair(Of Integer, Single())(BluePosition, BlueBrightness), New KeyValuePair(Of Integer, Single())(XBPosition, XBBrightness)}
            If reading.Key < 0 OrElse reading.Key >= brightness.Length OrElse brightness(reading.Key) Is Nothing Then Continue For
            Array.Copy(brightness(reading.Key), reading.Value, Math.Min(brightness(reading.Key).Length, reading.Value.Length))
        Next
    End Sub

End Class
