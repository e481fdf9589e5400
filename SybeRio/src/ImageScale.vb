' Compiled only when netcf is not defined, it holds an integer origin with separate X and Y scale
' factors, all set by the constructor.
#If Not netcf Then
Public Class ImageScale
    Public OriginX As Integer
    Public OriginY As Integer
    Public ScaleX As Single
    Public ScaleY As Single
    Public Sub New(ByVal newOriginX As Integer, ByVal newOriginY As Integer, ByVal newScaleX As Single, ByVal newScaleY As Single)
        OriginX = newOriginX
        OriginY = newOriginY
        ScaleX = newScaleX
        ScaleY = newScaleY
    End Sub
End Class

#End If
