Imports SybeRio

''' <summary>
''' The camera a measurement setup measures with (the default camera) and the setup's camera
''' settings: exposure, ND filter wheel, the color space it reports in, averaging and the name of
''' its color calibration.
''' </summary>
Public Class SetupCamera

    Private ReadOnly mSetup As MeasurementSetup

    Friend Sub New(ByVal Setup As MeasurementSetup)
        mSetup = Setup
        NDWheel = New NDFilterWheel
    End Sub

    ''' <summary>
    ''' The camera's calibrations: its number of ND filter positions.
    ''' </summary>
    Public ReadOnly Property Calibrations As CameraCalibrations
        Get
            Return New CameraCalibrations With {.NDCount = MelbeviaImaging.Camera.CameraBase.NDTransmissions.Length}
        End Get
    End Property

    Public ReadOnly Property NDWheel As NDFilterWheel

    ''' <summary>
    ''' The exposure time, in milliseconds, of the setup's first filter taken.
    ''' </summary>
    Public Property Exposure As Single
        Get
            Dim first As Integer = Array.IndexOf(mSetup.Filters, True)
            Return If(first < 0, 0, mSetup.ExposureTime(first))
        End Get
        Set(ByVal value As Single)
            Dim first As Integer = Array.IndexOf(mSetup.Filters, True)
            If first >= 0 Then mSetup.ExposureTime(first) = value
        End Set
    End Property

    ''' <summary>
    ''' The color space the camera reports colors in (that of the setup's detector).
    ''' </summary>
    Public Property ColorSpace As ColorSpace
        Get
            Return mSetup.Detector.ColorSpace
        End Get
        Set(ByVal value As ColorSpace)
            mSetup.Detector.ColorSpace = value
        End Set
    End Property

    ''' <summary>
    ''' True when each filter's frames are averaged on their own rather than together.
    ''' </summary>
    Public Property AverageSeparately As Boolean

    ''' <summary>
    ''' The name of the color calibration the camera applies.
    ''' </summary>
    Public Property ColorCalDescription As String = ""

    ''' <summary>
    ''' Puts the ND filter at Position in front of every filter the setup takes.
    ''' </summary>
    Friend Sub SwapNDFilter(ByVal Position As Integer)
        Dim filters() As Boolean = mSetup.Filters
        For i As Integer = 0 To filters.Length - 1
            If filters(i) Then mSetup.NDFilterPosition(i) = Position
        Next
    End Sub

    ''' <summary>
    ''' Turns the color filter at Position on or off in the setup.
    ''' </summary>
    Friend Sub SwapColorWheel(ByVal Position As Integer)
        mSetup.CaptureFilter(Position) = Not mSetup.CaptureFilter(Position)
    End Sub

    ''' <summary>
    ''' Sets exposures that bring each filter the setup takes near saturation.
    ''' </summary>
    Friend Sub AdjustExposure()
        mSetup.SetOptimumExposureSettings(False)
    End Sub

    ''' <summary>
    ''' The setup the camera measures with.
    ''' </summary>
    Friend ReadOnly Property Setup As MeasurementSetup
        Get
            Return mSetup
        End Get
    End Property

    ''' <summary>
    ''' Sends the settings to the camera; returns 0 when the camera takes them (the default camera
    ''' is set up for each capture from the setup, so nothing is refused).
    ''' </summary>
    Public Function UpdateCamera() As Integer
        Return 0
    End Function

End Class

''' <summary>
''' The ND filter wheel of the camera.
''' </summary>
Public Class NDFilterWheel

    ''' <summary>
    ''' True when the wheel has the position: its open one (0, no ND filter) or one with an ND
    ''' filter.
    ''' </summary>
    Public ReadOnly Property NDFilterPresence(ByVal Position As Integer) As Boolean
        Get
            Return Position >= 0 AndAlso Position < MelbeviaImaging.Camera.CameraBase.NDTransmissions.Length
        End Get
    End Property

End Class

Partial Public Class MeasurementSetup

    Private mCamera As SetupCamera

    Public ReadOnly Property Camera As SetupCamera
        Get
            If mCamera Is Nothing Then mCamera = New SetupCamera(Me)
            Return mCamera
        End Get
    End Property

    ''' <summary>
    ''' The color space the setup gives colors in (that of its detector).
    ''' </summary>
    Public ReadOnly Property ColorSpace As ColorSpace
        Get
            Return Detector.ColorSpace
        End Get
    End Property

    ''' <summary>
    ''' The serial number of the camera the setup measures with.
    ''' </summary>
    Public ReadOnly Property CameraSerialNumber As String
        Get
            Return CameraInformationCls.GetInstance.CameraSerialNumber
        End Get
    End Property

End Class
