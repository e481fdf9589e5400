''' <summary>
''' Values 0 to 3 follow declaration order, so reordering the members changes them.
''' </summary>
Public Enum BadPixelMode
    Pixel
    Block
    Column
    Row
End Enum
