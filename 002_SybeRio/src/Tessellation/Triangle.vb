Imports SybeRio.Math
Namespace Tessellation
''' <summary>
''' Mesh triangle holding three vertices and three edges. It can split into four children and test a
''' ray against its plane.
''' </summary>
Public Class Triangle(Of T)

    ' Triangle points.
    Private _PointA As Vertice(Of T)
    Private _PointB As Vertice(Of T)
    Private _PointC As Vertice(Of T)

    ' Triangle edges.
    Private _EdgeAB As Edge(Of T)
    Private _EdgeBC As Edge(Of T)
    Private _EdgeCA As Edge(Of T)

    ' Triangle Vector nomral.
    Private _Normal As Vector

    ' Analysis of vectors
    Private _vectorAB As Vector
    Private _vectorAC As Vector
    Private _vectorBC As Vector
    Private _uu As Double
    Private _uv As Double
    Private _vv As Double


    Private _subTriangles() As Triangle(Of T)
    '--------------------------------------------------------------------------
    ' Propperties.
    '--------------------------------------------------------------------------

    Public Property PointA() As Vertice(Of T)
        Get
            Return _PointA
        End Get
        Set(ByVal value As Vertice(Of T))
            _PointA = value
        End Set
    End Property

    Public Property PointB() As Vertice(Of T)
        Get
            Return _PointB
        End Get
        Set(ByVal value As Vertice(Of T))
            _PointB = value
        End Set
    End Property

    Public Property PointC() As Vertice(Of T)
        Get
            Return _PointC
        End Get
        Set(ByVal value As Vertice(Of T))
            _PointC = value
        End Set
    End Property

    Public Property EdgeAB() As Edge(Of T)
        Get
            Return _EdgeAB
        End Get
        Set(ByVal value As Edge(Of T))
            _EdgeAB = value
        End Set
    End Property

    Public Property EdgeBC() As Edge(Of T)
        Get
            Return _EdgeBC
        End Get
        Set(ByVal value As Edge(Of T))
            _EdgeBC = value
        End Set
    End Property

    Public Property EdgeCA() As Edge(Of T)
        Get
            Return _EdgeCA
        End Get
        Set(ByVal value As Edge(Of T))
            _EdgeCA = value
        End Set
    End Property

    Public Property Normal() As Vector
        Get
            Return _Normal
        End Get
        Set(ByVal value As Vector)
            _Normal = value
        End Set
    End Property

    Friend Property vectorAB() As Vector
        Get
            Return _vectorAB
        End Get
        Set(ByVal value As Vector)
            _vectorAB = value
        End Set
    End Property
    Friend Property vectorAC() As Vector
        Get
            Return _vectorAC
        End Get
        Set(ByVal value As Vector)
            _vectorAC = value
        End Set
    End Property
    Friend Property vectorBC() As Vector
        Get
            Return _vectorBC
        End Get
        Set(ByVal value As Vector)
            _vectorBC = value
        End Set
    End Property
    Friend Property uu() As Double
        Get
            Return _uu
        End Get
        Set(ByVal value As Double)
            _uu = value
        End Set
    End Property
    Friend Property uv() As Double
        Get
            Return _uv
        End Get
        Set(ByVal value As Double)
            _uv = value
        End Set
    End Property
    Friend Property vv() As Double
        Get
            Return _vv
        End Get
        Set(ByVal value As Double)
            _vv = value
        End Set
    End Property


    Public Property subTriangles() As Triangle(Of T)()
        Get
            Return _subTriangles
        End Get
        Set(ByVal value As Triangle(Of T)())
            _subTriangles = value
        End Set
    End Property

    '--------------------------------------------------------------------------
    ' Constructors.
    '--------------------------------------------------------------------------



    ' NOTE: new triangles maybe splited in clock-wise mode.

    Public Sub New( _
    ByVal edge_ab As Edge(Of T), ByVal edge_bc As Edge(Of T), ByVal edge_ca As Edge(Of T), _
    ByVal point_a As Vertice(Of T), ByVal point_b As Vertice(Of T), ByVal point_c As Vertice(Of T))

        ' Points are taken as given and are not checked against the edges.
        EdgeAB = edge_ab
        EdgeBC = edge_bc
        EdgeCA = edge_ca
        PointA = point_a
        PointB = point_b
        PointC = point_c


    End Sub

    ''' <summary>
    ''' Creates a new triangle from three edges and extracts points from it.
    ''' </summary>
    Public Sub New(ByVal edge_ab As Edge(Of T), ByVal edge_bc As Edge(Of T), ByVal edge_ca As Edge(Of T))
        EdgeAB = edge_ab
        EdgeBC = edge_bc
        EdgeCA = edge_ca
        ' A and B come from edge_ab and C from edge_bc.PointB, which assumes edge_bc starts at
        ' edge_ab.PointB. A Nothing edge_ab or edge_bc throws here.
        PointA = edge_ab.PointA
        PointB = edge_ab.PointB
        PointC = edge_bc.PointB
    End Sub

    '--------------------------------------------------------------------------
    ' Public methods.
    '--------------------------------------------------------------------------

    ''' <summary>
    ''' Divides the triangle into 4 subtriangles and returns them by paramter.
    ''' </summary>
    ''' <param name="triangle_a">Triangle A</param>
    ''' <param name="triangle_b">Triangle B</param>
    ''' <param name="triangle_c">Triangle C</param>
    ''' <param name="triangle_d">Triangle D</param>
    ''' <param name="edge_a">New inner edge A, between two midpoints.</param>
    ''' <param name="edge_b">New inner edge B, between two midpoints.</param>
    ''' <param name="edge_c">New inner edge C, between two midpoints.</param>
    Public Sub split( _
    ByRef triangle_a As Triangle(Of T), ByRef triangle_b As Triangle(Of T), _
    ByRef triangle_c As Triangle(Of T), ByRef triangle_d As Triangle(Of T), _
    ByRef edge_a As Edge(Of T), ByRef edge_b As Edge(Of T), ByRef edge_c As Edge(Of T))

        ' for proper calculations
        ' A,B,C are parent vertices
        ' midA,midB,midC are midpoint vertices
        Dim A As Vertice(Of T), B As Vertice(Of T), C As Vertice(Of T)
        Dim midA As Vertice(Of T), midB As Vertice(Of T), midC As Vertice(Of T)

        ' private edges.
        Dim abE As Edge(Of T), ac As Edge(Of T), cbE As Edge(Of T)

        ' shortcuts
        A = PointA
        B = PointB
        C = PointC

        ' get midpoints of each edge.
        EdgeAB.split()
        EdgeBC.split()
        EdgeCA.split()

        ' obtain midpoint
        midA = EdgeBC.MidPoint
        midB = EdgeCA.MidPoint
        midC = EdgeAB.MidPoint

        ' gets triangles inner edges between the midpoints (clock wise)
        edge_a = New Edge(Of T)(midC, midA)  'AC
        edge_b = New Edge(Of T)(midA, midB)  'AB
        edge_c = New Edge(Of T)(midB, midC)  'BC
        abE = EdgeAB.subEdgeB
        ac = EdgeCA.subEdgeB
        cbE = EdgeBC.subEdgeB

        ' new triangles are splited in clock-wise mode.
        triangle_a = New Triangle(Of T)(EdgeBC.subEdgeA, edge_a, abE, B, midA, midC)
        triangle_b = New Triangle(Of T)(EdgeCA.subEdgeA, edge_b, cbE, C, midB, midA)
        triangle_c = New Triangle(Of T)(EdgeAB.subEdgeA, edge_c, ac, A, midC, midB)
        triangle_d = New Triangle(Of T)(edge_a, edge_b, edge_c, midC, midA, midB)

        ' Each call builds new children, replacing any earlier subTriangles.
        subTriangles = New Triangle(Of T)() {triangle_a, triangle_b, triangle_c, triangle_d}

    End Sub

    ''' <summary>
    ''' Intersects the ray with the triangle's plane, then expresses the hit in the u, v side basis.
    ''' A hit needs s ≥ 0, t ≥ 0 and s + t ≤ 1. vector_I is Nothing on an early reject, but still
    ''' holds the plane point when the result is False only because the point lies outside.
    ''' </summary>
    Public Function rayIntercect(ByVal Origin As Vector, ByVal Dir As Vector, ByRef vector_I As Vector) As Boolean

        Dim SMALL_NUM As Double = 0.00000001 'anything that avoids division overflow

        Dim u As Vector = EdgeAB.PointB - EdgeAB.PointA 'sides of the triangle
        Dim v As Vector = PointC - PointA
        ' n is used as the plane normal. Its dot products with w0 and Dir give the ray parameter.
        Dim n As Vector = u / v 'triangle vector
        Dim w0 As Vector = Origin - PointA
        Dim a As Double = -(n * w0) 'params to calc ray-plane intersection
        Dim b As Double = n * Dir
        ' A near-zero b means the ray is parallel to the plane. Both branches then return False
        ' with vector_I set to Nothing.
        If System.Math.Abs(b) < SMALL_NUM Then
            If System.Math.Abs(a) = 0 Then      'ray is parallel to triangle plane
                vector_I = Nothing
                Return False              ' ray lies in triangle plane
            Else
                vector_I = Nothing
                Return False 'ray disjoint from plaane
            End If
        End If
        'get intersect point of ray with triangle plane
        Dim r As Double = a / b
        ' r = 0, an origin lying on the plane, is still accepted.
        If r < 0 Then                  'ray goes away from triangle
            vector_I = Nothing
            Return False                   'for a segment, also test if (r > 1.0)  No intersect
        End If
        'intersect point of ray and plane
        vector_I = Origin + Dir * r

        Dim w As Vector = vector_I - PointA
        Dim uu As Double = u * u
        Dim uv As Double = u * v
        Dim vv As Double = v * v
        Dim wu As Double = w * u
        Dim wv As Double = w * v
        ' D is 0 when u and v are parallel.
        Dim D As Double = uv * uv - uu * vv
        Dim s1 As Double = (uv * wv - vv * wu) / D
        If s1 < 0 OrElse s1 > 1.0# Then        'intersect is outside Triangle
            Return False
        End If

        Dim t1 As Double = (uv * wu - uu * wv) / D
        If t1 < 0 OrElse (s1 + t1) > 1.0# Then      'intersect is outside Triangle
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' The determinant of the three position vectors over 6 is the volume of the tetrahedron with
    ''' its apex at the origin, and its sign follows the vertex order. E.g. (1,0,0), (0,1,0),
    ''' (0,0,1) give 1/6.
    ''' </summary>
    Public Function getTetrahedronVolume() As Double
        Dim M As Double() = New Double() { _
       PointA.X, PointB.X, PointC.X, _
       PointA.Y, PointB.Y, PointC.Y, _
       PointA.Z, PointB.Z, PointC.Z}
        ' the result is the determinant of the matrix divided by 6. It is the same that the mixed product of the three vectors.
        Return Matrix.Det(3, M) / 6
    End Function

    ''' <summary>
    ''' Returns √((-a+b+c)(a-b+c)(a+b-c))/2 divided by oABC, then scaled by the signed tetrahedron
    ''' volume. E.g. for the unit axes: a = b = c = √2 and oABC = 1, so 1.414^1.5/2 ≈ 0.841, and
    ''' times 1/6 ≈ 0.140.
    ''' </summary>
    Public Function getTetrahedronSolidAngle() As Double

        ' calculates the solid angle of the tetrahedron (solid angle projected over the cone)
        '——————————————————————————————————————————————
        Dim oA As Double = (PointA.EuclideanMag())
        Dim oB As Double = (PointB.EuclideanMag())
        Dim oC As Double = (PointC.EuclideanMag())

        ' calculate the values a, b, c (the length of each edge)
        ' these are the values of the length of the triangle sides
        Dim a As Double = (PointB - PointC).EuclideanMag()
        Dim b As Double = (PointC - PointA).EuclideanMag()
        Dim c As Double = (PointA - PointB).EuclideanMag()

        ' product of oA · oB · oC
        Dim oAoBoC As Double = oA * oB * oC

        ' the product of the three lengths oA, oB, oC
        ' this product will be divided by the sum of the three preceding numbers whose sign has been adapted
        ' to obtain a total that will be located at the left of the scale on numbers
        Dim oABC As Double = oAoBoC _
                            + (oC * (PointA * PointB)) _
                            + (oB * (PointA * PointC)) _
                            + (oA * (PointB * PointC))
        '——————————————————————————————————————————————

        ' calculate the value of c/2
        '——————————————————————————————————————————————
        ' (-a+b+c), (+a-b+c) and (+a+b-c) are calculated to obtain the denominator of the fraction that contains the root that will be divided
        ' by the last calculated value in order to obtain the value of c/2
        Dim _c As Double = (-(a) + b + c) * (+(a) - b + c) * (+(a) + b - c)
        ' Distances between three points obey the triangle inequality, so _c ≥ 0 apart from
        ' rounding. Collinear points give 0.
        Dim _c_2 As Double = System.Math.Sqrt(_c) / 2
        '——————————————————————————————————————————————

        ' calculate the solid angle of the spherical triangle
        '——————————————————————————————————————————————
        Dim solidAngle As Double = _c_2 / oABC

        ' to base it on the real tetrahedron, the real importccee of the tahedron is calculated as a factor of the solid angle of it
        solidAngle *= getTetrahedronVolume()
        '——————————————————————————————————————————————

        Return solidAngle
    End Function

    ''' <summary>
    ''' Returns the weights (1-s-t, s, t). uu, uv and vv must have been set first, otherwise D is 0
    ''' and s and t divide by zero.
    ''' </summary>
    Public Function getWeights(ByVal IPoint As Vector) As Vector
        '//Input:  a point P in the (same) plane as T
        '//Return: the baryccee coordinates of P in T
        Dim w As Vector = IPoint - PointA

        Dim wu As Double = w * vectorAC
        Dim wv As Double = w * vectorBC
        Dim D As Double = uv * uv - uu * vv
        Dim s As Double = (uv * wv - vv * wu) / D
        Dim t1 As Double = (uv * wu - uu * wv) / D
        ' The three weights sum to 1 by construction.
        Return New Vector((1 - s - t1), s, t1)
    End Function


End Class
End Namespace
