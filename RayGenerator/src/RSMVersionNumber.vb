''' <summary>
''' Database version of a source model (RSM): LordeLio 6, 7 or 8. See RSMType for the kind.
''' </summary>
Friend Enum RSMVersionNumber
    v60 = 60
    v70 = 70
    v80 = 80
End Enum
