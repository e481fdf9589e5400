' Stand-in for the camera configurator host program (its executive TheExec with hardware database,
' log, configuration items, ini file and device manager; its camera controller TheController with
' the measuring positions; its spectrometer), written for this project: it has no hardware
' database, so saving camera settings stops at the first check and is logged; configuration
' items and position numbers are kept in memory.

Imports System.Data.Common

''' <summary>
''' Kinds of log message and levels of the host's log.
''' </summary>
Public NotInheritable Class LogMessage
    Private Sub New()
    End Sub
    Public Enum TheMessageType
        txt
    End Enum
End Class

Public Enum mLogLevels
    Errors
End Enum

''' <summary>
''' The host's hardware database (none in the stand-in).
''' </summary>
Public Class HardwareDatabase
    Public Property hwDBConn As DbConnection
End Class

''' <summary>
''' The host's log, written to the trace output.
''' </summary>
Public Class HostLog
    Public Sub WriteToUIMessageQueue(ByVal Worker As ComponentModel.BackgroundWorker, ByVal MessageType As LogMessage.TheMessageType, ByVal Title As String, ByVal Message As String, ByVal Detail As String, ByVal Level As mLogLevels)
        Trace.WriteLine(Level.ToString & ": " & Title & " " & Message & " " & Detail)
    End Sub
End Class

''' <summary>
''' The host's ini file (values are kept in memory; an unknown key gives its default).
''' </summary>
Public Class HostIniFile
    Private ReadOnly mValues As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public Function ReadString(ByVal Section As String, ByVal Key As String, ByVal [Default] As String) As String
        Dim value As String = Nothing
        Return If(mValues.TryGetValue(Section & "/" & Key, value), value, [Default])
    End Function
End Class

''' <summary>
''' The camera device of the host's device manager.
''' </summary>
Public Class HostCameraDevice
    ''' <summary>
    ''' Sends the lens data to the camera (the simulated camera has no lens memory).
    ''' </summary>
    Public Sub SendLensInfoToQSI()
        Trace.WriteLine("Lens data: the simulated camera keeps none.")
    End Sub
End Class

''' <summary>
''' The host's device manager: the camera device and the longest integration its driver allows.
''' </summary>
Public Class HostDeviceManager
    Public ReadOnly Property CamDevice As New HostCameraDevice
    ''' <summary>
    ''' The longest integration time, in seconds, of the camera driver (that of the simulated camera).
    ''' </summary>
    Public ReadOnly Property DllMaxIntegrationLimit As Double = 60
End Class

''' <summary>
''' The host's executive.
''' </summary>
Public Class HostExecutive

    Private ReadOnly mConfigItems As New Dictionary(Of String, Object)

    Public ReadOnly Property hwDB As New HardwareDatabase
    Public ReadOnly Property Log As New HostLog
    Public ReadOnly Property IniFile As New HostIniFile
    Public ReadOnly Property DevMgr As New HostDeviceManager
    Public ReadOnly Property PMPositionNumberHash As New Hashtable
    Public ReadOnly Property CameraDBSerialNumbersHash As New Hashtable

    ''' <summary>
    ''' The rows the query returns from the database of the connection.
    ''' </summary>
    Public Function EstablishDataTable(ByVal Query As String, ByVal Connection As DbConnection) As DataTable
        Using command As DbCommand = Connection.CreateCommand
            command.CommandText = Query
            Dim table As New DataTable
            Using reader As DbDataReader = command.ExecuteReader
                table.Load(reader)
            End Using
            Return table
        End Using
    End Function

    ''' <summary>
    ''' Sets a configuration item of a group (Target "DB" names the database copy, kept with the rest).
    ''' </summary>
    Public Sub SetConfigItemValue(ByVal Group As Object, ByVal Item As String, ByVal Value As Object, Optional ByVal Target As String = "")
        mConfigItems(CStr(Group) & "/" & Item) = Value
    End Sub

    ''' <summary>
    ''' The value of a configuration item of a group, or Nothing when it was never set.
    ''' </summary>
    Public Function GetConfigItemValue(ByVal Group As Object, ByVal Item As String) As Object
        Dim value As Object = Nothing
        mConfigItems.TryGetValue(CStr(Group) & "/" & Item, value)
        Return value
    End Function

    ''' <summary>
    ''' Records the measuring position as the camera's current one.
    ''' </summary>
    Public Sub SetCameraPosition(ByVal Position As PMAttributePosition, ByVal Upload As Boolean)
        PMPositionNumberHash(Position.CheckOutSerNum) = Position.PMPositionID
    End Sub

    ''' <summary>
    ''' Throws when Value is Nothing, naming it.
    ''' </summary>
    Public Sub IsNothingWrapper(ByVal Value As Object, ByVal Name As String)
        If Value Is Nothing Then Throw New ArgumentNullException(Name)
    End Sub

    Public Sub ExceptionLogAndMsgBox(ByVal Message As String, ByVal Exception As Exception)
        Trace.WriteLine(Message & " " & Exception.ToString)
        MessageBox.Show(Message & vbCrLf & Exception.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class

''' <summary>
''' A value as the database keeps it.
''' </summary>
Public Class DBValueItem
    Public Property DBValue As Object
End Class

''' <summary>
''' A date and its SQL text.
''' </summary>
Public Class RiDate
    Public Property [date] As Date
    Public ReadOnly Property date_Sql As String
        Get
            Return [date].ToString("yyyy-MM-dd HH:mm:ss")
        End Get
    End Property
    Public Shared Widening Operator CType(ByVal Value As RiDate) As Date
        Return Value.date
    End Operator
End Class

''' <summary>
''' When a measuring position was last changed.
''' </summary>
Public Class PMTimeStamp
    Public ReadOnly Property Ri_Date As New RiDate
    Public Property DBValue As Date
        Get
            Return Ri_Date.date
        End Get
        Set(ByVal value As Date)
            Ri_Date.date = value
        End Set
    End Property
End Class

''' <summary>
''' A measuring position of the camera: its serial numbers, ID, time stamp, filter shifts and
''' limits.
''' </summary>
Public Class PMAttributePosition
    Public Property CheckOutSerNum As String = ""
    Public Property FilterStackCurrSerNum As String = ""
    Public Property PMPositionID As Integer
    Public ReadOnly Property PM_Time_Stamp As New PMTimeStamp
    Public Property FilterXShift As Integer
    Public Property FilterYShift As Integer
    Public ReadOnly Property MaximumExposure As New DBValueItem
    Public ReadOnly Property SaturationLevel As New DBValueItem
    Public ReadOnly Property PercentHotPixelsLimit As New DBValueItem

    ''' <summary>
    ''' Forgets the position's filter shifts.
    ''' </summary>
    Public Sub ClearFilters()
        FilterXShift = 0
        FilterYShift = 0
    End Sub
End Class

Public Class PMPositionNumber
    Public ReadOnly Property PMAttribute As New PMAttributePosition
End Class

''' <summary>
''' The measuring positions of the camera, by number.
''' </summary>
Public Class PMTypeCollection
    Private ReadOnly mPositions As New Dictionary(Of Integer, PMPositionNumber)
    Public ReadOnly Property PMPositionNumber(ByVal Index As Integer) As PMPositionNumber
        Get
            If Not mPositions.ContainsKey(Index) Then mPositions(Index) = New PMPositionNumber
            Return mPositions(Index)
        End Get
    End Property
End Class

''' <summary>
''' The host's camera controller: the camera type, its cooling, masking, trigger and error settings
''' and its measuring positions.
''' </summary>
Public Class CameraController

    Public Property pmTypeCollection As New PMTypeCollection
    Public Property CameraType As String = "Simulated"
    Public Property CameraTypeIndex As Integer
    Public Property CameraSetTemp As Integer
    Public Property DiscardedBottomRows As Integer
    Public Property DiscardedTopRows As Integer
    Public Property DiscardedLeftCols As Integer
    Public Property DiscardedRightCols As Integer
    Public Property ShowTriggerOut As Boolean
    Public Property ShowTriggerIn As Boolean
    Public Property WarnOnError As Boolean
    Public Property IDBeforeExposure As Boolean
    Public Property CameraReInitialized As Boolean

    ''' <summary>
    ''' Reads the measuring positions again (they start over empty in the stand-in).
    ''' </summary>
    Public Sub ReloadPMTypeCollection()
        pmTypeCollection = New PMTypeCollection
    End Sub

    ''' <summary>
    ''' Reads the filter tables again (the stand-in keeps none).
    ''' </summary>
    Public Sub ReloadFilterDataSets()
    End Sub

    ''' <summary>
    ''' Forgets the filters stacked in front of the camera (the stand-in keeps none).
    ''' </summary>
    Public Sub ClearFilterStack()
    End Sub

    Public Sub CleanUpCameraObject()
        CameraReInitialized = False
    End Sub

    Public Sub InitializeCameraObject()
        CameraReInitialized = True
    End Sub

End Class

Public Module CameraConfigurator

    Public ReadOnly Property TheExec As New HostExecutive
    Public ReadOnly Property TheController As New CameraController
    Public ReadOnly Property ThePMBackgroundWorker As New ComponentModel.BackgroundWorker

    ''' <summary>
    ''' The spectrometer the host works with.
    ''' </summary>
    Public Property TheSpectrometerDevice As Spectrometer30.PhotoResearchSpectrometerDevice

End Module
