Public Enum POIDependencyType
    difference
    ratio
    Subtract = difference
    Divide = ratio
End Enum

Public Enum POISubSetTypeEnum
    Standard
    Zhaga
End Enum

''' <summary>
''' PASS is 0, so an unset result reads as PASS.
''' </summary>
Public Enum PassFailEnum
    PASS
    FAIL
End Enum

''' <summary>
''' Values 0 to 8 follow declaration order; inserting a member renumbers all later ones.
''' </summary>
Public Enum SubsetType
    AVERAGE
    SUM
    STD_DEV
    MIN
    MAX
    MAX_SUB_MIN
    C_MIN_DIV_MAX
    WEIGHTED_AVERAGE
    WEIGHTED_EVALUATIONS
    ' Mean of the member values (the AVERAGE case of the subset evaluation adds them up).
    C_AVERAGE = 9
    ' Names the subset evaluation uses for the extreme-value types.
    C_MAX = MAX
    C_MIN = MIN
    C_MAXMIN = MAX_SUB_MIN
End Enum

''' <summary>
''' From 30 upward most terms share their number with a PhotometricUnitType member, e.g. Gray 43
''' and UGR 101.
''' </summary>
Public Enum PhotometricTermType
    Illuminance = 0
    Luminance = 1
    Intensity = 2
    Lumens = 3
    MilliLumens = 4
    Exitance = 5
    CCT = 13
    Scatter = 30
    Mura = 40
    Percent = 41
    ContrastRatio = 42
    Gray = 43
    Gradient = 45
    CLD = 50
    CRI = 55
    Coefficients = 60
    FourierTransform = 90
    Magnitude = 91
    Phase = 92
    RealPart = 93
    ImaginaryPart = 94
    Blobs = 100
    UGR = 101
    ' Luminous intensity measured without a lens; shares its number with Intensity_Candela.
    CIE_1931_CandelasNoLens = 20
    Transmittance = 111
    SignalLevel = 112
    SPD = 113
End Enum

''' <summary>
''' Values are grouped by tens per term: illuminance 0 to 6, luminance 10 to 17, intensity 20
''' and 21.
''' </summary>
Public Enum PhotometricUnitType
    Illuminance_FtCandles = 0
    Illuminance_Lux = 1
    Illuminance_MilliLux = 2
    Illuminance_KiloLux = 3
    Illuminance_Megalux = 4
    Illuminance_LuxSec = 5
    Illuminance_LumensPerCm = 6
    Luminance_Footlambert = 10
    Luminance_Nit = 11
    Luminance_MilliNit = 12
    Luminance_KiloNit = 13
    Luminance_MegaNit = 14
    Luminance_CandelaPerCm = 15
    Luminance_MilliCandelaPerCm = 16
    Luminance_CandelaPerMeter = 17
    Intensity_Candela = 20              '==> for a point source, emitting radiant flux of 1/683 watt per unit solid angle in a given direction.
    Intensity_MilliCandela = 21
    Scatter_BRDF = 30                   ' Bidirection Reflectance Distribution Function
    Scatter_CCBRDF = 31                 ' Center Corrected BRDF
    Scatter_CCBTDF = 32                 ' Center Corrected BTDF
    Scatter_Gain = 33                   ' Gain = CCBRDF/Descan Max (CCBRDF @ theta=0) typically used for reflective screens
    Mura_JND = 40
    ContrastRatio = 42
    Gray = 43
    Scatter_BTDF = 44                   ' Bidirection Transmission Distribution Function
    Gradient = 45
    CLD = 50                            ' Color Luminance Difference
    CRI = 55
    Coefficients = 60
    FFT_Magnitude = 91
    FFT_Phase = 92
    FFT_RealPart = 93
    FFT_ImaginaryPart = 94
    UGR = 101
    Transmission_Percentage = 111
    ' Names the photometric units go by in PhotoUnitTypeA and the display code: the same unit
    ' keeps its number (1 cd/m2 is 1 nit), the units not listed above start at 120.
    Luminous_Intensity_cd = Intensity_Candela
    Luminous_Candela_cd = Intensity_Candela
    Luminance_Candela_Per_Square_Meter = Luminance_Nit
    Luminous_Flux_Lumens = 120
    Luminance_Candela_Per_Square_Foot = 121
    Luminance_Candela_Per_Square_Inch = 122
    Luminance_DegreeLambert = 123
End Enum

''' <summary>
''' Values are explicit and not contiguous: 20 to 30 and 35 to 54 are unused, and the FFT
''' members start at 9091.
''' </summary>
Public Enum QuantityEnum
    Luminance = 0
    Cx = 1
    Cy = 2
    u = 3
    v = 4
    CCT = 5
    TrisX = 6
    TrisY = 7
    TrisZ = 8
    LuminancePercentOfCenter = 9
    LuminancePercentOfMax = 10
    CxCy = 11
    uv = 12
    XYZ = 13
    ColorLuminanceDiff = 14     '"CLD"
    ColorError = 15
    dv = 16
    ColorDifference = 17
    ColorDifferenceFromCenter = 18
    LuminanceUniformity = 19
    Lstar = 31
    astar = 32
    bstar = 33
    DeltaLAB = 34
    CRI = 55
    TrueColor = 99
    GroundPlot = 999
    ''' <summary>
    ''' Magnitude to Imaginary are 9000 plus the matching PhotometricTermType value, e.g. Phase
    ''' 9092 from 92.
    ''' </summary>
    Magnitude = 9091          ' FFT Pallette Specific
    Phase = 9092
    Real = 9093
    Imaginary = 9094
    TrisXMagnitude = 9095
    TrisYMagnitude = 9096
    TrisZMagnitude = 9097
    ' Further quantities the measurement code caps by name (x-like 0.8, y-like 0.85, 0.65 and 0.6).
    Sx = 40
    O1x = 41
    O2x = 42
    Sy = 43
    O1y = 44
    O2y = 45
    Ty = 46
    Oy = 47
    Tz = 48
    Oz = 49
    ' Names other code uses for the quantities above.
    X = TrisX
    Y = TrisY
    Z = TrisZ
    ColorTemp = CCT
    PercentOfCenterLuminance = LuminancePercentOfCenter
    PercentOfMaxLuminance = LuminancePercentOfMax
    CIE1931xy = CxCy
    CIE1976uvPrime = uv
    Tristimulus = XYZ
    DeltaUV = dv
    CIEu = dv
End Enum
