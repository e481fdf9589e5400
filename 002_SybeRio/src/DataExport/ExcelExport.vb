' Puts Excel automation types from the aliased Ri.Excel9.Interop library behind IDataExport, with
' fields for the application, workbook collection, workbook, worksheet, file name and a current
' row and column. Every member body is empty or returns a constant, so no Excel process is
' started, the object accessors hand back Nothing and Visible reports True.
Imports System.Runtime.InteropServices
Imports Excel = Ri.Excel9.Interop

Namespace DataExport

Public Class ExcelExport
    Implements IDataExport

    Private mExcelAppObj As Excel.Application
    Private mExcelBookObj As Excel.Workbook
    Private mExcelBooksObj As Excel.Workbooks
    Private mExcelSheetObj As Excel._Worksheet
    Private mFilename As String
    Private mCurrentCol As Integer
    Private mCurrentRow As Integer

    Private mVisible As Boolean

#Region "IDataExport members"

    Public Sub Open() Implements IDataExport.Open
    End Sub

    Public Sub Open(ByVal filename As String) Implements IDataExport.Open
    End Sub

    Public Sub Close() Implements IDataExport.Close
    End Sub

    ''' <summary>
    ''' ByRef lets the method reassign the caller's variable; the empty body leaves it as passed.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef reference As Object)

    End Sub

    Public Sub Hide() Implements IDataExport.Hide
    End Sub

    Public Sub Show() Implements IDataExport.Show
    End Sub

    Public Property Name() As String Implements IDataExport.Name
        Get
            Return Nothing
        End Get
        Set(ByVal Value As String)
        End Set
    End Property

    Public Property CellData(ByVal row As Integer, ByVal col As Integer) _
            As Object
        Get
            Return Nothing
        End Get
        Set(ByVal value As Object)
        End Set
    End Property

    Public Sub SetWorkSheet(ByVal index As Integer) Implements IDataExport.SetWorkSheet
    End Sub

    Public Sub Save() Implements IDataExport.Save
    End Sub

#End Region

    Public Sub AddLine(ByVal text As String) Implements IDataExport.AddLine
    End Sub

    Public Property Visible() As Boolean Implements IDataExport.Visible
        Get
            ' Reports True regardless of the value last assigned through the setter.
            Return True
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property

    Public ReadOnly Property ExcelAppObj() As Excel.Application
        Get
            ' Returns Nothing rather than mExcelAppObj, so code that reaches into the Application
            ' object must test for Nothing first.
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property WorkbookObj() As Excel.Workbook
        Get
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ActiveSheet() As Excel._Worksheet
        Get
            Return Nothing
        End Get
    End Property

#Region "IDisposable Support"
    Private disposedValue As Boolean

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
#End Region

#End Region

#Region " IDataExport Members "

    Public Property CellColor(ByVal row As Integer, ByVal col As Integer) As Object Implements IDataExport.CellColor
        Get
            ' Nothing for any row and column, so no colour can be read back.
            Return Nothing
        End Get
        Set(ByVal Value As Object)
        End Set
    End Property

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' bParamBold defaults to True; either value leaves the cell formatting unchanged because the
    ''' body is empty.
    ''' </summary>
    Public Sub SetCellBold(ByVal row As Integer, ByVal col As Integer, Optional ByVal bParamBold As Boolean = True)
    End Sub

#End Region

End Class
End Namespace
