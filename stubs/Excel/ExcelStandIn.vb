' Stand-in for Microsoft Excel as driven through its interop assemblies (Microsoft.Office.Interop.Excel
' and the Excel 9 interop assembly Ri.Excel9.Interop), written for this project: there is no Excel and
' no COM here. It plays the host program plainly: it keeps the workbooks, sheets and cells the code
' gives it, and SaveAs writes a workbook as an XML Spreadsheet 2003 file (SpreadsheetML), which Excel
' and LibreOffice open; Workbooks.Open reads such a file back. Visible and DisplayAlerts are only kept,
' nothing is shown. Only the members the project calls are here.
' This one source builds both stand-in assemblies; each project's RootNamespace gives it its namespace.
Option Strict On

Imports System.Globalization
Imports System.IO
Imports System.Xml.Linq

Public Enum XlSaveAsAccessMode
    xlNoChange = 1
    xlShared = 2
    xlExclusive = 3
End Enum

''' <summary>
''' The host program. New starts an empty instance with no workbook; Workbooks.Add or Open gives it one.
''' </summary>
<System.Runtime.InteropServices.ProgId("Excel.Application")>
Public Class Application
    Private ReadOnly mWorkbooks As Workbooks
    Private mVisible As Boolean
    Private mDisplayAlerts As Boolean = True
    Friend ActiveWorkbook As Workbook

    Public Sub New()
        mWorkbooks = New Workbooks(Me)
    End Sub

    Public ReadOnly Property Workbooks() As Workbooks
        Get
            Return mWorkbooks
        End Get
    End Property

    Public Property Visible() As Boolean
        Get
            Return mVisible
        End Get
        Set(ByVal value As Boolean)
            mVisible = value
        End Set
    End Property

    Public Property DisplayAlerts() As Boolean
        Get
            Return mDisplayAlerts
        End Get
        Set(ByVal value As Boolean)
            mDisplayAlerts = value
        End Set
    End Property

    ''' <summary>The active sheet of the active workbook, or Nothing when no workbook is open.</summary>
    Public ReadOnly Property ActiveSheet() As Object
        Get
            If ActiveWorkbook Is Nothing Then Return Nothing
            Return ActiveWorkbook.ActiveSheet
        End Get
    End Property

    ''' <summary>The sheets of the active workbook.</summary>
    Public ReadOnly Property Sheets() As Sheets
        Get
            Return RequireActiveWorkbook().Sheets
        End Get
    End Property

    Public ReadOnly Property Worksheets() As Sheets
        Get
            Return RequireActiveWorkbook().Worksheets
        End Get
    End Property

    ''' <summary>Ends the instance: every open workbook is dropped without saving.</summary>
    Public Sub Quit()
        ' Every workbook is dropped at once with no prompt here, whereas Excel, while
        ' DisplayAlerts is True, asks whether to save each changed workbook before it quits.
        mWorkbooks.CloseAll()
    End Sub

    Private Function RequireActiveWorkbook() As Workbook
        If ActiveWorkbook Is Nothing Then Throw New InvalidOperationException("No workbook is open.")
        Return ActiveWorkbook
    End Function
End Class

Public Class Workbooks
    Private ReadOnly mApplication As Application
    Private ReadOnly mBooks As New List(Of Workbook)
    Private mNextBookNumber As Integer = 1

    Friend Sub New(ByVal app As Application)
        mApplication = app
    End Sub

    ''' <summary>A new workbook with three empty sheets, Sheet1 to Sheet3; it becomes the active one.</summary>
    Public Function Add(Optional ByVal Template As Object = Nothing) As Workbook
        ' Template is ignored here, so the new book is always blank with three sheets; Excel
        ' builds the workbook from a template file or sheet type when one is given, and otherwise
        ' takes the sheet count from its SheetsInNewWorkbook setting.
        Dim book As New Workbook(mApplication, "Book" & mNextBookNumber, Nothing)
        mNextBookNumber += 1
        For i As Integer = 1 To 3
            book.InsertSheet(New _Worksheet(book, "Sheet" & i), book.SheetList.Count)
        Next
        book.ActiveSheetObj = book.SheetList(0)
        Activate(book)
        Return book
    End Function

    ''' <summary>
    ''' Reads an XML Spreadsheet 2003 file, as SaveAs writes it, into a new active workbook. Other
    ''' formats cannot be read by this stand-in and raise an IOException.
    ''' </summary>
    Public Function Open(ByVal Filename As String, Optional ByVal UpdateLinks As Object = Nothing, Optional ByVal [ReadOnly] As Object = Nothing,
                         Optional ByVal Format As Object = Nothing, Optional ByVal Password As Object = Nothing, Optional ByVal WriteResPassword As Object = Nothing,
                         Optional ByVal IgnoreReadOnlyRecommended As Object = Nothing, Optional ByVal Origin As Object = Nothing, Optional ByVal Delimiter As Object = Nothing,
                         Optional ByVal Editable As Object = Nothing, Optional ByVal Notify As Object = Nothing, Optional ByVal Converter As Object = Nothing,
                         Optional ByVal AddToMru As Object = Nothing, Optional ByVal Local As Object = Nothing, Optional ByVal CorruptLoad As Object = Nothing) As Workbook
        ' Every argument but Filename is ignored here, so ReadOnly, Password and Format have no
        ' effect, and only SpreadsheetML can be read; Excel honours these arguments and opens its
        ' other workbook and text formats too.
        Dim fullName As String = Path.GetFullPath(Filename)
        Dim book As New Workbook(mApplication, Path.GetFileName(fullName), fullName)
        SpreadsheetMLFile.Read(fullName, book)
        Activate(book)
        Return book
    End Function

    Public ReadOnly Property Count() As Integer
        Get
            Return mBooks.Count
        End Get
    End Property

    Private Sub Activate(ByVal book As Workbook)
        mBooks.Add(book)
        mApplication.ActiveWorkbook = book
    End Sub

    Friend Sub Remove(ByVal book As Workbook)
        mBooks.Remove(book)
        If mApplication.ActiveWorkbook Is book Then
            mApplication.ActiveWorkbook = If(mBooks.Count > 0, mBooks(mBooks.Count - 1), Nothing)
        End If
    End Sub

    Friend Sub CloseAll()
        mBooks.Clear()
        mApplication.ActiveWorkbook = Nothing
    End Sub
End Class

''' <summary>The workbook interface type of the interop assemblies; Workbook is the object itself.</summary>
Public Class _Workbook
    Friend ReadOnly Application As Application
    Friend ReadOnly SheetList As New List(Of _Worksheet)
    Friend ActiveSheetObj As _Worksheet
    Friend FullName As String
    Friend BookName As String
    Private ReadOnly mSheets As Sheets

    Friend Sub New(ByVal app As Application, ByVal name As String, ByVal fullName As String)
        Application = app
        BookName = name
        Me.FullName = fullName
        mSheets = New Sheets(Me)
    End Sub

    Public ReadOnly Property Sheets() As Sheets
        Get
            Return mSheets
        End Get
    End Property

    Public ReadOnly Property Worksheets() As Sheets
        Get
            Return mSheets
        End Get
    End Property

    Friend ReadOnly Property ActiveSheet() As _Worksheet
        Get
            Return ActiveSheetObj
        End Get
    End Property

    ''' <summary>
    ''' Writes the workbook to Filename as XML Spreadsheet 2003, whatever the extension, replacing an
    ''' existing file (as Excel does when DisplayAlerts is off). The workbook takes that name.
    ''' </summary>
    Public Sub SaveAs(ByVal Filename As Object, Optional ByVal FileFormat As Object = Nothing, Optional ByVal Password As Object = Nothing,
                      Optional ByVal WriteResPassword As Object = Nothing, Optional ByVal ReadOnlyRecommended As Object = Nothing,
                      Optional ByVal CreateBackup As Object = Nothing, Optional ByVal AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlNoChange,
                      Optional ByVal ConflictResolution As Object = Nothing, Optional ByVal AddToMru As Object = Nothing,
                      Optional ByVal TextCodepage As Object = Nothing, Optional ByVal TextVisualLayout As Object = Nothing, Optional ByVal Local As Object = Nothing)
        ' FileFormat is ignored here, as are Password, AccessMode and the other options, so the
        ' file is never converted or protected; Excel picks the format from FileFormat and applies
        ' a given password.
        Dim name As String = TryCast(Filename, String)
        If String.IsNullOrEmpty(name) Then Throw New ArgumentException("SaveAs needs a file name.", "Filename")
        FullName = Path.GetFullPath(name)
        BookName = Path.GetFileName(FullName)
        SpreadsheetMLFile.Write(FullName, Me)
    End Sub

    ''' <summary>Writes the workbook back to the file it was opened from or last saved as.</summary>
    Public Sub Save()
        If FullName Is Nothing Then Throw New InvalidOperationException("The workbook has no file yet; use SaveAs.")
        SpreadsheetMLFile.Write(FullName, Me)
    End Sub

    ''' <summary>Closes the workbook, saving it first only when SaveChanges is True.</summary>
    Public Sub Close(Optional ByVal SaveChanges As Object = Nothing, Optional ByVal Filename As Object = Nothing, Optional ByVal RouteWorkbook As Object = Nothing)
        ' When SaveChanges is omitted or is not a Boolean, the workbook is closed unsaved here,
        ' whereas Excel asks the user about unsaved changes while DisplayAlerts is True.
        If TypeOf SaveChanges Is Boolean AndAlso CBool(SaveChanges) Then
            Dim name As String = TryCast(Filename, String)
            If Not String.IsNullOrEmpty(name) Then SaveAs(name) Else Save()
        End If
        Application.Workbooks.Remove(DirectCast(Me, Workbook))
    End Sub

    Friend Sub InsertSheet(ByVal sheet As _Worksheet, ByVal position As Integer)
        SheetList.Insert(position, sheet)
    End Sub

    Friend Function UniqueSheetName(ByVal baseName As String) As String
        Dim candidate As String = baseName
        Dim n As Integer = 1
        While FindSheet(candidate) IsNot Nothing
            n += 1
            candidate = baseName & " (" & n & ")"
        End While
        Return candidate
    End Function

    Friend Function FindSheet(ByVal name As String) As _Worksheet
        For Each s As _Worksheet In SheetList
            If String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase) Then Return s
        Next
        Return Nothing
    End Function
End Class

Public Class Workbook
    Inherits _Workbook

    Friend Sub New(ByVal app As Application, ByVal name As String, ByVal fullName As String)
        MyBase.New(app, name, fullName)
    End Sub
End Class

''' <summary>The sheets of one workbook, indexed from 1 or by name.</summary>
Public Class Sheets
    Private ReadOnly mBook As _Workbook

    Friend Sub New(ByVal book As _Workbook)
        mBook = book
    End Sub

    Default Public ReadOnly Property Item(ByVal Index As Object) As Object
        Get
            Return GetSheet(Index)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return mBook.SheetList.Count
        End Get
    End Property

    ''' <summary>
    ''' Adds an empty sheet before Before or after After (at the end when neither is given), names it
    ''' SheetN with the first free N, makes it active and returns it.
    ''' </summary>
    Public Function Add(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing,
                        Optional ByVal Count As Object = Nothing, Optional ByVal Type As Object = Nothing) As Object
        ' With neither Before nor After, the sheet goes to the end here, while Excel inserts it
        ' before the active sheet; Count and Type are ignored, so exactly one plain sheet is
        ' added, where Excel adds Count sheets.
        Dim position As Integer = mBook.SheetList.Count
        Dim beforeSheet As _Worksheet = TryCast(Before, _Worksheet)
        Dim afterSheet As _Worksheet = TryCast(After, _Worksheet)
        If beforeSheet IsNot Nothing Then
            position = mBook.SheetList.IndexOf(beforeSheet)
        ElseIf afterSheet IsNot Nothing Then
            position = mBook.SheetList.IndexOf(afterSheet) + 1
        End If
        Dim n As Integer = 1
        While mBook.FindSheet("Sheet" & n) IsNot Nothing
            n += 1
        End While
        Dim sheet As New _Worksheet(mBook, "Sheet" & n)
        mBook.InsertSheet(sheet, position)
        sheet.Activate()
        Return sheet
    End Function

    Private Function GetSheet(ByVal index As Object) As _Worksheet
        Dim name As String = TryCast(index, String)
        If name IsNot Nothing Then
            Dim found As _Worksheet = mBook.FindSheet(name)
            If found Is Nothing Then Throw New ArgumentException("No sheet is named " & name & ".", "Index")
            Return found
        End If
        Dim i As Integer = Convert.ToInt32(index, CultureInfo.InvariantCulture)
        If i < 1 OrElse i > mBook.SheetList.Count Then Throw New ArgumentOutOfRangeException("Index", i, "Sheets are numbered from 1 to " & mBook.SheetList.Count & ".")
        Return mBook.SheetList(i - 1)
    End Function
End Class

''' <summary>One worksheet: its name and the cells written to it.</summary>
Public Class _Worksheet
    Friend Const MaxRows As Integer = 1048576
    Friend Const MaxColumns As Integer = 16384
    Friend ReadOnly Book As _Workbook
    Friend ReadOnly CellStore As New Dictionary(Of Long, CellContent)
    Private mName As String

    Friend Sub New(ByVal book As _Workbook, ByVal name As String)
        Me.Book = book
        mName = name
    End Sub

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            ' Only empty and duplicate names are refused here; Excel also refuses names longer
            ' than 31 characters and names containing characters such as : \ / ? * [ or ].
            If String.IsNullOrEmpty(value) Then Throw New ArgumentException("A sheet name cannot be empty.")
            Dim other As _Worksheet = Book.FindSheet(value)
            If other IsNot Nothing AndAlso other IsNot Me Then Throw New ArgumentException("A sheet named " & value & " already exists.")
            mName = value
        End Set
    End Property

    ''' <summary>All cells of the sheet; Cells(row, column) is one cell, both counted from 1.</summary>
    Public ReadOnly Property Cells() As Range
        Get
            Return New Range(Me, 1, 1, MaxRows, MaxColumns)
        End Get
    End Property

    ''' <summary>The rectangle spanned by two cells, as Excel's Range(Cell1, Cell2).</summary>
    Public ReadOnly Property Range(ByVal Cell1 As Object, Optional ByVal Cell2 As Object = Nothing) As Range
        Get
            ' Both cells must be Range objects here, so an address string such as "A1:B2" fails
            ' the cast with an InvalidCastException, whereas Excel accepts addresses.
            Dim a As Range = DirectCast(Cell1, Range)
            Dim b As Range = If(Cell2 Is Nothing, a, DirectCast(Cell2, Range))
            Return New Range(Me, Math.Min(a.FirstRow, b.FirstRow), Math.Min(a.FirstColumn, b.FirstColumn),
                             Math.Max(a.LastRow, b.LastRow), Math.Max(a.LastColumn, b.LastColumn))
        End Get
    End Property

    Public Sub Activate()
        Book.ActiveSheetObj = Me
        Book.Application.ActiveWorkbook = DirectCast(Book, Workbook)
    End Sub

    ''' <summary>
    ''' Copies the sheet with its cells in front of Before (or behind After), in that sheet's
    ''' workbook; the copy is named like Excel names it, "Name (2)", and becomes the active sheet.
    ''' </summary>
    Public Sub Copy(Optional ByVal Before As Object = Nothing, Optional ByVal After As Object = Nothing)
        Dim anchor As _Worksheet = If(TryCast(Before, _Worksheet), TryCast(After, _Worksheet))
        ' With neither Before nor After, the copy stays in the same workbook and goes to its end
        ' here; Excel instead puts it into a new workbook. Only values and fill colours travel
        ' with the copy, since a cell here holds nothing else.
        Dim target As _Workbook = If(anchor Is Nothing, Book, anchor.Book)
        Dim copySheet As New _Worksheet(target, target.UniqueSheetName(mName))
        For Each kv As KeyValuePair(Of Long, CellContent) In CellStore
            copySheet.CellStore(kv.Key) = kv.Value.Clone()
        Next
        Dim position As Integer = target.SheetList.Count
        If TypeOf Before Is _Worksheet Then
            position = target.SheetList.IndexOf(anchor)
        ElseIf anchor IsNot Nothing Then
            position = target.SheetList.IndexOf(anchor) + 1
        End If
        target.InsertSheet(copySheet, position)
        copySheet.Activate()
    End Sub

    Friend Shared Function Key(ByVal row As Integer, ByVal column As Integer) As Long
        Return (CLng(row) << 20) Or column
    End Function
End Class

''' <summary>What one cell holds.</summary>
Friend Class CellContent
    Public Value As Object
    Public Color As Object
    Public ColorIndex As Object

    Public Function Clone() As CellContent
        Return DirectCast(MemberwiseClone(), CellContent)
    End Function
End Class

''' <summary>A rectangle of cells of one sheet, rows and columns counted from 1.</summary>
Public Class Range
    Friend ReadOnly Sheet As _Worksheet
    Friend ReadOnly FirstRow, FirstColumn, LastRow, LastColumn As Integer

    Friend Sub New(ByVal sheet As _Worksheet, ByVal firstRow As Integer, ByVal firstColumn As Integer, ByVal lastRow As Integer, ByVal lastColumn As Integer)
        If firstRow < 1 OrElse firstColumn < 1 OrElse lastRow > _Worksheet.MaxRows OrElse lastColumn > _Worksheet.MaxColumns Then
            Throw New ArgumentOutOfRangeException("The cell lies outside the sheet: rows and columns are counted from 1.")
        End If
        Me.Sheet = sheet
        Me.FirstRow = firstRow
        Me.FirstColumn = firstColumn
        Me.LastRow = lastRow
        Me.LastColumn = lastColumn
    End Sub

    ''' <summary>
    ''' The cell at RowIndex, ColumnIndex counted from this range's top left corner. Setting it
    ''' writes that cell's value, as the interop assemblies do for Cells(row, column) = value.
    ''' </summary>
    Default Public Property Item(ByVal RowIndex As Object, ByVal ColumnIndex As Object) As Object
        Get
            Return CellAt(RowIndex, ColumnIndex)
        End Get
        Set(ByVal value As Object)
            CellAt(RowIndex, ColumnIndex).Value = value
        End Set
    End Property

    ''' <summary>
    ''' One cell gives its value; several give a 2-D array counted from 1, as Excel does. Setting a
    ''' 2-D array fills the range from the array's first element; any other value fills every cell.
    ''' </summary>
    Public Property Value() As Object
        Get
            If FirstRow = LastRow AndAlso FirstColumn = LastColumn Then Return GetContent(FirstRow, FirstColumn, False)?.Value
            Dim result As Object(,) = DirectCast(Array.CreateInstance(GetType(Object), New Integer() {LastRow - FirstRow + 1, LastColumn - FirstColumn + 1}, New Integer() {1, 1}), Object(,))
            For r As Integer = FirstRow To LastRow
                For c As Integer = FirstColumn To LastColumn
                    result(r - FirstRow + 1, c - FirstColumn + 1) = GetContent(r, c, False)?.Value
                Next
            Next
            Return result
        End Get
        Set(ByVal value As Object)
            Dim values As Array = TryCast(value, Array)
            If values IsNot Nothing AndAlso values.Rank = 2 Then
                Dim rowBase As Integer = values.GetLowerBound(0)
                Dim colBase As Integer = values.GetLowerBound(1)
                ' Cells of the range that the array does not reach keep their old contents here,
                ' while Excel writes #N/A into them.
                For r As Integer = FirstRow To Math.Min(LastRow, FirstRow + values.GetLength(0) - 1)
                    For c As Integer = FirstColumn To Math.Min(LastColumn, FirstColumn + values.GetLength(1) - 1)
                        GetContent(r, c, True).Value = values.GetValue(rowBase + r - FirstRow, colBase + c - FirstColumn)
                    Next
                Next
            Else
                ' A one-dimensional array is stored whole in every cell here, while Excel spreads
                ' its elements along each row of the range.
                For r As Integer = FirstRow To LastRow
                    For c As Integer = FirstColumn To LastColumn
                        GetContent(r, c, True).Value = value
                    Next
                Next
            End If
        End Set
    End Property

    ''' <summary>The value without Date conversion: a date comes back as its serial number.</summary>
    Public Property Value2() As Object
        Get
            Dim v As Object = Value
            If TypeOf v Is Date Then Return CDate(v).ToOADate()
            Return v
        End Get
        Set(ByVal value As Object)
            Me.Value = value
        End Set
    End Property

    Public ReadOnly Property Interior() As Interior
        Get
            Return New Interior(Me)
        End Get
    End Property

    Private Function CellAt(ByVal rowIndex As Object, ByVal columnIndex As Object) As Range
        Dim r As Integer = FirstRow + Convert.ToInt32(rowIndex, CultureInfo.InvariantCulture) - 1
        Dim c As Integer = FirstColumn + Convert.ToInt32(columnIndex, CultureInfo.InvariantCulture) - 1
        Return New Range(Sheet, r, c, r, c)
    End Function

    Friend Function GetContent(ByVal row As Integer, ByVal column As Integer, ByVal create As Boolean) As CellContent
        Dim content As CellContent = Nothing
        Dim k As Long = _Worksheet.Key(row, column)
        If Not Sheet.CellStore.TryGetValue(k, content) AndAlso create Then
            content = New CellContent
            Sheet.CellStore(k) = content
        End If
        Return content
    End Function

    Friend Iterator Function Contents() As IEnumerable(Of CellContent)
        For r As Integer = FirstRow To LastRow
            For c As Integer = FirstColumn To LastColumn
                Yield GetContent(r, c, True)
            Next
        Next
    End Function
End Class

''' <summary>
''' The fill of a range. Color is Excel's RGB number (red + green * 256 + blue * 65536); ColorIndex
''' is a palette number. Reading gives the top left cell's setting.
''' </summary>
Public Class Interior
    Private ReadOnly mRange As Range

    Friend Sub New(ByVal range As Range)
        mRange = range
    End Sub

    Public Property Color() As Object
        Get
            ' An unfilled cell gives Nothing here, and a range of differing fills gives its top
            ' left fill; Excel returns 16777215 for no fill and Null when the fills differ.
            Return mRange.GetContent(mRange.FirstRow, mRange.FirstColumn, False)?.Color
        End Get
        Set(ByVal value As Object)
            For Each content As CellContent In mRange.Contents()
                content.Color = value
                ' Setting Color clears ColorIndex here, so reading ColorIndex afterwards gives
                ' Nothing; Excel instead reports the nearest palette entry.
                content.ColorIndex = Nothing
            Next
        End Set
    End Property

    Public Property ColorIndex() As Object
        Get
            ' An unfilled cell gives Nothing here, while Excel returns xlColorIndexNone, which is
            ' -4142.
            Return mRange.GetContent(mRange.FirstRow, mRange.FirstColumn, False)?.ColorIndex
        End Get
        Set(ByVal value As Object)
            For Each content As CellContent In mRange.Contents()
                content.ColorIndex = value
                content.Color = Nothing
            Next
        End Set
    End Property
End Class

''' <summary>Writes and reads workbooks as XML Spreadsheet 2003 (SpreadsheetML).</summary>
Friend NotInheritable Class SpreadsheetMLFile
    Private Shared ReadOnly Ss As XNamespace = "urn:schemas-microsoft-com:office:spreadsheet"
    ''' <summary>The first eight entries of Excel's standard palette, for ColorIndex 1 to 8.</summary>
    Private Shared ReadOnly Palette As String() = {"#000000", "#FFFFFF", "#FF0000", "#00FF00", "#0000FF", "#FFFF00", "#FF00FF", "#00FFFF"}

    Private Sub New()
    End Sub

    Public Shared Sub Write(ByVal fileName As String, ByVal book As _Workbook)
        Dim styles As New XElement(Ss + "Styles")
        Dim styleIds As New Dictionary(Of String, String)
        Dim root As New XElement(Ss + "Workbook", New XAttribute("xmlns", Ss.NamespaceName), New XAttribute(XNamespace.Xmlns + "ss", Ss.NamespaceName), styles)
        For Each sheet As _Worksheet In book.SheetList
            Dim table As New XElement(Ss + "Table")
            Dim keys As New List(Of Long)(sheet.CellStore.Keys)
            keys.Sort()
            Dim rowElement As XElement = Nothing
            Dim currentRow As Integer = -1
            For Each k As Long In keys
                Dim content As CellContent = sheet.CellStore(k)
                Dim fill As String = FillColor(content)
                If content.Value Is Nothing AndAlso fill Is Nothing Then Continue For
                Dim row As Integer = CInt(k >> 20)
                Dim column As Integer = CInt(k And &HFFFFFL)
                If row <> currentRow Then
                    rowElement = New XElement(Ss + "Row", New XAttribute(Ss + "Index", row))
                    table.Add(rowElement)
                    currentRow = row
                End If
                Dim cell As New XElement(Ss + "Cell", New XAttribute(Ss + "Index", column))
                If fill IsNot Nothing Then
                    Dim id As String = Nothing
                    If Not styleIds.TryGetValue(fill, id) Then
                        id = "s" & (styleIds.Count + 1)
                        styleIds(fill) = id
                        styles.Add(New XElement(Ss + "Style", New XAttribute(Ss + "ID", id),
                                                New XElement(Ss + "Interior", New XAttribute(Ss + "Color", fill), New XAttribute(Ss + "Pattern", "Solid"))))
                    End If
                    cell.Add(New XAttribute(Ss + "StyleID", id))
                End If
                If content.Value IsNot Nothing Then cell.Add(DataElement(content.Value))
                rowElement.Add(cell)
            Next
            root.Add(New XElement(Ss + "Worksheet", New XAttribute(Ss + "Name", sheet.Name), table))
        Next
        Dim doc As New XDocument(New XDeclaration("1.0", "utf-8", Nothing),
                                 New XProcessingInstruction("mso-application", "progid=""Excel.Sheet"""), root)
        doc.Save(fileName)
    End Sub

    Public Shared Sub Read(ByVal fileName As String, ByVal book As _Workbook)
        Dim doc As XDocument
        Try
            doc = XDocument.Load(fileName)
        Catch ex As System.Xml.XmlException
            Throw New IOException(fileName & " is not an XML Spreadsheet 2003 file, the only kind this Excel stand-in reads.", ex)
        End Try
        If doc.Root Is Nothing OrElse doc.Root.Name <> Ss + "Workbook" Then
            Throw New IOException(fileName & " is not an XML Spreadsheet 2003 file, the only kind this Excel stand-in reads.")
        End If
        Dim fills As New Dictionary(Of String, String)
        For Each style As XElement In doc.Root.Elements(Ss + "Styles").Elements(Ss + "Style")
            Dim interior As XElement = style.Element(Ss + "Interior")
            If interior IsNot Nothing AndAlso interior.Attribute(Ss + "Color") IsNot Nothing Then
                fills(CStr(style.Attribute(Ss + "ID"))) = CStr(interior.Attribute(Ss + "Color"))
            End If
        Next
        For Each sheetElement As XElement In doc.Root.Elements(Ss + "Worksheet")
            Dim sheet As New _Worksheet(book, CStr(sheetElement.Attribute(Ss + "Name")))
            book.InsertSheet(sheet, book.SheetList.Count)
            Dim row As Integer = 0
            For Each rowElement As XElement In sheetElement.Elements(Ss + "Table").Elements(Ss + "Row")
                row = If(rowElement.Attribute(Ss + "Index") Is Nothing, row + 1, CInt(rowElement.Attribute(Ss + "Index")))
                Dim column As Integer = 0
                For Each cellElement As XElement In rowElement.Elements(Ss + "Cell")
                    column = If(cellElement.Attribute(Ss + "Index") Is Nothing, column + 1, CInt(cellElement.Attribute(Ss + "Index")))
                    Dim content As New CellContent
                    Dim data As XElement = cellElement.Element(Ss + "Data")
                    If data IsNot Nothing Then content.Value = ParseData(data)
                    Dim styleId As XAttribute = cellElement.Attribute(Ss + "StyleID")
                    Dim fill As String = Nothing
                    If styleId IsNot Nothing AndAlso fills.TryGetValue(styleId.Value, fill) Then
                        content.Color = Integer.Parse(fill.Substring(1, 2), NumberStyles.HexNumber) +
                                        Integer.Parse(fill.Substring(3, 2), NumberStyles.HexNumber) * 256 +
                                        Integer.Parse(fill.Substring(5, 2), NumberStyles.HexNumber) * 65536
                    End If
                    sheet.CellStore(_Worksheet.Key(row, column)) = content
                Next
            Next
        Next
        If book.SheetList.Count = 0 Then book.InsertSheet(New _Worksheet(book, "Sheet1"), 0)
        book.ActiveSheetObj = book.SheetList(0)
    End Sub

    ''' <summary>The cell's fill as #RRGGBB, or Nothing when it has none this file can carry.</summary>
    Private Shared Function FillColor(ByVal content As CellContent) As String
        If content.Color IsNot Nothing Then
            Dim rgb As Integer = Convert.ToInt32(content.Color, CultureInfo.InvariantCulture)
            Return String.Format(CultureInfo.InvariantCulture, "#{0:X2}{1:X2}{2:X2}", rgb And &HFF, (rgb >> 8) And &HFF, (rgb >> 16) And &HFF)
        End If
        If content.ColorIndex IsNot Nothing Then
            Dim index As Integer = Convert.ToInt32(content.ColorIndex, CultureInfo.InvariantCulture)
            ' Only palette numbers 1 to 8 are written out here, so a cell with any other
            ' ColorIndex is saved without fill and reads back unfilled; Excel's palette has 56
            ' entries.
            If index >= 1 AndAlso index <= Palette.Length Then Return Palette(index - 1)
        End If
        Return Nothing
    End Function

    Private Shared Function DataElement(ByVal value As Object) As XElement
        Select Case Type.GetTypeCode(value.GetType())
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                 TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                Return New XElement(Ss + "Data", New XAttribute(Ss + "Type", "Number"), Convert.ToString(value, CultureInfo.InvariantCulture))
            Case TypeCode.Boolean
                Return New XElement(Ss + "Data", New XAttribute(Ss + "Type", "Boolean"), If(CBool(value), "1", "0"))
            Case TypeCode.DateTime
                Return New XElement(Ss + "Data", New XAttribute(Ss + "Type", "DateTime"), CDate(value).ToString("yyyy-MM-ddTHH:mm:ss.fff", CultureInfo.InvariantCulture))
            Case Else
                Return New XElement(Ss + "Data", New XAttribute(Ss + "Type", "String"), value.ToString())
        End Select
    End Function

    Private Shared Function ParseData(ByVal data As XElement) As Object
        Select Case CStr(data.Attribute(Ss + "Type"))
            Case "Number"
                Return Double.Parse(data.Value, CultureInfo.InvariantCulture)
            Case "Boolean"
                Return data.Value = "1"
            Case "DateTime"
                Return Date.Parse(data.Value, CultureInfo.InvariantCulture)
            Case Else
                Return data.Value
        End Select
    End Function
End Class
