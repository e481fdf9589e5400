''' <summary>
''' Goniometer kinds, numbered in order from SIG at 0 to ProjectedAngles at 4.
''' </summary>
Public Enum GoniometerType
    SIG
    TypeA
    TypeB
    TypeC
    ProjectedAngles
End Enum
