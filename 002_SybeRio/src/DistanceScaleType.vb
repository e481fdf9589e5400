''' <summary>
''' Values 0 to 2 follow declaration order; Pixels is the default.
''' </summary>
Public Enum DistanceScaleType
    Pixels
    Physical
    Relative
End Enum
