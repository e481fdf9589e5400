' Defines a single-method contract for applying an update to a SQL Server Compact database through
' a caller-supplied connection.
Imports System.Data.SqlServerCe

Namespace DatabaseUpdate
Friend Interface IDatabaseUpdate
  Sub Update(ByVal connection As SqlCeConnection)
End Interface
End Namespace
