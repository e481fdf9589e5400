' Export targets: Null is 0, Clipboard is 6, ListBox is 7, and Excel12 jumps to 12.
Namespace DataExport

    Public Enum ExportType
        [Null] = 0
        Excel
        Text
        Binary
        OpenEXR
        RadianceRGBE
        Clipboard
        ListBox
        Excel12 = 12
    End Enum

End Namespace
