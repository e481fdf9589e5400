' Table adapter of the ColorCalibrations table of the system master database (the color calibrations).

Namespace PMSystem_MasterDataSetTableAdapters

    ''' <summary>
    ''' Loads, saves and removes rows of the ColorCalibrations table in the master SQL Server
    ''' Compact database through one SqlCeDataAdapter. The adapter, the connection and the single
    ''' select command are each built the first time they are needed, and every command gets its
    ''' connection from the Connection property. Replacing Connection therefore moves all of them at
    ''' once. Fill and GetData point the adapter at the select command before reading. Update sends
    ''' each added, changed or deleted row through the insert, update or delete command that
    ''' InitAdapter builds. Stored records are matched on ID alone, using the value the row had when
    ''' it was loaded.
    ''' </summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),
     Global.System.ComponentModel.ToolboxItem(True),
     Global.System.ComponentModel.DataObjectAttribute(True)>
    Friend Class ColorCalibrationsTableAdapter
        Inherits Global.System.ComponentModel.Component

        ''' <summary>
        ''' Stays Nothing until the Adapter property first calls InitAdapter, so code in this class
        ''' reaches it through Adapter and never through the field.
        ''' </summary>
        Private WithEvents _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter
        ''' <summary>
        ''' Nothing until Connection is first read or a caller assigns a connection; the commands
        ''' take their connection from the Connection property, not from this field.
        ''' </summary>
        Private _connection As Global.System.Data.SqlServerCe.SqlCeConnection
        ''' <summary>
        ''' One-element array whose only entry, index 0, is the select query; it is built on the
        ''' first use of CommandCollection.
        ''' </summary>
        Private _commandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand

        Public Sub New()
            MyBase.New()
            ' Defaults to True, so Fill first empties the target table and afterwards holds only
            ' what the database returned.
            ClearBeforeFill = True
        End Sub

        Private ReadOnly Property Adapter() As Global.System.Data.SqlServerCe.SqlCeDataAdapter
            Get
                ' InitAdapter reads Connection, so the first access here also creates the default
                ' connection when none has been assigned.
                If _adapter Is Nothing Then InitAdapter()
                Return _adapter
            End Get
        End Property

        Friend Property Connection() As Global.System.Data.SqlServerCe.SqlCeConnection
            Get
                ' The default connection uses the master connection string from the application
                ' settings and is not opened here; the data adapter opens and closes it around
                ' each Fill or Update.
                If _connection Is Nothing Then InitConnection()
                Return _connection
            End Get
            Set(ByVal value As Global.System.Data.SqlServerCe.SqlCeConnection)
                ' The field is set before Adapter is touched, so if the adapter does not exist
                ' yet, InitAdapter binds its commands to this value instead of building a default
                ' connection. Assigning Nothing leaves the commands with no connection, while a
                ' later read of Connection returns a default one built from the settings.
                _connection = value
                If Adapter.InsertCommand IsNot Nothing Then Adapter.InsertCommand.Connection = value
                If Adapter.DeleteCommand IsNot Nothing Then Adapter.DeleteCommand.Connection = value
                If Adapter.UpdateCommand IsNot Nothing Then Adapter.UpdateCommand.Connection = value
                ' Iterating CommandCollection builds the select command if it is missing, so it
                ' too ends up on the new connection.
                For Each command As Global.System.Data.SqlServerCe.SqlCeCommand In CommandCollection
                    command.Connection = value
                Next
            End Set
        End Property

        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand()
            Get
                If _commandCollection Is Nothing Then InitCommandCollection()
                Return _commandCollection
            End Get
        End Property

        Public Property ClearBeforeFill() As Boolean

        Private Sub InitAdapter()
            _adapter = New Global.System.Data.SqlServerCe.SqlCeDataAdapter()
            Dim tableMapping As New Global.System.Data.Common.DataTableMapping()
            ' "Table" is the name the data adapter gives the first result set of a fill, so this
            ' mapping sends the select's rows into ColorCalibrations; each column keeps its own
            ' name.
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "ColorCalibrations"
            tableMapping.ColumnMappings.Add("ID", "ID")
            tableMapping.ColumnMappings.Add("Description", "Description")
            tableMapping.ColumnMappings.Add("CalibrationType", "CalibrationType")
            tableMapping.ColumnMappings.Add("CameraID", "CameraID")
            tableMapping.ColumnMappings.Add("CalibrationDate", "CalibrationDate")
            tableMapping.ColumnMappings.Add("Notes", "Notes")
            _adapter.TableMappings.Add(tableMapping)
            _adapter.DeleteCommand = New Global.System.Data.SqlServerCe.SqlCeCommand()
            _adapter.DeleteCommand.Connection = Connection
            ' Matches on the key only, so a record is deleted even if its other columns changed in
            ' the database after it was read. If no row is affected, Update raises a
            ' DBConcurrencyException.
            _adapter.DeleteCommand.CommandText = "DELETE FROM [ColorCalibrations] WHERE ([ID] = @Original_ID)"
            _adapter.DeleteCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Original_ID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "ID", Global.System.Data.DataRowVersion.Original, Nothing))
            _adapter.InsertCommand = New Global.System.Data.SqlServerCe.SqlCeCommand()
            _adapter.InsertCommand.Connection = Connection
            ' ID is not sent, so the database supplies it. No query reads it back, so the new
            ' row's ID in the data table is not refreshed.
            _adapter.InsertCommand.CommandText = "INSERT INTO [ColorCalibrations] ([Description], [CalibrationType], [CameraID], [CalibrationDate], [Notes]) VALUES (@Description, @CalibrationType, @CameraID, @CalibrationDate, @Notes)"
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Description", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "Description", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@CalibrationType", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "CalibrationType", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@CameraID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "CameraID", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@CalibrationDate", Global.System.Data.SqlDbType.DateTime, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "CalibrationDate", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Notes", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "Notes", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand = New Global.System.Data.SqlServerCe.SqlCeCommand()
            _adapter.UpdateCommand.Connection = Connection
            ' SET values come from each row's Current version and the WHERE key from its Original
            ' version. For example, a row loaded with ID 7 and then given new Notes writes those
            ' Notes to record 7.
            _adapter.UpdateCommand.CommandText = "UPDATE [ColorCalibrations] SET [Description] = @Description, [CalibrationType] = @CalibrationType, [CameraID] = @CameraID, [CalibrationDate] = @CalibrationDate, [Notes] = @Notes WHERE ([ID] = @Original_ID)"
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Description", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "Description", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@CalibrationType", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "CalibrationType", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@CameraID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "CameraID", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@CalibrationDate", Global.System.Data.SqlDbType.DateTime, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "CalibrationDate", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Notes", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "Notes", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Original_ID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "ID", Global.System.Data.DataRowVersion.Original, Nothing))
        End Sub

        Private Sub InitConnection()
            _connection = New Global.System.Data.SqlServerCe.SqlCeConnection()
            _connection.ConnectionString = Global.TelriLor.My.MySettings.Default.PMSystem_MasterConnectionString
        End Sub

        Private Sub InitCommandCollection()
            ' The bound (0) is the upper index, which gives an array with exactly one slot.
            _commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand(0) {}
            _commandCollection(0) = New Global.System.Data.SqlServerCe.SqlCeCommand()
            _commandCollection(0).Connection = Connection
            _commandCollection(0).CommandText = "SELECT [ID], [Description], [CalibrationType], [CameraID], [CalibrationDate], [Notes] FROM [ColorCalibrations]"
            _commandCollection(0).CommandType = Global.System.Data.CommandType.Text
        End Sub

        Public Overloads Overridable Function Fill(ByVal dataTable As PMSystem_MasterDataSet.ColorCalibrationsDataTable) As Integer
            ' InitAdapter never sets SelectCommand, so every read assigns it here first.
            Adapter.SelectCommand = CommandCollection(0)
            ' With ClearBeforeFill off, fetched rows are merged into rows with the same primary
            ' key if the data table defines one; otherwise they are appended. For example, 5 held
            ' rows plus 3 fetched rows with no key give 8 rows.
            If ClearBeforeFill Then dataTable.Clear()
            ' Returns the number of rows added or refreshed.
            Return Adapter.Fill(dataTable)
        End Function

        Public Overloads Overridable Function GetData() As PMSystem_MasterDataSet.ColorCalibrationsDataTable
            Adapter.SelectCommand = CommandCollection(0)
            Dim dataTable As New PMSystem_MasterDataSet.ColorCalibrationsDataTable()
            ' The new table starts empty, so ClearBeforeFill does not matter here, and the row
            ' count that Fill returns is discarded.
            Adapter.Fill(dataTable)
            Return dataTable
        End Function

        Public Overloads Overridable Function Update(ByVal dataTable As PMSystem_MasterDataSet.ColorCalibrationsDataTable) As Integer
            ' Applies the insert, update or delete command to each row according to its RowState
            ' and returns the total number of rows affected. A command that affects no rows stops
            ' the pass with a DBConcurrencyException, and the rows handled before it stay saved.
            Return Adapter.Update(dataTable)
        End Function

    End Class

End Namespace
