Namespace My

    ' The settings the table adapters name that the generated settings class lacks: the system
    ' master database (the calibration database of this computer), and the device manager database
    ' of the spectrometers.
    Partial Friend NotInheritable Class MySettings

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("Max Database Size=4090;Data Source=|DataDirectory|\Data\PMCalibration_Master.sdf")>
        Public ReadOnly Property PMSystem_MasterConnectionString() As String
            Get
                Return CType(Me("PMSystem_MasterConnectionString"), String)
            End Get
        End Property

        ''' <summary>
        ''' The system master database under the name the multi-area adapters give it: the
        ''' calibration database the engine opened.
        ''' </summary>
        Public ReadOnly Property ProgramLocal() As String
            Get
                Return PMSystem_MasterConnectionString
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),
         Global.System.Configuration.DefaultSettingValueAttribute("Max Database Size=4090;Data Source=|DataDirectory|\Data\DeviceManager.sdf")>
        Public ReadOnly Property DeviceManagerConnectionString() As String
            Get
                Return CType(Me("DeviceManagerConnectionString"), String)
            End Get
        End Property

    End Class

End Namespace
