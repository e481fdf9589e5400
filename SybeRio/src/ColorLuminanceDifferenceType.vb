''' <summary>
''' Chooses global or local CLD: GlobalCLD is 0, LocalCLD is 1.
''' </summary>
Public Enum ColorLuminanceDifferenceType
    GlobalCLD
    LocalCLD
End Enum
