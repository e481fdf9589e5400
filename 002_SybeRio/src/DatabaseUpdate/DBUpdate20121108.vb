Imports System.Data.SqlServerCe
Imports System.Data.Sql

Namespace DatabaseUpdate
    Friend Class DBUpdate20121108
        Implements IDatabaseUpdate

        ''' <summary>
        ''' Meets the IDatabaseUpdate contract with an empty body, so calling it changes nothing on
        ''' the connection.
        ''' </summary>
        Public Sub Update(ByVal connection As System.Data.SqlServerCe.SqlCeConnection) Implements IDatabaseUpdate.Update
        End Sub
    End Class
End Namespace
