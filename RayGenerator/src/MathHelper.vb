Friend Module MathHelper

    ''' <summary>
    ''' True for 0, 2, -2 ...
    ''' </summary>
    Friend Function IsEven(ByVal Value As Integer) As Boolean
        Return (Value And 1) = 0
    End Function

End Module
