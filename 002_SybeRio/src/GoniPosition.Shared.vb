' Both operators compare mDirection with the Vector operators, reading the fields directly, so a
' Nothing operand raises a NullReferenceException.
Imports SybeRio.Math

Partial Public Class GoniPosition

    Public Shared Operator =(ByVal g1 As GoniPosition, ByVal g2 As GoniPosition) As Boolean
        Return g1.mDirection = g2.mDirection
    End Operator

    Public Shared Operator <>(ByVal g1 As GoniPosition, ByVal g2 As GoniPosition) As Boolean
        Return g1.mDirection <> g2.mDirection
    End Operator

End Class
