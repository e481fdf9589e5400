' Wraps one direction Vector and converts it to and from the point types by handing it to their
' constructors or reading their Vector back. Rotate replaces the vector through the overridable
' Vector property, so subclasses that override it see the change.
Imports SybeRio.Math

Partial Public Class GoniPosition

    Public Overridable Property Vector() As Vector
        Get
            Return mDirection
        End Get
        Set(ByVal value As Vector)
            mDirection = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves mDirection as Nothing, so Clone, Rotate and the conversions need a vector set first.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal Vector As Vector)
        mDirection = Vector
    End Sub

    Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        mDirection = New Vector(X, Y, Z)
    End Sub

    Public Sub New(ByVal PointTypeA As PointTypeA)
        mDirection = PointTypeA.Vector
    End Sub
    Public Sub New(ByVal PointTypeB As PointTypeB)
        mDirection = PointTypeB.Vector
    End Sub
    Public Sub New(ByVal PointTypeC As PointTypeC)
        mDirection = PointTypeC.Vector
    End Sub
    Public Sub New(ByVal PointTypeSIG As PointTypeSIG)
        mDirection = PointTypeSIG.Vector
    End Sub
    Public Sub New(ByVal ProjectedAngles As ProjectedAngles)
        mDirection = ProjectedAngles.Vector
    End Sub

    Public Function Clone() As GoniPosition
        ' Always builds a base GoniPosition, even when called on a subclass instance.
        Return New GoniPosition(Vector.Clone)
    End Function

    Public ReadOnly Property TypeA() As PointTypeA
        Get
            ' A new PointTypeA is built from the current vector on every read, and the same holds
            ' for the conversion properties below.
            Return New PointTypeA(Vector)
        End Get
    End Property

    Public ReadOnly Property TypeB() As PointTypeB
        Get
            Return New PointTypeB(Vector)
        End Get
    End Property

    Public ReadOnly Property TypeC() As PointTypeC
        Get
            Return New PointTypeC(Vector)
        End Get
    End Property

    Public ReadOnly Property TypeSIG() As PointTypeSIG
        Get
            Return New PointTypeSIG(Vector)
        End Get
    End Property

    Public ReadOnly Property ProjectedAngles() As ProjectedAngles
        Get
            Return New ProjectedAngles(Vector)
        End Get
    End Property

    Public Sub Rotate(ByVal R As RotationMatrix)
        ' Goes through the Vector property rather than the field, so an override such as
        ' PointTypeA's also clears its cached angles.
        Vector = R.Transform(Vector)
    End Sub

End Class
