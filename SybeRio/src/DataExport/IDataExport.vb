' Declares the export targets a caller can pick and the contract an exporter implements: open with
' or without a file name, write lines, pick a worksheet, color cells, show or hide, save, close,
' and dispose through IDisposable.
Imports System.Windows.Forms

Namespace DataExport
#Region " ExportType Enum "
    Public Enum ExportType
        [Null] = 0
        Excel = 1
        Text = 2
        Binary = 3
        OpenEXR = 4
        RadianceRGBE = 5
        Clipboard = 6
        ListBox = 7

        'Add new types to 10
        Excel12 = 12
    End Enum
#End Region

    Public Interface IDataExport
        Inherits IDisposable
        Sub Open()
        Sub Open(ByVal filename As String)
        Sub Close()
        Sub Save()
        Sub Show()
        Sub Hide()
        Property Name() As String
        Property CellColor(ByVal row As Integer, ByVal col As Integer)
        Property Visible() As Boolean
        Sub AddLine(ByVal text As String)
        Sub SetWorkSheet(ByVal index As Integer)
    End Interface

End Namespace
