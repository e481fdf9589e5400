Imports System.Drawing

Public Structure ShortPoint
    Public X As Short
    Public Y As Short

    Public Sub New(ByVal sx As Short, ByVal sy As Short)
        X = sx
        Y = sy
    End Sub

    ''' <summary>
    ''' Point coordinates are Integer, so a value outside the Short range raises an
    ''' OverflowException when it is assigned.
    ''' </summary>
    Public Sub New(ByVal point As Point)
        X = Int(point.X)
        Y = Int(point.Y)
    End Sub

End Structure
