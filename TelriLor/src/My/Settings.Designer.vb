Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0."& _ 
        "0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property UserCalibrationConnectionString() As String
            Get
                Return CType(Me("UserCalibrationConnectionString"),String)
            End Get
            Set
                Me("UserCalibrationConnectionString") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property ExportLabelsPrefix() As String
            Get
                Return CType(Me("ExportLabelsPrefix"),String)
            End Get
            Set
                Me("ExportLabelsPrefix") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Max Database Size=4090;Data Source=|DataDirectory|\Data\Calibrations\RiCalibratio"& _ 
            "n.sdf")>  _
        Public ReadOnly Property CERiCalibrationConnectionString() As String
            Get
                Return CType(Me("CERiCalibrationConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Max Database Size=4090;Data Source=|DataDirectory|\Data\PMMeasurement_Master.pmx"& _ 
            "")>  _
        Public ReadOnly Property CEPMMeasurementConnectionString() As String
            Get
                Return CType(Me("CEPMMeasurementConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Max Database Size=4090;Data Source=|DataDirectory|\Data\PMCalibration_Master.calx"& _ 
            "")>  _
        Public ReadOnly Property CEPMCalibrationConnectionString() As String
            Get
                Return CType(Me("CEPMCalibrationConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Max Database Size=4090;Data Source=|DataDirectory|\Data\PMMeasurement_Master.pmx"& _ 
            "")>  _
        Public ReadOnly Property CEPMMeasurementMasterConnectionString() As String
            Get
                Return CType(Me("CEPMMeasurementMasterConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Max Database Size=4090;Data Source=|DataDirectory|\Data\PMCalibration_Master.calx"& _ 
            "")>  _
        Public ReadOnly Property CEPMCalibrationMasterConnectionString() As String
            Get
                Return CType(Me("CEPMCalibrationMasterConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Max Database Size=4090;Data Source=|DataDirectory|\Data\PMCalibration_Master.sdf"& _ 
            "")>  _
        Public ReadOnly Property PMCalibration_MasterConnectionString() As String
            Get
                Return CType(Me("PMCalibration_MasterConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property SoftwareCapableLens() As Boolean
            Get
                Return CType(Me("SoftwareCapableLens"),    Boolean)
            End Get
            Set
                Me("SoftwareCapableLens") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property LensSetID() As Integer
            Get
                Return CType(Me("LensSetID"),    Integer)
            End Get
            Set
                Me("LensSetID") = value
            End Set
        End Property
        
        Private Sub MySettings_SettingsLoaded(ByVal sender As System.Object, ByVal e As System.Configuration.SettingsLoadedEventArgs) Handles Me.SettingsLoaded
            ConfigureCalibrationConnection()
        End Sub

        Public Sub ConfigureCalibrationConnection()
            If UserCalibrationConnectionString = "" Then
                UserCalibrationConnectionString = CERiCalibrationConnectionString
            End If
        End Sub
        
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.TelriLor.My.MySettings
            Get
                Return Global.TelriLor.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
