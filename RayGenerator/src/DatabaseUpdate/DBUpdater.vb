Imports System.Data.SqlServerCe


Namespace DatabaseUpdate
    ''' <summary>
    ''' Keeps track of which updates have been made to our database
    ''' </summary>
    Friend Class DBUpdater

        ''' <summary>
        ''' Must equal the last step's number. Any stored value that differs, lower or higher,
        ''' counts as needing an update.
        ''' </summary>
        Private Const DBVERSION As Integer = 20121030

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Updates the database
        ''' </summary>
        ''' <param name="connection"></param>
        Public Shared Sub Update(connection As SqlCeConnection)

            Dim version As Integer = Nothing
            ' Only NeedsUpdate does anything; Current and Problem leave the database as it is.
            Select Case CheckDatabaseStatus(connection, version)
                Case DatabaseStatus.NeedsUpdate
                    ' All seven steps run whatever the stored version is, so each must cope with a
                    ' database that already has its change.
                    Dim dbUpdate As IDatabaseUpdate = New DBUpdate20110831()
                    dbUpdate.Update(connection)

                    dbUpdate = New DBUpdate20110906()
                    dbUpdate.Update(connection)

                    dbUpdate = New DBUpdate20111019()
                    dbUpdate.Update(connection)

                    dbUpdate = New DBUpdate20111101()
                    dbUpdate.Update(connection)

                    dbUpdate = New DBUpdate20120215()
                    dbUpdate.Update(connection)

                    dbUpdate = New DBUpdate20120327()
                    dbUpdate.Update(connection)

                    dbUpdate = New DBUpdate20121030()
                    dbUpdate.Update(connection)

                    ' Written only after every step returns; if one throws, the old number stays
                    ' and all steps run again next time.
                    UpdateVersion(DBVERSION, connection)
            End Select
        End Sub

        Private Shared Sub UpdateVersion(version As Integer, connection As SqlCeConnection)
            'Update database version
            Using command As SqlCeCommand = connection.CreateCommand()
                ' With no WHERE clause, every row in DBVersion gets the new number.
                command.CommandText = "UPDATE DBVersion SET DatabaseVersion=@Version"
                command.Parameters.AddWithValue("Version", version)
                command.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Checks whether or not a database update is needed
        ''' </summary>
        ''' <param name="connection"></param>
        ''' <param name="version">Current databse version number</param>
        ''' <returns></returns>
        Private Shared Function CheckDatabaseStatus(connection As SqlCeConnection, ByRef version As Integer) As DatabaseStatus
            Try
                'We get the current database version
                Using command As SqlCeCommand = connection.CreateCommand()
                    command.CommandText = "SELECT DatabaseVersion FROM DBVERSION"
                    ' No rows gives 0 and so NeedsUpdate; a NULL value throws and becomes Problem.
                    version = Convert.ToInt32(command.ExecuteScalar())

                    If version <> DBVERSION Then
                        Return DatabaseStatus.NeedsUpdate
                    Else
                        Return DatabaseStatus.Current
                    End If
                End Using
            Catch
                ' Any failure, such as a missing table, is returned as Problem instead of thrown.
                Return DatabaseStatus.Problem
            End Try
        End Function

        ''' <summary>
        ''' Adds the column (NULL in the rows there are) unless the table has it already, so a step can run
        ''' again on a database it has updated.
        ''' </summary>
        Friend Shared Sub AddColumn(connection As SqlCeConnection, table As String, column As String, type As String)
            Using command As SqlCeCommand = connection.CreateCommand()
                command.CommandText = "SELECT COUNT(*) FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = @Table AND COLUMN_NAME = @Column"
                command.Parameters.AddWithValue("Table", table)
                command.Parameters.AddWithValue("Column", column)
                If Convert.ToInt32(command.ExecuteScalar()) > 0 Then Return
            End Using
            Using command As SqlCeCommand = connection.CreateCommand()
                command.CommandText = "ALTER TABLE [" & table & "] ADD [" & column & "] " & type
                command.ExecuteNonQuery()
            End Using
        End Sub

        Private Enum DatabaseStatus
            Current
            NeedsUpdate
            Problem
        End Enum
    End Class
End Namespace
