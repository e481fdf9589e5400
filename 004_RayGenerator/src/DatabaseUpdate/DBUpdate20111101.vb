Imports System.Data.SqlServerCe


Namespace DatabaseUpdate
    ''' <summary>
    ''' Fourth upgrade step; it runs after DBUpdate20111019 and before DBUpdate20120215.
    ''' </summary>
    Friend Class DBUpdate20111101
        Implements IDatabaseUpdate

        Sub Update(connection As SqlCeConnection) Implements IDatabaseUpdate.Update
        End Sub
    End Class
End Namespace
