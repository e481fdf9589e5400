''' <summary>
''' Values 0 to 2 follow declaration order; Pixels is the default.
''' </summary>
Public Enum DistanceScaleType
    Pixels
    Physical
    Relative
    ' The name ROIRectangle uses for the physical scale.
    Physical_SI = Physical
End Enum
