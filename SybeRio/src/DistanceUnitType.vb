''' <summary>
''' Distance units, numbered 0 to 6; Degrees, at 5, is an angle.
''' </summary>
Public Enum DistanceUnitType
    Meters
    Inches
    Centimeters
    Feet
    Millimeters
    Degrees
    Micron
End Enum
