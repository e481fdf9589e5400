Namespace MeasurementDataSetTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Friend Class MeasurementTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter
        
        Private _connection As Global.System.Data.SqlServerCe.SqlCeConnection
        
        Private _commandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
            Me.ClearBeforeFill = true
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private ReadOnly Property Adapter() As Global.System.Data.SqlServerCe.SqlCeDataAdapter
            Get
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
                If (Me._connection Is Nothing) Then
                    Me.InitConnection
                End If
                Return Me._connection
            End Get
            Set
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
                Dim i As Integer = 0
                Do While (i < Me.CommandCollection.Length)
                    If (Not (Me.CommandCollection(i)) Is Nothing) Then
                        CType(Me.CommandCollection(i),Global.System.Data.SqlServerCe.SqlCeCommand).Connection = value
                    End If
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
            Me._adapter = New Global.System.Data.SqlServerCe.SqlCeDataAdapter()
            Dim tableMapping As Global.System.Data.Common.DataTableMapping = New Global.System.Data.Common.DataTableMapping()
            tableMapping.SourceTable = "Table"
            tableMapping.DataSetTable = "Measurement"
            tableMapping.ColumnMappings.Add("ID", "ID")
            tableMapping.ColumnMappings.Add("Measurement", "Measurement")
            tableMapping.ColumnMappings.Add("SpectralComputeWidth_Min", "SpectralComputeWidth_Min")
            tableMapping.ColumnMappings.Add("SpectralComputeWidth_Plus", "SpectralComputeWidth_Plus")
            tableMapping.ColumnMappings.Add("Size", "Size")
            tableMapping.ColumnMappings.Add("Device", "Device")
            tableMapping.ColumnMappings.Add("Synchronization", "Synchronization")
            tableMapping.ColumnMappings.Add("ReplayCnt", "ReplayCnt")
            tableMapping.ColumnMappings.Add("Ra", "Ra")
            tableMapping.ColumnMappings.Add("Rz", "Rz")
            tableMapping.ColumnMappings.Add("Rq", "Rq")
            tableMapping.ColumnMappings.Add("Rmin", "Rmin")
            tableMapping.ColumnMappings.Add("SF", "SF")
            tableMapping.ColumnMappings.Add("AddFFT", "AddFFT")
            tableMapping.ColumnMappings.Add("SelPoints", "SelPoints")
            tableMapping.ColumnMappings.Add("MeasurementDesc", "MeasurementDesc")
            tableMapping.ColumnMappings.Add("CreationDate", "CreationDate")
            tableMapping.ColumnMappings.Add("ModificationDate", "ModificationDate")
            tableMapping.ColumnMappings.Add("RDF1", "RDF1")
            tableMapping.ColumnMappings.Add("RDF2", "RDF2")
            tableMapping.ColumnMappings.Add("RDF3", "RDF3")
            tableMapping.ColumnMappings.Add("RDF4", "RDF4")
            tableMapping.ColumnMappings.Add("RDF5", "RDF5")
            tableMapping.ColumnMappings.Add("RDF6", "RDF6")
            tableMapping.ColumnMappings.Add("RDF7", "RDF7")
            tableMapping.ColumnMappings.Add("RDF8", "RDF8")
            tableMapping.ColumnMappings.Add("CoupledPeaksIDs", "CoupledPeaksIDs")
            tableMapping.ColumnMappings.Add("PixelSize", "PixelSize")
            tableMapping.ColumnMappings.Add("EdgeMarginPercent", "EdgeMarginPercent")
            tableMapping.ColumnMappings.Add("XCalibCoeffs", "XCalibCoeffs")
            tableMapping.ColumnMappings.Add("YCalibCoeffs", "YCalibCoeffs")
            tableMapping.ColumnMappings.Add("ZCalibCoeffs", "ZCalibCoeffs")
            tableMapping.ColumnMappings.Add("IsCalibrated", "IsCalibrated")
            tableMapping.ColumnMappings.Add("spectAq_Corr1", "spectAq_Corr1")
            tableMapping.ColumnMappings.Add("spectAq_Corr2", "spectAq_Corr2")
            tableMapping.ColumnMappings.Add("spectAq_Corr3", "spectAq_Corr3")
            tableMapping.ColumnMappings.Add("spectAq_Corr4", "spectAq_Corr4")
            tableMapping.ColumnMappings.Add("UserChar", "UserChar")
            tableMapping.ColumnMappings.Add("Temperature", "Temperature")
            tableMapping.ColumnMappings.Add("Port", "Port")
            tableMapping.ColumnMappings.Add("BaudRate", "BaudRate")
            tableMapping.ColumnMappings.Add("Parity", "Parity")
            tableMapping.ColumnMappings.Add("DataBits", "DataBits")
            tableMapping.ColumnMappings.Add("StopBits", "StopBits")
            tableMapping.ColumnMappings.Add("Handshaking", "Handshaking")
            tableMapping.ColumnMappings.Add("ConnectionStatus", "ConnectionStatus")
            tableMapping.ColumnMappings.Add("Results", "Results")
            Me._adapter.TableMappings.Add(tableMapping)
            SetUpdateCommands(Me._adapter, Me.Connection, New MeasurementDataSet.MeasurementDataTable(), "ID", "TrisX", "TrisY", "TrisZ")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlServerCe.SqlCeConnection()
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            Dim table As New MeasurementDataSet.MeasurementDataTable()
            Dim noImages As String = "SELECT [" & String.Join("], [", table.Columns.Cast(Of Global.System.Data.DataColumn).Select(Function(c) c.ColumnName).Where(Function(c) Not c.StartsWith("Tris")).ToArray()) & "] FROM [Measurement]"
            Me._commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand() {
                Command("SELECT * FROM [Measurement] ORDER BY [ID]", Me.Connection, table),
                Command("SELECT * FROM [Measurement] ORDER BY [MeasurementDesc]", Me.Connection, table),
                Command("SELECT * FROM [Measurement] WHERE ([MeasurementDesc] = @MeasurementDesc) ORDER BY [ID]", Me.Connection, table, "MeasurementDesc"),
                Command("SELECT * FROM [Measurement] WHERE ([ID] = @ID)", Me.Connection, table, "ID"),
                Command("SELECT [ID], [Measurement], [MeasurementDesc], [CreationDate] FROM [Measurement] ORDER BY [ID]", Me.Connection, table),
                Command(noImages & " ORDER BY [ID]", Me.Connection, table),
                Command(noImages & " WHERE ([ID] = @ID)", Me.Connection, table, "ID"),
                Command("SELECT COUNT(*) FROM [Measurement] WHERE ([ID] = @ID)", Me.Connection, table, "ID"),
                Command("DELETE FROM [Measurement] WHERE ([ID] = @ID)", Me.Connection, table, "ID"),
                Command("SELECT MAX([ID]) FROM [Measurement]", Me.Connection, table),
                Nothing,
                Command("UPDATE [Measurement] SET [TrisX] = @TrisX WHERE ([ID] = @ID)", Me.Connection, table, "TrisX", "ID"),
                Command("UPDATE [Measurement] SET [TrisY] = @TrisY WHERE ([ID] = @ID)", Me.Connection, table, "TrisY", "ID"),
                Command("UPDATE [Measurement] SET [TrisZ] = @TrisZ WHERE ([ID] = @ID)", Me.Connection, table, "TrisZ", "ID")}
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As MeasurementDataSet.MeasurementDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
        Public Overloads Overridable Function GetData() As MeasurementDataSet.MeasurementDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Dim dataTable As MeasurementDataSet.MeasurementDataTable = New MeasurementDataSet.MeasurementDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillByMeasurementDesc(ByVal dataTable As MeasurementDataSet.MeasurementDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(1)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataByMeasurementDesc() As MeasurementDataSet.MeasurementDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(1)
            Dim dataTable As MeasurementDataSet.MeasurementDataTable = New MeasurementDataSet.MeasurementDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillByMeasurementDescription(ByVal dataTable As MeasurementDataSet.MeasurementDataTable, ByVal Param1 As String) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(2)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(Param1,String)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetMeasurementIDByDescription(ByVal Param1 As String) As MeasurementDataSet.MeasurementDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(2)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(Param1,String)
            Dim dataTable As MeasurementDataSet.MeasurementDataTable = New MeasurementDataSet.MeasurementDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillByMeasurementID(ByVal dataTable As MeasurementDataSet.MeasurementDataTable, ByVal Param1 As Integer) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(3)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(Param1,Integer)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataRowByMeasurementID(ByVal Param1 As Integer) As MeasurementDataSet.MeasurementDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(3)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(Param1,Integer)
            Dim dataTable As MeasurementDataSet.MeasurementDataTable = New MeasurementDataSet.MeasurementDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillMeasIDandDescBy(ByVal dataTable As MeasurementDataSet.MeasurementDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(4)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetMeasIDandDescDataBy() As MeasurementDataSet.MeasurementDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(4)
            Dim dataTable As MeasurementDataSet.MeasurementDataTable = New MeasurementDataSet.MeasurementDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillNoImage(ByVal dataTable As MeasurementDataSet.MeasurementDataTable) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(5)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataNoImage() As MeasurementDataSet.MeasurementDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(5)
            Dim dataTable As MeasurementDataSet.MeasurementDataTable = New MeasurementDataSet.MeasurementDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillNoImagesByMeasurementID(ByVal dataTable As MeasurementDataSet.MeasurementDataTable, ByVal Param1 As Integer) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(6)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(Param1,Integer)
            If (Me.ClearBeforeFill = true) Then
                dataTable.Clear
            End If
            Dim returnValue As Integer = Me.Adapter.Fill(dataTable)
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataNoImagesByMeasurementID(ByVal Param1 As Integer) As MeasurementDataSet.MeasurementDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(6)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(Param1,Integer)
            Dim dataTable As MeasurementDataSet.MeasurementDataTable = New MeasurementDataSet.MeasurementDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataTable As MeasurementDataSet.MeasurementDataTable) As Integer
            Return Me.Adapter.Update(dataTable)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataSet As MeasurementDataSet) As Integer
            Return Me.Adapter.Update(dataSet, "Measurement")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataRow As Global.System.Data.DataRow) As Integer
            Return Me.Adapter.Update(New Global.System.Data.DataRow() {dataRow})
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataRows() As Global.System.Data.DataRow) As Integer
            Return Me.Adapter.Update(dataRows)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function CountMeasurementsforID(ByVal Param1 As Integer) As Object
            Me.Adapter.SelectCommand = Me.CommandCollection(7)
            Me.Adapter.SelectCommand.Parameters(0).Value = CType(Param1,Integer)
            Dim connection As Global.System.Data.SqlServerCe.SqlCeConnection = Me.Adapter.SelectCommand.Connection
            Dim previousConnectionState As Global.System.Data.ConnectionState = connection.State
            If ((connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                connection.Open
            End If
            Dim returnValue As Object
            Try 
                returnValue = Me.Adapter.SelectCommand.ExecuteScalar
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    connection.Close
                End If
            End Try
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, false)>  _
        Public Overloads Overridable Function DeleteByMeasurementID(ByVal Param1 As Integer) As Integer
            Dim command As Global.System.Data.SqlServerCe.SqlCeCommand = Me.CommandCollection(8)
            command.Parameters(0).Value = CType(Param1,Integer)
            Dim connection As Global.System.Data.SqlServerCe.SqlCeConnection = command.Connection
            Dim previousConnectionState As Global.System.Data.ConnectionState = connection.State
            If ((connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                connection.Open
            End If
            Dim returnValue As Integer
            Try 
                returnValue = command.ExecuteNonQuery
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    connection.Close
                End If
            End Try
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function GetMeasurementID() As Object
            Me.Adapter.SelectCommand = Me.CommandCollection(9)
            Dim connection As Global.System.Data.SqlServerCe.SqlCeConnection = Me.Adapter.SelectCommand.Connection
            Dim previousConnectionState As Global.System.Data.ConnectionState = connection.State
            If ((connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                connection.Open
            End If
            Dim returnValue As Object
            Try 
                returnValue = Me.Adapter.SelectCommand.ExecuteScalar
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    connection.Close
                End If
            End Try
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, false)>  _
        Public Overloads Overridable Function UpdateNoImages(ByVal Param1 As String, ByVal Param2 As Short, ByVal Param3 As Integer, ByVal Param4 As Short, ByVal Param5 As Short, ByVal Param6 As Short, ByVal Param7 As Short, ByVal Param8 As Integer, ByVal Param9 As Integer, ByVal Param10 As Single, ByVal Param11 As Single, ByVal Param12 As Single, ByVal Param13 As Single, ByVal Param14 As Short, ByVal Param15 As Short, ByVal Param16 As Short, ByVal Param17 As String, ByVal Param18 As Date, ByVal Param19 As Date, ByVal Param20 As Single, ByVal Param21 As Single, ByVal Param22 As Single, ByVal Param23 As Single, ByVal Param24 As Single, ByVal Param25 As Single, ByVal Param26 As Single, ByVal Param27 As Single, ByVal Param28 As Single, ByVal Param29 As Single, ByVal Param30 As String, ByVal Param31 As Double, ByVal Param32 As String, ByVal Param33 As String, ByVal Param34 As String, ByVal Param35 As String, ByVal Param36 As String, ByVal Param37 As String, ByVal Param38 As Integer, ByVal Param39 As String, ByVal Param40 As Integer, ByVal Param41 As String, ByVal Param42 As Integer, ByVal Param43 As String, ByVal Param44 As Global.System.Nullable(Of Double), ByVal Param45 As Integer) As Integer
            Dim command As Global.System.Data.SqlServerCe.SqlCeCommand = Me.CommandCollection(10)
            If (Param1 Is Nothing) Then
                command.Parameters(0).Value = Global.System.DBNull.Value
            Else
                command.Parameters(0).Value = CType(Param1,String)
            End If
            command.Parameters(1).Value = CType(Param2,Short)
            command.Parameters(2).Value = CType(Param3,Integer)
            command.Parameters(3).Value = CType(Param4,Short)
            command.Parameters(4).Value = CType(Param5,Short)
            command.Parameters(5).Value = CType(Param6,Short)
            command.Parameters(6).Value = CType(Param7,Short)
            command.Parameters(7).Value = CType(Param8,Integer)
            command.Parameters(8).Value = CType(Param9,Integer)
            command.Parameters(9).Value = CType(Param10,Single)
            command.Parameters(10).Value = CType(Param11,Single)
            command.Parameters(11).Value = CType(Param12,Single)
            command.Parameters(12).Value = CType(Param13,Single)
            command.Parameters(13).Value = CType(Param14,Short)
            command.Parameters(14).Value = CType(Param15,Short)
            command.Parameters(15).Value = CType(Param16,Short)
            If (Param17 Is Nothing) Then
                command.Parameters(16).Value = Global.System.DBNull.Value
            Else
                command.Parameters(16).Value = CType(Param17,String)
            End If
            command.Parameters(17).Value = CType(Param18,Date)
            command.Parameters(18).Value = CType(Param19,Date)
            command.Parameters(19).Value = CType(Param20,Single)
            command.Parameters(20).Value = CType(Param21,Single)
            command.Parameters(21).Value = CType(Param22,Single)
            command.Parameters(22).Value = CType(Param23,Single)
            command.Parameters(23).Value = CType(Param24,Single)
            command.Parameters(24).Value = CType(Param25,Single)
            command.Parameters(25).Value = CType(Param26,Single)
            command.Parameters(26).Value = CType(Param27,Single)
            command.Parameters(27).Value = CType(Param28,Single)
            command.Parameters(28).Value = CType(Param29,Single)
            If (Param30 Is Nothing) Then
                command.Parameters(29).Value = Global.System.DBNull.Value
            Else
                command.Parameters(29).Value = CType(Param30,String)
            End If
            command.Parameters(30).Value = CType(Param31,Double)
            If (Param32 Is Nothing) Then
                command.Parameters(31).Value = Global.System.DBNull.Value
            Else
                command.Parameters(31).Value = CType(Param32,String)
            End If
            If (Param33 Is Nothing) Then
                command.Parameters(32).Value = Global.System.DBNull.Value
            Else
                command.Parameters(32).Value = CType(Param33,String)
            End If
            If (Param34 Is Nothing) Then
                command.Parameters(33).Value = Global.System.DBNull.Value
            Else
                command.Parameters(33).Value = CType(Param34,String)
            End If
            If (Param35 Is Nothing) Then
                command.Parameters(34).Value = Global.System.DBNull.Value
            Else
                command.Parameters(34).Value = CType(Param35,String)
            End If
            If (Param36 Is Nothing) Then
                command.Parameters(35).Value = Global.System.DBNull.Value
            Else
                command.Parameters(35).Value = CType(Param36,String)
            End If
            If (Param37 Is Nothing) Then
                command.Parameters(36).Value = Global.System.DBNull.Value
            Else
                command.Parameters(36).Value = CType(Param37,String)
            End If
            command.Parameters(37).Value = CType(Param38,Integer)
            If (Param39 Is Nothing) Then
                command.Parameters(38).Value = Global.System.DBNull.Value
            Else
                command.Parameters(38).Value = CType(Param39,String)
            End If
            command.Parameters(39).Value = CType(Param40,Integer)
            If (Param41 Is Nothing) Then
                command.Parameters(40).Value = Global.System.DBNull.Value
            Else
                command.Parameters(40).Value = CType(Param41,String)
            End If
            command.Parameters(41).Value = CType(Param42,Integer)
            If (Param43 Is Nothing) Then
                command.Parameters(42).Value = Global.System.DBNull.Value
            Else
                command.Parameters(42).Value = CType(Param43,String)
            End If
            If (Param44.HasValue = true) Then
                command.Parameters(43).Value = CType(Param44.Value,Double)
            Else
                command.Parameters(43).Value = Global.System.DBNull.Value
            End If
            command.Parameters(44).Value = CType(Param45,Integer)
            Dim connection As Global.System.Data.SqlServerCe.SqlCeConnection = command.Connection
            Dim previousConnectionState As Global.System.Data.ConnectionState = connection.State
            If ((connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                connection.Open
            End If
            Dim returnValue As Integer
            Try 
                returnValue = command.ExecuteNonQuery
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    connection.Close
                End If
            End Try
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, false)>  _
        Public Overloads Overridable Function UpdateTrisX(ByVal Param1 As Byte(), ByVal Param2 As Integer) As Integer
            Dim command As Global.System.Data.SqlServerCe.SqlCeCommand = Me.CommandCollection(11)
            If (Param1 Is Nothing) Then
                command.Parameters(0).Value = Global.System.DBNull.Value
            Else
                command.Parameters(0).Value = CType(Param1,Byte())
            End If
            command.Parameters(1).Value = CType(Param2,Integer)
            Dim connection As Global.System.Data.SqlServerCe.SqlCeConnection = command.Connection
            Dim previousConnectionState As Global.System.Data.ConnectionState = connection.State
            If ((connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                connection.Open
            End If
            Dim returnValue As Integer
            Try 
                returnValue = command.ExecuteNonQuery
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    connection.Close
                End If
            End Try
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, false)>  _
        Public Overloads Overridable Function UpdateTrisY(ByVal Param1 As Byte(), ByVal Param2 As Integer) As Integer
            Dim command As Global.System.Data.SqlServerCe.SqlCeCommand = Me.CommandCollection(12)
            If (Param1 Is Nothing) Then
                command.Parameters(0).Value = Global.System.DBNull.Value
            Else
                command.Parameters(0).Value = CType(Param1,Byte())
            End If
            command.Parameters(1).Value = CType(Param2,Integer)
            Dim connection As Global.System.Data.SqlServerCe.SqlCeConnection = command.Connection
            Dim previousConnectionState As Global.System.Data.ConnectionState = connection.State
            If ((connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                connection.Open
            End If
            Dim returnValue As Integer
            Try 
                returnValue = command.ExecuteNonQuery
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    connection.Close
                End If
            End Try
            Return returnValue
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, false)>  _
        Public Overloads Overridable Function UpdateTrisZ(ByVal Param1 As Byte(), ByVal Param2 As Integer) As Integer
            Dim command As Global.System.Data.SqlServerCe.SqlCeCommand = Me.CommandCollection(13)
            If (Param1 Is Nothing) Then
                command.Parameters(0).Value = Global.System.DBNull.Value
            Else
                command.Parameters(0).Value = CType(Param1,Byte())
            End If
            command.Parameters(1).Value = CType(Param2,Integer)
            Dim connection As Global.System.Data.SqlServerCe.SqlCeConnection = command.Connection
            Dim previousConnectionState As Global.System.Data.ConnectionState = connection.State
            If ((connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                connection.Open
            End If
            Dim returnValue As Integer
            Try 
                returnValue = command.ExecuteNonQuery
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    connection.Close
                End If
            End Try
            Return returnValue
        End Function
    End Class
    
End Namespace
