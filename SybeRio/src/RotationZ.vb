''' <summary>
''' Rotation by an angle in radians about Z, written over the 3x3 identity that the base constructor
''' sets up.
''' </summary>
Public Class RotationZ
    Inherits RotationMatrix

    Public Sub New(ByVal RotationAngle As Double)
        MyBase.New(0, Nothing)
        C(0, 0) = Math.Cos(RotationAngle)
        C(0, 1) = -Math.Sin(RotationAngle)
        C(0, 2) = 0
        C(1, 0) = Math.Sin(RotationAngle)
        C(1, 1) = Math.Cos(RotationAngle)
        C(1, 2) = 0
        C(2, 0) = 0
        C(2, 1) = 0
        C(2, 2) = 1
    End Sub

End Class
