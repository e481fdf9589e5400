' Stand-in for the PE host program's system configurator (system variables, calibration
' photometers, color calibrations and detectors of its configuration, user privileges, help and
' the calibration expert), written for this project: the configuration is empty (no photometer,
' no detector calibration, default values), no user holds privileges, and the calibration expert
' has no calibration methods to offer.

''' <summary>
''' The host's configuration limits: ND filter positions and measuring points.
''' </summary>
Public NotInheritable Class Configuration
    Private Sub New()
    End Sub
    Public Const MAXNDFILTERS As Integer = 7
    Public Const MAXPOINTS As Integer = 3
End Class

Public Enum ConfigurationVariables
    CalibrationPhotometerID
    DefaultColorCalibrationID
    DefaultsEnabledFlag
    ScalingWithDetector
End Enum

Public Enum ObjectPropertyTypes
    CalibrationPhotometer
End Enum

''' <summary>
''' A configured device or calibration: its kind, ID and the caption shown for it.
''' </summary>
Public Class ObjectPropertyRecord
    Public Sub New(ByVal Kind As Integer, ByVal ID As Integer, ByVal Caption As String)
        Me.Kind = Kind
        Me.ID = ID
        Me.Caption = Caption
    End Sub
    Public ReadOnly Property Kind As Integer
    Public ReadOnly Property ID As Integer
    Public ReadOnly Property Caption As String
    Public Overrides Function ToString() As String
        Return Caption
    End Function
End Class

Public Class ObjectPropertyRecords
    Inherits List(Of ObjectPropertyRecord)
End Class

''' <summary>
''' A calibration photometer of the configuration.
''' </summary>
Public Class CalibrationPhotometerPE
    Public Property Model As String = ""
    Public Property SN As String = ""
End Class

''' <summary>
''' The host's system configurator.
''' </summary>
Public Class SystemConfiguratorPE

    Private ReadOnly mVariables As New Dictionary(Of ConfigurationVariables, Object)

    ''' <summary>
    ''' The program's folder (ending with a separator) and the computer's name.
    ''' </summary>
    Public ReadOnly Property AppDir As String = AppDomain.CurrentDomain.BaseDirectory
    Public ReadOnly Property CompName As String = Environment.MachineName

    ''' <summary>
    ''' The color calibrations of the configuration (none until some are added).
    ''' </summary>
    Public ReadOnly Property ColorCalibrations As New SybeRio.ColorCalibrations

    ''' <summary>
    ''' The value of a system variable: 0 (False) unless it was set.
    ''' </summary>
    Public Function GetSystemVariable(ByVal Variable As ConfigurationVariables) As Object
        Dim value As Object = Nothing
        Return If(mVariables.TryGetValue(Variable, value), value, 0)
    End Function

    Public Sub SetSystemVariable(ByVal Variable As ConfigurationVariables, ByVal Value As Object)
        mVariables(Variable) = Value
    End Sub

    ''' <summary>
    ''' The calibration photometer with the ID (a photometer without model or serial number: none
    ''' is configured).
    ''' </summary>
    Public Function GetCalibrationPhotometer(ByVal ID As Integer) As CalibrationPhotometerPE
        Return New CalibrationPhotometerPE
    End Function

    ''' <summary>
    ''' The configured calibration photometers (none).
    ''' </summary>
    Public Function GetPhotometers() As ObjectPropertyRecords
        Return New ObjectPropertyRecords
    End Function

    ''' <summary>
    ''' The color calibration with the ID, or an empty one with that ID when the configuration has
    ''' none of it.
    ''' </summary>
    Public Function GetColorCalibration(ByVal ID As Integer) As SybeRio.ColorCalibration
        Dim found As SybeRio.ColorCalibration = ColorCalibrations.FirstOrDefault(Function(calibration) calibration.ID = ID)
        If found IsNot Nothing Then Return found
        Dim empty As New SybeRio.ColorCalibration
        empty.ID = ID
        Return empty
    End Function

    Public Function GetColorCalibrations() As SybeRio.ColorCalibrations
        Return ColorCalibrations
    End Function

    ''' <summary>
    ''' The detector calibration with the ID (none is configured).
    ''' </summary>
    Public Function GetDetector(ByVal ID As Integer) As Object
        Return Nothing
    End Function

End Class

''' <summary>
''' The host's calibration expert: the methods by which a calibration can be made.
''' </summary>
Public Class CalibrationExpertSelector
    Inherits Form

    Public Sub New(ByVal MeasurementSetup As Object)
        Text = "Calibration expert"
        StartPosition = FormStartPosition.Manual
    End Sub

    ''' <summary>
    ''' Makes a new calibration (NewCal) or remakes the current one; the stand-in offers no method.
    ''' </summary>
    Public Sub CreateCalibration(ByVal NewCal As Boolean)
        MessageBox.Show("No calibration methods are installed.", Text)
    End Sub

    ''' <summary>
    ''' Chooses the ND filters for the calibration; False: the stand-in has no method to choose them.
    ''' </summary>
    Public Function AutoSetNDFilters() As Boolean
        Return False
    End Function

End Class

Public Module PESystem

    Public ReadOnly Property Configurator As New PEConfiguratorAccess

    ''' <summary>
    ''' A system variable read as a whole number.
    ''' </summary>
    Public Function Helper(ByVal Variable As ConfigurationVariables) As Integer
        Return CInt(Configurator.PESystemConfigurator.GetSystemVariable(Variable))
    End Function

    ''' <summary>
    ''' Whether the logged-in user holds the privilege of the level (no user is logged in).
    ''' </summary>
    Public Function UserHasPrivilege(ByVal Level As EventLogEntryType) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Shows the help topic of that title from the program's help file.
    ''' </summary>
    Public Sub DisplayHelp(ByVal Topic As String)
        Help.ShowHelp(Nothing, IO.Path.Combine(Application.StartupPath, Application.ProductName & ".chm"), HelpNavigator.KeywordIndex, Topic)
    End Sub

End Module

''' <summary>
''' The host's configurator object.
''' </summary>
Public Class PEConfiguratorAccess
    Public ReadOnly Property PESystemConfigurator As New SystemConfiguratorPE
End Class
