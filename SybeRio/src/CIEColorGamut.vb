Imports SybeRio.Math.Graphics.Polygon

''' <summary>
''' A named gamut given by its vertices. Inclusion is tested on Cx, Cy chromaticity.
''' </summary>
Public Class CIEColorGamut

    ' The name of the gamut
    Private mName As String
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

    ' Is the gamut selected
    Private mSelected As Boolean
    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal value As Boolean)
            mSelected = value
        End Set
    End Property

    ' The database ID
    Private mDatabaseID As Integer
    Public Property DatabaseID() As Integer
        Get
            Return mDatabaseID
        End Get
        Set(ByVal value As Integer)
            mDatabaseID = value
        End Set
    End Property

    ' Make this a triangle for starters
    Private mCIEColorVertices As CIEColor()
    ''' <summary>
    ''' Returns the internal array itself, so a caller changing its elements changes the gamut's
    ''' vertices.
    ''' </summary>
    Public ReadOnly Property CIEColorPoints() As CIEColor()
        Get
            Return mCIEColorVertices
        End Get
    End Property

    '*****************************************************************
    ' Name	: ColorInGamut
    ' Abstract	: Checks to see if the color is in the gamut
    ' Arguments : CIEColor		- the CIEcolor that we are checking
    '               returns true if the color is in the gamut, false otherwise
    '******************************************************************
    Private mCxCyVertices() As PointF = Nothing

    ''' <summary>
    ''' A gamut spanned by the given colours; the cx, cy outline is closed by repeating the first
    ''' vertex. The array is copied, so later changes to the caller's array do not move the gamut.
    ''' </summary>
    Public Sub New(ByVal CIEColorPoints As CIEColor())
        mCIEColorVertices = CType(CIEColorPoints.Clone, CIEColor())
        Dim nColors As Integer = mCIEColorVertices.Length
        ReDim mCxCyVertices(nColors)
        For iColor As Integer = 0 To nColors - 1
            mCxCyVertices(iColor) = New PointF(mCIEColorVertices(iColor).Cx, mCIEColorVertices(iColor).Cy)
        Next iColor
        If nColors > 0 Then mCxCyVertices(nColors) = mCxCyVertices(0)
    End Sub
    Public Function ColorInGamut(ByVal CIEColor As CIEColor) As Boolean
        Return PointInPolygon(mCxCyVertices, New PointF(CIEColor.Cx, CIEColor.Cy))
    End Function


    ''' <summary>
    ''' The absolute cross product of Red - Blue and Green - Blue in u, v, scaled by 256.1. Red
    ''' (1,0), Green (0,1), Blue (0,0) gives 256.1. Argument order does not change the result, and
    ''' this gamut's own vertices are not used.
    ''' </summary>
    Public Function GamutArea(ByVal Red As CIEColor, ByVal Green As CIEColor, ByVal Blue As CIEColor) As Single
        ' When we make the gamut from u, v values, then the area of the triangle must be multipled by a constant to
        ' to get the actual area of the gamut on the CIE diagram. Here this constant is 256.1. Notice that this same
        ' constant will be used regardless of the gamut.
        Dim m As Single = 256.1

        ' Find the area using only the u and v values. This avoids
        ' the trignometry needed to find the actual side lengths.
        Return System.Math.Abs((Red.u - Blue.u) * (Green.v - Blue.v) - (Green.u - Blue.u) * (Red.v - Blue.v)) * m

    End Function

End Class
