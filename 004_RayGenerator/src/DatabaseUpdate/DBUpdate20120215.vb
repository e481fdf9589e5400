Imports System.Data.SqlServerCe


Namespace DatabaseUpdate
    ''' <summary>
    ''' Fifth upgrade step; it runs after DBUpdate20111101 and before DBUpdate20120327.
    ''' </summary>
    Friend Class DBUpdate20120215
        Implements IDatabaseUpdate

        Sub Update(connection As SqlCeConnection) Implements IDatabaseUpdate.Update
        End Sub
    End Class
End Namespace
