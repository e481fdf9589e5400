Option Explicit On

Namespace DataExport

Public Class DataExportManager

    ''' <summary>
    ''' Each call returns a new target that has not been opened; the caller must call Open on it.
    ''' </summary>
    Public Shared Function CreateExportObj(ByVal type As ExportType) As IDataExport
        Select Case type
            Case ExportType.ExportNull
                Return New NullExport
            Case ExportType.ExportExcel
                Return New ExcelExport
            Case ExportType.ExportExcel12
                Return New ExcelExport12
            Case ExportType.ExportText
                Return New TextExport
            Case ExportType.ExportBinary
                Return New BinaryExport
            Case ExportType.ExportClipboard
                Return New ClipboardExport()
            Case ExportType.ExportListBox
                Return New ListBoxExport()
            ' Unknown type values fall back to NullExport, so the result is never Nothing.
            Case Else
                Return New NullExport
        End Select
    End Function

End Class

End Namespace
