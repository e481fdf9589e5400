''' <summary>
''' Where a filter works: Image is 0, Frequency is 1.
''' </summary>
Public Enum FilterDomain
    Image
    Frequency
End Enum
