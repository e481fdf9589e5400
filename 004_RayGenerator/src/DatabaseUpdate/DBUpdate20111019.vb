Imports System.Data.SqlServerCe


Namespace DatabaseUpdate
    ''' <summary>
    ''' Third upgrade step; it runs after DBUpdate20110906 and before DBUpdate20111101.
    ''' </summary>
    Friend Class DBUpdate20111019
        Implements IDatabaseUpdate

        Sub Update(connection As SqlCeConnection) Implements IDatabaseUpdate.Update
        End Sub
    End Class
End Namespace
