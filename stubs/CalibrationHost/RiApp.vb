' Stand-in for the host program's application object (RiApp), written for this project: it runs
' the simulated camera of the Devices stand-in, an imaging colorimeter.

''' <summary>
''' The kinds of camera a host can run.
''' </summary>
Public Enum EnumCameraType
    imaging_colorimeter
    rvc_camera
End Enum

''' <summary>
''' The host application, as far as the calibration forms ask it.
''' </summary>
Public Module RiApp

    ''' <summary>
    ''' The kind of camera the host runs: an imaging colorimeter.
    ''' </summary>
    Public ReadOnly Property CameraType As EnumCameraType
        Get
            Return EnumCameraType.imaging_colorimeter
        End Get
    End Property

End Module
