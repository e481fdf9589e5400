' Contract for one update step applied through a given SQL Server Compact connection.
Imports System.Data.SqlServerCe

Namespace DatabaseUpdate
Friend Interface IDatabaseUpdate
    Sub Update(ByVal connection As SqlCeConnection)
End Interface
End Namespace
