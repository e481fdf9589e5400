' Reads and writes the ColorGamut table of a SQL Server Compact database for the UserDefinitions
' dataset. The connection, the data adapter and a seven-entry command array are each built on
' first use through their properties, so the first Fill, Update or command call creates them. Fill
' and GetData run the select commands through the adapter, and the Update overloads push row
' changes through the adapter's insert, update and delete commands. Delete, Insert, Update with
' values, DeleteByColorGamutID and UpdateSelectedFlag each run one command directly. They open the
' connection only when it is not open, and they close it afterwards only if it was Closed before.
Namespace UserDefinitionsTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Friend Class ColorGamutTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        ''' <summary>
        ''' InitAdapter creates this the first time Adapter is read; it holds the table mapping and
        ''' the insert, update and delete commands that the Update overloads send rows through.
        ''' </summary>
        Private WithEvents _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter
        
        ''' <summary>
        ''' Stays Nothing until Connection is read or assigned. Read first, it is made on the user
        ''' definitions database that CEUserColorLevelsConnectionString names.
        ''' </summary>
        Private _connection As Global.System.Data.SqlServerCe.SqlCeConnection
        
        ''' <summary>
        ''' InitCommandCollection builds this on the first read of CommandCollection. Positions are
        ''' fixed: 0 selects all rows in ID order, 1 selects one ID, 2 and 5 delete one ID, 3
        ''' inserts, 4 updates description and flag, and 6 updates only the flag. Methods address
        ''' commands by these positions, so reordering the entries breaks them.
        ''' </summary>
        Private _commandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand
        
        ''' <summary>
        ''' When True, Fill and FillByColorGamutID empty the target table before loading; the
        ''' GetData methods always load into a new table, so the flag does not affect them.
        ''' </summary>
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            ' A new adapter starts with ClearBeforeFill True, so a Fill replaces the table's
            ' contents instead of adding to them.
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private ReadOnly Property Adapter() As Global.System.Data.SqlServerCe.SqlCeDataAdapter
            Get
                ' The adapter and its three commands exist only after the first read; InitAdapter
                ' reads Connection, so this read can also create the connection.
                If (Me._adapter Is Nothing) Then
                    Me.InitAdapter
                End If
                Return Me._adapter
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Connection() As Global.System.Data.SqlServerCe.SqlCeConnection
            Get
                ' The getter never returns Nothing: while _connection is Nothing, for example
                ' after Nothing was assigned, a new connection is built from the settings.
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
                ' _connection is set first so that, if the adapter or command array is not built
                ' yet, the builders started by the reads below take the new connection through the
                ' Connection getter. Every existing command then gets the same connection, so all
                ' commands share one connection object.
                Me._connection = value
                If (Not (Me.Adapter.InsertCommand) Is Nothing) Then
                    Me.Adapter.InsertCommand.Connection = value
                End If
                If (Not (Me.Adapter.DeleteCommand) Is Nothing) Then
                    Me.Adapter.DeleteCommand.Connection = value
                End If
                If (Not (Me.Adapter.UpdateCommand) Is Nothing) Then
                    Me.Adapter.UpdateCommand.Connection = value
                End If
                ' Walks all seven entries of the command array, building the array first if
                ' needed.
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    Me.CommandCollection(i).Connection = value
                    i = (i + 1)
                Loop
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand()
            Get
                If (Me._commandCollection Is Nothing) Then
                    Me.InitCommandCollection
                End If
                Return Me._commandCollection
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ClearBeforeFill() As Boolean
            Get
                Return Me._clearBeforeFill
            End Get
            Set
                Me._clearBeforeFill = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitAdapter()
            Me._adapter = New Global.System.Data.SqlServerCe.SqlCeDataAdapter
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping
            ' The adapter maps the result set named Table onto the dataset table ColorGamut. The
            ' database column Description becomes ColorGamutDescription in the dataset, while
            ' ColorGamutID and Selected keep their names, so code that handles rows must use
            ' ColorGamutDescription.
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "ColorGamut"
            tableMapping.ColumnMappings.Add("ColorGamutID", "ColorGamutID")
            tableMapping.ColumnMappings.Add("Description", "ColorGamutDescription")
            tableMapping.ColumnMappings.Add("Selected", "Selected")
            Me._adapter.TableMappings.Add(tableMapping)
            Me._adapter.DeleteCommand = New Global.System.Data.SqlServerCe.SqlCeCommand
            Me._adapter.DeleteCommand.Connection = Me.Connection
            Me._adapter.DeleteCommand.CommandText = "DELETE FROM [ColorGamut] WHERE (([ColorGamutID] = @p1))"
            ' Delete matches on the key's Original version, so a row whose ID was edited in memory
            ' still removes the stored row with its old ID.
            Me._adapter.DeleteCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@p1", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "ColorGamutID", Global.System.Data.DataRowVersion.Original, Nothing))
            Me._adapter.InsertCommand = New Global.System.Data.SqlServerCe.SqlCeCommand
            Me._adapter.InsertCommand.Connection = Me.Connection
            ' ColorGamutID is left out of the insert, so its value comes from the database side;
            ' this command does not read the new ID back into the row.
            Me._adapter.InsertCommand.CommandText = "INSERT INTO [ColorGamut] ([Description], [Selected]) VALUES (@p1, @p2)"
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@p1", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "ColorGamutDescription", Global.System.Data.DataRowVersion.Current, Nothing))
            ' Selected goes to a Bit column, so the row's Boolean is stored as 0 or 1.
            Me._adapter.InsertCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@p2", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "Selected", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._adapter.UpdateCommand = New Global.System.Data.SqlServerCe.SqlCeCommand
            Me._adapter.UpdateCommand.Connection = Me.Connection
            ' @p1 and @p2 take the row's Current values.
            Me._adapter.UpdateCommand.CommandText = "UPDATE [ColorGamut] SET [Description] = @p1, [Selected] = @p2 WHERE (([ColorGamutID] = @p3))"
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@p1", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "ColorGamutDescription", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@p2", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "Selected", Global.System.Data.DataRowVersion.Current, Nothing))
            ' @p3 takes the Original ID, so the WHERE clause finds the stored row even if the ID
            ' changed in memory.
            Me._adapter.UpdateCommand.Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@p3", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, true, CType(0,Byte), CType(0,Byte), "ColorGamutID", Global.System.Data.DataRowVersion.Original, Nothing))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            ' Only the connection string is set here; Adapter.Fill or the direct-command methods
            ' open the connection when they need it.
            Me._connection = New Global.System.Data.SqlServerCe.SqlCeConnection
            Me._connection.ConnectionString = Global.SybeRio.My.MySettings.Default.CEUserColorLevelsConnectionString
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            ' An upper bound of 6 gives seven slots, indices 0 through 6.
            Me._commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand(6) {}
            Me._commandCollection(0) = New Global.System.Data.SqlServerCe.SqlCeCommand
            Me._commandCollection(0).Connection = Me.Connection
            ' Rows come back ordered by ColorGamutID, so the table's row order follows the IDs.
            Me._commandCollection(0).CommandText = "SELECT * FROM ColorGamut ORDER BY ColorGamutID"
            Me._commandCollection(1) = New Global.System.Data.SqlServerCe.SqlCeCommand
            Me._commandCollection(1).Connection = Me.Connection
            ' FillByColorGamutID and GetDataByColorGamutID set @Param1 from their argument before
            ' each run.
            Me._commandCollection(1).CommandText = "SELECT * FROM ColorGamut WHERE ColorGamutID = @Param1"
            Me._commandCollection(1).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Param1", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, false, CType(10,Byte), CType(0,Byte), "ColorGamutID", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(2) = New Global.System.Data.SqlServerCe.SqlCeCommand
            Me._commandCollection(2).Connection = Me.Connection
            Me._commandCollection(2).CommandText = "DELETE FROM ColorGamut WHERE (ColorGamutID = @P1)"
            ' This runs the same statement as entry 5. Delete installs this entry as the adapter's
            ' DeleteCommand, while DeleteByColorGamutID runs entry 5 without touching the adapter.
            Me._commandCollection(2).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@P1", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, false, CType(10,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(3) = New Global.System.Data.SqlServerCe.SqlCeCommand
            Me._commandCollection(3).Connection = Me.Connection
            Me._commandCollection(3).CommandText = "INSERT INTO ColorGamut (Description, Selected) VALUES (@P1,@P2)"
            ' The parameters of entries 2 to 4 have no source column, so their values come only
            ' from what Delete, Insert and Update(p1, p2, p3) assign before executing.
            Me._commandCollection(3).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@P1", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, false, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(3).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@P2", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, false, CType(1,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(4) = New Global.System.Data.SqlServerCe.SqlCeCommand
            Me._commandCollection(4).Connection = Me.Connection
            ' Both stored columns are overwritten for the row whose ID matches @P3; entry 6
            ' changes Selected alone.
            Me._commandCollection(4).CommandText = "UPDATE ColorGamut SET Description = @P1, Selected = @P2 WHERE (ColorGamutID = @P3)"
            Me._commandCollection(4).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@P1", Global.System.Data.SqlDbType.NVarChar, 0, Global.System.Data.ParameterDirection.Input, false, CType(0,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(4).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@P2", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, false, CType(1,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(4).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@P3", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, false, CType(10,Byte), CType(0,Byte), Nothing, Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(5) = New Global.System.Data.SqlServerCe.SqlCeCommand
            Me._commandCollection(5).Connection = Me.Connection
            Me._commandCollection(5).CommandText = "DELETE FROM ColorGamut WHERE (ColorGamutID = @Param1)"
            Me._commandCollection(5).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Param1", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, false, CType(10,Byte), CType(0,Byte), "ColorGamutID", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(6) = New Global.System.Data.SqlServerCe.SqlCeCommand
            Me._commandCollection(6).Connection = Me.Connection
            ' Changes Selected for one ID only; every other row keeps its flag.
            Me._commandCollection(6).CommandText = "UPDATE ColorGamut SET Selected = @Param1 WHERE (ColorGamutID = @Param2)"
            Me._commandCollection(6).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Param1", Global.System.Data.SqlDbType.Bit, 0, Global.System.Data.ParameterDirection.Input, false, CType(1,Byte), CType(0,Byte), "Selected", Global.System.Data.DataRowVersion.Current, Nothing))
            Me._commandCollection(6).Parameters.Add(New Global.System.Data.SqlServerCe.SqlCeParameter("@Param2", Global.System.Data.SqlDbType.Int, 0, Global.System.Data.ParameterDirection.Input, false, CType(10,Byte), CType(0,Byte), "ColorGamutID", Global.System.Data.DataRowVersion.Current, Nothing))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As UserDefinitions.ColorGamutDataTable) As Integer
            ' The adapter's SelectCommand is set on every call because the by-ID methods put entry
            ' 1 there.
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            ' With ClearBeforeFill False, the loaded rows are added to those already in the table.
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            ' Adapter.Fill opens a closed connection and closes it again. The result is the number
            ' of rows loaded, so callers can test it for 0 to detect an empty stored table.
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
        Public Overloads Overridable Function GetData() As UserDefinitions.ColorGamutDataTable
            ' Uses entry 0 like Fill, so it returns all rows in ID order.
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            ' The table is new, so ClearBeforeFill does not apply and the caller gets a table no
            ' other code holds.
            Dim dataTable As UserDefinitions.ColorGamutDataTable = New UserDefinitions.ColorGamutDataTable
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillByColorGamutID(ByVal dataTable As UserDefinitions.ColorGamutDataTable, ByVal Param1 As Integer) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(1)
            ' The value stays in the shared command's parameter until the next call sets it.
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(Param1,Integer)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            ' Returns 0 when no row has that ID; with ClearBeforeFill True, the table is then left
            ' empty.
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataByColorGamutID(ByVal Param1 As Integer) As UserDefinitions.ColorGamutDataTable
            ' This is the same select as FillByColorGamutID, but it loads into a new table.
            Me.Adapter.SelectCommand = Me.CommandCollection(1)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(Param1,Integer)
            Dim dataTable As UserDefinitions.ColorGamutDataTable = New UserDefinitions.ColorGamutDataTable
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataTable As UserDefinitions.ColorGamutDataTable) As Integer
            ' Sends pending row changes through the adapter's InsertCommand, UpdateCommand and
            ' DeleteCommand; Insert, Update(p1, p2, p3) and Delete put their own commands there
            ' once they have run on this instance.
            Return Me.Adapter.Update(dataTable)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataSet As UserDefinitions) As Integer
            ' The source table name Table is resolved through the mapping set in InitAdapter, so
            ' the dataset's ColorGamut table is the one written.
            Return Me.Adapter.Update(dataSet, "Table")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataRow As Global.System.Data.DataRow) As Integer
            ' The single row is wrapped in an array, so only that row's pending change is sent.
            Return Me.Adapter.Update(New Global.System.Data.DataRow() {dataRow})
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataRows() As Global.System.Data.DataRow) As Integer
            ' Only the rows given are sent; each row's RowState chooses insert, update or delete,
            ' and unchanged rows are skipped.
            Return Me.Adapter.Update(dataRows)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, true)>  _
        Public Overloads Overridable Function Delete(ByVal p1 As Integer) As Integer
            Me.Adapter.DeleteCommand = Me.CommandCollection(2)
            Me.Adapter.DeleteCommand.Parameters(0).Value = CType(p1,Integer)
            ' The prior state is kept so the Finally block can restore it: a connection the caller
            ' already opened stays open, and one that was Closed is closed again even if
            ' ExecuteNonQuery throws.
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.DeleteCommand.Connection.State
            ' Testing the Open bit with And instead of equality also treats combined states such
            ' as Open with Executing or Fetching as open, so Open is not called twice.
            If ((Me.Adapter.DeleteCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.DeleteCommand.Connection.Open
            End If
            Try 
                ' The result is the number of rows deleted, 0 when no row has that ID.
                Dim returnValue As Integer = Me.Adapter.DeleteCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.DeleteCommand.Connection.Close
                End If
            End Try
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Insert, true)>  _
        Public Overloads Overridable Function Insert(ByVal p1 As String, ByVal p2 As Boolean) As Integer
            ' The result is the count of inserted rows, 1 for a successful insert; the new row's
            ' ColorGamutID is not returned.
            Me.Adapter.InsertCommand = Me.CommandCollection(3)
            Me.Adapter.InsertCommand.Parameters(0).Value = CType(p1,String)
            Me.Adapter.InsertCommand.Parameters(1).Value = CType(p2,Boolean)
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.InsertCommand.Connection.State
            If ((Me.Adapter.InsertCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.InsertCommand.Connection.Open
            End If
            Try 
                ' If the insert fails, the exception reaches the caller after Finally has restored
                ' the connection state.
                Dim returnValue As Integer = Me.Adapter.InsertCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.InsertCommand.Connection.Close
                End If
            End Try
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, true)>  _
        Public Overloads Overridable Function Update(ByVal p1 As String, ByVal p2 As Boolean, ByVal p3 As Integer) As Integer
            ' p3 is the ID of the row to change and fills @P3 in the WHERE clause; the result is 0
            ' when no row has that ID.
            Me.Adapter.UpdateCommand = Me.CommandCollection(4)
            Me.Adapter.UpdateCommand.Parameters(0).Value = CType(p1,String)
            Me.Adapter.UpdateCommand.Parameters(1).Value = CType(p2,Boolean)
            Me.Adapter.UpdateCommand.Parameters(2).Value = CType(p3,Integer)
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.UpdateCommand.Connection.State
            If ((Me.Adapter.UpdateCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.UpdateCommand.Connection.Open
            End If
            Try 
                Dim returnValue As Integer = Me.Adapter.UpdateCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.UpdateCommand.Connection.Close
                End If
            End Try
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, false)>  _
        Public Overloads Overridable Function DeleteByColorGamutID(ByVal Param1 As Integer) As Integer
            ' Runs entry 5 directly and, unlike Delete, leaves the adapter's DeleteCommand as it
            ' was.
            Dim command As Global.System.Data.SqlServerCe.SqlCeCommand = Me.CommandCollection(5)
            command.Parameters(0).Value = CType(Param1,Integer)
            Dim previousConnectionState As Global.System.Data.ConnectionState = command.Connection.State
            If ((command.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                command.Connection.Open
            End If
            Try 
                Dim returnValue As Integer = command.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    command.Connection.Close
                End If
            End Try
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, false)>  _
        Public Overloads Overridable Function UpdateSelectedFlag(ByVal Param1 As Boolean, ByVal Param2 As Integer) As Integer
            ' Sets Selected only on the row whose ID is Param2. No other row's flag changes, so a
            ' caller that keeps a single selected gamut has to clear the previous one with a call
            ' of its own.
            Dim command As Global.System.Data.SqlServerCe.SqlCeCommand = Me.CommandCollection(6)
            command.Parameters(0).Value = CType(Param1,Boolean)
            command.Parameters(1).Value = CType(Param2,Integer)
            Dim previousConnectionState As Global.System.Data.ConnectionState = command.Connection.State
            If ((command.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                command.Connection.Open
            End If
            Try 
                ' Returns 0 when Param2 matches no row.
                Dim returnValue As Integer = command.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    command.Connection.Close
                End If
            End Try
        End Function
    End Class
    
End Namespace
