Imports SybeRio.Math

Partial Public Class PointTypeB
    Inherits GoniPosition

    ''' <summary>
    ''' Angles are stored as given, with no wrapping. New(Vector) and the Vector setter leave them
    ''' unchanged, so after New(Vector) both read 0.
    ''' </summary>
    Private mHorizAngleDeg As Double
    Private mVertAngleDeg As Double

    ''' <summary>
    ''' Sets neither the angles, which stay 0, nor the direction here, so Vector holds whatever
    ''' GoniPosition sets up by default.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal HorizAngleDeg As Double, ByVal VertAngleDeg As Double)
        ' The direction is computed from the parameters rather than the fields, so it does not
        ' matter that the fields are assigned afterwards.
        mDirection = TypeBToCartesian(HorizAngleDeg, VertAngleDeg)
        mHorizAngleDeg = HorizAngleDeg
        mVertAngleDeg = VertAngleDeg
    End Sub

    Public Sub New(ByVal Vector As Vector)
        MyBase.New(Vector)
    End Sub

    Public Property HorizAngleDeg() As Double
        Get
            Return mHorizAngleDeg
        End Get
        Set(ByVal Value As Double)
            mHorizAngleDeg = Value
            ' Each setter rebuilds mDirection from both stored angles.
            mDirection = TypeBToCartesian(mHorizAngleDeg, VertAngleDeg)
        End Set
    End Property

    Public Property VertAngleDeg() As Double
        Get
            Return mVertAngleDeg
        End Get
        Set(ByVal Value As Double)
            mVertAngleDeg = Value
            mDirection = TypeBToCartesian(HorizAngleDeg, mVertAngleDeg)
        End Set
    End Property

    Public Overrides Property Vector() As Vector
        Get
            Return mDirection
        End Get
        Set(ByVal value As Vector)
            ' A vector set here is not converted back into angles, so HorizAngleDeg and
            ' VertAngleDeg can then describe a different direction from the one Vector returns.
            mDirection = value
        End Set
    End Property

    Public Function Clone() As PointTypeB
        ' The copy starts with both angles at 0 because New(Vector) leaves them unset.
        Dim Copy As New PointTypeB(Vector.Clone)
        ' Writing the fields directly instead of through the property setters avoids rebuilding
        ' the copy's direction, so the copy keeps the original's vector even when it disagrees
        ' with the angles.
        Copy.mHorizAngleDeg = mHorizAngleDeg
        Copy.mVertAngleDeg = mVertAngleDeg
        Return Copy
    End Function

End Class
