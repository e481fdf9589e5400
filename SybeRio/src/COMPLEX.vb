''' <summary>
''' Holds a pair of public Double values named X and Y.
''' </summary>
Public Class COMPLEX
    Public X As Double
    Public Y As Double
End Class
