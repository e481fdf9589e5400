''' <summary>
''' Numbering starts at 1; an unset field holds 0, which names no color space.
''' </summary>
Public Enum ColorSpace
    CIE1931xy = 1
    CIE1976uv
    Tristimulus
    CIE1960uv
    CIE1976 = CIE1976uv
    CIE1960 = CIE1960uv
    ' Names the calibration forms use: chromaticity x, y (with luminance Y), u', v', and luminance alone.
    x_y_ = CIE1931xy
    xyY = CIE1931xy
    u_v_ = CIE1976uv
    uv = CIE1976uv
    Y_ = Tristimulus
    ' Channel numbers the luminance scaling form indexes arrays with: X (red), Y (green), Z (blue).
    CIE_X = 0
    CIE_Y = 1
    CIE_Z = 2
    R = CIE_X
    B = CIE_Z
End Enum
