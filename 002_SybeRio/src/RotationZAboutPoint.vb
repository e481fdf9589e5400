' Rotates a point about the Z axis around a 2D center. It moves the center to the origin, applies
' a Z RotationMatrix to the XY part, then moves back, keeping the original Z.
Imports System.Drawing
Imports SybeRio.Math
Public Class RotationZAboutPoint
    Inherits Transformation

    Private mRotationAngle As Single
    Private mRotationCenter As PointF
    Private mRotationMatrix As RotationMatrix
    Public Sub New(ByVal RotationAngle As Single, ByVal RotationCenter As PointF)
        ' The angle is stored only in this matrix, and the RotationAngle property reads and writes
        ' it there.
        mRotationMatrix = New RotationMatrix(RotationAngle, Axes.Z)
        mRotationCenter = RotationCenter
    End Sub

    Public Property RotationAngle() As Single
        Get
            Return mRotationMatrix.RotationAngle
        End Get
        Set(ByVal Value As Single)
            mRotationMatrix.RotationAngle = Value
        End Set
    End Property
    Public Property RotationCenter() As System.Drawing.PointF
        Get
            Return mRotationCenter
        End Get
        Set(ByVal Value As System.Drawing.PointF)
            mRotationCenter = Value
        End Set
    End Property

    Public Overrides Function Transform(ByVal Point As Vector) As Vector
        ' The offsets are held as Single, so Double coordinates lose precision here.
        Dim x As Single = Point.X - RotationCenter.X
        Dim y As Single = Point.Y - RotationCenter.Y
        Dim Pr As Vector = mRotationMatrix.Transform(New SybeRio.Vector(x, y, 0))
        ' Z is copied from the input because the rotation ran on Z = 0. For example, with center
        ' (1,1), the point (2,1,5) is rotated as the offset (1,0), and its Z stays 5.
        Return New Vector(Pr.X + RotationCenter.X, Pr.Y + RotationCenter.Y, Point.Z)
    End Function
End Class
