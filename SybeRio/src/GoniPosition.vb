''' <summary>
'''   Represents a point on a sphere.
''' </summary>
''' <remarks>
'''   All GoniPosition objects represent a point on a unit (r = 1.0) sphere.
''' </remarks>
Public Class GoniPosition

    ''' <summary>
    '''  Represents the direction of a ray originating at the origin in cartesian coordinates.
    ''' </summary>
    Protected mDirection As Vector

    ''' <summary>
    '''   Represents the Cartesian coordinates of a point on a sphere.
    ''' </summary>
    Overridable Property Vector() As Vector
        Get
            Return mDirection
        End Get
        Set(ByVal Vector As Vector)
            mDirection = Vector
            ' Normalizing here keeps every assigned vector on the unit sphere. Subclasses override
            ' this setter so that they also recompute their stored angles.
            mDirection.Normalize()
        End Set
    End Property

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Sub New(ByVal Vector As Vector)
        If Vector.Dimension <> 3 Then
        Else
            mDirection = Vector
            mDirection.Normalize()
        End If
    End Sub

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Sub New(ByVal X As Double, _
            ByVal Y As Double, _
            ByVal Z As Double)
        ' The components need not be unit length, because Normalize scales them. For example, (0,
        ' 0, 2) becomes (0, 0, 1).
        mDirection = New Vector(X, Y, Z)
        mDirection.Normalize()
    End Sub

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Sub New(ByVal PointTypeA As PointTypeA)
        ' A subclass direction comes either from trig formulas of unit length or from a Normalize
        ' call, so no further Normalize follows here.
        mDirection = PointTypeA.Vector
    End Sub

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Sub New(ByVal PointTypeB As PointTypeB)
        mDirection = PointTypeB.Vector
    End Sub

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Sub New(ByVal PointTypeC As PointTypeC)
        mDirection = PointTypeC.Vector
    End Sub

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Sub New(ByVal PointTypeSIG As PointTypeSIG)
        mDirection = PointTypeSIG.Vector
    End Sub

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Sub New(ByVal ProjectedAngles As ProjectedAngles)
        mDirection = ProjectedAngles.Vector
    End Sub

    Public Function Clone() As GoniPosition
        ' The clone is a plain GoniPosition built through the vector constructor. It is normalized
        ' again and keeps none of a subclass's angle fields.
        Dim Pos As New GoniPosition(mDirection.Clone)
        Return Pos
    End Function

    ''' <summary>
    '''   Represents the point data in Type A format.
    ''' </summary>
    Public ReadOnly Property TypeA() As PointTypeA
        Get
            ' Each conversion property builds a new object from the current direction. Changing
            ' that object's angles does not move this position.
            Return New PointTypeA(mDirection)
        End Get
    End Property

    ''' <summary>
    '''   Represents the point data in Type B format.
    ''' </summary>
    Public ReadOnly Property TypeB() As PointTypeB
        Get
            Return New PointTypeB(mDirection)
        End Get
    End Property

    ''' <summary>
    '''   Represents the point data in Type C format.
    ''' </summary>
    Public ReadOnly Property TypeC() As PointTypeC
        Get
            Return New PointTypeC(mDirection)
        End Get
    End Property

    ''' <summary>
    '''   Represents the point data in SIGMA format.
    ''' </summary>
    Public ReadOnly Property TypeSIG() As PointTypeSIG
        Get
            Return New PointTypeSIG(mDirection)
        End Get
    End Property

    ''' <summary>
    '''   Represents the point data in Projected Angle format.
    ''' </summary>
    Public ReadOnly Property ProjectedAngles() As ProjectedAngles
        Get
            Return New ProjectedAngles(mDirection)
        End Get
    End Property

    Public Sub Rotate(ByVal R As RotationMatrix)
        mDirection.Rotate(R)
        ' The rotated direction is assigned back through the overridable property. This
        ' renormalizes it and lets a subclass recompute its stored angles, which would otherwise
        ' keep the values from before the rotation.
        Vector = mDirection
    End Sub

    Public Overloads Shared Operator =(ByVal g1 As GoniPosition, ByVal g2 As GoniPosition) As Boolean
        ' Both vectors go through Vector.Round(10) before the comparison, so tiny floating
        ' differences left by angle conversions do not make two positions unequal.
        Return (g1.Vector.Round(10) = g2.Vector.Round(10))
    End Operator

    Public Overloads Shared Operator <>(ByVal g1 As GoniPosition, ByVal g2 As GoniPosition) As Boolean
        Return (g1.Vector.Round(10) <> g2.Vector.Round(10))
    End Operator

End Class


'#########################################################

''' <summary>
'''   Represents a Type A goniometer position.
''' </summary>
Public Class PointTypeA
    Inherits GoniPosition

    'mDirection in PointTypeA holds the cartesian representation

    Private mHorizAngleDeg As Double
    Private mVertAngleDeg As Double

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Public Sub New(ByVal HorizAngleDeg As Double, ByVal VertAngleDeg As Double)
        ' Both angles are stored as given, without wrapping, and the direction is derived from
        ' them.
        mHorizAngleDeg = HorizAngleDeg
        mVertAngleDeg = VertAngleDeg
        mDirection = TypeAToCartesian(mHorizAngleDeg, mVertAngleDeg)
    End Sub

    Public Sub New(ByVal Vector As Vector)
        Dim VectorNorm As Vector = Vector.Clone
        VectorNorm.Normalize()
        mDirection = VectorNorm

        Dim Azim As Double
        Dim Incl As Double

        ' At the exact poles on the Y axis the horizontal angle is undefined, so it is fixed to
        ' the same value as the vertical angle, +90 or -90. Only an exact 1.0 or -1.0 takes this
        ' branch.
        If VectorNorm.C(1) = 1.0# Then
            ' north pole singularity
            mHorizAngleDeg = 90.0#
            mVertAngleDeg = 90.0#
        ElseIf VectorNorm.C(1) = -1.0# Then
            ' south pole singularity
            mHorizAngleDeg = -90.0#
            mVertAngleDeg = -90.0#
        Else
            ' Atan2 gives the horizontal angle in (-180, 180] and Asin gives the vertical angle in
            ' [-90, 90]. For example, (0.5, 0, -0.866) gives H = 150 and V = 0.
            Azim = Math.Atan2(VectorNorm.C(0), VectorNorm.C(2))
            Incl = Math.Asin(VectorNorm.C(1))
            mHorizAngleDeg = Azim * 180.0# / Math.PI
            mVertAngleDeg = Incl * 180.0# / Math.PI
        End If

    End Sub

    ''' <summary>
    '''   Represents the horizontal angle (deg) of the position.
    ''' </summary>
    ''' <remarks>
    '''   Calling this method recalculates the X/Y/Z coordinates of the position.
    ''' </remarks>
    Public Property HorizAngleDeg() As Double
        Get
            Return mHorizAngleDeg
        End Get
        Set(ByVal Value As Double)
            mHorizAngleDeg = Value
            mDirection = TypeAToCartesian(mHorizAngleDeg, mVertAngleDeg)
        End Set
    End Property

    ''' <summary>
    '''   Represents the vertical angle (deg) of the position.
    ''' </summary>
    ''' <remarks>
    '''   Calling this method recalculates the X/Y/Z coordinates of the position.
    ''' </remarks>
    Public Property VertAngleDeg() As Double
        Get
            Return mVertAngleDeg
        End Get
        Set(ByVal Value As Double)
            mVertAngleDeg = Value
            mDirection = TypeAToCartesian(mHorizAngleDeg, mVertAngleDeg)
        End Set
    End Property

    ''' <summary>
    '''   Represents the Cartesian coordinates of a point on a sphere.
    ''' </summary>
    Public Overrides Property Vector() As Vector
        Get
            Return mDirection
        End Get
        Set(ByVal Value As Vector)
            mDirection = Value
            mDirection.Normalize()
            ' A temporary PointTypeA reuses the vector constructor, so the inverse formulas live
            ' in one place.
            Dim PtTypeA As New PointTypeA(mDirection)
            mHorizAngleDeg = PtTypeA.mHorizAngleDeg
            mVertAngleDeg = PtTypeA.mVertAngleDeg
        End Set
    End Property

    Public Function Clone() As PointTypeA
        Dim Pos As New PointTypeA()
        Pos.mHorizAngleDeg = mHorizAngleDeg
        Pos.mVertAngleDeg = mVertAngleDeg
        Pos.mDirection = mDirection.Clone
        Return Pos
    End Function

    ''' <summary>
    ''' Type A puts the poles on the Y axis: X = sin(H) cos(V), Y = sin(V), Z = cos(H) cos(V). For
    ''' example, H = 90 and V = 0 give (1, 0, 0).
    ''' </summary>
    Private Function TypeAToCartesian(ByVal HorizAngleDeg As Double, ByVal VertAngleDeg As Double) As Vector
        Dim Azim As Double = HorizAngleDeg * Math.PI / 180.0#
        Dim Incl As Double = VertAngleDeg * Math.PI / 180.0#

        Dim X As Double = Math.Sin(Azim) * Math.Cos(Incl)
        Dim Y As Double = Math.Sin(Incl)
        Dim Z As Double = Math.Cos(Azim) * Math.Cos(Incl)

        Return New Vector(X, Y, Z)
    End Function

    Public Shared Function SolidAngle(ByVal VertAngleDeg As Double, _
                                      ByVal HorizIncDeg As Double, _
                                      ByVal VertIncDeg As Double) As Double
        ' This is the solid angle of a cell centered on VertAngleDeg. The band between V - dV/2
        ' and V + dV/2, taken over dH, has area dH * 2 sin(dV/2) cos(V). The factor turns degrees
        ' into radians. For example, V = 0 with dH = dV = 1 gives about 3.046E-4 sr, and at V = 90
        ' the result is near 0.
        Return 2.0# * (HorizIncDeg * 0.01745329238474369) * Math.Sin((VertIncDeg * 0.01745329238474369) / 2.0#) * Math.Cos(VertAngleDeg * 0.01745329238474369)
    End Function

End Class

'#########################################################

''' <summary>
'''   Represents a Type B goniometer position.
''' </summary>
Public Class PointTypeB
    Inherits GoniPosition

    'mDirection in PointTypeB holds the cartesian representation

    Private mHorizAngleDeg As Double
    Private mVertAngleDeg As Double

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Public Sub New(ByVal HorizAngleDeg As Double, ByVal VertAngleDeg As Double)
        mHorizAngleDeg = HorizAngleDeg
        mVertAngleDeg = VertAngleDeg
        ' Both angles are stored as given, without wrapping, and the direction is derived from
        ' them.
        mDirection = TypeBToCartesian(mHorizAngleDeg, mVertAngleDeg)
    End Sub

    Public Sub New(ByVal Vector As Vector)
        Dim VectorNorm As Vector = Vector.Clone
        VectorNorm.Normalize()

        mDirection = VectorNorm

        Dim Azim As Double
        Dim Incl As Double

        ' Type B puts its poles on the X axis. There the vertical angle is undefined and is set to
        ' 0. Only an exact 1.0 or -1.0 takes this branch.
        If VectorNorm.C(0) = 1.0# Then
            ' EAST POLE SINGULARITY
            mHorizAngleDeg = 90.0#
            mVertAngleDeg = 0#
        ElseIf VectorNorm.C(0) = -1.0# Then
            ' WEST POLE SINGULARITY
            mHorizAngleDeg = -90.0#
            mVertAngleDeg = 0#
        Else
            ' Asin gives the horizontal angle in [-90, 90] and Atan2 gives the vertical angle in
            ' (-180, 180]. For example, (0, 1, 0) gives H = 0 and V = 90.
            Azim = Math.Asin(VectorNorm.C(0))
            Incl = Math.Atan2(VectorNorm.C(1), VectorNorm.C(2))
            mHorizAngleDeg = Azim * 180.0# / Math.PI
            mVertAngleDeg = Incl * 180.0# / Math.PI
        End If

    End Sub

    ''' <summary>
    '''   Represents the horizontal angle (deg) of the position.
    ''' </summary>
    ''' <remarks>
    '''   Calling this method recalculates the X/Y/Z coordinates of the position.
    ''' </remarks>
    Public Property HorizAngleDeg() As Double
        Get
            Return mHorizAngleDeg
        End Get
        Set(ByVal Value As Double)
            mHorizAngleDeg = Value
            mDirection = TypeBToCartesian(mHorizAngleDeg, mVertAngleDeg)
        End Set
    End Property

    ''' <summary>
    '''   Represents the vertical angle (deg) of the position.
    ''' </summary>
    ''' <remarks>
    '''   Calling this method recalculates the X/Y/Z coordinates of the position.
    ''' </remarks>
    Public Property VertAngleDeg() As Double
        Get
            Return mVertAngleDeg
        End Get
        Set(ByVal Value As Double)
            mVertAngleDeg = Value
            mDirection = TypeBToCartesian(mHorizAngleDeg, mVertAngleDeg)
        End Set
    End Property

    ''' <summary>
    '''   Represents the Cartesian coordinates of a point on a sphere.
    ''' </summary>
    Public Overrides Property Vector() As Vector
        Get
            Return mDirection
        End Get
        Set(ByVal Value As Vector)
            mDirection = Value
            mDirection.Normalize()
            ' A temporary PointTypeB reuses the vector constructor, so the inverse formulas live
            ' in one place.
            Dim PtTypeB As New PointTypeB(mDirection)
            mHorizAngleDeg = PtTypeB.mHorizAngleDeg
            mVertAngleDeg = PtTypeB.mVertAngleDeg
        End Set
    End Property

    Public Function Clone() As PointTypeB
        Dim Pos As New PointTypeB()
        Pos.mHorizAngleDeg = mHorizAngleDeg
        Pos.mVertAngleDeg = mVertAngleDeg
        Pos.mDirection = mDirection.Clone
        Return Pos
    End Function

    Private Function TypeBToCartesian(ByVal HorizAngleDeg As Double, ByVal VertAngleDeg As Double) As Vector
        Dim Longitude As Double = HorizAngleDeg * Math.PI / 180.0#
        Dim Latitude As Double = VertAngleDeg * Math.PI / 180.0#

        ' X = sin(H), Y = cos(H) sin(V), Z = cos(H) cos(V). For example, H = 0 and V = 90 give (0,
        ' 1, 0).
        Dim X As Double = Math.Sin(Longitude)
        Dim Y As Double = Math.Cos(Longitude) * Math.Sin(Latitude)
        Dim Z As Double = Math.Cos(Longitude) * Math.Cos(Latitude)

        Return New Vector(X, Y, Z)
    End Function

    Public Shared Function SolidAngle(ByVal HorizAngleDeg As Double, _
                                      ByVal HorizIncDeg As Double, _
                                      ByVal VertIncDeg As Double) As Double
        ' This is the Type A band formula with the axes swapped. Type B bands are bounded by the
        ' horizontal angle, so the cosine is taken of HorizAngleDeg and the full width comes from
        ' VertIncDeg.
        Return 2.0# * (VertIncDeg * 0.01745329238474369) * Math.Sin((HorizIncDeg * 0.01745329238474369) / 2.0#) * Math.Cos(HorizAngleDeg * 0.01745329238474369)
    End Function

End Class


'#############################################################


''' <summary>
'''   Represents a Type C goniometer position.
''' </summary>
Public Class PointTypeC
    Inherits GoniPosition

    Private mInclinationAngleDeg As Double
    Private mAzimuthAngleDeg As Double


    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Public Sub New()

    End Sub


    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Public Sub New(ByVal InclinationAngleDeg As Double, ByVal AzimuthAngleDeg As Double)
        mInclinationAngleDeg = InclinationAngleDeg
        mAzimuthAngleDeg = AzimuthAngleDeg
        mDirection = TypeCToCartesian(mInclinationAngleDeg, mAzimuthAngleDeg)
    End Sub

    Public Sub New(ByVal Vector As Vector)
        Dim VectorNorm As Vector = Vector.Clone
        VectorNorm.Normalize()
        mDirection = VectorNorm

        Dim Azim As Double
        Dim Incl As Double

        ' Type C puts its poles on the Z axis. There the azimuth is undefined and is set to 0.
        If VectorNorm.C(2) = 1.0# Then
            ' Z Axis singularity 
            mInclinationAngleDeg = 0.0#
            mAzimuthAngleDeg = 0.0#
        ElseIf VectorNorm.C(2) = -1.0# Then
            ' -Z Axis singularity
            mInclinationAngleDeg = 180.0#
            mAzimuthAngleDeg = 0.0#
        Else
            ' Acos gives the inclination from +Z in [0, 180].
            Incl = Math.Acos(VectorNorm.C(2))
            Azim = Math.Atan2(VectorNorm.C(1), VectorNorm.C(0))
            ' Atan2 returns (-180, 180], and adding 360 to negative results keeps the azimuth in
            ' [0, 360). For example, (0, -1, 0) gives -90, which is stored as 270.
            If Azim < 0.0# Then Azim = Azim + (2.0# * Math.PI)
            mInclinationAngleDeg = Incl * 180.0# / Math.PI
            mAzimuthAngleDeg = Azim * 180.0# / Math.PI
        End If

    End Sub

    ''' <summary>
    '''   Represents the inclination angle (deg) of the position.
    ''' </summary>
    ''' <remarks>
    '''   Calling this method recalculates the X/Y/Z coordinates of the position.
    ''' </remarks>
    Public Property InclinationAngleDeg() As Double
        Get
            Return mInclinationAngleDeg
        End Get
        Set(ByVal Value As Double)
            mInclinationAngleDeg = Value
            mDirection = TypeCToCartesian(mInclinationAngleDeg, mAzimuthAngleDeg)
        End Set
    End Property

    ''' <summary>
    '''   Represents the azimuth angle (deg) of the position.
    ''' </summary>
    ''' <remarks>
    '''   Calling this method recalculates the X/Y/Z coordinates of the position.
    ''' </remarks>
    Public Property AzimuthAngleDeg() As Double
        Get
            Return mAzimuthAngleDeg
        End Get
        Set(ByVal Value As Double)
            mAzimuthAngleDeg = Value
            mDirection = TypeCToCartesian(mInclinationAngleDeg, mAzimuthAngleDeg)
        End Set
    End Property

    ''' <summary>
    '''   Represents the Cartesian coordinates of a point on a sphere.
    ''' </summary>
    Public Overrides Property Vector() As Vector
        Get
            Return mDirection
        End Get
        Set(ByVal Value As Vector)
            mDirection = Value
            mDirection.Normalize()
            ' A temporary PointTypeC reuses the vector constructor, so the inverse formulas live
            ' in one place.
            Dim PtTypeC As New PointTypeC(mDirection)
            mInclinationAngleDeg = PtTypeC.mInclinationAngleDeg
            mAzimuthAngleDeg = PtTypeC.mAzimuthAngleDeg
        End Set
    End Property

    Public Function Clone() As PointTypeC
        Dim Pos As New PointTypeC()
        Pos.mInclinationAngleDeg = mInclinationAngleDeg
        Pos.mAzimuthAngleDeg = mAzimuthAngleDeg
        Pos.mDirection = mDirection.Clone
        Return Pos
    End Function

    Private Function TypeCToCartesian(ByVal InclinationAngleDeg As Double, ByVal AzimuthAngleDeg As Double) As Vector
        Dim Incl As Double = InclinationAngleDeg * Math.PI / 180.0#
        Dim Azim As Double = AzimuthAngleDeg * Math.PI / 180.0#

        ' X = sin(I) cos(A), Y = sin(I) sin(A), Z = cos(I). For example, I = 90 and A = 90 give
        ' (0, 1, 0).
        Dim X As Double = Math.Sin(Incl) * Math.Cos(Azim)
        Dim Y As Double = Math.Sin(Incl) * Math.Sin(Azim)
        Dim Z As Double = Math.Cos(Incl)

        Return New Vector(X, Y, Z)
    End Function

    Public Shared Function SolidAngle(ByVal InclinationAngleDeg As Double, _
                                      ByVal InclinationIncDeg As Double, _
                                      ByVal AzimuthIncDeg As Double) As Double

        ' Inclination is measured from the pole, so the band factor is sin(I) rather than cos. For
        ' example, I = 90 with both increments at 1 gives about 3.046E-4 sr, and a cell centered
        ' on I = 0 gives 0.
        Return 2.0# * (AzimuthIncDeg * 0.01745329238474369) * Math.Sin((InclinationIncDeg * 0.01745329238474369) / 2.0#) * Math.Sin(InclinationAngleDeg * 0.01745329238474369)
    End Function

    ''' <summary>
    '''   Calculates the solid angle in sterradians for the specified column/row pixel location
    ''' </summary>
    Public Shared Function SolidAnglePixel(ByVal m As MeasurementBase, ByVal Col As Integer, ByVal Row As Integer) As Double
        ' Row and column steps both come from ScaleFactorCol, so each pixel is treated as PhiRad
        ' by PhiRad. Only the X part of the pixel angle becomes Gamma. The Gamma = 0 early return
        ' avoids 0/0, which gives NaN in Double, in the Sin(Gamma) / Gamma factor.
        With m
            Dim Gamma As Double
            Dim PhiRad As Double

            ' get the angle in degrees of the column and row
            Gamma = (.PixelToAngle(New Point(Col, Row))).X * 0.017453292F

            ' calculate the angle in radians of a single pixel
            PhiRad = m.ScaleFactorCol * 0.017453292F

            ' handle center pixel special case: Sin(Gamma) / Gamma tends to 1
            If Gamma = 0.0# Then Return 2.0# * PhiRad * Math.Sin(PhiRad / 2.0#)

            ' calculate the solid angle
            Return 2.0# * PhiRad * Math.Sin(PhiRad / 2.0#) * Math.Sin(Gamma) / Gamma

        End With
    End Function


End Class

'##############################################################


''' <summary>
'''   Represents a SIGMA goniometer position.
''' </summary>
''' <remarks>
'''   Spherical Coordinate Pair:  Azimuth Angle &amp; Polar Angle
''' </remarks>
Public Class PointTypeSIG
    Inherits GoniPosition

    Private mAzimuthAngleDeg As Double
    Private mPolarAngleDeg As Double

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal Vector As Vector)
        ' SIGMA is derived from Type C: the azimuth is 180 minus the Type C inclination, and the
        ' polar angle is the Type C azimuth. For example, (0, 0, 1) gives azimuth 180 and polar 0.
        Dim Pos As New PointTypeC(Vector)
        mDirection = Pos.Vector
        mAzimuthAngleDeg = 180.0# - Pos.InclinationAngleDeg
        mPolarAngleDeg = Pos.AzimuthAngleDeg
    End Sub

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Public Sub New(ByVal AzimuthAngleDeg As Double, ByVal PolarAngleDeg As Double)
        mAzimuthAngleDeg = AzimuthAngleDeg
        mPolarAngleDeg = PolarAngleDeg
        mDirection = TypeSIGToCartesian(mAzimuthAngleDeg, mPolarAngleDeg)
    End Sub

    ''' <summary>
    '''   Represents the Azimuth angle (deg) of the position.
    ''' </summary>
    ''' <remarks>
    '''   Calling this method recalculates the X/Y/Z coordinates of the position.
    ''' </remarks>
    Public Property AzimuthAngleDeg() As Double
        Get
            Return mAzimuthAngleDeg
        End Get
        Set(ByVal Value As Double)
            mAzimuthAngleDeg = Value
            mDirection = TypeSIGToCartesian(mAzimuthAngleDeg, mPolarAngleDeg)
        End Set
    End Property

    ''' <summary>
    '''   Represents the Polar angle (deg) of the position.
    ''' </summary>
    ''' <remarks>
    '''   Calling this method recalculates the X/Y/Z coordinates of the position.
    ''' </remarks>
    Public Property PolarAngleDeg() As Double
        Get
            Return mPolarAngleDeg
        End Get
        Set(ByVal Value As Double)
            mPolarAngleDeg = Value
            mDirection = TypeSIGToCartesian(mAzimuthAngleDeg, mPolarAngleDeg)
        End Set
    End Property

    ''' <summary>
    '''   Represents the Cartesian coordinates of a point on a sphere.
    ''' </summary>
    Public Overrides Property Vector() As Vector
        Get
            Return mDirection
        End Get
        Set(ByVal Value As Vector)
            mDirection = Value
            mDirection.Normalize()
            ' A temporary PointTypeSIG reuses the vector constructor, so the inverse formulas live
            ' in one place.
            Dim PtTypeSIG As New PointTypeSIG(mDirection)
            mAzimuthAngleDeg = PtTypeSIG.mAzimuthAngleDeg
            mPolarAngleDeg = PtTypeSIG.mPolarAngleDeg
        End Set
    End Property

    Public Function Clone() As PointTypeSIG
        Dim Pos As New PointTypeSIG()
        Pos.mAzimuthAngleDeg = mAzimuthAngleDeg
        Pos.mPolarAngleDeg = mPolarAngleDeg
        Pos.mDirection = mDirection.Clone
        Return Pos
    End Function

    Private Function TypeSIGToCartesian(ByVal AzimuthAngleDeg As Double, ByVal PolarAngleDeg As Double) As Vector
        Dim dAzim As Double = AzimuthAngleDeg * Math.PI / 180.0#
        Dim PsiA As Double
        Dim VarG As Double
        Dim dIncl As Double = PolarAngleDeg * Math.PI / 180.0#
        ' With PsiA fixed at 0 the Sin(PsiA) terms vanish. The formulas then reduce to X = cos(P)
        ' sin(A), Y = sin(P) sin(A), Z = -cos(A), which is Type C with inclination 180 - A and
        ' azimuth P, the inverse of the vector constructor.
        PsiA = 0.0#
        ' VarG is A - 180 degrees in radians. For example, A = 180 gives 0 and the +Z axis.
        VarG = -(Math.PI - dAzim)
        Dim Rot3 As Double = dIncl

        Dim X As Double
        Dim Y As Double
        Dim Z As Double

        X = (-Math.Cos(Rot3)) * Math.Cos(PsiA) * Math.Sin(VarG) - Math.Sin(Rot3) _
            * Math.Sin(PsiA)
        Y = (-Math.Sin(Rot3)) * Math.Sin(VarG) * Math.Cos(PsiA) + Math.Cos(Rot3) _
            * Math.Sin(PsiA)
        Z = Math.Cos(PsiA) * Math.Cos(VarG)

        Return New Vector(X, Y, Z)

    End Function

End Class


'#########################################################

''' <summary>
'''   Represents a Projected Angles goniometer position.
''' </summary>
Public Class ProjectedAngles
    Inherits GoniPosition

    'mDirection in ProjectedAngles holds the cartesian representation

    Private mHorizAngleDeg As Double
    Private mVertAngleDeg As Double

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    '''   Initializes a new instance of the GoniPosition object.
    ''' </summary>
    Public Sub New(ByVal HorizAngleDeg As Double, ByVal VertAngleDeg As Double)
        mHorizAngleDeg = HorizAngleDeg
        mVertAngleDeg = VertAngleDeg
        mDirection = ProjectedAnglesToCartesian(mHorizAngleDeg, mVertAngleDeg)
    End Sub

    Public Sub New(ByVal Vector As Vector)
        Dim VectorNorm As Vector = Vector.Clone
        VectorNorm.Normalize()
        mDirection = VectorNorm

        Dim Azim As Double
        Dim Incl As Double

        ' H and V are the angles of the direction projected onto the XZ and YZ planes, so tan(H) =
        ' X/Z and tan(V) = Y/Z. For example, (0.707, 0, 0.707) gives H = 45 and V = 0. Directions
        ' with Z < 0 give angles beyond ±90.
        Azim = Math.Atan2(VectorNorm.C(0), VectorNorm.C(2))
        Incl = Math.Atan2(VectorNorm.C(1), VectorNorm.C(2))

        mHorizAngleDeg = Azim * 180.0# / Math.PI
        mVertAngleDeg = Incl * 180.0# / Math.PI


    End Sub

    ''' <summary>
    '''   Represents the horizontal angle (deg) of the position.
    ''' </summary>
    ''' <remarks>
    '''   Calling this method recalculates the X/Y/Z coordinates of the position.
    ''' </remarks>
    Public Property HorizAngleDeg() As Double
        Get
            Return mHorizAngleDeg
        End Get
        Set(ByVal Value As Double)
            mHorizAngleDeg = Value
            mDirection = ProjectedAnglesToCartesian(mHorizAngleDeg, mVertAngleDeg)
        End Set
    End Property

    ''' <summary>
    '''   Represents the vertical angle (deg) of the position.
    ''' </summary>
    ''' <remarks>
    '''   Calling this method recalculates the X/Y/Z coordinates of the position.
    ''' </remarks>
    Public Property VertAngleDeg() As Double
        Get
            Return mVertAngleDeg
        End Get
        Set(ByVal Value As Double)
            mVertAngleDeg = Value
            mDirection = ProjectedAnglesToCartesian(mHorizAngleDeg, mVertAngleDeg)
        End Set
    End Property

    ''' <summary>
    '''   Represents the Cartesian coordinates of a point on a sphere.
    ''' </summary>
    Public Overrides Property Vector() As Vector
        Get
            Return mDirection
        End Get
        Set(ByVal Value As Vector)
            mDirection = Value
            mDirection.Normalize()
            ' A temporary ProjectedAngles reuses the vector constructor, so the inverse formulas
            ' live in one place.
            Dim PtProjectedAngles As New ProjectedAngles(mDirection)
            mHorizAngleDeg = PtProjectedAngles.mHorizAngleDeg
            mVertAngleDeg = PtProjectedAngles.mVertAngleDeg
        End Set

    End Property

    Public Function Clone() As ProjectedAngles
        Dim Pos As New ProjectedAngles()
        Pos.mHorizAngleDeg = mHorizAngleDeg
        Pos.mVertAngleDeg = mVertAngleDeg
        Pos.mDirection = mDirection.Clone
        Return Pos
    End Function

    Private Function ProjectedAnglesToCartesian(ByVal HorizAngleDeg As Double, ByVal VertAngleDeg As Double) As Vector

        ' The conversion goes through Type C, so the resulting direction comes from
        ' TypeCToCartesian.
        Dim C As PointTypeC = ProjectedAnglesToTypeC(HorizAngleDeg, VertAngleDeg)
        Return C.Vector

    End Function

    Private Function ProjectedAnglesToTypeC(ByVal HorizAngleDeg As Double, ByVal VertAngleDeg As Double) As PointTypeC

        Dim Azim As Double = HorizAngleDeg * Math.PI / 180.0#
        Dim Incl As Double = VertAngleDeg * Math.PI / 180.0#
        Dim ProjectedRadius As Double
        ' The expression sqrt(tan²H + tan²V) equals sqrt(X² + Y²) / Z, the tangent of the Type C
        ' inclination. For example, H = 45 and V = 0 give a radius of 1 and an inclination of 45.
        ProjectedRadius = Math.Sqrt(Math.Pow(Math.Tan(Azim), 2) + Math.Pow(Math.Tan(Incl), 2))
        Dim Polar As Double
        ' Atan keeps the inclination in [0, 90), so this path only yields directions with Z >= 0.
        Polar = Math.Atan(ProjectedRadius)
        Dim Equatorial As Double
        ' For Z > 0, Atan2 of the two tangents matches Atan2(Y, X). The result may be negative,
        ' and PointTypeC stores it without wrapping.
        Equatorial = Math.Atan2(Math.Tan(Incl), Math.Tan(Azim))
        Return New PointTypeC((Polar * 180.0# / Math.PI), (Equatorial * 180.0# / Math.PI))

    End Function

End Class
