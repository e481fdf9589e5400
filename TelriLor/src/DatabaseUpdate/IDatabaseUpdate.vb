' Declares a single contract for applying a database update through a given SQL Server Compact
' connection.
Imports System.Data.SqlServerCe

Namespace DatabaseUpdate

    Friend Interface IDatabaseUpdate

        Sub Update(connection As SqlCeConnection)

    End Interface

End Namespace
