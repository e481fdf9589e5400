''' <summary>
''' Compression formats, numbered from 0 (OldUShort) to 8 (None).
''' </summary>
Public Enum CompressedFormat

    OldUShort
    ICSharpUShort
    ICSharpShort
    ICSharpSingle
    JPEG50
    PNG8
    PNG16
    ColorJPEG
    None

End Enum
