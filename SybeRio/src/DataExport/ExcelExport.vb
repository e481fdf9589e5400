Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel

Namespace DataExport

Public Class ExcelExport
    Implements IDataExport

    Private mExcelAppObj As Ri.Excel9.Interop.Application
    Private mExcelBookObj As Ri.Excel9.Interop.Workbook
    Private mExcelBooksObj As Ri.Excel9.Interop.Workbooks
    Private mExcelSheetObj As Ri.Excel9.Interop._Worksheet
    Private mFilename As String
    Private mCurrentCol As Integer
    Private mCurrentRow As Integer

    ''' <summary>
    ''' Both Open overloads apply this flag. Hide, Show and Visible also update it, so a later Open
    ''' reuses the last setting. Those three need Open to have run first, since they use
    ''' mExcelAppObj.
    ''' </summary>
    Private mVisible As Boolean = True

#Region "IDisposable Support"
    ' IDisposable
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' Dispose runs Close only while a workbook from Open is still held.
                If mExcelBookObj IsNot Nothing Then Me.Close()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    Public Sub Open() Implements IDataExport.Open
        ' Each Open starts its own Excel instance and overwrites these fields. Call Close first
        ' when reopening.
        mExcelAppObj = New Ri.Excel9.Interop.Application
        mExcelBooksObj = mExcelAppObj.Workbooks
        mExcelBookObj = mExcelBooksObj.Add
        mExcelSheetObj = CType(mExcelAppObj.ActiveSheet, Ri.Excel9.Interop._Worksheet)
        mExcelAppObj.Visible = mVisible
        ' Set to zero so the first AddLine writes row 1, because Excel rows and columns are
        ' 1-based.
        mCurrentCol = 0
        mCurrentRow = 0
    End Sub
    'This method opens an Excel workbook and establishes the needed couplings between objects
    ' specifically, mExcelBookObj is coupled with the open workbook
    ' and mExcelSheetObj is coupled with the active worksheet in the workbook
    'If the filename does not exist then it creates a new workbook
    Public Sub Open(ByVal filename As String) Implements IDataExport.Open
        mExcelAppObj = New Ri.Excel9.Interop.Application
        mExcelBooksObj = mExcelAppObj.Workbooks
        ' A missing file gets a new workbook, yet mFilename still holds the path, so Save creates
        ' the file there.
        If My.Computer.FileSystem.FileExists(filename) Then
            mExcelBookObj = mExcelBooksObj.Open(filename, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value)
        Else
            mExcelBookObj = mExcelBooksObj.Add
        End If

        mExcelSheetObj = CType(mExcelAppObj.ActiveSheet, Ri.Excel9.Interop._Worksheet)
        mExcelAppObj.Visible = mVisible
        mCurrentCol = 0
        mCurrentRow = 0
        mFilename = filename
    End Sub

    Public Sub Close() Implements IDataExport.Close
        mExcelSheetObj = Nothing
        ' Close(False) discards unsaved changes, so Save must run first. The Excel application is
        ' then told to quit.
        mExcelBookObj.Close(False)
        mExcelBookObj = Nothing
        mExcelBooksObj = Nothing
        mExcelAppObj.Quit()
        mExcelAppObj = Nothing
        ' The first collection finalizes the released interop wrappers, which drops their COM
        ' references. Waiting and collecting again reclaims what those finalizers freed.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()

    End Sub


    ''' <summary>
    ''' Decrements the wrapper's reference count until zero. Errors are ignored, and the reference
    ''' is cleared either way.
    ''' </summary>
    Private Sub ReleaseComObject(ByRef reference As Object)
        Try
            While (System.Runtime.InteropServices.Marshal.ReleaseComObject(reference) > 0)
            End While
        Catch ex As Exception
            ' ignore it
        Finally
            reference = Nothing
        End Try
    End Sub

    Public Sub Hide() Implements IDataExport.Hide
        mExcelAppObj.Visible = False
        mVisible = False
    End Sub

    Public Sub Show() Implements IDataExport.Show
        mExcelAppObj.Visible = True
        mVisible = True
    End Sub


    Public Property Name() As String Implements IDataExport.Name
        Get
            Return mExcelSheetObj.Name
        End Get
        Set(ByVal Value As String)
            mExcelSheetObj.Name = Value
        End Set
    End Property


    Public Property CellData(ByVal row As Integer, ByVal col As Integer) As Object
        Get
            ' Returns the Range object for the cell, not its value. ExcelExport12 returns Value2
            ' instead.
            Return mExcelSheetObj.Cells(row, col)
        End Get
        Set(ByVal value As Object)
            mExcelSheetObj.Cells(row, col) = value
            ' Moves the write cursor: after CellData(5, 2) = x, the next AddLine writes row 6,
            ' column 1.
            mCurrentCol = col
            mCurrentRow = row
        End Set
    End Property

    'This method sets the current work sheet to the given index.
    'Indexes start at 1 for the first sheet
    Public Sub SetWorkSheet(ByVal index As Integer) Implements IDataExport.SetWorkSheet
        ' The index is 1-based and counts all sheets. The cast fails if that sheet is not a
        ' worksheet.
        CType(mExcelAppObj.Sheets(index), Ri.Excel9.Interop._Worksheet).Activate()
        mExcelSheetObj = CType(mExcelAppObj.ActiveSheet, Ri.Excel9.Interop._Worksheet)
    End Sub

    'Save the workbook under the current filename without prompting
    Public Sub Save() Implements IDataExport.Save
        'this is a great simple solution and bypasses all sorts of discrepency errors on removing md5's from excel sheets
        'might be more difficult in future version of excel but lets try it
        mExcelAppObj.DisplayAlerts = False

        ' With alerts off, SaveAs overwrites an existing file without asking. On a save failure,
        ' alerts are switched back on and the error is passed to the caller.
        Try
            mExcelBookObj.SaveAs(mFilename, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Ri.Excel9.Interop.XlSaveAsAccessMode.xlNoChange, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value)
        Catch ex As Exception
            mExcelAppObj.DisplayAlerts = True
            Throw
        End Try

        mExcelAppObj.DisplayAlerts = True
    End Sub

    'Adds a line of text to the  excel document
    Public Sub AddLine(ByVal text As String) Implements IDataExport.AddLine
        mCurrentRow += 1
        ' Text always goes to column 1, one row below the last written cell.
        mExcelSheetObj.Cells(mCurrentRow, 1) = text
    End Sub

    'Allows user to set visibility of excel workbook
    Public Property Visible() As Boolean Implements IDataExport.Visible
        Get
            Return mExcelAppObj.Visible
        End Get
        Set(ByVal Value As Boolean)
            mExcelAppObj.Visible = Value
            mVisible = Value
        End Set
    End Property

    Public ReadOnly Property ExcelAppObj() As Ri.Excel9.Interop.Application
        Get
            Return mExcelAppObj
        End Get
    End Property

    Public ReadOnly Property WorkbookObj() As Ri.Excel9.Interop.Workbook
        Get
            Return mExcelBookObj
        End Get
    End Property

    Public ReadOnly Property ActiveSheet() As Ri.Excel9.Interop._Worksheet
        Get
            Return mExcelAppObj.ActiveSheet
        End Get
    End Property

    Public Property CellColor(ByVal row As Integer, ByVal col As Integer) As Object Implements IDataExport.CellColor
        Get
            ' Interior.Color is an RGB number, red + green*256 + blue*65536, so pure red is 255.
            ' ExcelExport12 uses the palette ColorIndex instead.
            Return mExcelSheetObj.Cells(row, col).Interior.Color
        End Get
        Set(ByVal value As Object)
            mExcelSheetObj.Cells(row, col).Interior.Color = value
        End Set
    End Property
End Class
End Namespace
