' Maps each ExportType value to a new instance of the matching IDataExport implementation, so
' callers choose an export target at run time and drive it through the shared interface.
Option Explicit On

Namespace DataExport

Public Class DataExportManager

    Public Shared Function CreateExportObj(ByVal type As ExportType) As IDataExport
        Select Case type
            Case ExportType.[Null]
                Return New NullExport
            Case ExportType.Excel
                Return New ExcelExport
            Case ExportType.Excel12
                Return New ExcelExport12
            Case ExportType.Text
                Return New TextExport
            Case ExportType.Binary
                Return New BinaryExport
            Case ExportType.Clipboard
                Return New ClipboardExport()
            Case ExportType.ListBox
                Return New ListBoxExport()
            ' Any value not listed falls back to a NullExport, whose members write nothing.
            Case Else
                Return New NullExport
        End Select
    End Function

End Class

End Namespace
