' Extends Vector with a generic value payload so that mesh vertices can carry data. Both
' constructors copy the three coordinates into the base Vector.
Imports SybeRio.Math
Namespace Tessellation
Public Class Vertice(Of T)
    Inherits Vector

    ' Value
    Private _value As T

    Public Property value() As T
        Get
            Return _value
        End Get
        Set(ByVal value As T)
            _value = value
        End Set
    End Property


    Public Sub New(ByVal p As Vector)
        MyBase.New(p.X, p.Y, p.Z)
    End Sub

    Public Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        MyBase.New(x, y, z)
    End Sub

End Class
End Namespace
