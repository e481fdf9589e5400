''' <summary>
''' Numbering starts at 1; an unset field holds 0, which names no member.
''' </summary>
Public Enum ColorSpace
    CIE1931xy = 1
    CIE1976uv
    Tristimulus
    CIE1960uv
    CIE1976 = CIE1976uv
    CIE1960 = CIE1960uv
End Enum
