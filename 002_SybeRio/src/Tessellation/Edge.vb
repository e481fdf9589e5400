Imports SybeRio.Math
Namespace Tessellation
''' <summary>
''' Segment between two vertices. split adds a midpoint pushed out to unit length and two half-edges
''' that share it.
''' </summary>
Public Class Edge(Of T)

    ' Vertices in the three dimensional geodesic space.
    Private _pointA As Vertice(Of T)
    Private _PointB As Vertice(Of T)

    ' Midpoint.
    Private m_midPoint As Vertice(Of T)

    ' Subedges (only defined with midpoint) 
    Private m_subEdgeA As Edge(Of T)
    Private m_subEdgeB As Edge(Of T)

    '--------------------------------------------------------------------------
    ' Propperties.
    '--------------------------------------------------------------------------

    ''' <summary>
    ''' Point A.
    ''' </summary>
    Public Property pointA() As Vertice(Of T)
        Get
            Return _pointA
        End Get
        Set(ByVal value As Vertice(Of T))
            _pointA = value
        End Set
    End Property

    ''' <summary>
    ''' Point B.
    ''' </summary>
    Public Property PointB() As Vertice(Of T)
        Get
            Return _PointB
        End Get
        Set(ByVal value As Vertice(Of T))
            _PointB = value
        End Set
    End Property

    ''' <summary>
    ''' Mid edge point.
    ''' </summary>
    Public ReadOnly Property MidPoint() As Vertice(Of T)
        Get
            ' Nothing until split has run.
            Return m_midPoint
        End Get
    End Property

    ''' <summary>
    ''' Sub edge A.
    ''' </summary>
    Public ReadOnly Property subEdgeA() As Edge(Of T)
        Get
            Return m_subEdgeA
        End Get
    End Property

    ''' <summary>
    ''' Sub edge B.
    ''' </summary>
    Public ReadOnly Property subEdgeB() As Edge(Of T)
        Get
            Return m_subEdgeB
        End Get
    End Property

    '--------------------------------------------------------------------------
    ' Constructors.
    '--------------------------------------------------------------------------

    ''' <summary>
    ''' Creates a new edge.
    ''' </summary>
    Public Sub New(ByVal point_a As Vertice(Of T), ByVal point_b As Vertice(Of T))
        pointA = point_a
        PointB = point_b
    End Sub

    '--------------------------------------------------------------------------
    ' Public methods.
    '--------------------------------------------------------------------------

    ''' <summary>
    ''' Split
    ''' </summary>
    Public Sub split()
        ' no subdivision is necesary.
        If m_subEdgeA IsNot Nothing AndAlso m_subEdgeB IsNot Nothing Then Return

        ' calculate midpoint vertice and normalize it to length 1.0
        m_midPoint = New Vertice(Of T)((pointA + PointB) / 2)
        m_midPoint.Normalize()

        ' create new edges
        m_subEdgeA = New Edge(Of T)(pointA, m_midPoint)
        m_subEdgeB = New Edge(Of T)(m_midPoint, PointB)

    End Sub


End Class
End Namespace
