' A GoniPosition described by horizontal and vertical angles in degrees, cached in fields where
' NaN means not yet derived. Setting either angle rebuilds mDirection through TypeAToCartesian.
' Setting Vector clears both caches, so the getters rederive the angles from the vector on their
' next read.
Imports SybeRio.math
Partial Public Class PointTypeA
    Inherits GoniPosition

    ''' <summary>
    ''' NaN marks an angle that must be recomputed from mDirection.
    ''' </summary>
    Private mHorizAngleDeg As Double = Double.NaN
    Private mVertAngleDeg As Double = Double.NaN

    Public Sub New()
    End Sub
    Public Sub New(ByVal HorizAngleDeg As Double, ByVal VertAngleDeg As Double)
        ' The vector is computed from the raw arguments first. The horizontal setter then reads
        ' VertAngleDeg, which is derived from this vector, and each setter rebuilds mDirection
        ' from the normalized angles.
        mDirection = TypeAToCartesian(HorizAngleDeg, VertAngleDeg)
        Me.HorizAngleDeg = Math.Modulo(HorizAngleDeg, 360) '0 <= HorizAngleDeg <360
        Me.VertAngleDeg = Math.Modulo(VertAngleDeg + 180, 360) 'shift -180..180 range into 0..360 for calculations, then shift back
        Me.VertAngleDeg -= 180
    End Sub

    Public Sub New(ByVal Vector As Vector)
        MyBase.New(Vector)
    End Sub

    Public Property HorizAngleDeg() As Double
        Get
            If Double.IsNaN(mHorizAngleDeg) Then
                ' At a pole, or with zero X and Y, the azimuth is undefined, so 0 is used.
                If mDirection.IsPole Then
                    mHorizAngleDeg = 0
                ElseIf mDirection.X = 0 AndAlso mDirection.Y = 0 Then
                    mHorizAngleDeg = 0
                Else
                    ' For example, the vector (0,-1,0) gives Atan2 of -90°, and Modulo turns it
                    ' into 270.
                    mHorizAngleDeg = Modulo(System.Math.Atan2(mDirection.Y, mDirection.X) * DegreesPerRadian, 360)
                End If
            End If
            Return mHorizAngleDeg
        End Get
        Set(ByVal Value As Double)
            mHorizAngleDeg = Modulo(Value, 360)
            mDirection = TypeAToCartesian(mHorizAngleDeg, VertAngleDeg)
        End Set
    End Property

    Public Property VertAngleDeg() As Double
        Get
            If Double.IsNaN(mVertAngleDeg) Then
                ' E.g. a vector along +Z gives 90 - 0 = 90. Modulo(90 + 180, 360) = 270 and the shift
                ' yields 90.
                mVertAngleDeg = 90.0 - (System.Math.Atan2(VectorMath.Mag(mDirection.X, mDirection.Y), mDirection.Z) * DegreesPerRadian)
                mVertAngleDeg = Modulo(mVertAngleDeg + 180, 360)
                mVertAngleDeg -= 180
            End If
            Return mVertAngleDeg
        End Get
        Set(ByVal Value As Double)
            'a vertical angle of -270 through 270 is treated as though it were -180 through +180
            mVertAngleDeg = Modulo(Value + 180, 360)
            mVertAngleDeg -= 180
            ' Rebuilds the vector with the current horizontal angle, so changing only the vertical
            ' angle keeps the azimuth.
            mDirection = TypeAToCartesian(HorizAngleDeg, mVertAngleDeg)
        End Set
    End Property

    Public Overrides Property Vector() As Vector
        Get
            Return mDirection
        End Get
        Set(ByVal value As Vector)
            mDirection = value
            ' Clearing both caches forces the getters to rederive the angles from the new vector.
            mVertAngleDeg = Double.NaN
            mHorizAngleDeg = Double.NaN
        End Set
    End Property

    Public Function Clone() As PointTypeA
        ' Built through the Vector constructor, so the copy starts with empty angle caches and
        ' derives them when first read.
        Return New PointTypeA(mDirection.Clone())
    End Function

End Class
