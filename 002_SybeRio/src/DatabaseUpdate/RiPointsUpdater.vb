Imports System.Data.SqlServerCe

Namespace DatabaseUpdate
    ''' <summary>
    ''' DataBaseUpdate Sp class
    ''' </summary>
    ''' <remarks></remarks>
    Friend Class RiPointsUpdater
        ''' <summary>
        ''' Reports Current for any connection without querying it, and never assigns the ByRef
        ''' version argument.
        ''' </summary>
        Private Shared Function CheckDatabaseStatus(ByVal connection As System.Data.SqlServerCe.SqlCeConnection, ByRef version As Integer) As DatabaseStatus
            Return DatabaseStatus.Current
        End Function

        Private Enum DatabaseStatus
            Current = 0

            NeedsUpdate = 1

            Problem = 2

        End Enum
        Private Shared Sub UpdateVersion(ByVal version As Integer, ByVal connection As SqlCeConnection)
        End Sub

        ''' <summary>
        ''' Has an empty body, so calling it performs no status check and writes no version.
        ''' </summary>
        Public Shared Sub Update(ByVal connection As SqlCeConnection)
        End Sub
        Private Const SYSTEM_DBVERSION As Integer = 20121108

        ''' <summary>
        ''' The private constructor stops instances from being created, so all callable members are
        ''' reached through the class as Shared.
        ''' </summary>
        Private Sub New()
        End Sub
    End Class
End Namespace
