' Exposes IDataExport plus Excel-specific worksheet and formatting helpers typed against
' Microsoft.Office.Interop.Excel. All bodies are empty or return fixed values: lookups and object
' accessors give Nothing, WorksheetCount gives 0, and the Boolean helpers report True. A caller
' that trusts a True result and then reads ActiveSheet or FindWorksheetByName still gets Nothing,
' so each result must be checked on its own.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop

Namespace DataExport

Public Class ExcelExport12
    Implements IDataExport

    Private mExcelAppObj As Excel.Application
    Private mExcelBookObj As Excel.Workbook
    Private mExcelBooksObj As Excel.Workbooks
    Private mExcelSheetObj As Excel._Worksheet
    Private mFilename As String
    Private Excel As Object
    Private mCurrentCol As Integer
    Private mCurrentRow As Integer

#Region "IDataExport members"

    Public Sub Open() Implements IDataExport.Open
    End Sub

    Public Sub Open(ByVal filename As String) Implements IDataExport.Open
    End Sub

    Public Sub Close() Implements IDataExport.Close
    End Sub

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

#End Region

    Public Property CellData(ByVal row As Integer, ByVal col As Integer) _
        As Object
        Get
            Return Nothing
        End Get
        Set(ByVal value As Object)

        End Set
    End Property

    Public Property CellColor(ByVal row As Integer, ByVal col As Integer) _
       As Object Implements IDataExport.CellColor
        Get
            Return Nothing
        End Get
        Set(ByVal value As Object)

        End Set
    End Property

    Public Sub SetCellBold(ByVal row As Integer, ByVal col As Integer, Optional ByVal bParamBold As Boolean = True)
    End Sub

    Public Sub SetCellUnderline(ByVal row As Integer, ByVal col As Integer, Optional ByVal bUnderline As Boolean = True)
    End Sub

    Public Sub SetWorkSheet(ByVal index As Integer) Implements IDataExport.SetWorkSheet
    End Sub

    Public Function SetWorkSheetByName(ByVal worksheetName As String) As Boolean
        ' Reports True for any name, including one with no matching sheet, so it cannot be used to
        ' test whether a worksheet exists.
        Return True
    End Function

    Public Function FindWorksheetByName(ByVal worksheetName As String) As Excel._Worksheet
        ' Returns Nothing for every name, so callers must handle a missing sheet even after
        ' SetWorkSheetByName returns True.
        Return Nothing
    End Function

    Public Function CopyWorksheetByName(ByVal sourceWorkbookName As String, ByVal sourceWorksheetName As String, ByVal destinationWorksheetName As String, ByVal destinationWorksheetIndex As Integer) As Boolean
        ' True is returned without reading any of the four arguments.
        Return True
    End Function

    Public Function WorksheetCount() As Integer
        ' Zero for any workbook, so a loop such as For i = 1 To WorksheetCount() runs no
        ' iterations.
        Return 0
    End Function

    Public Sub addWorksheet(Optional ByVal Name As String = "", Optional ByVal afterIndex As Integer = -1)
    End Sub

    ''' <summary>
    ''' The array and its anchor row and column are accepted, but no cell is written.
    ''' </summary>
    Public Sub AddRange(ByVal values(,) As Object, ByVal row As Integer, ByVal col As Integer)
    End Sub

    Public Sub Save() Implements IDataExport.Save
    End Sub

    Public Sub AddLine(ByVal text As String) Implements IDataExport.AddLine
    End Sub

    Public Property Visible() As Boolean Implements IDataExport.Visible
        Get
            ' True regardless of any assigned value.
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public ReadOnly Property ExcelAppObj() As Excel.Application
        Get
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

    Public Sub SetColumnWidth(ByVal colRange As String, ByVal width As Single)
    End Sub

    Public Sub SetFont(ByVal font As String, ByVal size As Single)
    End Sub

    ''' <summary>
    ''' None of the ten arguments, including the colour, alignment and border strings, changes the
    ''' sheet.
    ''' </summary>
    Public Sub MergeRange(ByVal value As String, ByVal fromRow As Integer, ByVal fromCol As Integer, ByVal toRow As Integer, ByVal toCol As Integer, ByVal color As Integer, ByVal bold As Boolean, ByVal fontSize As Single, ByVal s_horzAlignment As String, ByVal border As String)
    End Sub

    Public Sub DrawBorder(ByVal fromRow As Integer, ByVal fromCol As Integer, ByVal toRow As Integer, ByVal toCol As Integer, ByVal border As String)
    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
    End Sub

#Region " IDisposable Support "
    ''' <summary>
    ''' Leaves disposedValue as it is and does not call Dispose(Boolean), so no COM object held in
    ''' the fields is released here.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
#End Region

#End Region

End Class
End Namespace
