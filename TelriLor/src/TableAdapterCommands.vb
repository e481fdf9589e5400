Imports System.Data.SqlServerCe

''' <summary>
''' The commands of the measurement database's table adapters, made from the columns of their
''' tables: each value is a parameter named after its column (@Column) and typed after it.
''' </summary>
Friend Module TableAdapterCommands

    Private Function ColumnType(ByVal Type As Type) As SqlDbType
        Select Case Type.GetTypeCode(Type)
            Case TypeCode.Int32 : Return SqlDbType.Int
            Case TypeCode.Int16 : Return SqlDbType.SmallInt
            Case TypeCode.Single : Return SqlDbType.Real
            Case TypeCode.Double : Return SqlDbType.Float
            Case TypeCode.Boolean : Return SqlDbType.Bit
            Case TypeCode.DateTime : Return SqlDbType.DateTime
            Case TypeCode.String : Return SqlDbType.NText
            Case Else : Return SqlDbType.Image
        End Select
    End Function

    ''' <summary>
    ''' A command with one parameter for each of the named columns of Table, in that order.
    ''' </summary>
    Friend Function Command(ByVal Text As String, ByVal Connection As SqlCeConnection, ByVal Table As DataTable, ByVal ParamArray Columns() As String) As SqlCeCommand
        Dim result As New SqlCeCommand With {.CommandText = Text, .CommandType = CommandType.Text, .Connection = Connection}
        For Each column As String In Columns
            result.Parameters.Add("@" & column, ColumnType(Table.Columns(column).DataType), 0, column)
        Next
        Return result
    End Function

    ''' <summary>
    ''' The insert (which reads back the new key), update and delete commands of Adapter for the
    ''' columns of Table but the key and the Excluded ones.
    ''' </summary>
    Friend Sub SetUpdateCommands(ByVal Adapter As SqlCeDataAdapter, ByVal Connection As SqlCeConnection, ByVal Table As DataTable, ByVal Key As String, ByVal ParamArray Excluded() As String)
        Dim columns() As String = Table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).Where(Function(c) c <> Key AndAlso Not Excluded.Contains(c)).ToArray
        Dim name As String = "[" & Table.TableName & "]"
        Adapter.InsertCommand = Command("INSERT INTO " & name & " ([" & String.Join("], [", columns) & "]) VALUES (@" & String.Join(", @", columns) & "); " &
                                        "SELECT [" & Key & "] FROM " & name & " WHERE [" & Key & "] = @@IDENTITY", Connection, Table, columns)
        Adapter.UpdateCommand = Command("UPDATE " & name & " SET " & String.Join(", ", columns.Select(Function(c) "[" & c & "] = @" & c)) & " WHERE [" & Key & "] = @" & Key,
                                        Connection, Table, columns.Concat({Key}).ToArray)
        Adapter.DeleteCommand = Command("DELETE FROM " & name & " WHERE [" & Key & "] = @" & Key, Connection, Table, Key)
    End Sub

End Module
