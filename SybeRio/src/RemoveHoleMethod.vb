''' <summary>
''' Hole handling choices; Interpolate is 0, so an unset field selects it.
''' </summary>
Public Enum RemoveHoleMethod
    Interpolate
    SetToZero
    None
End Enum
