' Stand-in for the camera SDK's calibration readings of a camera (sensor size, temperatures,
' digital offset, gain and the standard integration time of sensitivity images), written for this
' project: the simulated camera's values.

Namespace MelbeviaImaging.Camera

    Partial Public Class CameraBase

        ''' <summary>
        ''' The sensor's rows and columns.
        ''' </summary>
        Public ReadOnly Property NbrRows As Integer = SensorRows
        Public ReadOnly Property NbrCols As Integer = SensorCols

        ''' <summary>
        ''' The sensor temperature (°C) sensitivity images are interpolated at, and the one dark
        ''' images are taken at: the cooler's target.
        ''' </summary>
        Public ReadOnly Property SLCTemperature As Single
            Get
                Return CSng(TemperatureTarget)
            End Get
        End Property

        Public ReadOnly Property DarkTemperature As Single
            Get
                Return CSng(TemperatureTarget)
            End Get
        End Property

        ''' <summary>
        ''' The integration time, in milliseconds, of the standard sensitivity images.
        ''' </summary>
        Public ReadOnly Property OptimumStandardSLCIntegrationTime As Single = 100.0F

        ''' <summary>
        ''' The digitizing speed in use.
        ''' </summary>
        Public Property CurrentDigitizingSpeed As CameraEnumerators.DigitizingSpeed = CameraEnumerators.DigitizingSpeed.NORMAL

        ''' <summary>
        ''' The digital offset (dark level) of a digitizing speed: the simulated camera's is the same
        ''' at every speed.
        ''' </summary>
        Public ReadOnly Property digiOffsetref(ByVal Speed As CameraEnumerators.DigitizingSpeed) As Double
            Get
                Return DarkOffset
            End Get
        End Property

        ''' <summary>
        ''' The amplifier gain (the simulated camera runs at unity gain).
        ''' </summary>
        Public ReadOnly Property Gain As Single = 1.0F

        ''' <summary>
        ''' The camera's interpolated sub frame image and the dark image of its sensitivity
        ''' calibration: the simulated camera keeps neither.
        ''' </summary>
        Public ReadOnly Property SubFrameInterp As Object
        Public ReadOnly Property SLCDark As Object

    End Class

End Namespace
