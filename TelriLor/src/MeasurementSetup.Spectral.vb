''' <summary>
''' The camera model, the kind of measurement and the wavelength range (nm) of a setup, as the
''' multi-color calibration reads them.
''' </summary>
Partial Public Class MeasurementSetup

    Public Property PartNumber As PartNumberType
    Public Property MeasurementType As Integer

    ''' <summary>
    ''' The wavelengths, in nanometres, a spectral reading of the setup covers.
    ''' </summary>
    Public Property WavelengthRange As New WavelengthRange(380, 780)

End Class

''' <summary>
''' Camera models with their own way of measuring color.
''' </summary>
Public Enum PartNumberType
    Standard
    LMK
End Enum

''' <summary>
''' A range of wavelengths in nanometres.
''' </summary>
Public Class WavelengthRange
    Public Sub New(ByVal Low As Single, ByVal High As Single)
        Me.Low = Low
        Me.High = High
    End Sub
    Public ReadOnly Property Low As Single
    Public ReadOnly Property High As Single
End Class
