Imports System.Data.SqlServerCe

''' <summary>
''' Builds one record of a generic calibration table: its name, the values set one at a time
''' (Value_Name and UpdateValue, taken by Associateid when UpdateChanged is set), and its tie to the
''' base record of the calibration.
''' </summary>
Friend Class Namevalues

    ''' <summary>The values taken so far: a name, then its value, and so on.</summary>
    Friend pmarr() As String = {}
    ''' <summary>Number of the generic table the record goes to (SQL_DBClass.GenericTable).</summary>
    Friend tableobj As Integer
    ''' <summary>Number of the table the record's values go to.</summary>
    Friend valueobj As Integer
    ''' <summary>The record's name.</summary>
    Friend UpdateName As String = ""
    Friend Value_Name As String = ""
    Friend UpdateValue As Object
    Friend UpdateChanged As Boolean
    ''' <summary>The table and record the calibration's base record is tied to.</summary>
    Friend AssocTable As Integer
    Friend Associd As Integer
    ''' <summary>The kind of database object the base record describes.</summary>
    Friend DBOvalue As Integer
    ''' <summary>Id of the record last written.</summary>
    Friend Id As Integer

    ''' <summary>
    ''' Takes the pending value, if UpdateChanged is set. On the base calibration table it then
    ''' writes the base record of the record last written, tied to AssocTable and Associd.
    ''' </summary>
    Friend Sub Associateid()
        If UpdateChanged Then
            Dim size As Integer = pmarr.Length
            ReDim Preserve pmarr(size + 1)
            pmarr(size) = Value_Name
            pmarr(size + 1) = CStr(UpdateValue)
            UpdateChanged = False
        End If
        If tableobj = SQL_DBClass.GenericTable.CalibrationBase AndAlso Id <> 0 Then
            Using connection As SqlCeConnection = SQL_DBClass.OpenConnection()
                Using command As SqlCeCommand = SQL_DBClass.NewCommand(connection, "DELETE FROM [CalibrationBase] WHERE [Id] = @Id")
                    command.Parameters.AddWithValue("@Id", CStr(Id))
                    command.ExecuteNonQuery()
                End Using
                Using command As SqlCeCommand = SQL_DBClass.NewCommand(connection, "INSERT INTO [CalibrationBase] ([Id], [TableNumber], [AssocTable], [AssocID], [ObjectType]) VALUES (@Id, @TableNumber, @AssocTable, @AssocID, @ObjectType)")
                    command.Parameters.AddWithValue("@Id", CStr(Id))
                    command.Parameters.AddWithValue("@TableNumber", valueobj)
                    command.Parameters.AddWithValue("@AssocTable", AssocTable)
                    command.Parameters.AddWithValue("@AssocID", Associd)
                    command.Parameters.AddWithValue("@ObjectType", DBOvalue)
                    command.ExecuteNonQuery()
                End Using
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Writes a record named UpdateName with the values taken into the table tableobj, and keeps
    ''' its Id.
    ''' </summary>
    Friend Sub PMEngineupdate()
        Dim table As String = CType(tableobj, SQL_DBClass.GenericTable).ToString
        Dim columns As New List(Of String) From {"[Name]"}
        Dim values As New List(Of String) From {"@Name"}
        Using connection As SqlCeConnection = SQL_DBClass.OpenConnection()
            Using command As SqlCeCommand = SQL_DBClass.NewCommand(connection, "")
                command.Parameters.AddWithValue("@Name", UpdateName)
                For i As Integer = 0 To pmarr.Length \ 2 - 1
                    columns.Add("[" & pmarr(2 * i) & "]")
                    values.Add("@p" & CStr(i))
                    command.Parameters.AddWithValue("@p" & CStr(i), pmarr(2 * i + 1))
                Next
                command.CommandText = "INSERT INTO [" & table & "] (" & String.Join(", ", columns) & ") VALUES (" & String.Join(", ", values) & ")"
                command.ExecuteNonQuery()
            End Using
            Using command As SqlCeCommand = SQL_DBClass.NewCommand(connection, "SELECT MAX([Id]) FROM [" & table & "]")
                Id = Convert.ToInt32(command.ExecuteScalar())
            End Using
        End Using
    End Sub

End Class
