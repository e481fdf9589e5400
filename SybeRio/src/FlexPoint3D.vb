''' <summary>
''' A point in 3-D space, the start of a ray built by Ray.CreateNewFromStart.
''' </summary>
Public Structure FlexPoint3D
    Public X As Double
    Public Y As Double
    Public Z As Double

    Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        Me.X = X
        Me.Y = Y
        Me.Z = Z
    End Sub
End Structure
