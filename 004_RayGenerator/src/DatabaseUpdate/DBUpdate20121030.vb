Imports System.Data.SqlServerCe


Namespace DatabaseUpdate
    ''' <summary>
    ''' Last upgrade step; its name matches DBVERSION, which is written after it runs.
    ''' </summary>
    Friend Class DBUpdate20121030
        Implements IDatabaseUpdate

        Sub Update(connection As SqlCeConnection) Implements IDatabaseUpdate.Update
        End Sub
    End Class
End Namespace
