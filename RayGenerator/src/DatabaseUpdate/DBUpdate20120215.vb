Imports System.Data.SqlServerCe


Namespace DatabaseUpdate
    ''' <summary>
    ''' Fifth upgrade step; it runs after DBUpdate20111101 and before DBUpdate20120327.
    ''' </summary>
    Friend Class DBUpdate20120215
        Implements IDatabaseUpdate

        Sub Update(connection As SqlCeConnection) Implements IDatabaseUpdate.Update
            ' Models of this date gained the watermark of the model.
            DBUpdater.AddColumn(connection, "System", "Watermark", "INT")
        End Sub
    End Class
End Namespace
