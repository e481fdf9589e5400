' Table adapter of the StepFieldImage table of the calibration help database (the help picture of each field of each calibration wizard step).

Namespace RiCalibrationDataSetTableAdapters

    ''' <summary>
    ''' Reads and writes the StepFieldImage table of the calibration help database, a SQL Server
    ''' Compact file reached through the UserCalibrationConnectionString setting, into
    ''' RiCalibrationDataSet.StepFieldImageDataTable. The adapter, its connection and its one SELECT
    ''' command are created lazily the first time they are needed. Assigning Connection beforehand
    ''' makes all of them use the assigned connection. Fill and GetData load every row, and Update
    ''' pushes back inserts, edits and deletes, each located by the StepID and StepFieldName pair.
    ''' </summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),
     Global.System.ComponentModel.ToolboxItem(True),
     Global.System.ComponentModel.DataObjectAttribute(True)>
    Friend Class StepFieldImageTableAdapter
        Inherits Global.System.ComponentModel.Component

        ''' <summary>
        ''' Built on the first read of Adapter; carries the column mapping and the change commands,
        ''' while Fill and GetData attach the select command.
        ''' </summary>
        Private WithEvents _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter
        Private _connection As Global.System.Data.SqlServerCe.SqlCeConnection
        ''' <summary>
        ''' Holds the single SELECT command once InitCommandCollection has run.
        ''' </summary>
        Private _commandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand

        Public Sub New()
            MyBase.New()
            ' Fill empties the target table first unless this is turned off.
            ClearBeforeFill = True
        End Sub

        Private ReadOnly Property Adapter() As Global.System.Data.SqlServerCe.SqlCeDataAdapter
            Get
                If _adapter Is Nothing Then InitAdapter()
                Return _adapter
            End Get
        End Property

        Friend Property Connection() As Global.System.Data.SqlServerCe.SqlCeConnection
            Get
                If _connection Is Nothing Then InitConnection()
                Return _connection
            End Get
            Set(ByVal value As Global.System.Data.SqlServerCe.SqlCeConnection)
                ' Set before Adapter and CommandCollection are read, because those reads may build
                ' the commands through Connection, and the commands must pick up this value rather
                ' than make a connection from settings.
                _connection = value
                If Adapter.InsertCommand IsNot Nothing Then Adapter.InsertCommand.Connection = value
                If Adapter.DeleteCommand IsNot Nothing Then Adapter.DeleteCommand.Connection = value
                If Adapter.UpdateCommand IsNot Nothing Then Adapter.UpdateCommand.Connection = value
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

        ''' <summary>
        ''' With False, Fill merges: a fetched row whose StepID and StepFieldName match a row
        ''' already in the table overwrites that row's values instead of being added again.
        ''' </summary>
        Public Property ClearBeforeFill() As Boolean

        Private Sub InitAdapter()
            _adapter = New Global.System.Data.SqlServerCe.SqlCeDataAdapter()
            Dim tableMapping As New Global.System.Data.Common.DataTableMapping()
            ' Routes the adapter's first result set, named Table by default, to StepFieldImage,
            ' with each column under its own name.
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "StepFieldImage"
            tableMapping.ColumnMappings.Add("StepID", "StepID")
            tableMapping.ColumnMappings.Add("StepFieldName", "StepFieldName")
            tableMapping.ColumnMappings.Add("Image", "Image")
            _adapter.TableMappings.Add(tableMapping)
            _adapter.DeleteCommand = New Global.System.Data.SqlServerCe.SqlCeCommand()
            _adapter.DeleteCommand.Connection = Connection
            ' Both key parts come from the Original row version, so a record is found by the key
            ' it was loaded with.
            _adapter.DeleteCommand.CommandText = "DELETE FROM [StepFieldImage] WHERE ([StepID] = @Original_StepID) AND ([StepFieldName] = @Original_StepFieldName)"
            _adapter.DeleteCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Original_StepID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "StepID", Global.System.Data.DataRowVersion.Original, Nothing))
            _adapter.DeleteCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Original_StepFieldName", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "StepFieldName", Global.System.Data.DataRowVersion.Original, Nothing))
            _adapter.InsertCommand = New Global.System.Data.SqlServerCe.SqlCeCommand()
            _adapter.InsertCommand.Connection = Connection
            ' Both key parts are sent with the picture, so a new row must have StepID and
            ' StepFieldName set before Update.
            _adapter.InsertCommand.CommandText = "INSERT INTO [StepFieldImage] ([StepID], [StepFieldName], [Image]) VALUES (@StepID, @StepFieldName, @Image)"
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@StepID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "StepID", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@StepFieldName", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "StepFieldName", Global.System.Data.DataRowVersion.Current, Nothing))
            ' Sent as the Image SQL type, the binary type that carries the Byte() column.
            _adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Image", Global.System.Data.SqlDbType.Image, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "Image", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand = New Global.System.Data.SqlServerCe.SqlCeCommand()
            _adapter.UpdateCommand.Connection = Connection
            ' The key columns are also SET from Current values, so editing StepID or StepFieldName
            ' in memory renames the stored record, which the WHERE clause still finds through the
            ' Original values.
            _adapter.UpdateCommand.CommandText = "UPDATE [StepFieldImage] SET [StepID] = @StepID, [StepFieldName] = @StepFieldName, [Image] = @Image WHERE ([StepID] = @Original_StepID) AND ([StepFieldName] = @Original_StepFieldName)"
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@StepID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "StepID", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@StepFieldName", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "StepFieldName", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Image", Global.System.Data.SqlDbType.Image, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "Image", Global.System.Data.DataRowVersion.Current, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Original_StepID", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "StepID", Global.System.Data.DataRowVersion.Original, Nothing))
            _adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Original_StepFieldName", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, False, 0, 0, "StepFieldName", Global.System.Data.DataRowVersion.Original, Nothing))
        End Sub

        Private Sub InitConnection()
            _connection = New Global.System.Data.SqlServerCe.SqlCeConnection()
            ' StepFieldTableAdapter uses the same setting, but each adapter makes its own
            ' connection object unless one is assigned.
            _connection.ConnectionString = Global.TelriLor.My.MySettings.Default.UserCalibrationConnectionString
        End Sub

        Private Sub InitCommandCollection()
            _commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand(0) {}
            _commandCollection(0) = New Global.System.Data.SqlServerCe.SqlCeCommand()
            _commandCollection(0).Connection = Connection
            ' No WHERE clause: every picture of every step is loaded, bytes included.
            _commandCollection(0).CommandText = "SELECT [StepID], [StepFieldName], [Image] FROM [StepFieldImage]"
            _commandCollection(0).CommandType = Global.System.Data.CommandType.Text
        End Sub

        ''' <summary>
        ''' Returns the count of rows added or refreshed; the adapter opens a closed connection for
        ''' the read and closes it afterwards.
        ''' </summary>
        Public Overloads Overridable Function Fill(ByVal dataTable As RiCalibrationDataSet.StepFieldImageDataTable) As Integer
            Adapter.SelectCommand = CommandCollection(0)
            If ClearBeforeFill Then dataTable.Clear()
            Return Adapter.Fill(dataTable)
        End Function

        Public Overloads Overridable Function GetData() As RiCalibrationDataSet.StepFieldImageDataTable
            ' The table returned is new, so ClearBeforeFill has no effect here and the count from
            ' Fill is not returned.
            Adapter.SelectCommand = CommandCollection(0)
            Dim dataTable As New RiCalibrationDataSet.StepFieldImageDataTable()
            Adapter.Fill(dataTable)
            Return dataTable
        End Function

        ''' <summary>
        ''' Applies each changed row's pending insert, update or delete and returns the rows
        ''' affected; a command that touches no rows, such as a delete of a record already gone,
        ''' raises a concurrency exception.
        ''' </summary>
        Public Overloads Overridable Function Update(ByVal dataTable As RiCalibrationDataSet.StepFieldImageDataTable) As Integer
            Return Adapter.Update(dataTable)
        End Function

    End Class

End Namespace
