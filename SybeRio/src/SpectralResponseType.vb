''' <summary>
''' Response types; Radiance is an alias that shares Radiometric's value 0.
''' </summary>
Public Enum SpectralResponseType
    Radiometric
    Photometric
    Radiance = Radiometric
End Enum
