Imports System.Data.SqlServerCe

Namespace PMSystem_MasterDataSetTableAdapters

    ''' <summary>
    ''' Running a calibration table adapter's own commands (see TableAdapterCommands for making
    ''' them).
    ''' </summary>
    Friend Module AdapterCommands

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
