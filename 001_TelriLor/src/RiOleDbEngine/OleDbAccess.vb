Imports System.Data.OleDb
Imports System.Data.SqlServerCe

Namespace Global.RiOleDbEngine

    ''' <summary>
    ''' An Access measurement database, read through the Jet OLE DB provider.
    ''' </summary>
    Friend Class OleDbAccess

        Private ReadOnly mDatabase As String
        Private ReadOnly mVersion As Integer

        Friend Sub New(ByVal Database As String, ByVal Version As Integer)
            mDatabase = Database
            mVersion = Version
        End Sub

        ''' <summary>
        ''' Writes the measurements of the Access database into NewDatabase, a new database of the
        ''' current single-file format made from the measurement template: every row of each table
        ''' the template has, column by column where the names match.
        ''' </summary>
        Friend Sub ConvertToSingleFileSchema(ByVal NewDatabase As String)
            If mVersion >= Sql4MeasurementDB.CurrentVersion Then
                Throw New InvalidOperationException(mDatabase & " is already a measurement database of the current format.")
            End If
            Dim template As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(OleDbAccess).Assembly.Location), "Data", TelriLor.ImageDBConversionModule.PM_MEASUREMENTDB_TEMPLATE)
            IO.File.Copy(template, NewDatabase, False)
            Using source As New OleDbConnection(TelriLor.ImageDBConversionModule.DBPROVIDER & mDatabase),
                  target As New SqlCeConnection(TelriLor.ImageDBConversionModule.CEPROVIDER & NewDatabase)
                source.Open()
                target.Open()
                For Each table As String In New String() {"Measurement", "ImageStats", "MeasurementSetup"}
                    CopyTable(source, target, table)
                Next
            End Using
        End Sub

        Private Shared Sub CopyTable(ByVal Source As OleDbConnection, ByVal Target As SqlCeConnection, ByVal Table As String)
            Dim rows As New DataTable
            Dim targetColumns As New DataTable
            Try
                Using adapter As New OleDbDataAdapter("SELECT * FROM [" & Table & "]", Source)
                    adapter.Fill(rows)
                End Using
            Catch ex As OleDbException
                ' The Access database has no such table.
                Return
            End Try
            Using adapter As New SqlCeDataAdapter()
                adapter.SelectCommand = TelriLor.SQL_DBClass.NewCommand(Target, "SELECT * FROM [" & Table & "] WHERE 1 = 0")
                adapter.Fill(targetColumns)
            End Using
            Dim columns As List(Of String) = rows.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).
                Where(Function(name) targetColumns.Columns.Contains(name)).ToList
            If columns.Count = 0 Then Return
            Using command As SqlCeCommand = TelriLor.SQL_DBClass.NewCommand(Target, "")
                command.CommandText = "INSERT INTO [" & Table & "] (" & String.Join(", ", columns.Select(Function(c) "[" & c & "]")) &
                                      ") VALUES (" & String.Join(", ", Enumerable.Range(0, columns.Count).Select(Function(i) "@p" & CStr(i))) & ")"
                For Each row As DataRow In rows.Rows
                    command.Parameters.Clear()
                    For i As Integer = 0 To columns.Count - 1
                        command.Parameters.AddWithValue("@p" & CStr(i), row(columns(i)))
                    Next
                    command.ExecuteNonQuery()
                Next
            End Using
        End Sub

    End Class

End Namespace
