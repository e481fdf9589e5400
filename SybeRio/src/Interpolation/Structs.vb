' Holds grid points, each a 2-D location with a single value, and two non-generic IComparer
' classes that order such points for sorting. One orders by one axis in a chosen direction; the
' other orders by squared distance from a reference location. Both cast their Object arguments to
' InterpolationPoint, so every element they compare must be of that type.
Namespace Interpolation

Public Class GridComparer
    Implements IComparer

    Enum GridCompareMethod
        AscendingRows = 0
        AscendingColumns = 1
        DescendingRows = 2
        DescendingColumns = 3
    End Enum

    Private mCompareMethod As GridCompareMethod

    Public Sub New(ByVal CompareMethod As GridCompareMethod)
        mCompareMethod = CompareMethod
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim IP As SybeRio.Interpolation.InterpolationPoint = x
        Dim IP2 As SybeRio.Interpolation.InterpolationPoint = y

        Select Case mCompareMethod
            Case GridCompareMethod.AscendingColumns
                Return IP.Location.X.CompareTo(IP2.Location.X)
            Case GridCompareMethod.AscendingRows
                Return IP.Location.Y.CompareTo(IP2.Location.Y)
            Case GridCompareMethod.DescendingColumns
                ' Descending orders swap the operands instead of negating the result, so equal
                ' coordinates still compare as 0.
                Return IP2.Location.X.CompareTo(IP.Location.X)
            Case GridCompareMethod.DescendingRows
                Return IP2.Location.Y.CompareTo(IP.Location.Y)
        End Select

        ' Reached only when mCompareMethod holds a value outside the four named members; every
        ' pair then compares as equal.
        Return 0

    End Function
End Class

Public Class GridLocComparer
    Implements IComparer

    ''' <summary>
    ''' Reference location; the parameterless constructor leaves it at the default PointF (0,0)
    ''' until Loc is set.
    ''' </summary>
    Private mLoc As PointF

    Public Sub New()

    End Sub

    Public Sub New(ByVal Loc As PointF)
        mLoc = Loc
    End Sub

    Public Property Loc() As PointF
        Get
            Return mLoc
        End Get
        Set(ByVal value As PointF)
            mLoc = value
        End Set
    End Property


    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare

        Dim Dist1 As Double
        Dim Dist2 As Double

        Dim Interp1 As SybeRio.Interpolation.InterpolationPoint = x
        Dim Interp2 As SybeRio.Interpolation.InterpolationPoint = y

        ' Squared distances keep the same order as true distances, so no square root is needed;
        ' from (0,0), points at (3,4) and (1,1) give 25 and 2, so the second sorts first.
        Dist1 = Math.Pow((Interp1.Location.X - mLoc.X), 2) + Math.Pow((Interp1.Location.Y - mLoc.Y), 2)
        Dist2 = Math.Pow((Interp2.Location.X - mLoc.X), 2) + Math.Pow((Interp2.Location.Y - mLoc.Y), 2)

        Return Dist1.CompareTo(Dist2)

    End Function
End Class

Public Class InterpolationPoint

    Private mLocation As PointF
    Private mValue As Single

    Public Sub New()

    End Sub

    Public Sub New(ByVal Loc As PointF, ByVal Value As Single)
        mLocation = Loc
        mValue = Value
    End Sub

    Public Property Location() As PointF
        Get
            Return mLocation
        End Get
        Set(ByVal Value As PointF)
            mLocation = Value
        End Set
    End Property

    Public Property Value() As Single
        Get
            Return mValue
        End Get
        Set(ByVal Value As Single)
            mValue = Value
        End Set
    End Property

End Class

End Namespace
