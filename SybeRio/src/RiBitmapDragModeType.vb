''' <summary>
''' Drag modes; None is 6, not 0, so an unset field means Normal.
''' </summary>
Public Enum RiBitmapDragModeType
    Normal
    LineDraw
    RectangleDraw
    EllipseDraw
    CircleDraw
    PolygonDraw
    None
    MarkerDraw
    ZhagaDraw
    RegionOfInterestDraw
End Enum
