' Holds a CIE tristimulus colour measured at a given inclination and X azimuth, plus a pen for
' drawing it, and orders such colours by angle so lists of them can be sorted. Every constructor
' writes the base class's tristimulus fields directly. Those taking an existing CIEColor copy its
' X, Y and Z and leave both angles at 0.
Imports System.Drawing
Public Class GoniCIEColor
    Inherits CIEColor
    Implements IComparable(Of GoniCIEColor)

    Private mInclination As Single
    Private mAzimuthX As Single

#Region "Constructor"
    Public Sub New(ByVal TrisX As Single, ByVal TrisY As Single, ByVal TrisZ As Single, ByVal Inclination As Single, ByVal AzimuthX As Single)
        MyBase.New()
        mTrisX = TrisX
        mTrisY = TrisY
        mTrisZ = TrisZ
        mInclination = Inclination
        mAzimuthX = AzimuthX
    End Sub

#End Region

#Region "Properties"

    Public Property Inclination() As Single
        Get
            Return mInclination
        End Get
        Set(ByVal value As Single)
            mInclination = value
        End Set
    End Property

    Public Property AzimuthX() As Single
        Get
            Return mAzimuthX
        End Get
        Set(ByVal value As Single)
            mAzimuthX = value
        End Set
    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Orders by inclination first and breaks ties by azimuth; e.g. (10, 90) sorts before (20, 0),
    ''' and (10, 30) before (10, 90). Equal pairs return 0.
    ''' </summary>
    Public Function CompareTo(ByVal x As SybeRio.GoniCIEColor) As Integer Implements System.IComparable(Of SybeRio.GoniCIEColor).CompareTo
        If mInclination > x.mInclination Then
            Return 1
        ElseIf (mInclination < x.mInclination) Then
            Return -1
        Else
            If mAzimuthX > x.AzimuthX Then
                Return 1
            ElseIf mAzimuthX < x.mAzimuthX Then
                Return -1
            Else
                Return 0
            End If
        End If
    End Function
#End Region

    ''' <summary>
    ''' Starts as the shared black system pen unless the second copy constructor or the setter
    ''' supplies another.
    ''' </summary>
    Private mpen As Pen = Pens.Black
    Public Property Pen() As Pen
        Get
            Return mpen
        End Get
        Set(ByVal value As Pen)
            mpen = value
        End Set
    End Property

    Public Sub New(ByVal CIEColorObj As CIEColor)
        MyBase.New()
        mTrisX = CIEColorObj.X
        mTrisY = CIEColorObj.Y
        mTrisZ = CIEColorObj.Z
    End Sub

    Public Sub New(ByVal CIEColorObj As CIEColor, ByVal PenObj As Pen)
        MyBase.New()
        mTrisX = CIEColorObj.X
        mTrisY = CIEColorObj.Y
        mTrisZ = CIEColorObj.Z
        mpen = PenObj
    End Sub
End Class
