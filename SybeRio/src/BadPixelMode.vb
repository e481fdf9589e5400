''' <summary>
''' Values 0 to 3 follow declaration order, so reordering the members changes them.
''' </summary>
Public Enum BadPixelMode
    Pixel
    Block
    Column
    Row
    ' Names the bad pixel removal uses: a single pixel replaced by its 3x3 median, and a block.
    SinglePixelsMedian = Pixel
    Area = Block
End Enum
