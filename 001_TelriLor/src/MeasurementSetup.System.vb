''' <summary>
''' The system settings a measurement setup is checked against: the filter position of the XB
''' filter of the color calibration, and the largest shift between the images of the filters it
''' captures.
''' </summary>
Partial Public Class MeasurementSetup

    Private ReadOnly mSystemMeasurementSetup As New SystemSettings
    Private mVerifyMeasurementSetup As Verification

    Public ReadOnly Property SystemMeasurementSetup As SystemSettings
        Get
            Return mSystemMeasurementSetup
        End Get
    End Property

    Public ReadOnly Property VerifyMeasurementSetup As Verification
        Get
            If mVerifyMeasurementSetup Is Nothing Then mVerifyMeasurementSetup = New Verification(Me)
            Return mVerifyMeasurementSetup
        End Get
    End Property

    Public Class SystemSettings
        ''' <summary>
        ''' The color filter position of the XB filter the color calibration uses.
        ''' </summary>
        Public Property CalibrationColorXBPosition As Integer
    End Class

    Public Class Verification

        Private ReadOnly mSetup As MeasurementSetup

        Friend Sub New(ByVal Setup As MeasurementSetup)
            mSetup = Setup
        End Sub

        ''' <summary>
        ''' The largest shift, in pixels along each axis, of the images of the color filters the
        ''' setup captures against the reference filter; the XB filter counts with its calibration
        ''' position. XShift and YShift return the same values.
        ''' </summary>
        Friend Function FindMaxFilterShift(ByVal CameraInformation As CameraInformationCls, ByVal XBPosition As Integer,
                                           ByRef XShift As Single, ByRef YShift As Single) As PointF
            XShift = 0
            YShift = 0
            For position As Integer = 0 To CameraInformation.NbrColorFilters - 1
                Dim captured As Boolean = position < MelbeviaImaging.Spectrometer.SpectrometerMeasurementSetup.MaxNbrCaptureFilters AndAlso mSetup(position)
                If captured OrElse position = XBPosition Then
                    Dim shift As PointF = CameraInformation.ColorFilterShift(position)
                    XShift = Math.Max(XShift, shift.X)
                    YShift = Math.Max(YShift, shift.Y)
                End If
            Next
            Return New PointF(XShift, YShift)
        End Function

    End Class

End Class
