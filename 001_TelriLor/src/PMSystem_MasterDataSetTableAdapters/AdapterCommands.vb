Imports System.Data.SqlServerCe

Namespace PMSystem_MasterDataSetTableAdapters

    ''' <summary>
    ''' The commands of the calibration table adapters whose designer code lost them: a command of a
    ''' text with one parameter per name (the parameter's source column is the name), and the
    ''' table mapping, insert, update and delete commands of a table with one key column.
    ''' </summary>
    Friend Module AdapterCommands

        Friend Function NewCommand(ByVal Connection As SqlCeConnection, ByVal Text As String, ByVal ParamArray Parameters() As String) As SqlCeCommand
            Dim command As New SqlCeCommand With {.Connection = Connection, .CommandText = Text, .CommandType = CommandType.Text}
            For Each name As String In Parameters
                command.Parameters.Add(New SqlCeParameter("@" & name, SqlDbType.Variant, 0, ParameterDirection.Input, True, 0, 0, name, DataRowVersion.Current, Nothing))
            Next
            Return command
        End Function

        ''' <summary>
        ''' Maps Columns of the table to the data set table of the same name (unless the adapter
        ''' has its mapping already), inserts every column
        ''' but Key (an identity when KeyIsIdentity, else inserted too), and updates and deletes by
        ''' the row's original Key.
        ''' </summary>
        Friend Sub SetUpAdapter(ByVal Adapter As SqlCeDataAdapter, ByVal Connection As SqlCeConnection, ByVal Table As String, ByVal Key As String, ByVal KeyIsIdentity As Boolean, ByVal Columns() As String)
            If Adapter.TableMappings.Count = 0 Then
                Dim mapping As New Global.System.Data.Common.DataTableMapping("Table", Table)
                For Each column As String In Columns
                    mapping.ColumnMappings.Add(column, column)
                Next
                Adapter.TableMappings.Add(mapping)
            End If
            Dim written() As String = If(KeyIsIdentity, Columns.Where(Function(column) column <> Key).ToArray, Columns)
            Dim names() As String = written.Select(Function(column) column.Replace(" ", "")).ToArray
            Adapter.InsertCommand = NewCommand(Connection, "INSERT INTO [" & Table & "] ([" & String.Join("], [", written) & "]) VALUES (@" & String.Join(", @", names) & ")")
            Adapter.UpdateCommand = NewCommand(Connection, "UPDATE [" & Table & "] SET " & String.Join(", ", written.Select(Function(column, i) "[" & column & "] = @" & names(i))) & " WHERE ([" & Key & "] = @Original_" & Key & ")")
            Adapter.DeleteCommand = NewCommand(Connection, "DELETE FROM [" & Table & "] WHERE ([" & Key & "] = @Original_" & Key & ")")
            For i As Integer = 0 To written.Length - 1
                Dim source As String = written(i)
                For Each command As SqlCeCommand In {Adapter.InsertCommand, Adapter.UpdateCommand}
                    command.Parameters.Add(New SqlCeParameter("@" & names(i), SqlDbType.Variant, 0, ParameterDirection.Input, True, 0, 0, source, DataRowVersion.Current, Nothing))
                Next
            Next
            For Each command As SqlCeCommand In {Adapter.UpdateCommand, Adapter.DeleteCommand}
                command.Parameters.Add(New SqlCeParameter("@Original_" & Key, SqlDbType.Variant, 0, ParameterDirection.Input, True, 0, 0, Key, DataRowVersion.Original, Nothing))
            Next
        End Sub

        ''' <summary>
        ''' Runs a command that changes the table, opening its connection for it when it is closed.
        ''' </summary>
        Friend Function Execute(ByVal Command As SqlCeCommand) As Integer
            Dim wasClosed As Boolean = Command.Connection.State = ConnectionState.Closed
            If wasClosed Then Command.Connection.Open()
            Try
                Return Command.ExecuteNonQuery()
            Finally
                If wasClosed Then Command.Connection.Close()
            End Try
        End Function

        ''' <summary>
        ''' The single value a query gives, its connection opened for it when closed.
        ''' </summary>
        Friend Function Scalar(ByVal Command As SqlCeCommand) As Object
            Dim wasClosed As Boolean = Command.Connection.State = ConnectionState.Closed
            If wasClosed Then Command.Connection.Open()
            Try
                Return Command.ExecuteScalar()
            Finally
                If wasClosed Then Command.Connection.Close()
            End Try
        End Function

    End Module

End Namespace
