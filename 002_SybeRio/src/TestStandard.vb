''' <summary>
''' Test standards, numbered 0 to 5 from CenterPoint to EntireImage.
''' </summary>
Public Enum TestStandard
    CenterPoint
    VESA9
    ANSI9
    ANSI13
    ANSI16
    EntireImage
End Enum
