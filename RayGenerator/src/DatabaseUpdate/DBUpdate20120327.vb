Imports System.Data.SqlServerCe


Namespace DatabaseUpdate
    ''' <summary>
    ''' Sixth upgrade step; it runs after DBUpdate20120215 and before DBUpdate20121030.
    ''' </summary>
    Friend Class DBUpdate20120327
        Implements IDatabaseUpdate

        Sub Update(connection As SqlCeConnection) Implements IDatabaseUpdate.Update
            ' Models of this date gained the kind of machine that measured it.
            DBUpdater.AddColumn(connection, "System", "MachineType", "INT")
        End Sub
    End Class
End Namespace
