Imports System.Data.SqlServerCe

Namespace DatabaseUpdate
    Friend Class RiPointsUpdater
        ''' <summary>
        ''' Target schema version, written both as the default and as the value of
        ''' DatabaseInfo.DatabaseVer; it matches the date of the last update queued in Update.
        ''' </summary>
        Private Const SYSTEM_DBVERSION As Integer = 20121108

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Leaves the connection open if no update is needed, and closed after updates have been
        ''' applied.
        ''' </summary>
        Public Shared Sub Update(connection As SqlCeConnection)
            If connection.State = ConnectionState.Open Then
            ElseIf connection.State = ConnectionState.Closed Then
                connection.Open()
            ElseIf connection.State = ConnectionState.Broken Then
                ' A broken connection has to be closed before Open can be called on it again.
                connection.Close()
                connection.Open()
            End If

            Dim dbVersion As Integer
            Dim rval As DatabaseStatus = CheckDatabaseStatus(connection, dbVersion)
            Select Case rval
                Case DatabaseStatus.Current
                ' Problem means the version was read but parsed to 0; like Current, nothing is
                ' changed.
                Case DatabaseStatus.Problem

                Case Else
                    Dim updates As New List(Of IDatabaseUpdate)
                    ' Updates are queued oldest first and run in that order; for example version
                    ' 20110426 queues only DBUpdate20121108, while version 0 queues both.
                    If dbVersion < 20110426 Then
                        updates.Add(New DBUpdate20110426())
                    End If
                    If dbVersion < SYSTEM_DBVERSION Then
                        updates.Add(New DBUpdate20121108())
                    End If
                    For Each upd As IDatabaseUpdate In updates
                        upd.Update(connection)
                    Next
                    ' Runs only after every update has succeeded, because a failing update throws
                    ' out of the loop before this line.
                    UpdateVersion(SYSTEM_DBVERSION, connection)
                    connection.Close()
            End Select
        End Sub

        Private Shared Sub UpdateVersion(version As Integer, connection As SqlCeConnection)
            Using command As SqlCeCommand = connection.CreateCommand()
                ' The version is kept in the column default, which is what CheckDatabaseStatus
                ' reads back; the UPDATE then sets existing rows to the same number.
                command.CommandText = "ALTER TABLE DatabaseInfo ALTER COLUMN DatabaseVer SET DEFAULT " & version.ToString()
                command.ExecuteNonQuery()
                command.CommandText = "UPDATE DatabaseInfo SET DatabaseVer = " & version.ToString()
                command.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Strips the parentheses from the column default and parses it, so "(20110426)" gives
        ''' 20110426 and NeedsUpdate. Any failure (no such column, no row, text that isn't a number)
        ''' sets version 0 and returns NeedsUpdate, so every update runs. A parsed 0 returns
        ''' Problem.
        ''' </summary>
        Private Shared Function CheckDatabaseStatus(connection As SqlCeConnection, ByRef version As Integer) As DatabaseStatus
            Dim dbVer As Integer = 0
            Using cmd As SqlCeCommand = connection.CreateCommand()
                cmd.CommandText = "SELECT column_default FROM information_schema.columns WHERE TABLE_NAME = 'DatabaseInfo' AND COLUMN_NAME = 'DatabaseVer' "
                Try
                    Dim defaultvalue As String = CStr(cmd.ExecuteScalar())
                    defaultvalue = defaultvalue.Replace("(", "")
                    defaultvalue = defaultvalue.Replace(")", "")
                    dbVer = Convert.ToInt32(defaultvalue)
                Catch e As Exception
                    version = 0
                    Return DatabaseStatus.NeedsUpdate
                End Try
            End Using
            version = dbVer
            If dbVer <> 0 Then
                ' A version above SYSTEM_DBVERSION also counts as Current.
                If dbVer < SYSTEM_DBVERSION Then
                    Return DatabaseStatus.NeedsUpdate
                End If
                Return DatabaseStatus.Current
            Else
                Return DatabaseStatus.Problem
            End If
        End Function

        Private Enum DatabaseStatus
            Current
            NeedsUpdate
            Problem
        End Enum
    End Class
End Namespace
