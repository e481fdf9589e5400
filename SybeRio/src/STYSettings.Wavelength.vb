''' <summary>
''' The wavelength range, in nanometres, the licence settings allow (TelriLor's AppParametersClass
''' checks measurements against it).
''' </summary>
Partial Public Class STYSettings

    Public Property MinLam As Single
    Public Property MaxLam As Single

End Class
