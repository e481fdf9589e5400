''' <summary>
''' These are all the new test standards.
''' </summary>
Public Enum TestStandard
    ''' <summary>
    ''' No explicit values, so members number from 0 in order; inserting one renumbers the rest.
    ''' </summary>
    CenterPoint
    VESA9
    ANSI9
    ANSI13
    ANSI16
    EntireImage
End Enum
