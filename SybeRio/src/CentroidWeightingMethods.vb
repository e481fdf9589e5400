''' <summary>
''' Centroid weighting choices: Centroid is 0, GeometricCenter 1, PixelGaps 2.
''' </summary>
Public Enum CentroidWeightingMethods
    Centroid
    GeometricCenter
    PixelGaps
End Enum
