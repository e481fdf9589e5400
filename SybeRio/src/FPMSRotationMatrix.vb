''' <summary>
''' Builds a rotation matrix from a horizontal and a vertical angle in degrees, given directly or
''' through a GoniPosition's TypeB: each angle is converted to radians, the horizontal one is
''' negated and turned about Y, the vertical one about X, and the product Y·X replaces the base
''' matrix's C.
''' </summary>
Public Class FPMSRotationMatrix
    Inherits RotationMatrix

    Public Sub New(ByVal GoniPosition As GoniPosition)
        MyBase.New(0, Nothing)
        With GoniPosition
            With .TypeB
                Dim H As New RotationY(-.HorizAngleDeg * 0.017453292F)
                Dim V As New RotationX(.VertAngleDeg * 0.017453292F)
                Me.C = (CType(H, RotationMatrix) * CType(V, RotationMatrix)).C
            End With
        End With
    End Sub

    Public Sub New(ByVal HorizAngleDeg As Double, ByVal VertAngleDeg As Double)
        MyBase.New(0, Nothing)
        Dim H As New RotationY(-HorizAngleDeg * 0.017453292F)
        Dim V As New RotationX(VertAngleDeg * 0.017453292F)
        Me.C = (CType(H, RotationMatrix) * CType(V, RotationMatrix)).C
    End Sub

End Class
