''' <summary>
''' How an image plane is stored. OldUShort is 0 and the default; JPG, Bitmap8, Uncompressed and
''' Legacy are the names the measurement code uses for JPEG50, PNG8, None and OldUShort.
''' </summary>
Public Enum CompressedFormat
    OldUShort
    ICSharpUShort
    ICSharpShort
    ICSharpSingle
    JPEG50
    PNG8
    PNG16
    ColorJPEG
    None
    [JPG] = JPEG50
    [PNG] = 9
    [GIF] = 10
    Bitmap8 = PNG8
    Uncompressed = None
    Legacy = OldUShort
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

Namespace Global.SybeRioCS
Partial Public Class UnSafe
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
End Class
End Namespace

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

Namespace Global.SybeRioCS
Partial Public Class UnSafe
Public Enum FitFuncType
    Linear
    Power
    Logarithmic
End Enum
End Class
End Namespace


Public Enum GoniometerType
    GonioTypeC
    TypeA
    TypeB
    TypeC
    TypeD
    ' A goniometer whose A and B angles describe the same point (A gives x, B gives y).
    Symmetrical_XY_TypeA_TypeB
    ' Spherical angle systems (inclination and azimuth, and their variants).
    Spherical
    Spherical_A
    Spherical_TH
    Spherical_RzRx
    NotDefined = -1
End Enum

''' <summary>
''' The values are fixed explicitly at 0 and 1, so stored numbers stay valid if the members are
''' reordered.
''' </summary>
Public Enum GoniometerPlanes
    C_Planes = 0
    B_Gamma = 1
End Enum
