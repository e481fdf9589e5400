Imports System.Data.SqlServerCe


Namespace DatabaseUpdate
    ''' <summary>
    ''' Fourth upgrade step; it runs after DBUpdate20111019 and before DBUpdate20120215.
    ''' </summary>
    Friend Class DBUpdate20111101
        Implements IDatabaseUpdate

        Sub Update(connection As SqlCeConnection) Implements IDatabaseUpdate.Update
            ' Models of this date gained the colour rendering index of each view.
            DBUpdater.AddColumn(connection, "Measurement", "CRI", "REAL")
        End Sub
    End Class
End Namespace
