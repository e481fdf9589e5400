''' <summary>
''' Flat-field image kinds, numbered 0 to 6, with plain Image at 0.
''' </summary>
Public Enum FlatFieldImageType
    Image
    HFImageBlack
    HFImageWhite
    LFImageWhite
    LinearitySampleAreaImage
    StrayLightAreaImage
    LCDCalibrationImage
End Enum
