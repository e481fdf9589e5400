''' <summary>
''' The settings database the application's parts share.
''' </summary>
Partial Public Class DBSettings

    ''' <summary>
    ''' The settings of the running application, set by the application when it opens its settings
    ''' database.
    ''' </summary>
    Public Shared Property SharedSettings As DBSettings

End Class

''' <summary>
''' The camera's internal gain setting (1 for unity gain).
''' </summary>
Partial Public Class CameraSettings

    Public Property OE_IntGainSetting As Single = 1.0F

End Class
