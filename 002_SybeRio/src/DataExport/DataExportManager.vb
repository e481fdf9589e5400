' Returns Nothing for every ExportType, so callers must check before use.
Namespace DataExport

Public Class DataExportManager

    Public Shared Function CreateExportObj(ByVal type As ExportType) As IDataExport
        Return Nothing
    End Function

End Class
End Namespace
