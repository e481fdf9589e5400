''' <summary>
''' Whether a measurement setup makes a color measurement, and the system settings it is checked against: the filter position of the XB
''' filter of the color calibration, and the largest shift between the images of the filters it
''' captures.
''' </summary>
Partial Public Class MeasurementSetup

    Private ReadOnly mSystemMeasurementSetup As New SystemSettings
    Private mVerifyMeasurementSetup As Verification

    ''' <summary>
    ''' True when the setup captures more than one filter, so its images make a color
    ''' (tristimulus) measurement.
    ''' </summary>
    Public ReadOnly Property Colorimetric As Boolean
        Get
            Dim captured As Integer = 0
            For i As Integer = 0 To MelbeviaImaging.Spectrometer.SpectrometerMeasurementSetup.MaxNbrCaptureFilters - 1
                If Me(i) Then captured += 1
            Next
            Return captured > 1
        End Get
    End Property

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
