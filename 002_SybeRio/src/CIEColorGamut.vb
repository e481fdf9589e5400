Imports SybeRioCS

''' <summary>
''' Secondary chromaticity coordinates for a given chromatic source
''' </summary>
''' <remarks></remarks>
Public Class CIEColorGamut
    Private mName As String
    Private mSelected As Boolean
    Private mDatabaseID As Integer
    Private mCIEColorVertices As CIEColor()
    Private mCxCyVertices As System.Drawing.PointF()

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property

    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            mSelected = Value
        End Set
    End Property

    ''' <summary>For use in connecting to the Database</summary>
    Public Property DatabaseID() As Integer
        Get
            Return mDatabaseID
        End Get
        Set(ByVal Value As Integer)
            mDatabaseID = Value
        End Set
    End Property

    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="CIEColorPoints">The Color Points Defining the Gamut</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal CIEColorPoints As CIEColor())
        ' The array is cloned, so later reassignments in the caller's array do not change this
        ' gamut. A Nothing argument throws here.
        mCIEColorVertices = CType(CIEColorPoints.Clone, CIEColor())
        ' ReDim to Length gives Length + 1 slots. The extra last slot closes the polygon, so 3
        ' vertices become 4 points.
        ReDim mCxCyVertices(mCIEColorVertices.Length)
        Dim nColors As Integer = mCIEColorVertices.Length
        For iColor As Integer = 0 To nColors - 1
            mCxCyVertices(iColor) = mCIEColorVertices(iColor).CxCy
        Next iColor
        ' The first vertex is repeated at the end so that the polygon test sees a closed outline.
        ' With no vertices, this copies slot 0 onto itself.
        mCxCyVertices(nColors) = mCxCyVertices(0)
    End Sub

    ''' <summary>
    ''' Retrieve the Points Defining the Color Gamut
    ''' </summary>
    ''' <value></value>
    ''' <returns>CIEColor points defining the color gamut</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property CIEColorPoints() As CIEColor()
        Get
            Return mCIEColorVertices
        End Get
    End Property

    ''' <summary>
    ''' Determine if a color point is within the defined gamut
    ''' </summary>
    ''' <param name="CIEColor">Enclosed Color Point</param>
    ''' <returns>True of color is within the gamut</returns>
    ''' <remarks></remarks>
    Public Function ColorInGamut(ByVal CIEColor As CIEColor) As Boolean
        ' The point is tested against the closed CxCy outline built in the constructor, not
        ' against the CIEColor vertices.
        Return geoMath.PointInsideArbitraryClosedPolygon(CIEColor.CxCy, mCxCyVertices)
    End Function

    ''' <summary>
    ''' Only the three arguments are used here. The stored gamut vertices play no part in the area.
    ''' </summary>
    Public Function GamutArea(ByVal Red As CIEColor, ByVal Green As CIEColor, ByVal Blue As CIEColor) As Single
        Return geoMath.TriangleArea(Red.CxCy, Green.CxCy, Blue.CxCy)
    End Function

End Class
