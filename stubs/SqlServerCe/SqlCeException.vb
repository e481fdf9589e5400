' Stand-in for System.Data.SqlServerCe.SqlCeException (SQL Server Compact), written for this project: the error the
' replacement raises where SQL Server Compact would refuse (missing database file, unknown table or column).
Namespace System.Data.SqlServerCe
    Public NotInheritable Class SqlCeException
        Inherits DbException

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class
End Namespace
