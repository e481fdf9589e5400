''' <summary>
''' Rotates 2-D points in the XY plane about a chosen centre. Each point is placed at Z 0, shifted
''' so the centre sits at the origin, rotated by a RotationZ matrix and shifted back. A zero angle
''' keeps no matrix, so points pass through unchanged.
''' </summary>
Public Class RotationZAboutPoint
    Inherits Transformation

    Private mRotationAngle As Single = 0.0#
    Private mRotationCenter As New PointF()
    Private mRotationMatrix As RotationMatrix = Nothing

    Public Sub New(ByVal RotationAngle As Single, ByVal RotationCenter As PointF)
        MyBase.New()

        mRotationAngle = RotationAngle
        mRotationCenter = RotationCenter

        If (mRotationAngle = 0.0F) Then Return

        mRotationMatrix = New RotationZ(RotationAngle)
    End Sub

    Public Property RotationAngle() As Single
        Get
            Return mRotationAngle
        End Get
        Set(ByVal value As Single)
            mRotationAngle = value
            ' Keeps the constructor's rule that a zero angle means no matrix.
            If (mRotationAngle = 0.0F) Then
                mRotationMatrix = Nothing
            Else
                mRotationMatrix = New RotationZ(mRotationAngle)
            End If
        End Set
    End Property
    Public Property RotationCenter() As PointF
        Get
            Return mRotationCenter
        End Get
        Set(ByVal value As PointF)
            mRotationCenter = value
        End Set
    End Property

    Public Overrides Function Transform(ByVal Point As Vector) As Vector

        Dim v As New Vector(Point.C(0), Point.C(1), 0)
        If (mRotationMatrix Is Nothing) Then Return v
        Dim rc As Vector = Nothing
        ' An empty PointF means rotation about the origin, which gives the same result as
        ' subtracting zero.
        If (mRotationCenter <> Nothing) Then
            rc = New Vector(mRotationCenter.X, mRotationCenter.Y, 0)
            v -= rc
        End If
        v.Rotate(mRotationMatrix)
        If (mRotationCenter <> Nothing) Then
            v += rc
        End If
        Return v


    End Function
End Class
