Public Enum CompressedFormat
    [JPG]
    [PNG]
    [GIF]
End Enum

''' <summary>
''' Each member reuses the numeric value of its PhotometricUnitType counterpart, so a value casts
''' directly between the two enums. Keep the two in step when that enum changes.
''' </summary>
Public Enum PhotoUnitTypeA
    Lumens = PhotometricUnitType.Luminous_Flux_Lumens
    Nits = PhotometricUnitType.Luminance_Nit
    CandelaPerSquareFoot = PhotometricUnitType.Luminance_Candela_Per_Square_Foot
    CandelaPerSquareInch = PhotometricUnitType.Luminance_Candela_Per_Square_Inch
    CandelaPerSquareMeter = PhotometricUnitType.Luminance_Candela_Per_Square_Meter
    OrdinaryCandela = PhotometricUnitType.Luminous_Candela_cd
    DegreeLambert = PhotometricUnitType.Luminance_DegreeLambert
    FootLambert = PhotometricUnitType.Luminance_FootLambert
End Enum

Public Enum CalcBinResult
    Success
    FailColStartIsLargerThanCircleBounds
    FailRowStartIsLargerThanCircleBounds
    FailColEndIsLargerThanCircleBounds
    FailRowEndIsLargerThanCircleBounds
    FailColStartIsSmallerThanCircleBounds
    FailRowStartIsSmallerThanCircleBounds
    FailColEndIsSmallerThanCircleBounds
    FailRowEndIsSmallerThanCircleBounds
    UnknownError
End Enum

Public Enum XYColorSpace
    NoColorSpace
    CIExy_1931
    CIEu_v_1931UCS
    CIExy_1976
    CIExy_1960
    CIELMS
    CIEXYZ
    sRGB
End Enum

Public Enum FitFuncType
    Linear
    Power
    Logarithmic
End Enum


Public Enum GoniometerType
    GonioTypeC
    TypeA
    TypeB
    TypeC
End Enum

''' <summary>
''' The values are fixed explicitly at 0 and 1, so stored numbers stay valid if the members are
''' reordered.
''' </summary>
Public Enum GoniometerPlanes
    C_Planes = 0
    B_Gamma = 1
End Enum
