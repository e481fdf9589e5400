''' <summary>
''' Rotation by an angle in radians about X, written over the 3x3 identity that the base constructor
''' sets up.
''' </summary>
Public Class RotationX
    Inherits RotationMatrix

    Public Sub New(ByVal RotationAngle As Double)
        MyBase.New(0, Nothing)
        C(0, 0) = 1
        C(0, 1) = 0
        C(0, 2) = 0
        C(1, 0) = 0
        C(1, 1) = Math.Cos(RotationAngle)
        C(1, 2) = -Math.Sin(RotationAngle)
        C(2, 0) = 0
        C(2, 1) = Math.Sin(RotationAngle)
        C(2, 2) = Math.Cos(RotationAngle)
    End Sub
End Class
