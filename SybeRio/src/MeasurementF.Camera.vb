''' <summary>
''' The settings of the camera a measurement was taken with.
''' </summary>
Partial Public Class MeasurementF

    Public Property CameraSettings As New CameraSettings

End Class

Partial Public Class CameraSettings

    ''' <summary>
    ''' The kind of sensor of the camera.
    ''' </summary>
    Public Property SensorType As enumSensorType

End Class

''' <summary>
''' The sensor kinds of a camera.
''' </summary>
Public Enum enumSensorType
    CCD
    CMOS
End Enum
