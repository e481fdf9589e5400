''' <summary>
''' Value is 0 and so is the default; PercentOfMax is 1.
''' </summary>
Public Enum ColorLevelTypeEnum
    Value
    PercentOfMax
    ' Level sets that define a false colour scale.
    FalseColor
End Enum
