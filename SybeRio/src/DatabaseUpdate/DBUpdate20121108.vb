Imports System.Data.SqlServerCe

Namespace DatabaseUpdate
    ''' <summary>
    ''' Adds a GUID column to POIPointsTable in a transaction of its own and undoes it if the
    ''' statement fails.
    ''' </summary>
    Friend Class DBUpdate20121108
        Implements IDatabaseUpdate

        Public Sub Update(connection As SqlCeConnection) Implements IDatabaseUpdate.Update
            Dim trx As SqlCeTransaction = connection.BeginTransaction()
            Dim sqlCommand As SqlCeCommand = connection.CreateCommand()
            sqlCommand.Transaction = trx
            Try
                ' The newid() default gives existing rows a value, so the column can be declared
                ' NOT NULL on a table that already holds data.
                sqlCommand.CommandText = "ALTER TABLE POIPointsTable ADD GUID UNIQUEIDENTIFIER DEFAULT newid() NOT NULL"
                sqlCommand.ExecuteNonQuery()
                trx.Commit()
            Catch e As Exception
                trx.Rollback()
                ' Throwing here stops RiPointsUpdater before it records the new version, so the
                ' stored version stays at its old value.
                Throw New Exception("Convert RiPoints Database to 20121108: " & vbCrLf & e.Message)
            Finally
                sqlCommand.Dispose()
                trx.Dispose()
            End Try
        End Sub
    End Class
End Namespace
