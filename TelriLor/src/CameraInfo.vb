Module CameraInfoGlobal

    ''' <summary>
    ''' The camera the engine works with.
    ''' </summary>
    Friend ReadOnly Property CameraInfo As CameraInformationCls
        Get
            Return CameraInformationCls.GetInstance
        End Get
    End Property

End Module
