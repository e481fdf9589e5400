Option Strict Off
Option Explicit On

Namespace PMSystem_MasterDataSetTableAdapters
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Friend Class MultiPointCalTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter
        
        Private _connection As Global.System.Data.SqlServerCe.SqlCeConnection
        
        Private _commandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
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
            Me._adapter.TableMappings.Add(New Global.System.Data.Common.DataTableMapping("Table", "MultiPointCal"))
            SetUpdateCommands(Me._adapter, Me.Connection, New PMSystem_MasterDataSet.MultiPointCalDataTable(), "MultiPointCalID")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlServerCe.SqlCeConnection()
            Me._connection.ConnectionString = Global.TelriLor.My.MySettings.Default.PMSystem_MasterConnectionString
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            ' Param1 of the first query is the StrayLight flag: stray light or multi-point calibrations.
            Dim table As New PMSystem_MasterDataSet.MultiPointCalDataTable()
            Me._commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand() {
                Command("SELECT * FROM [MultiPointCal] WHERE [StrayLight] = @StrayLight", Me.Connection, table, "StrayLight"),
                Command("SELECT * FROM [MultiPointCal] WHERE [MultiPointCalID] = @MultiPointCalID", Me.Connection, table, "MultiPointCalID"),
                Command("DELETE FROM [MultiPointCal] WHERE [MultiPointCalID] = @MultiPointCalID", Me.Connection, table, "MultiPointCalID"),
                Command("SELECT MAX([MultiPointCalID]) FROM [MultiPointCal]", Me.Connection, table)}
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As PMSystem_MasterDataSet.MultiPointCalDataTable, ByVal Param1 As Global.System.Nullable(Of Boolean)) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Me.Adapter.SelectCommand.Parameters(0).Value = If(Param1.HasValue, CObj(Param1.Value), Global.System.DBNull.Value)
            If Me.ClearBeforeFill Then dataTable.Clear
            Return Me.Adapter.Fill(dataTable)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
        Public Overloads Overridable Function GetMultiPointCalData(ByVal Param1 As Global.System.Nullable(Of Boolean)) As PMSystem_MasterDataSet.MultiPointCalDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(0)
            Me.Adapter.SelectCommand.Parameters(0).Value = If(Param1.HasValue, CObj(Param1.Value), Global.System.DBNull.Value)
            Dim dataTable As New PMSystem_MasterDataSet.MultiPointCalDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillByMultiPointCalID(ByVal dataTable As PMSystem_MasterDataSet.MultiPointCalDataTable, ByVal Param1 As Integer) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(1)
            Me.Adapter.SelectCommand.Parameters(0).Value = Param1
            If Me.ClearBeforeFill Then dataTable.Clear
            Return Me.Adapter.Fill(dataTable)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetDataByMultiPointCalID(ByVal Param1 As Integer) As PMSystem_MasterDataSet.MultiPointCalDataTable
            Me.Adapter.SelectCommand = Me.CommandCollection(1)
            Me.Adapter.SelectCommand.Parameters(0).Value = Param1
            Dim dataTable As New PMSystem_MasterDataSet.MultiPointCalDataTable()
            Me.Adapter.Fill(dataTable)
            Return dataTable
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataTable As PMSystem_MasterDataSet.MultiPointCalDataTable) As Integer
            Return Me.Adapter.Update(dataTable)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataSet As PMSystem_MasterDataSet) As Integer
            Return Me.Adapter.Update(dataSet, "MultiPointCal")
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
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, true)>  _
        Public Overloads Overridable Function Delete(ByVal p1 As Integer) As Integer
            Me.Adapter.DeleteCommand.Parameters(0).Value = p1
            Return Execute(Me.Adapter.DeleteCommand)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Insert, true)>  _
        Public Overloads Overridable Function Insert(ByVal p1 As String, ByVal p2 As Global.System.Nullable(Of Date), ByVal p3 As Global.System.Nullable(Of Boolean), ByVal p4 As Global.System.Nullable(Of Integer), ByVal p5 As Global.System.Nullable(Of Single), ByVal p6 As Global.System.Nullable(Of Single), ByVal p7 As Global.System.Nullable(Of Single), ByVal p8 As Global.System.Nullable(Of Single), ByVal p9 As Global.System.Nullable(Of Integer), ByVal p10 As Global.System.Nullable(Of Integer), ByVal p11 As Short, ByVal p12 As Global.System.Nullable(Of Integer), ByVal p13 As Global.System.Nullable(Of Boolean), ByVal p14 As Global.System.Nullable(Of Boolean), ByVal p15 As Global.System.Nullable(Of Boolean)) As Integer
            Me.Adapter.InsertCommand.Parameters(0).Value = If(CObj(p1), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(1).Value = If(CObj(p2), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(2).Value = If(CObj(p3), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(3).Value = If(CObj(p4), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(4).Value = If(CObj(p5), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(5).Value = If(CObj(p6), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(6).Value = If(CObj(p7), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(7).Value = If(CObj(p8), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(8).Value = If(CObj(p9), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(9).Value = If(CObj(p10), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(10).Value = If(CObj(p11), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(11).Value = If(CObj(p12), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(12).Value = If(CObj(p13), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(13).Value = If(CObj(p14), Global.System.DBNull.Value)
            Me.Adapter.InsertCommand.Parameters(14).Value = If(CObj(p15), Global.System.DBNull.Value)
            Return Execute(Me.Adapter.InsertCommand)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, true)>  _
        Public Overloads Overridable Function Update(ByVal p1 As String, ByVal p2 As Global.System.Nullable(Of Date), ByVal p3 As Global.System.Nullable(Of Boolean), ByVal p4 As Global.System.Nullable(Of Integer), ByVal p5 As Global.System.Nullable(Of Single), ByVal p6 As Global.System.Nullable(Of Single), ByVal p7 As Global.System.Nullable(Of Single), ByVal p8 As Global.System.Nullable(Of Single), ByVal p9 As Global.System.Nullable(Of Integer), ByVal p10 As Global.System.Nullable(Of Integer), ByVal p11 As Short, ByVal p12 As Global.System.Nullable(Of Integer), ByVal p13 As Global.System.Nullable(Of Boolean), ByVal p14 As Global.System.Nullable(Of Boolean), ByVal p15 As Global.System.Nullable(Of Boolean), ByVal p16 As Integer) As Integer
            Me.Adapter.UpdateCommand.Parameters(0).Value = If(CObj(p1), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(1).Value = If(CObj(p2), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(2).Value = If(CObj(p3), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(3).Value = If(CObj(p4), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(4).Value = If(CObj(p5), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(5).Value = If(CObj(p6), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(6).Value = If(CObj(p7), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(7).Value = If(CObj(p8), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(8).Value = If(CObj(p9), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(9).Value = If(CObj(p10), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(10).Value = If(CObj(p11), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(11).Value = If(CObj(p12), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(12).Value = If(CObj(p13), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(13).Value = If(CObj(p14), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(14).Value = If(CObj(p15), Global.System.DBNull.Value)
            Me.Adapter.UpdateCommand.Parameters(15).Value = If(CObj(p16), Global.System.DBNull.Value)
            Return Execute(Me.Adapter.UpdateCommand)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, false)>  _
        Public Overloads Overridable Function DeleteByMultiPointCalID(ByVal Param1 As Integer) As Integer
            Me.CommandCollection(2).Parameters(0).Value = Param1
            Return Execute(Me.CommandCollection(2))
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function GetLastMultiPointCalID() As Object
            Return Scalar(Me.CommandCollection(3))
        End Function
    End Class
    
    '''<summary>
    '''Represents the connection and commands used to retrieve and save data.
    '''</summary>
    <Global.System.ComponentModel.DesignerCategoryAttribute("code"),  _
     Global.System.ComponentModel.ToolboxItem(true),  _
     Global.System.ComponentModel.DataObjectAttribute(true),  _
     Global.System.ComponentModel.DesignerAttribute("Microsoft.VSDesigner.DataSource.Design.TableAdapterDesigner, Microsoft.VSDesigner"& _ 
        ", Version=10.0.0.0, Culture=neutral, PublicKeyToken=b03f5f7f11d50a3a"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
    Friend Class MeasurementSetupTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter
        
        Private _connection As Global.System.Data.SqlServerCe.SqlCeConnection
        
        Private _commandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand
        
        Private _clearBeforeFill As Boolean
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub New()
            MyBase.New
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
            Me._adapter.TableMappings.Add(New Global.System.Data.Common.DataTableMapping("Table", "MeasurementSetup"))
            SetUpdateCommands(Me._adapter, Me.Connection, New PMSystem_MasterDataSet.MeasurementSetupDataTable(), "MeasurementSetupID")
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlServerCe.SqlCeConnection()
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            Dim table As New PMSystem_MasterDataSet.MeasurementSetupDataTable()
            Me._commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand() {
                Command("SELECT * FROM [MeasurementSetup] ORDER BY [Description]", Me.Connection, table),
                Command("SELECT * FROM [MeasurementSetup] WHERE ([MeasurementSetupID] = @MeasurementSetupID)", Me.Connection, table, "MeasurementSetupID"),
                Command("SELECT COUNT(*) FROM [MeasurementSetup] WHERE ([MeasurementSetupID] = @MeasurementSetupID)", Me.Connection, table, "MeasurementSetupID"),
                Command("DELETE FROM [MeasurementSetup] WHERE ([Description] = @Description)", Me.Connection, table, "Description"),
                Command("DELETE FROM [MeasurementSetup] WHERE ([MeasurementSetupID] = @MeasurementSetupID)", Me.Connection, table, "MeasurementSetupID"),
                Command("SELECT MAX([MeasurementSetupID]) FROM [MeasurementSetup]", Me.Connection, table)}
        End Sub

        ''' <summary>
        ''' Runs a command of the collection with the given parameter values, opening the connection
        ''' for it when it is closed.
        ''' </summary>
        Private Function Execute(ByVal Index As Integer, ByVal Scalar As Boolean, ByVal ParamArray Values() As Object) As Object
            Dim command As Global.System.Data.SqlServerCe.SqlCeCommand = Me.CommandCollection(Index)
            For i As Integer = 0 To Values.Length - 1
                command.Parameters(i).Value = Values(i)
            Next
            Dim previousConnectionState As Global.System.Data.ConnectionState = command.Connection.State
            If previousConnectionState <> Global.System.Data.ConnectionState.Open Then command.Connection.Open()
            Try
                If Scalar Then Return command.ExecuteScalar
                Return command.ExecuteNonQuery
            Finally
                If previousConnectionState = Global.System.Data.ConnectionState.Closed Then command.Connection.Close()
            End Try
        End Function

        Private Function FillFrom(ByVal Index As Integer, ByVal dataTable As PMSystem_MasterDataSet.MeasurementSetupDataTable, ByVal ParamArray Values() As Object) As Integer
            Me.Adapter.SelectCommand = Me.CommandCollection(Index)
            For i As Integer = 0 To Values.Length - 1
                Me.Adapter.SelectCommand.Parameters(i).Value = Values(i)
            Next
            If Me.ClearBeforeFill Then dataTable.Clear()
            Return Me.Adapter.Fill(dataTable)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overloads Overridable Function Fill(ByVal dataTable As PMSystem_MasterDataSet.MeasurementSetupDataTable) As Integer
            Return FillFrom(0, dataTable)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
        Public Overloads Overridable Function GetMeasurementSetupData() As PMSystem_MasterDataSet.MeasurementSetupDataTable
            Dim dataTable As New PMSystem_MasterDataSet.MeasurementSetupDataTable()
            FillFrom(0, dataTable)
            Return dataTable
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overloads Overridable Function FillMeasurementSetupByID(ByVal dataTable As PMSystem_MasterDataSet.MeasurementSetupDataTable, ByVal Param1 As Integer) As Integer
            Return FillFrom(1, dataTable, Param1)
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overloads Overridable Function GetMeasurementSetupDataByID(ByVal Param1 As Integer) As PMSystem_MasterDataSet.MeasurementSetupDataTable
            Dim dataTable As New PMSystem_MasterDataSet.MeasurementSetupDataTable()
            FillFrom(1, dataTable, Param1)
            Return dataTable
        End Function

        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataTable As PMSystem_MasterDataSet.MeasurementSetupDataTable) As Integer
            Return Me.Adapter.Update(dataTable)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function Update(ByVal dataSet As PMSystem_MasterDataSet) As Integer
            Return Me.Adapter.Update(dataSet, "MeasurementSetup")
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
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, true)>  _
        Public Overloads Overridable Function Delete(ByVal p1 As Integer) As Integer
            Return DeleteByMeasurementSetupID(p1)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Insert, true)>  _
        Public Overloads Overridable Function Insert(ByVal p1 As String, ByVal p2 As Integer, ByVal p3 As Integer, ByVal p4 As Integer, ByVal p5 As Integer, ByVal p6 As Integer, ByVal p7 As Global.System.Nullable(Of Integer), ByVal p8 As Date, ByVal p9 As Integer, ByVal p10 As Integer, ByVal p11 As Integer, ByVal p12 As String, ByVal p13 As Integer, ByVal p14 As Integer, ByVal p15 As Integer, ByVal p16 As Integer, ByVal p17 As Integer, ByVal p18 As Boolean, ByVal p19 As Integer, ByVal p20 As Integer, ByVal p21 As Boolean, ByVal p22 As Boolean, ByVal p23 As Boolean, ByVal p24 As Boolean, ByVal p25 As Boolean, ByVal p26 As Boolean, ByVal p27 As Integer, ByVal p28 As Integer, ByVal p29 As Integer, ByVal p30 As Integer, ByVal p31 As Integer, ByVal p32 As Integer, ByVal p33 As Integer, ByVal p34 As Boolean, ByVal p35 As Boolean, ByVal p36 As Single, ByVal p37 As Single, ByVal p38 As Single, ByVal p39 As Single, ByVal p40 As Single, ByVal p41 As Single, ByVal p42 As String, ByVal p43 As Single, ByVal p44 As Single, ByVal p45 As Integer, ByVal p46 As Single, ByVal p47 As Boolean, ByVal p48 As Boolean, ByVal p49 As Boolean, ByVal p50 As Integer, ByVal p51 As Global.System.Nullable(Of Integer), ByVal p52 As Boolean, ByVal p53 As Boolean, ByVal p54 As Boolean, ByVal p55 As Boolean, ByVal p56 As Boolean, ByVal p57 As Boolean, ByVal p58 As Boolean, ByVal p59 As Boolean, ByVal p60 As Global.System.Nullable(Of Single), ByVal p61 As Global.System.Nullable(Of Single), ByVal p62 As Global.System.Nullable(Of Single), ByVal p63 As Global.System.Nullable(Of Single), ByVal p64 As Global.System.Nullable(Of Single), ByVal p65 As Global.System.Nullable(Of Single), ByVal p66 As Boolean, ByVal p67 As Integer, ByVal p68 As Boolean, ByVal p69 As Integer, ByVal p70 As Integer, ByVal p71 As Global.System.Nullable(Of Boolean), ByVal p72 As Double, ByVal p73 As Global.System.Nullable(Of Boolean), ByVal p74 As Global.System.Nullable(Of Boolean), ByVal p75 As Global.System.Nullable(Of Boolean), ByVal p76 As Global.System.Nullable(Of Boolean), ByVal p77 As Global.System.Nullable(Of Boolean), ByVal p78 As Global.System.Nullable(Of Integer), ByVal p79 As Global.System.Nullable(Of Single), ByVal p80 As Global.System.Nullable(Of Single)) As Integer
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, true)>  _
        Public Overloads Overridable Function Update(ByVal p1 As String, ByVal p2 As Integer, ByVal p3 As Integer, ByVal p4 As Integer, ByVal p5 As Integer, ByVal p6 As Integer, ByVal p7 As Global.System.Nullable(Of Integer), ByVal p8 As Date, ByVal p9 As Integer, ByVal p10 As Integer, ByVal p11 As Integer, ByVal p12 As String, ByVal p13 As Integer, ByVal p14 As Integer, ByVal p15 As Integer, ByVal p16 As Integer, ByVal p17 As Integer, ByVal p18 As Boolean, ByVal p19 As Integer, ByVal p20 As Integer, ByVal p21 As Boolean, ByVal p22 As Boolean, ByVal p23 As Boolean, ByVal p24 As Boolean, ByVal p25 As Boolean, ByVal p26 As Boolean, ByVal p27 As Integer, ByVal p28 As Integer, ByVal p29 As Integer, ByVal p30 As Integer, ByVal p31 As Integer, ByVal p32 As Integer, ByVal p33 As Integer, ByVal p34 As Boolean, ByVal p35 As Boolean, ByVal p36 As Single, ByVal p37 As Single, ByVal p38 As Single, ByVal p39 As Single, ByVal p40 As Single, ByVal p41 As Single, ByVal p42 As String, ByVal p43 As Single, ByVal p44 As Single, ByVal p45 As Integer, ByVal p46 As Single, ByVal p47 As Boolean, ByVal p48 As Boolean, ByVal p49 As Boolean, ByVal p50 As Integer, ByVal p51 As Global.System.Nullable(Of Integer), ByVal p52 As Boolean, ByVal p53 As Boolean, ByVal p54 As Boolean, ByVal p55 As Boolean, ByVal p56 As Boolean, ByVal p57 As Boolean, ByVal p58 As Boolean, ByVal p59 As Boolean, ByVal p60 As Global.System.Nullable(Of Single), ByVal p61 As Global.System.Nullable(Of Single), ByVal p62 As Global.System.Nullable(Of Single), ByVal p63 As Global.System.Nullable(Of Single), ByVal p64 As Global.System.Nullable(Of Single), ByVal p65 As Global.System.Nullable(Of Single), ByVal p66 As Boolean, ByVal p67 As Integer, ByVal p68 As Boolean, ByVal p69 As Integer, ByVal p70 As Integer, ByVal p71 As Global.System.Nullable(Of Boolean), ByVal p72 As Double, ByVal p73 As Global.System.Nullable(Of Boolean), ByVal p74 As Global.System.Nullable(Of Boolean), ByVal p75 As Global.System.Nullable(Of Boolean), ByVal p76 As Global.System.Nullable(Of Boolean), ByVal p77 As Global.System.Nullable(Of Boolean), ByVal p78 As Global.System.Nullable(Of Integer), ByVal p79 As Global.System.Nullable(Of Single), ByVal p80 As Global.System.Nullable(Of Single), ByVal p81 As Integer) As Integer
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function CountMSforMSID(ByVal Param1 As Integer) As Object
            Return Execute(2, True, Param1)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, false)>  _
        Public Overloads Overridable Function DeleteByMeasurementSetupDescription(ByVal Param1 As String) As Integer
            Return CInt(Execute(3, False, Param1))
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, false)>  _
        Public Overloads Overridable Function DeleteByMeasurementSetupID(ByVal Param1 As Integer) As Integer
            Return CInt(Execute(4, False, Param1))
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overloads Overridable Function GetMeasurementSetupID() As Object
            Return Execute(5, True)
        End Function
    End Class
    
End Namespace
