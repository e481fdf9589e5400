''' <summary>
''' Extends CIEColor with an Inclination value, an AzimuthX value and an optional drawing Pen. The
''' five-value constructor passes TrisX, TrisY and TrisZ to the base and stores both extra values.
''' The two constructors that take an existing CIEColor pass on its GetX, GetY and GetZ results
''' instead and leave Inclination and AzimuthX at 0. Only the second of those two sets Pen.
''' </summary>
Public Class GoniCIEColor
    Inherits CIEColor
    Implements IComparable(Of GoniCIEColor)

    Private mInclination As Single
    Private mAzimuthX As Single
    Private mpen As Drawing.Pen

    Public Sub New(ByVal TrisX As Single, _
            ByVal TrisY As Single, _
            ByVal TrisZ As Single, _
            ByVal Inclination As Single, _
            ByVal AzimuthX As Single)
        MyBase.new(TrisX, TrisY, TrisZ)
        Me.mInclination = Inclination
        Me.mAzimuthX = AzimuthX
    End Sub
    Public Property Inclination() As Single
        Get
            Return Me.mInclination
        End Get
        Set(value As Single)
            Me.mInclination = value
        End Set
    End Property

    Public Property AzimuthX() As Single
        Get
            Return Me.mAzimuthX
        End Get
        Set(value As Single)
            Me.mAzimuthX = value
        End Set
    End Property

    ''' <summary>
    ''' Orders instances by Inclination alone, so a sorted list runs from lowest to highest
    ''' inclination. AzimuthX, Pen and the colour values never affect the result, and two objects
    ''' with equal inclinations compare as 0 whatever else differs.
    ''' </summary>
    Public Function CompareTo(x As SybeRio.GoniCIEColor) As Integer Implements System.IComparable(Of SybeRio.GoniCIEColor).CompareTo
        Dim res As Integer

        If Me.Inclination > x.Inclination Then
            res = 1
        ElseIf Me.Inclination = x.Inclination Then
            res = 0
        Else
            res = -1
        End If

        Return res
    End Function

    Public Property Pen() As Drawing.Pen
        Get
            Return Me.mpen
        End Get
        Set(value As Drawing.Pen)
            Me.mpen = value
        End Set
    End Property


    Public Sub New(ByVal CIEColorObj As CIEColor)
        MyBase.New(CIEColorObj.GetX, CIEColorObj.GetY, CIEColorObj.GetZ)
    End Sub

    Public Sub New(ByVal CIEColorObj As CIEColor, ByVal PenObj As Drawing.Pen)
        MyBase.New(CIEColorObj.GetX, CIEColorObj.GetY, CIEColorObj.GetZ)
        mpen = PenObj
    End Sub
End Class
