''' <summary>
''' Filter kinds; None is 0, so an unset field means no filter.
''' </summary>
Public Enum FilterType
    None
    Green
    Red
    Blue
    Clear
    Other
    XB
End Enum
