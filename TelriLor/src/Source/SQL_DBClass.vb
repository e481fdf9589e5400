Imports System.Data.SqlServerCe

''' <summary>
''' Access to the generic tables of the calibration database: reading records by name and value,
''' the table numbers of the calibration records and their value tables, and error reports.
''' </summary>
Friend NotInheritable Class SQL_DBClass

    ''' <summary>
    ''' The generic tables, by number: the base record of every calibration, and the camera gain
    ''' (linearity) calibrations.
    ''' </summary>
    Friend Enum GenericTable
        CalibrationBase = 3
        CameraGainCalibration = 4
    End Enum

    Private Sub New()
    End Sub

    ''' <summary>
    ''' A new, open connection to the calibration database.
    ''' </summary>
    Friend Shared Function OpenConnection() As SqlCeConnection
        Dim connection As New SqlCeConnection(My.Settings.PMSystem_MasterConnectionString)
        connection.Open()
        Return connection
    End Function

    ''' <summary>
    ''' A command of the given text on the connection.
    ''' </summary>
    Friend Shared Function NewCommand(ByVal Connection As SqlCeConnection, ByVal Text As String) As SqlCeCommand
        Dim command As SqlCeCommand = Connection.CreateCommand()
        command.CommandText = Text
        Return command
    End Function

    ''' <summary>
    ''' Reads the columns Data of the records of Table whose columns match NameValuePairs (a name,
    ''' then its value, and so on; none reads every record). Closing the reader closes its
    ''' connection.
    ''' </summary>
    Friend Shared Function SelectRead(ByVal Table As String, ByVal Data() As String, ByVal NameValuePairs() As String) As SqlCeDataReader
        Dim sql As New System.Text.StringBuilder("SELECT ")
        sql.Append(String.Join(", ", Data.Select(Function(column) "[" & column & "]")))
        sql.Append(" FROM [").Append(Table).Append("]")
        Dim connection As SqlCeConnection = OpenConnection()
        Dim command As SqlCeCommand = NewCommand(connection, "")
        If NameValuePairs IsNot Nothing AndAlso NameValuePairs.Length > 1 Then
            For i As Integer = 0 To NameValuePairs.Length \ 2 - 1
                sql.Append(If(i = 0, " WHERE ", " AND "))
                sql.Append("[").Append(NameValuePairs(2 * i)).Append("] = @p").Append(i)
                command.Parameters.AddWithValue("@p" & CStr(i), NameValuePairs(2 * i + 1))
            Next
        End If
        command.CommandText = sql.ToString
        Return command.ExecuteReader(CommandBehavior.CloseConnection)
    End Function

    ''' <summary>
    ''' Information about a generic table; "ValuesTable" is the number of the table its records'
    ''' values are kept in, which for the generic tables is the table itself.
    ''' </summary>
    Friend Shared Function GetTableInfo(ByVal Table As Integer, ByVal Info As String) As Integer
        If Info = "ValuesTable" Then Return Table
        Throw New ArgumentException("Unknown table information " & Info, "Info")
    End Function

    ''' <summary>
    ''' Reports an error of the calibration database code to the trace listeners.
    ''' </summary>
    Friend Shared Sub RaiseError(ByVal Message As String)
        Trace.TraceError(Message)
    End Sub

End Class
