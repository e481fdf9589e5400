''' <summary>
''' Builds a 3x3 rotation by an angle in radians about an axis: exact X, Y or Z axes go to the
''' single-axis classes, and any other axis is built by composing Z and Y rotations. The base
''' parameterless constructor sets C to a 3x3 identity, which stays in place when the axis is
''' Nothing or not three-dimensional; subclasses pass (0, Nothing) to get that identity and then
''' overwrite it.
''' </summary>
Public Class RotationMatrix
    Inherits RiMatrix


    Public Sub New(RotationAngle As Double, RotationAxis As Vector)

        Dim ptcIdentity As PointTypeC

        If RotationAxis Is Nothing Then Exit Sub
        If RotationAxis.Dimension <> 3 Then Exit Sub

        Dim Axis As Vector = RotationAxis.Clone
        Axis.Normalize()

        If Axis = New Vector(1, 0, 0) Then
            Dim RotX As New RotationX(RotationAngle)
            Me.C = RotX.C

        ElseIf Axis = New Vector(0, 1, 0) Then
            Dim RotY As New RotationY(RotationAngle)
            Me.C = RotY.C

        ElseIf Axis = New Vector(0, 0, 1) Then
            Dim RotZ As New RotationZ(RotationAngle)
            Me.C = RotZ.C

        Else
            ptcIdentity = New GoniPosition(Axis).TypeC
            Dim R1 As New RotationZ(ptcIdentity.AzimuthAngleDeg * CSng(Math.PI / 180))
            Dim R2 As New RotationY(ptcIdentity.InclinationAngleDeg * CSng(Math.PI / 180))
            Dim R3 As New RotationZ(RotationAngle)
            Dim R4 As New RotationY(-ptcIdentity.InclinationAngleDeg * CSng(Math.PI / 180))
            Dim R5 As New RotationZ(-ptcIdentity.AzimuthAngleDeg * CSng(Math.PI / 180))

            ' R1 and R2 turn by the axis angles, R3 rotates about Z by the requested angle, and R4
            ' and R5 undo R2 and R1 in reverse order.
            Dim RotMat As RotationMatrix = R1 * R2 * R3 * R4 * R5
            Me.C = RotMat.C

        End If

    End Sub


#Region " Overloaded Mathematical Operators"
    Public Overloads Shared Operator *(ByVal RotMat1 As RotationMatrix, ByVal RotMat2 As RotationMatrix) As RotationMatrix
        ' Typing the operands as RiMatrix makes M1 * M2 use the base operator; with RotationMatrix
        ' operands it would call this operator again.
        Dim M1 As RiMatrix = RotMat1
        Dim M2 As RiMatrix = RotMat2
        Dim MRes As RiMatrix = M1 * M2

        Dim Res As New RotationMatrix(0, Nothing)
        Res.C = MRes.C

        Return Res
    End Operator
#End Region

#Region " Additional Methods"
    Public Shadows Function Inverse() As RotationMatrix
        ' The array constructor keeps the array it is given, so C is copied first and T does not
        ' share storage with this matrix.
        Dim TC(C.GetUpperBound(0), C.GetUpperBound(1)) As Double
        Array.Copy(C, TC, C.Length)
        Dim T As New RiMatrix(TC)
        Dim Res As New RotationMatrix(0, Nothing)
        Res.C = T.Inverse.C

        Return Res
    End Function

#End Region
End Class
