' Table adapter of the ImageScalingCalibration table of the system master database (the image scaling calibrations).

Namespace PMSystem_MasterDataSetTableAdapters

    ''' <summary>
    ''' Moves rows of the ImageScalingCalibration table between the master SQL Server Compact
    ''' database and the typed data table. A row records when and with which lens set, lens
    ''' distortion and camera distance an image size and pixel count were measured, together with
    ''' column and row scale factors. A lazily created SqlCeDataAdapter holds the column mappings
    ''' and the insert, update and delete commands, and a one-entry command array holds the select.
    ''' All of them share the connection exposed by the Connection property. Fill and GetData read
    ''' through the select, and Update writes pending changes back matched on ID.
    ''' </summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),
     Global.System.ComponentModel.ToolboxItem(True),
     Global.System.ComponentModel.DataObjectAttribute(True)>
    Friend Class ImageScalingCalibrationTableAdapter
        Inherits Global.System.ComponentModel.Component

        ''' <summary>
        ''' Created by InitAdapter the first time Adapter is read; until then it is Nothing, so the
        ''' class always uses the property.
        ''' </summary>
        Private WithEvents _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter
        ''' <summary>
        ''' Set by the first read of Connection or by the setter; every command gets its connection
        ''' through the property instead.
        ''' </summary>
        Private _connection As Global.System.Data.SqlServerCe.SqlCeConnection
        ''' <summary>
        ''' Single slot, index 0, holding the select query; it is built on the first use of
        ''' CommandCollection.
        ''' </summary>
        Private _commandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand

        Public Sub New()
            MyBase.New()
            ' Starts True, so by default each Fill replaces the table's rows instead of adding to
            ' them.
            ClearBeforeFill = True
        End Sub

        Private ReadOnly Property Adapter() As Global.System.Data.SqlServerCe.SqlCeDataAdapter
            Get
                ' InitAdapter reads Connection, so this first access may also create the default
                ' connection.
                If _adapter Is Nothing Then InitAdapter()
                Return _adapter
            End Get
        End Property

        Friend Property Connection() As Global.System.Data.SqlServerCe.SqlCeConnection
            Get
                ' The default connection takes the master connection string from the application
                ' settings and is created closed; Fill and Update open and close it around their
                ' work.
                If _connection Is Nothing Then InitConnection()
                Return _connection
            End Get
            Set(ByVal value As Global.System.Data.SqlServerCe.SqlCeConnection)
                ' Assigning the field before touching Adapter makes a newly built adapter pick up
                ' this value rather than a default connection. Passing Nothing leaves the commands
                ' with no connection, while Connection then returns a freshly built default one.
                _connection = value
                If Adapter.InsertCommand IsNot Nothing Then Adapter.InsertCommand.Connection = value
                If Adapter.DeleteCommand IsNot Nothing Then Adapter.DeleteCommand.Connection = value
                If Adapter.UpdateCommand IsNot Nothing Then Adapter.UpdateCommand.Connection = value
                ' Reading CommandCollection builds the select if it is missing, so it is moved to
                ' the new connection too.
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
            ' "Table" is the name the adapter gives the first result set, so this directs the
            ' select's rows into ImageScalingCalibration. All ten columns keep their names, and a
            ' column added to the table needs an entry here as well as in the select, insert and
            ' update.
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "ImageScalingCalibration"
            tableMapping.ColumnMappings.Add("ID", "ID")
            tableMapping.ColumnMappings.Add("Description", "Description")
            tableMapping.ColumnMappings.Add("CalibratedDateTime", "CalibratedDateTime")
            tableMapping.ColumnMappings.Add("LensSetID", "LensSetID")
            tableMapping.ColumnMappings.Add("LensDistortionID", "LensDistortionID")
            tableMapping.ColumnMappings.Add("CameraDistance", "CameraDistance")
            tableMapping.ColumnMappings.Add("ImageSizeInMicrons", "ImageSizeInMicrons")
            tableMapping.ColumnMappings.Add("Pixels", "Pixels")
            tableMapping.ColumnMappings.Add("ScaleFactorCol", "ScaleFactorCol")
            tableMapping.ColumnMappings.Add("ScaleFactorRow", "ScaleFactorRow")
            _adapter.TableMappings.Add(tableMapping)
            _adapter.DeleteCommand = New Global.System.Data.SqlServerCe.SqlCeCommand()
            _adapter.DeleteCommand.Connection = Connection
            ' The record is found by ID alone, so concurrent edits to other columns do not prevent
            ' the delete. If no record matches, Update raises a DBConcurrencyException.
            _adapter.DeleteCommand.CommandText = "DELETE FROM [ImageScalingCalibration] WHERE ([ID] = @Original_ID)"
            ' Uses the row's Original ID, the one it was loaded with, so an edited ID still
            ' deletes the stored record.
            _adapter.DeleteCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Original_ID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "ID", Global.System.Data.DataRowVersion.Original, Nothing))
            _adapter.InsertCommand = New Global.System.Data.SqlServerCe.SqlCeCommand()
            _adapter.InsertCommand.Connection = Connection
            ' Sends nine columns and leaves ID to the database. Each @name here must match a
            ' parameter added below, and the generated ID is not read back into the row.
            _adapter.InsertCommand.CommandText = "INSERT INTO [ImageScalingCalibration] ([Description], [CalibratedDateTime], [LensSetID], [LensDistortionID], [CameraDistance], [ImageSizeInMicrons], [Pixels], [ScaleFactorCol], [ScaleFactorRow]) VALUES (@Description, @CalibratedDateTime, @LensSetID, @LensDistortionID, @CameraDistance, @ImageSizeInMicrons, @Pixels, @ScaleFactorCol, @ScaleFactorRow)"
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Description", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "Description", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@CalibratedDateTime", Global.System.Data.SqlDbType.DateTime, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "CalibratedDateTime", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@LensSetID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "LensSetID", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@LensDistortionID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "LensDistortionID", Global.System.Data.DataRowVersion.Current, Nothing))
            ' CameraDistance, ImageSizeInMicrons, Pixels and both scale factors are Real,
            ' single-precision, so values travel as Single and lose digits beyond about seven
            ' significant figures.
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@CameraDistance", Global.System.Data.SqlDbType.Real, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "CameraDistance", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ImageSizeInMicrons", Global.System.Data.SqlDbType.Real, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "ImageSizeInMicrons", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Pixels", Global.System.Data.SqlDbType.Real, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "Pixels", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ScaleFactorCol", Global.System.Data.SqlDbType.Real, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "ScaleFactorCol", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ScaleFactorRow", Global.System.Data.SqlDbType.Real, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "ScaleFactorRow", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand = New Global.System.Data.SqlServerCe.SqlCeCommand()
            _adapter.UpdateCommand.Connection = Connection
            ' All nine data columns come from the row's Current version, and only the WHERE key
            ' uses the Original one. For example, a row loaded with ID 12 whose ScaleFactorCol
            ' changes is written back to record 12 with every other column re-sent unchanged.
            _adapter.UpdateCommand.CommandText = "UPDATE [ImageScalingCalibration] SET [Description] = @Description, [CalibratedDateTime] = @CalibratedDateTime, [LensSetID] = @LensSetID, [LensDistortionID] = @LensDistortionID, [CameraDistance] = @CameraDistance, [ImageSizeInMicrons] = @ImageSizeInMicrons, [Pixels] = @Pixels, [ScaleFactorCol] = @ScaleFactorCol, [ScaleFactorRow] = @ScaleFactorRow WHERE ([ID] = @Original_ID)"
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Description", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "Description", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@CalibratedDateTime", Global.System.Data.SqlDbType.DateTime, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "CalibratedDateTime", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@LensSetID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "LensSetID", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@LensDistortionID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "LensDistortionID", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@CameraDistance", Global.System.Data.SqlDbType.Real, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "CameraDistance", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ImageSizeInMicrons", Global.System.Data.SqlDbType.Real, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "ImageSizeInMicrons", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Pixels", Global.System.Data.SqlDbType.Real, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "Pixels", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ScaleFactorCol", Global.System.Data.SqlDbType.Real, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "ScaleFactorCol", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@ScaleFactorRow", Global.System.Data.SqlDbType.Real, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "ScaleFactorRow", Global.System.Data.DataRowVersion.Current, Nothing))
            ' The tenth parameter of the update, and the only one that reads the Original version.
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Original_ID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "ID", Global.System.Data.DataRowVersion.Original, Nothing))
        End Sub

        Private Sub InitConnection()
            _connection = New Global.System.Data.SqlServerCe.SqlCeConnection()
            _connection.ConnectionString = Global.TelriLor.My.MySettings.Default.PMSystem_MasterConnectionString
        End Sub

        Private Sub InitCommandCollection()
            ' The bound 0 is the highest index, so the array has one element.
            _commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand(0) {}
            _commandCollection(0) = New Global.System.Data.SqlServerCe.SqlCeCommand()
            _commandCollection(0).Connection = Connection
            _commandCollection(0).CommandText = "SELECT [ID], [Description], [CalibratedDateTime], [LensSetID], [LensDistortionID], [CameraDistance], [ImageSizeInMicrons], [Pixels], [ScaleFactorCol], [ScaleFactorRow] FROM [ImageScalingCalibration]"
            _commandCollection(0).CommandType = Global.System.Data.CommandType.Text
        End Sub

        Public Overloads Overridable Function Fill(ByVal dataTable As PMSystem_MasterDataSet.ImageScalingCalibrationDataTable) As Integer
            ' SelectCommand is not assigned in InitAdapter, so it is attached here on every Fill.
            Adapter.SelectCommand = CommandCollection(0)
            ' With ClearBeforeFill False, rows whose primary key matches a held row refresh it if
            ' the table defines a key; other rows are appended. For example, 4 held rows and 4
            ' fetched rows with no key leave 8.
            If ClearBeforeFill Then dataTable.Clear()
            ' Returns how many rows were added or refreshed.
            Return Adapter.Fill(dataTable)
        End Function

        Public Overloads Overridable Function GetData() As PMSystem_MasterDataSet.ImageScalingCalibrationDataTable
            Adapter.SelectCommand = CommandCollection(0)
            Dim dataTable As New PMSystem_MasterDataSet.ImageScalingCalibrationDataTable()
            ' The table is new and empty, so ClearBeforeFill is irrelevant and Fill's row count is
            ' dropped.
            Adapter.Fill(dataTable)
            Return dataTable
        End Function

        Public Overloads Overridable Function Update(ByVal dataTable As PMSystem_MasterDataSet.ImageScalingCalibrationDataTable) As Integer
            ' Chooses the insert, update or delete command for each row from its RowState and
            ' returns the number of rows affected in total. A command that affects no rows throws
            ' DBConcurrencyException, and the rows processed before it remain saved.
            Return Adapter.Update(dataTable)
        End Function

    End Class

End Namespace
