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
    Public Class MeasurementTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        Private WithEvents _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter
        
        Private _connection As Global.System.Data.SqlServerCe.SqlCeConnection
        
        Private _transaction As Global.System.Data.SqlServerCe.SqlCeTransaction
        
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
        Protected Friend ReadOnly Property Adapter() As Global.System.Data.SqlServerCe.SqlCeDataAdapter
            Get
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
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Property Transaction() As Global.System.Data.SqlServerCe.SqlCeTransaction
            Get
                Return Me._transaction
            End Get
            Set
                Me._transaction = value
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
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitConnection()
            Me._connection = New Global.System.Data.SqlServerCe.SqlCeConnection(Global.RayGenerator.My.MySettings.Default.MeasurementDatabaseConnectionString)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitCommandCollection()
            Me._commandCollection = New Global.System.Data.SqlServerCe.SqlCeCommand(0) {}
            Me._commandCollection(0) = Me.Connection.CreateCommand
            Me._commandCollection(0).CommandText = "SELECT * FROM Measurement"
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
        Public Overridable Function Fill(ByVal dataTable As MeasurementDataSet.MeasurementDataTable) As Integer
            Return Me.FillBy(dataTable, "SELECT * FROM Measurement")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
        Public Overridable Function GetData() As MeasurementDataSet.MeasurementDataTable
            Return Me.Query("SELECT * FROM Measurement")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Function FillByAlignmentID(ByVal dataTable As MeasurementDataSet.MeasurementDataTable, ByVal Param1 As Integer) As Integer
            Return 0
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetDataByAlignmentID(ByVal Param1 As Integer) As MeasurementDataSet.MeasurementDataTable
            Return Nothing
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Function FillByCatagory(ByVal dataTable As MeasurementDataSet.MeasurementDataTable, ByVal Param1 As Global.System.Nullable(Of Integer)) As Integer
            Return Me.FillBy(dataTable, "SELECT * FROM Measurement WHERE Category = @Param1 ORDER BY MeasurementID", Param1)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetDataByCatagory(ByVal Param1 As Global.System.Nullable(Of Integer)) As MeasurementDataSet.MeasurementDataTable
            Return Me.Query("SELECT * FROM Measurement WHERE Category = @Param1 ORDER BY MeasurementID", Param1)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Function FillByIntegratedSpectrum(ByVal dataTable As MeasurementDataSet.MeasurementDataTable) As Integer
            Return Me.FillBy(dataTable, "SELECT * FROM Measurement WHERE Category = 9 AND Spectrum IS NOT NULL")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetIntegratedSpectrum() As MeasurementDataSet.MeasurementDataTable
            Return Me.Query("SELECT * FROM Measurement WHERE Category = 9 AND Spectrum IS NOT NULL")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Function FillByMeasurementID(ByVal dataTable As MeasurementDataSet.MeasurementDataTable, ByVal Param1 As Integer) As Integer
            Return Me.FillBy(dataTable, "SELECT * FROM Measurement WHERE MeasurementID = @Param1", Param1)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetDataByMeasurementID(ByVal Param1 As Integer) As MeasurementDataSet.MeasurementDataTable
            Return Me.Query("SELECT * FROM Measurement WHERE MeasurementID = @Param1", Param1)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Function FillByMeasurementWithZeroCRI(ByVal dataTable As MeasurementDataSet.MeasurementDataTable) As Integer
            Return 0
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetDataByMeasurementWithZeroCRI() As MeasurementDataSet.MeasurementDataTable
            Return Nothing
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Function FillByTrisX(ByVal dataTable As MeasurementDataSet.MeasurementDataTable, ByVal MeasurementID As Integer) As Integer
            Return Me.FillBy(dataTable, "SELECT MeasurementID, NbrCols, NbrRows, TrisScaleFactor, CompressionFormat, TrisX AS Image FROM Measurement WHERE MeasurementID = @MeasurementID", MeasurementID)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetDataByTrisX(ByVal MeasurementID As Integer) As MeasurementDataSet.MeasurementDataTable
            Return Me.Query("SELECT MeasurementID, NbrCols, NbrRows, TrisScaleFactor, CompressionFormat, TrisX AS Image FROM Measurement WHERE MeasurementID = @MeasurementID", MeasurementID)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Function FillByTrisY(ByVal dataTable As MeasurementDataSet.MeasurementDataTable, ByVal MeasurementID As Integer) As Integer
            Return Me.FillBy(dataTable, "SELECT MeasurementID, NbrCols, NbrRows, TrisScaleFactor, CompressionFormat, TrisY AS Image FROM Measurement WHERE MeasurementID = @MeasurementID", MeasurementID)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetDataByTrisY(ByVal MeasurementID As Integer) As MeasurementDataSet.MeasurementDataTable
            Return Me.Query("SELECT MeasurementID, NbrCols, NbrRows, TrisScaleFactor, CompressionFormat, TrisY AS Image FROM Measurement WHERE MeasurementID = @MeasurementID", MeasurementID)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Function FillByTrisZ(ByVal dataTable As MeasurementDataSet.MeasurementDataTable, ByVal MeasurementID As Integer) As Integer
            Return Me.FillBy(dataTable, "SELECT MeasurementID, NbrCols, NbrRows, TrisScaleFactor, CompressionFormat, TrisZ AS Image FROM Measurement WHERE MeasurementID = @MeasurementID", MeasurementID)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetDataByTrisZ(ByVal MeasurementID As Integer) As MeasurementDataSet.MeasurementDataTable
            Return Me.Query("SELECT MeasurementID, NbrCols, NbrRows, TrisScaleFactor, CompressionFormat, TrisZ AS Image FROM Measurement WHERE MeasurementID = @MeasurementID", MeasurementID)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetAlignmentImageInfo() As MeasurementDataSet.MeasurementDataTable
            Return Me.Query("SELECT MeasurementID, InclinationAngleDeg, AzimuthXAngleDeg, NbrCols, NbrRows, CenterCol, CenterRow, ScaleFactorCol, ScaleFactorRow FROM Measurement WHERE Category = 1 ORDER BY MeasurementID")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetCRIRadarImageInfo() As MeasurementDataSet.MeasurementDataTable
            Return Nothing
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetMaxImageSize() As MeasurementDataSet.MeasurementDataTable
            Return Me.Query("SELECT Category, MAX(NbrCols) AS NbrCols, MAX(NbrRows) AS NbrRows FROM Measurement WHERE Category IN (0, 1) GROUP BY Category")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetMeasurementDateTime() As MeasurementDataSet.MeasurementDataTable
            Return Me.Query("SELECT MIN(MeasurementDateTime) AS MeasurementDateTime FROM Measurement WHERE Category = 0")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetMeasurementIDByDotProduct(ByVal Param1 As Decimal, ByVal Param4 As Decimal, ByVal Param2 As Decimal, ByVal Param3 As Decimal) As MeasurementDataSet.MeasurementDataTable
            Return Nothing
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
        Public Overridable Function GetMeasurementIDwithAngles() As MeasurementDataSet.MeasurementDataTable
            Return Me.Query("SELECT MeasurementID, InclinationAngleDeg, AzimuthXAngleDeg, IntensityX, IntensityY, IntensityZ, NbrCols, NbrRows, CenterCol, CenterRow, ScaleFactorCol, ScaleFactorRow, Spectrum, WavelengthBeg, WavelengthEnd FROM Measurement WHERE Category = 0 ORDER BY MeasurementID")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
        Public Overridable Function GetMeasurementIntensity(ByVal dataTable As MeasurementDataSet.MeasurementDataTable) As Integer
            Return 0
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overridable Function Update(ByVal dataTable As MeasurementDataSet.MeasurementDataTable) As Integer
            Return 0
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overridable Function Update(ByVal dataSet As MeasurementDataSet) As Integer
            Return 0
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overridable Function Update(ByVal dataRow As Global.System.Data.DataRow) As Integer
            Return 0
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overridable Function Update(ByVal dataRows() As Global.System.Data.DataRow) As Integer
            Return 0
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, true)>  _
        Public Overridable Function Delete(ByVal p1 As Integer) As Integer
            Return 0
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Insert, true)>  _
        Public Overridable Function Insert(ByVal p1 As String, ByVal p2 As Global.System.Nullable(Of Integer), ByVal p3 As Short, ByVal p4 As Integer, ByVal p5 As Short, ByVal p6 As Short, ByVal p7 As Short, ByVal p8 As Short, ByVal p9 As Integer, ByVal p10 As Integer, ByVal p11 As Single, ByVal p12 As Single, ByVal p13 As Single, ByVal p14 As Single, ByVal p15 As Short, ByVal p16 As Short, ByVal p17 As Short, ByVal p18 As String, ByVal p19 As Global.System.Nullable(Of Date), ByVal p20 As Global.System.Nullable(Of Date), ByVal p21 As Global.System.Nullable(Of Short), ByVal p22 As Global.System.Nullable(Of Double), ByVal p23 As Global.System.Nullable(Of Double), ByVal p24 As Global.System.Nullable(Of Double), ByVal p25 As Single, ByVal p26() As Byte, ByVal p27() As Byte, ByVal p28() As Byte, ByVal p29 As Double, ByVal p30 As Integer, ByVal p31 As Integer, ByVal p32 As Global.System.Nullable(Of Integer), ByVal p33 As Global.System.Nullable(Of Single), ByVal p34 As Global.System.Nullable(Of Single), ByVal p35 As Global.System.Nullable(Of Single), ByVal p36 As Double, ByVal p37 As Double, ByVal p38 As Integer, ByVal p39 As Integer, ByVal p40 As Global.System.Nullable(Of Date), ByVal p41 As Integer, ByVal p42 As Integer, ByVal p43 As Single, ByVal p44() As Byte, ByVal p45 As Integer, ByVal p46 As Integer, ByVal p47 As Single, ByVal p48 As Single, ByVal p49 As Single, ByVal p50 As Integer, ByVal p51 As Integer, ByVal p52 As Double, ByVal p53 As Single, ByVal p54 As Single, ByVal p55 As Single, ByVal p56 As Single, ByVal p57 As Single, ByVal p58 As Single, ByVal p59 As Integer, ByVal p60 As Single, ByVal p61 As Single, ByVal p62 As Global.System.Nullable(Of Single), ByVal p63 As Global.System.Nullable(Of Single), ByVal p64 As Global.System.Nullable(Of Single)) As Integer
            Return 0
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, true)>  _
        Public Overridable Function Update(ByVal p1 As String, ByVal p2 As Global.System.Nullable(Of Integer), ByVal p3 As Short, ByVal p4 As Integer, ByVal p5 As Short, ByVal p6 As Short, ByVal p7 As Short, ByVal p8 As Short, ByVal p9 As Integer, ByVal p10 As Integer, ByVal p11 As Single, ByVal p12 As Single, ByVal p13 As Single, ByVal p14 As Single, ByVal p15 As Short, ByVal p16 As Short, ByVal p17 As Short, ByVal p18 As String, ByVal p19 As Global.System.Nullable(Of Date), ByVal p20 As Global.System.Nullable(Of Date), ByVal p21 As Global.System.Nullable(Of Short), ByVal p22 As Global.System.Nullable(Of Double), ByVal p23 As Global.System.Nullable(Of Double), ByVal p24 As Global.System.Nullable(Of Double), ByVal p25 As Single, ByVal p26() As Byte, ByVal p27() As Byte, ByVal p28() As Byte, ByVal p29 As Double, ByVal p30 As Integer, ByVal p31 As Integer, ByVal p32 As Global.System.Nullable(Of Integer), ByVal p33 As Global.System.Nullable(Of Single), ByVal p34 As Global.System.Nullable(Of Single), ByVal p35 As Global.System.Nullable(Of Single), ByVal p36 As Double, ByVal p37 As Double, ByVal p38 As Integer, ByVal p39 As Integer, ByVal p40 As Global.System.Nullable(Of Date), ByVal p41 As Integer, ByVal p42 As Integer, ByVal p43 As Single, ByVal p44() As Byte, ByVal p45 As Integer, ByVal p46 As Integer, ByVal p47 As Single, ByVal p48 As Single, ByVal p49 As Single, ByVal p50 As Integer, ByVal p51 As Integer, ByVal p52 As Double, ByVal p53 As Single, ByVal p54 As Single, ByVal p55 As Single, ByVal p56 As Single, ByVal p57 As Single, ByVal p58 As Single, ByVal p59 As Integer, ByVal p60 As Single, ByVal p61 As Single, ByVal p62 As Global.System.Nullable(Of Single), ByVal p63 As Global.System.Nullable(Of Single), ByVal p64 As Global.System.Nullable(Of Single), ByVal p65 As Integer) As Integer
            Return 0
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overridable Function CountAlignmentImages() As Global.System.Nullable(Of Integer)
            Return Me.Count("SELECT COUNT(*) FROM Measurement WHERE Category = 1")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overridable Function CountMeasurement() As Global.System.Nullable(Of Integer)
            Return Me.Count("SELECT COUNT(*) FROM Measurement WHERE Category = 0")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overridable Function CountMeasurementImages() As Global.System.Nullable(Of Integer)
            Return Me.Count("SELECT COUNT(*) FROM Measurement WHERE Category = 0 AND TrisY IS NOT NULL")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overridable Function CountSpectra() As Object
            Return Me.Count("SELECT COUNT(*) FROM Measurement WHERE Spectrum IS NOT NULL")
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, false)>  _
        Public Overridable Function DeleteByCatagory(ByVal Param1 As Global.System.Nullable(Of Integer)) As Integer
            Return 0
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, false)>  _
        Public Overridable Function DeleteByMeasurementID(ByVal Param1 As Integer) As Integer
            Return 0
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overridable Function FindMaxMeasIDByCategory(ByVal Param1 As Global.System.Nullable(Of Integer)) As Global.System.Nullable(Of Integer)
            Return Nothing
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overridable Function GetMaxMeasuredInclinationAngle() As Global.System.Nullable(Of Single)
            Dim value As Object = Me.Scalar("SELECT MAX(InclinationAngleDeg) FROM Measurement WHERE Category = 0")
            If value Is Nothing OrElse Convert.IsDBNull(value) Then Return Nothing
            Return CSng(value)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overridable Function GetMaxWavelengthEnd() As Global.System.Nullable(Of Double)
            Dim value As Object = Me.Scalar("SELECT MAX(WavelengthEnd) FROM Measurement WHERE Spectrum IS NOT NULL")
            If value Is Nothing OrElse Convert.IsDBNull(value) Then Return Nothing
            Return CDbl(value)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overridable Function GetMeasurementID() As Global.System.Nullable(Of Integer)
            Return Nothing
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
        Public Overridable Function GetMinWavelengthBeg() As Global.System.Nullable(Of Double)
            Dim value As Object = Me.Scalar("SELECT MIN(WavelengthBeg) FROM Measurement WHERE Spectrum IS NOT NULL")
            If value Is Nothing OrElse Convert.IsDBNull(value) Then Return Nothing
            Return CDbl(value)
        End Function

        '''<summary>
        '''Fills dataTable with the rows of sql; values are the parameters @... in their order in sql.
        '''</summary>
        Private Function FillBy(ByVal dataTable As MeasurementDataSet.MeasurementDataTable, ByVal sql As String, ByVal ParamArray values() As Object) As Integer
            If Me._adapter Is Nothing Then Me.InitAdapter
            Dim command As Global.System.Data.SqlServerCe.SqlCeCommand = Me.Connection.CreateCommand
            command.CommandText = sql
            Dim names As Global.System.Text.RegularExpressions.MatchCollection = Global.System.Text.RegularExpressions.Regex.Matches(sql, "@\w+")
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue(names(i).Value, If(values(i), Global.System.DBNull.Value))
            Next
            Me.Adapter.SelectCommand = command
            If Me.ClearBeforeFill Then dataTable.Clear
            Return Me.Adapter.Fill(dataTable)
        End Function

        Private Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As MeasurementDataSet.MeasurementDataTable
            Dim dataTable As New MeasurementDataSet.MeasurementDataTable()
            Me.FillBy(dataTable, sql, values)
            Return dataTable
        End Function

        Private Function Scalar(ByVal sql As String) As Object
            Dim command As Global.System.Data.SqlServerCe.SqlCeCommand = Me.Connection.CreateCommand
            command.CommandText = sql
            Dim previousConnectionState As Global.System.Data.ConnectionState = command.Connection.State
            If ((command.Connection.State And Global.System.Data.ConnectionState.Open) <> Global.System.Data.ConnectionState.Open) Then command.Connection.Open
            Try
                Return command.ExecuteScalar
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then command.Connection.Close
            End Try
        End Function

        Private Function Count(ByVal sql As String) As Global.System.Nullable(Of Integer)
            Dim value As Object = Me.Scalar(sql)
            If value Is Nothing OrElse Convert.IsDBNull(value) Then Return Nothing
            Return CInt(value)
        End Function
    End Class
End Namespace
