''' <summary>
''' Value is 0 and so is the default; PercentOfMax is 1.
''' </summary>
Public Enum ColorLevelTypeEnum
    Value
    PercentOfMax
End Enum
