' Stand-in for System.Data.SqlServerCe.SqlCeTransaction (SQL Server Compact), written for this project: an SQLite
' transaction on the connection's database file.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe
    Public NotInheritable Class SqlCeTransaction
        Inherits DbTransaction

        Private mConnection As SqlCeConnection
        Private ReadOnly mIsolationLevel As IsolationLevel
        Friend Inner As SqliteTransaction

        Friend Sub New(ByVal connection As SqlCeConnection, ByVal inner As SqliteTransaction, ByVal isolationLevel As IsolationLevel)
            mConnection = connection
            Me.Inner = inner
            mIsolationLevel = isolationLevel
        End Sub

        Protected Overrides ReadOnly Property DbConnection() As DbConnection
            Get
                Return mConnection
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel() As IsolationLevel
            Get
                Return mIsolationLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            ' SQL Server Compact's SqlCeTransaction also has a Commit(CommitMode) overload that
            ' picks between immediate and deferred flushing to disk; this stub offers only the
            ' plain Commit and hands it straight to the SQLite transaction.
            Inner.Commit()
            mConnection = Nothing
        End Sub

        Public Overrides Sub Rollback()
            Inner.Rollback()
            mConnection = Nothing
        End Sub

        ''' <summary>Rolls back what was neither committed nor rolled back.</summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso Inner IsNot Nothing Then
                Inner.Dispose()
                Inner = Nothing
                mConnection = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
