Imports System.Data.SqlServerCe


Namespace DatabaseUpdate
    ''' <summary>
    ''' First of the seven upgrade steps that DBUpdater.Update runs in order.
    ''' </summary>
    Friend Class DBUpdate20110831
        Implements IDatabaseUpdate

        Sub Update(connection As SqlCeConnection) Implements IDatabaseUpdate.Update
        End Sub
    End Class
End Namespace
