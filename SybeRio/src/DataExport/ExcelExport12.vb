' Writes exported data into an Excel workbook by driving a running Excel application through COM
' interop. Open or Open(filename) starts a fresh Excel instance, quitting any earlier one held by
' this object, and resets the row cursor. AddLine, CellData and CellColor then write into the
' target sheet held in mExcelSheetObj, and the worksheet helpers switch, find, add or copy sheets
' and retarget that field. Save writes to the path given to Open(filename), and Close or Dispose
' quits Excel and drops the interop references. Most other members expect Open to have run first.
Option Explicit On

Imports Microsoft
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Namespace DataExport
''' <summary>
''' Class implementing data export using Microsoft Excel
''' </summary>
''' <remarks></remarks>
Public Class ExcelExport12
Implements IDataExport

    ''' <summary>
    ''' The application, its Workbooks collection and the workbook are set together by either Open
    ''' overload and cleared together by Close.
    ''' </summary>
    Private mExcelAppObj As Microsoft.Office.Interop.Excel.Application
    Private mExcelBookObj As Microsoft.Office.Interop.Excel.Workbook
    Private mExcelBooksObj As Microsoft.Office.Interop.Excel.Workbooks
    ''' <summary>
    ''' Target sheet for AddLine, CellData, CellColor and Name; after SetWorkSheetByName it can
    ''' differ from Excel's active sheet.
    ''' </summary>
    Private mExcelSheetObj As Microsoft.Office.Interop.Excel._Worksheet
    ''' <summary>
    ''' Save target, set only by Open(filename).
    ''' </summary>
    Private mFilename As String
    Private Excel As Object
    ''' <summary>
    ''' Position of the last write: AddLine advances mCurrentRow and always writes column 1, while
    ''' the CellData and CellColor setters move both values to the cell they touched.
    ''' </summary>
    Private mCurrentCol As Integer
    Private mCurrentRow As Integer


#Region "IDisposable Support"
    ' IDisposable
    Private disposedValue As Boolean = False        ' To detect redundant calls
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Me.Close()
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
        ' Reopening quits the Excel instance from an earlier Open first, so it is not left running
        ' under this object.
        If mExcelAppObj IsNot Nothing Then Me.Close()
        mExcelAppObj = New Excel.Application
        mExcelBooksObj = mExcelAppObj.Workbooks
        mExcelBookObj = mExcelBooksObj.Add
        mExcelSheetObj = CType(mExcelAppObj.ActiveSheet, Excel._Worksheet)
        ' Excel is shown on every Open, since the new application has no setting carried over from
        ' before.
        mExcelAppObj.Visible = True
        mCurrentCol = 0
        ' The row starts at 0 so the first AddLine writes row 1.
        mCurrentRow = 0
    End Sub

    Public Sub Open(ByVal filename As String) Implements IDataExport.Open
        If mExcelAppObj IsNot Nothing Then Me.Close()
        mExcelAppObj = New Excel.Application
        mExcelBooksObj = mExcelAppObj.Workbooks
        ' An existing file is opened; a missing one gets a new blank workbook, and the path is
        ' still stored so Save creates the file later.
        If My.Computer.FileSystem.FileExists(filename) Then
            mExcelBookObj = mExcelBooksObj.Open(filename, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value)
        Else
            mExcelBookObj = mExcelBooksObj.Add
        End If
        mExcelSheetObj = CType(mExcelAppObj.ActiveSheet, Excel._Worksheet)
        mExcelAppObj.Visible = True
        mCurrentCol = 0
        mCurrentRow = 0
        mFilename = filename
    End Sub

    Public Sub Close() Implements IDataExport.Close
        ' Quit is skipped when no application is open, so Close and Dispose can run before any
        ' Open or after an earlier Close.
        If mExcelAppObj IsNot Nothing Then mExcelAppObj.Quit()
        mExcelSheetObj = Nothing
        mExcelBookObj = Nothing
        mExcelBooksObj = Nothing
        mExcelAppObj = Nothing
        ' Clearing the fields alone leaves COM references alive; collecting, waiting for
        ' finalizers and collecting again lets the runtime release the wrappers so the Excel
        ' process can exit.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        GC.Collect()

    End Sub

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
    End Sub

    Public Sub Show() Implements IDataExport.Show
        mExcelAppObj.Visible = True

    End Sub
    Public Property Name() As String Implements IDataExport.Name
        Get
            ' Name is the target sheet's name, not the workbook's or the file's.
            Name = mExcelSheetObj.Name
        End Get
        Set(ByVal value As String)
            mExcelSheetObj.Name = value
        End Set
    End Property
    Public Property CellData(ByVal row As Integer, ByVal col As Integer) As Object
        Get
            Dim rng As Excel.Range
            rng = mExcelSheetObj.Cells(row, col)
            ' Value2 returns the raw cell value, so dates come back as serial numbers rather than
            ' Date values.
            Return rng.Value2
        End Get
        Set(ByVal value As Object)
            ' Writing a cell moves the cursor: after CellData(10, 3) = x, the next AddLine writes
            ' row 11, column 1.
            mExcelSheetObj.Cells(row, col) = value
            mCurrentCol = col
            mCurrentRow = row
        End Set
    End Property

    Public Property CellColor(ByVal row As Integer, ByVal col As Integer) As Object Implements IDataExport.CellColor
        Get
            ' ColorIndex is an index into the workbook palette, not an RGB value.
            Return mExcelSheetObj.Cells(row, col).Interior.ColorIndex
        End Get
        Set(ByVal value As Object)
            mExcelSheetObj.Cells(row, col).Interior.ColorIndex = value
            mCurrentCol = col
            mCurrentRow = row

        End Set
    End Property

    Public Sub SetWorkSheet(ByVal index As Integer) Implements IDataExport.SetWorkSheet
        ' Indexes are 1-based; the sheet is activated and read back from ActiveSheet, so it also
        ' becomes the target sheet.
        CType(mExcelAppObj.Sheets(index), Excel._Worksheet).Activate()
        mExcelSheetObj = mExcelAppObj.ActiveSheet
    End Sub

    Public Function SetWorkSheetByName(ByVal worksheetName As String) As Boolean
        ' Unlike SetWorkSheet, this retargets writes without activating the sheet; when no sheet
        ' matches, the current target is kept and False is returned.
        Dim worksheet As Microsoft.Office.Interop.Excel._Worksheet = FindWorksheetByName(worksheetName)
        If (worksheet IsNot Nothing) Then
            mExcelSheetObj = worksheet
            Return True
        End If
        Return False

    End Function

    Public Function FindWorksheetByName(ByVal worksheetName As String) As Microsoft.Office.Interop.Excel._Worksheet

        ' Scans the sheets from index 1 and returns the first whose name equals worksheetName, or
        ' Nothing when none does.
        For index As Integer = 1 To WorksheetCount()
            Dim worksheet As Microsoft.Office.Interop.Excel._Worksheet
            worksheet = mExcelAppObj.Sheets(index)
            If worksheet.Name = worksheetName Then
                Return worksheet
            End If
        Next

        Return Nothing

    End Function

    Public Function CopyWorksheetByName(ByVal sourceWorkbookName As String, ByVal sourceWorksheetName As String, ByVal destinationWorksheetName As String, ByVal destinationWorksheetIndex As Integer) As Boolean

        Dim ok As Boolean = False
        Dim sourceWorkbook As Microsoft.Office.Interop.Excel._Workbook = Nothing
        Dim sourceWorksheet As Microsoft.Office.Interop.Excel._Worksheet
        Dim destinationWorksheetNew As Microsoft.Office.Interop.Excel._Worksheet
        Dim destinationWorksheetExisting As Microsoft.Office.Interop.Excel._Worksheet
        Dim modifiedDestinationWorksheetName As String
        Dim modifiedDestinationWorksheetCount As Integer
        Dim index As Integer

        Try

            ' Get the source workbook.

            If (sourceWorkbookName <> Me.Name) Then
                ' A source name that differs from the target sheet's Name is treated as a file
                ' path: a missing file returns False at once, otherwise the workbook is opened in
                ' this Excel instance.
                If Not (My.Computer.FileSystem.FileExists(sourceWorkbookName)) Then
                    Return False
                Else
                    sourceWorkbook = mExcelBooksObj.Open(sourceWorkbookName, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, _
                                                Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, _
                                                Reflection.Missing.Value)
                End If
            Else
                sourceWorkbook = mExcelBookObj
            End If


            For index = 1 To sourceWorkbook.Worksheets.Count
                sourceWorksheet = mExcelAppObj.Sheets(index)

                If sourceWorksheet.Name = sourceWorksheetName Then
                    ' Copy with a sheet argument inserts before that sheet, so the copy takes
                    ' position destinationWorksheetIndex and is read back from that index.
                    destinationWorksheetExisting = mExcelBookObj.Sheets(destinationWorksheetIndex)
                    sourceWorksheet.Copy(destinationWorksheetExisting)


                    destinationWorksheetNew = mExcelBookObj.Sheets(destinationWorksheetIndex)

                    ' On a name clash, the loop tries Data (1), Data (2) and so on for a requested
                    ' name of Data, and uses the first name not yet present.
                    If FindWorksheetByName(destinationWorksheetName) IsNot Nothing Then
                        modifiedDestinationWorksheetCount = 0

                        Do
                            modifiedDestinationWorksheetCount = modifiedDestinationWorksheetCount + 1
                            modifiedDestinationWorksheetName = destinationWorksheetName & " (" & modifiedDestinationWorksheetCount & ")"
                        Loop While FindWorksheetByName(modifiedDestinationWorksheetName) IsNot Nothing

                        destinationWorksheetName = modifiedDestinationWorksheetName
                    End If

                    destinationWorksheetNew.Name = destinationWorksheetName

                    ' The copy becomes the target sheet for later writes.
                    mExcelSheetObj = destinationWorksheetNew

                    ok = True
                    Exit For
                End If

            Next

        Catch ex As Exception

            ' Any failure is shown in a message box and the method returns with ok still False
            ' instead of raising.
            MsgBox("Copying sheet <" & sourceWorkbookName & "." & sourceWorksheetName & "> to <" & Me.Name & "." & destinationWorksheetName & "> failed." & vbCrLf & vbCrLf & ex.Message)

        End Try

        ' A workbook opened from a file is saved and closed whether or not the copy succeeded;
        ' this object's own workbook stays open.
        If (sourceWorkbookName <> Me.Name) AndAlso (sourceWorkbook IsNot Nothing) Then
            sourceWorkbook.Save()
            sourceWorkbook.Close()
        End If

        Return ok

    End Function

    Public Function WorksheetCount() As Integer

        ' Application.Worksheets counts the worksheets of Excel's active workbook.
        Return mExcelAppObj.Worksheets.Count
    End Function
    Public Sub addWorksheet(Optional ByVal Name As String = "", Optional ByVal afterIndex As Integer = -1)
        ' Negative or too large positions fall back to the end: with 3 sheets and the default -1,
        ' afterIndex becomes 3 and the new sheet is placed fourth.
        If (afterIndex < 0) OrElse (afterIndex > WorksheetCount()) Then
            afterIndex = WorksheetCount()
        End If
        mExcelAppObj.Worksheets.Add(After:=mExcelAppObj.Worksheets(afterIndex))
        ' The added sheet is read from ActiveSheet and becomes the target; an empty name keeps the
        ' sheet name Excel assigned.
        mExcelSheetObj = mExcelAppObj.ActiveSheet
        If (Name <> "") Then
            mExcelSheetObj.Name = Name
        End If
    End Sub
    ''' <summary>
    ''' Add a rang of values into the worksheets
    ''' </summary>
    ''' <param name="values"></param>
    ''' <param name="row"></param>
    ''' <param name="col"></param>
    ''' <remarks></remarks>
    Public Sub AddRange(ByVal values As Object(,), ByVal row As Integer, ByVal col As Integer)
        Dim rng As Excel.Range
        ' The range spans UBound + 1 cells per dimension, which fits zero-based arrays: values
        ' with upper bounds (1, 2) placed at row 5, column 2 fill rows 5 to 6 and columns 2 to 4.
        rng = mExcelSheetObj.Range(mExcelSheetObj.Cells(row, col), mExcelSheetObj.Cells(row + UBound(values, 1), col + UBound(values, 2)))
        rng.Value() = values

    End Sub
    Public Sub Save() Implements IDataExport.Save
        'this is a great simple solution and bypasses all sorts of discrepency errors on removing md5's from excel sheets
        'might be more difficult in future version of excel but lets try it
        mExcelAppObj.DisplayAlerts = False

        ' With alerts off, SaveAs overwrites mFilename without asking. On a save failure, alerts
        ' are switched back on and the error is passed to the caller.
        Try
            mExcelBookObj.SaveAs(mFilename, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, XlSaveAsAccessMode.xlNoChange, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value, Reflection.Missing.Value)
        Catch ex As Exception
            mExcelAppObj.DisplayAlerts = True
            Throw
        End Try

        mExcelAppObj.DisplayAlerts = True

    End Sub

    Public Sub AddLine(ByVal text As String) Implements IDataExport.AddLine
        mCurrentRow += 1
        mExcelSheetObj.Cells(mCurrentRow, 1) = text
    End Sub

    Public Property Visible() As Boolean Implements IDataExport.Visible
        Get
            ' Visible reads and writes the live application, so no value is kept from one Open to
            ' the next.
            Return mExcelAppObj.Visible
        End Get
        Set(ByVal Value As Boolean)
            mExcelAppObj.Visible = Value
        End Set
    End Property
    ''' <summary>
    ''' These expose the raw interop objects for Excel features beyond IDataExport; ActiveSheet
    ''' reads Excel's active sheet, which may not be the target sheet.
    ''' </summary>
    Public ReadOnly Property ExcelAppObj() As Excel.Application
        Get
            Return mExcelAppObj
        End Get
    End Property

    Public ReadOnly Property WorkbookObj() As Excel.Workbook
        Get
            Return mExcelBookObj
        End Get
    End Property

    Public ReadOnly Property ActiveSheet() As Excel._Worksheet
        Get
            Return mExcelAppObj.ActiveSheet
        End Get
    End Property


End Class
End Namespace
