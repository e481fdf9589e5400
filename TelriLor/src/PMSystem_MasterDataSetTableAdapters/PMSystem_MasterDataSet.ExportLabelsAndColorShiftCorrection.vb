' Declares two component classes, one working with the typed dataset's ExportLabels table and one
' with its ColorShiftCorrection table, each with the Fill, GetData, Update, Insert and Delete
' signatures of a SQL Server Compact table adapter. As written, no member reaches a database. The
' Adapter, Connection and CommandCollection getters return Nothing, property setters keep nothing,
' and the Init routines have empty bodies. Every Integer-returning method yields 0, while the
' table- and Object-returning methods yield Nothing. No state is shared between calls, so callers
' need no call order; the constructor's ClearBeforeFill assignment is the only statement that
' runs, and that property ignores it.
Imports System.Data.SqlServerCe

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
	Friend Class ExportLabelsTableAdapter
		Inherits Global.System.ComponentModel.Component
		
		Private WithEvents _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter
		
		Private _connection As Global.System.Data.SqlServerCe.SqlCeConnection
		
		Private _commandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand
		
		Private _clearBeforeFill As Boolean
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Public Sub New()
			' Runs the Component base constructor first, so the instance can be sited in a
			' container and disposed like any other component.
			MyBase.New
			' Goes through the property rather than the backing field; that setter stores nothing
			' and the getter returns True regardless, so ClearBeforeFill reads True whether or not
			' this line runs.
			Me.ClearBeforeFill = true
		End Sub
		
		''' <summary>
		''' Private, so only this class can read it; every call returns Nothing, so any code using
		''' the result has to allow for Nothing.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Private ReadOnly Property Adapter() As Global.System.Data.SqlServerCe.SqlCeDataAdapter
			Get
				Return Nothing
			End Get
		End Property
		
		''' <summary>
		''' Friend, so it is visible across this assembly; the setter discards the assigned
		''' SqlCeConnection and the getter returns Nothing, so reading back after an assignment
		''' never gives the assigned object.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Friend Property Connection() As Global.System.Data.SqlServerCe.SqlCeConnection
			Get
				Return Nothing
			End Get
			Set
			End Set
		End Property
		
		''' <summary>
		''' Protected, so a derived class can reach it, but it returns Nothing, and indexing the
		''' result throws a NullReferenceException.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand()
			Get
				Return Nothing
			End Get
		End Property
		
		''' <summary>
		''' The getter returns True on every read and the setter keeps nothing, so assigning False
		''' leaves later reads at True.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Public Property ClearBeforeFill() As Boolean
			Get
				Return true
			End Get
			Set
			End Set
		End Property
		
		''' <summary>
		''' The body is empty, so a call changes no state in this instance.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Private Sub InitAdapter()
		End Sub
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Private Sub InitConnection()
		End Sub
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Private Sub InitCommandCollection()
		End Sub
		
		''' <summary>
		''' The Fill attribute with True marks this as the default fill method for design-time
		''' data-binding tools; the empty body returns 0, the Integer default, and leaves dataTable
		''' unchanged, including when dataTable is Nothing.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
		 Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
		Public Overloads Overridable Function Fill(ByVal dataTable As PMSystem_MasterDataSet.ExportLabelsDataTable) As Integer
		End Function
		
		''' <summary>
		''' The Select attribute with True marks this as the default select method for data-source
		''' tools; every call returns Nothing, so callers that enumerate the result must check for
		''' Nothing first.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
		 Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
		Public Overloads Overridable Function GetData() As PMSystem_MasterDataSet.ExportLabelsDataTable
		End Function
		
		''' <summary>
		''' Returns 0 and leaves each row's RowState as it was, so Added or Modified rows keep those
		''' states after the call.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
		Public Overloads Overridable Function Update(ByVal dataTable As PMSystem_MasterDataSet.ExportLabelsDataTable) As Integer
		End Function
		
		''' <summary>
		''' Overload resolution picks this version when the argument is the typed dataset; it
		''' returns 0 whatever tables or rows the dataset holds.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
		Public Overloads Overridable Function Update(ByVal dataSet As PMSystem_MasterDataSet) As Integer
		End Function
		
		''' <summary>
		''' Accepts any DataRow, not only ExportLabels rows, and returns 0 for each one, including
		''' Nothing.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
		Public Overloads Overridable Function Update(ByVal dataRow As Global.System.Data.DataRow) As Integer
		End Function
		
		''' <summary>
		''' Returns 0 for an empty array and for a Nothing array alike, as well as for an array of
		''' any length.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
		Public Overloads Overridable Function Update(ByVal dataRows() As Global.System.Data.DataRow) As Integer
		End Function
		
		''' <summary>
		''' The Delete attribute with True marks this as the default delete method; it returns 0 for
		''' every p1, so a caller that checks for a positive count never finds one.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
		 Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, true)>  _
		Public Overloads Overridable Function Delete(ByVal p1 As Integer) As Integer
		End Function
		
		''' <summary>
		''' p2 and p3 are Nullable(Of Boolean), so they accept Nothing as well as True or False; for
		''' any mix of arguments the count returned is 0.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
		 Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Insert, true)>  _
		Public Overloads Overridable Function Insert(ByVal p1 As String, ByVal p2 As Global.System.Nullable(Of Boolean), ByVal p3 As Global.System.Nullable(Of Boolean), ByVal p4 As String) As Integer
		End Function
		
		''' <summary>
		''' Only p5 is a plain Integer, and passing Nothing to it converts to 0 under VB rules; the
		''' method returns 0 for every argument set.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
		 Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, true)>  _
		Public Overloads Overridable Function Update(ByVal p1 As String, ByVal p2 As Global.System.Nullable(Of Boolean), ByVal p3 As Global.System.Nullable(Of Boolean), ByVal p4 As String, ByVal p5 As Integer) As Integer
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
	Friend Class ColorShiftCorrectionTableAdapter
		Inherits Global.System.ComponentModel.Component
		
		Private WithEvents _adapter As Global.System.Data.SqlServerCe.SqlCeDataAdapter
		
		Private _connection As Global.System.Data.SqlServerCe.SqlCeConnection
		
		Private _commandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand
		
		Private _clearBeforeFill As Boolean
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Public Sub New()
			' As in the export-labels adapter, the Component base constructor runs before any
			' member of this class.
			MyBase.New
			' ClearBeforeFill ignores this assignment because its setter keeps nothing; reads of
			' the property return True in every case.
			Me.ClearBeforeFill = true
		End Sub
		
		''' <summary>
		''' Each read returns Nothing, so code in this class that uses the adapter must handle
		''' Nothing.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Private ReadOnly Property Adapter() As Global.System.Data.SqlServerCe.SqlCeDataAdapter
			Get
				Return Nothing
			End Get
		End Property
		
		''' <summary>
		''' Assigning a connection has no lasting effect: the setter drops the value and the next
		''' read returns Nothing.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Friend Property Connection() As Global.System.Data.SqlServerCe.SqlCeConnection
			Get
				Return Nothing
			End Get
			Set
			End Set
		End Property
		
		''' <summary>
		''' Derived classes reach this array through the Protected modifier, but the getter returns
		''' Nothing, so CommandCollection(0) would throw a NullReferenceException.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Protected ReadOnly Property CommandCollection() As Global.System.Data.SqlServerCe.SqlCeCommand()
			Get
				Return Nothing
			End Get
		End Property
		
		''' <summary>
		''' The value reported is True on every read, independent of any earlier assignment.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Public Property ClearBeforeFill() As Boolean
			Get
				Return true
			End Get
			Set
			End Set
		End Property
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Private Sub InitAdapter()
		End Sub
		
		''' <summary>
		''' The empty body means a call opens, creates or stores nothing.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Private Sub InitConnection()
		End Sub
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
		Private Sub InitCommandCollection()
		End Sub
		
		''' <summary>
		''' The default fill method for data-binding tools; it returns 0 and adds no rows to
		''' dataTable.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
		 Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, true)>  _
		Public Overloads Overridable Function Fill(ByVal dataTable As PMSystem_MasterDataSet.ColorShiftCorrectionDataTable) As Integer
		End Function
		
		''' <summary>
		''' The default select method for data-source tools; the result is Nothing, not an empty
		''' table, so Rows cannot be read from it without a Nothing check.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
		 Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], true)>  _
		Public Overloads Overridable Function GetData() As PMSystem_MasterDataSet.ColorShiftCorrectionDataTable
		End Function
		
		''' <summary>
		''' The Fill attribute with False lists this as a secondary fill method; it returns 0 for
		''' every Param1, whether zero, negative or positive, and leaves dataTable as passed.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
		 Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Fill, false)>  _
		Public Overloads Overridable Function FillByID(ByVal dataTable As PMSystem_MasterDataSet.ColorShiftCorrectionDataTable, ByVal Param1 As Integer) As Integer
		End Function
		
		''' <summary>
		''' A secondary select method keyed by an Integer; it returns Nothing for each Param1 value.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
		 Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.[Select], false)>  _
		Public Overloads Overridable Function GetDataByID(ByVal Param1 As Integer) As PMSystem_MasterDataSet.ColorShiftCorrectionDataTable
		End Function
		
		''' <summary>
		''' A table with pending changes yields the same 0 as an unchanged one, and its rows keep
		''' their RowState values.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
		Public Overloads Overridable Function Update(ByVal dataTable As PMSystem_MasterDataSet.ColorShiftCorrectionDataTable) As Integer
		End Function
		
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
		Public Overloads Overridable Function Update(ByVal dataSet As PMSystem_MasterDataSet) As Integer
		End Function
		
		''' <summary>
		''' Accepts a row from any table; the result is 0 whatever the row's state.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
		Public Overloads Overridable Function Update(ByVal dataRow As Global.System.Data.DataRow) As Integer
		End Function
		
		''' <summary>
		''' The array's length does not affect the result, which is 0.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
		Public Overloads Overridable Function Update(ByVal dataRows() As Global.System.Data.DataRow) As Integer
		End Function
		
		''' <summary>
		''' Returns 0 for every p1, so a count check after the call cannot tell whether a matching
		''' row existed.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
		 Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, true)>  _
		Public Overloads Overridable Function Delete(ByVal p1 As Integer) As Integer
		End Function
		
		''' <summary>
		''' p3 is Nullable(Of Date), and p2, p4 and p5 are Nullable(Of Integer), so each can be
		''' Nothing; p1 is a String; the count returned is 0 for any arguments.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
		 Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Insert, true)>  _
		Public Overloads Overridable Function Insert(ByVal p1 As String, ByVal p2 As Global.System.Nullable(Of Integer), ByVal p3 As Global.System.Nullable(Of Date), ByVal p4 As Global.System.Nullable(Of Integer), ByVal p5 As Global.System.Nullable(Of Integer)) As Integer
		End Function
		
		''' <summary>
		''' The first five parameters match the Insert overload's types, and p6 is a non-nullable
		''' Integer; overload resolution separates this from the single-argument Update overloads by
		''' parameter count, and it returns 0.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
		 Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Update, true)>  _
		Public Overloads Overridable Function Update(ByVal p1 As String, ByVal p2 As Global.System.Nullable(Of Integer), ByVal p3 As Global.System.Nullable(Of Date), ByVal p4 As Global.System.Nullable(Of Integer), ByVal p5 As Global.System.Nullable(Of Integer), ByVal p6 As Integer) As Integer
		End Function
		
		''' <summary>
		''' Returns Object, and every call gives Nothing; converting that result with CInt yields 0.
		''' It carries no DataObjectMethod attribute, so design-time data tools do not list it among
		''' the data methods.
		''' </summary>
		<Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
		 Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
		 Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter")>  _
		Public Overloads Overridable Function GetLastCalibrationID() As Object
		End Function
	End Class
	
End Namespace
