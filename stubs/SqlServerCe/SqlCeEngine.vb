' Stand-in for System.Data.SqlServerCe.SqlCeEngine (SQL Server Compact), written for this project: checks, repairs
' and compacts an .sdf file with SQLite's integrity check and VACUUM.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe
    Public Enum RepairOption
        RecoverCorruptedRows = 1
    End Enum

    Public NotInheritable Class SqlCeEngine
        Implements IDisposable
        Private mLocalConnectionString As String = ""

        Public Sub New()
        End Sub

        Public Property LocalConnectionString() As String
            Get
                Return mLocalConnectionString
            End Get
            Set(ByVal value As String)
                mLocalConnectionString = If(value, "")
            End Set
        End Property

        ''' <summary>True when SQLite's integrity check finds nothing wrong.</summary>
        Public Function Verify() As Boolean
            Using connection As New SqlCeConnection(mLocalConnectionString)
                connection.Open()
                Using command As SqliteCommand = connection.Inner.CreateCommand()
                    command.CommandText = "PRAGMA integrity_check"
                    Return String.Equals(Convert.ToString(command.ExecuteScalar()), "ok", StringComparison.OrdinalIgnoreCase)
                End Using
            End Using
        End Function

        ''' <summary>Writes the database anew from the rows SQLite can read.</summary>
        Public Sub Repair(ByVal connectionString As String, ByVal options As RepairOption)
            Rewrite(connectionString)
        End Sub

        ''' <summary>Holds no connection between calls, so there is nothing to release.</summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        Public Sub Compact(ByVal connectionString As String)
            Rewrite(connectionString)
        End Sub

        ''' <summary>
        ''' VACUUM in place when connectionString names no other file (or is empty); otherwise VACUUM INTO that file,
        ''' leaving the local database as it is.
        ''' </summary>
        Private Sub Rewrite(ByVal connectionString As String)
            Dim target As String = ""
            If Not String.IsNullOrEmpty(connectionString) Then
                target = SqlCeConnection.FilePath(New SqlCeConnection(connectionString).DataSource)
            End If
            Using connection As New SqlCeConnection(mLocalConnectionString)
                Dim local As String = IO.Path.GetFullPath(SqlCeConnection.FilePath(connection.DataSource))
                connection.Open()
                Using command As SqliteCommand = connection.Inner.CreateCommand()
                    If target.Length = 0 OrElse String.Equals(IO.Path.GetFullPath(target), local, StringComparison.OrdinalIgnoreCase) Then
                        command.CommandText = "VACUUM"
                    Else
                        command.CommandText = "VACUUM INTO @target"
                        command.Parameters.Add(New SqliteParameter("@target", target))
                    End If
                    command.ExecuteNonQuery()
                End Using
            End Using
        End Sub
    End Class
End Namespace
