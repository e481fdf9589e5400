' Declares an assembly-internal contract: each implementer updates a database through the given
' SqlCeConnection.
Imports System.Data.SqlServerCe

Namespace DatabaseUpdate

    Friend Interface IDatabaseUpdate

        Sub Update(ByVal connection As SqlCeConnection)

    End Interface

End Namespace
