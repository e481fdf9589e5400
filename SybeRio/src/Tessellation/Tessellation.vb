' Builds a geodesic sphere mesh that carries a value of type T at each vertex, and finds the face
' that a direction from the centre passes through. Geodesic starts from a 20-face icosahedron, and
' each subdivision level replaces every Triangle with four smaller ones. Shared Edge objects cache
' their midpoint and two halves, so neighbouring triangles reuse one new vertex per old edge.
' Every triangle keeps its four children in subTriangles, so lookups descend from the 20 root
' faces like a quadtree. Face tests use Triangle.rayIntercect, and Vertice is a Vector that holds
' the payload.
Namespace Tessellation
Public Class Geodesic(Of T)
    ''' <summary>
    ''' The vertices list grows at each level, while edges and triangles are replaced with new lists
    ''' by split.
    ''' </summary>
    Public Property vertices As New List(Of Vertice(Of T))
    Public Property edges As New List(Of Edge(Of T))
    Public Property triangles As New List(Of Triangle(Of T))

    ''' <summary>
    ''' The 20 level-0 faces, which are the roots of every lookup; they keep their subTriangles
    ''' chains as the mesh is refined.
    ''' </summary>
    Dim icoTriangles(19) As Triangle(Of T)

    ''' <summary>
    ''' The current subdivision level; split changes it, and the level property reads it.
    ''' </summary>
    Dim m_level As Integer = 0

    ''' <summary>
    ''' The setter delegates to split. Negative values are ignored, and setting a lower level
    ''' rebuilds the mesh from scratch.
    ''' </summary>
    Property level As Integer
        Get
            Return m_level
        End Get
        Set(ByVal value As Integer)
            split(value)
        End Set
    End Property

    Sub New()
        Call initialize(0)
    End Sub

    Sub New(ByVal level As Integer)
        Call initialize(level)
    End Sub

    ''' <summary>
    ''' Builds 12 vertices, 30 edges and 20 triangles, then subdivides to the requested level. Edges
    ''' are added once and referenced by index, so each edge object is shared by the two triangles
    ''' that border it.
    ''' </summary>
    Private Sub initialize(ByVal level As Integer)

        ' Each triple has unit length (0.5257² + 0.8507² ≈ 0.2764 + 0.7236 = 1), so every corner
        ' lies on the unit sphere.
        vertices.Add(New Vertice(Of T)(0.0, 0.5257311121191336, 0.85065080835204))
        vertices.Add(New Vertice(Of T)(0.0, 0.5257311121191336, -0.85065080835204))
        vertices.Add(New Vertice(Of T)(0.0, -0.5257311121191336, 0.85065080835204))
        vertices.Add(New Vertice(Of T)(0.0, -0.5257311121191336, -0.85065080835204))

        vertices.Add(New Vertice(Of T)(0.5257311121191336, 0.85065080835204, 0.0))
        vertices.Add(New Vertice(Of T)(0.5257311121191336, -0.85065080835204, 0.0))
        vertices.Add(New Vertice(Of T)(-0.5257311121191336, 0.85065080835204, 0.0))
        vertices.Add(New Vertice(Of T)(-0.5257311121191336, -0.85065080835204, 0.0))

        vertices.Add(New Vertice(Of T)(0.85065080835204, 0.0, 0.5257311121191336))
        vertices.Add(New Vertice(Of T)(0.85065080835204, 0.0, -0.5257311121191336))
        vertices.Add(New Vertice(Of T)(-0.85065080835204, 0.0, 0.5257311121191336))
        vertices.Add(New Vertice(Of T)(-0.85065080835204, 0.0, -0.5257311121191336))


        ' The Triangle constructor finds the third corner and the edge roles itself, so the edge
        ' order passed here does not need to follow the winding.
        edges.Add(New Edge(Of T)(vertices(0), vertices(4)))
        edges.Add(New Edge(Of T)(vertices(4), vertices(8)))
        edges.Add(New Edge(Of T)(vertices(8), vertices(0)))

        triangles.Add(New Triangle(Of T)(edges(0), edges(1), edges(2)))

        edges.Add(New Edge(Of T)(vertices(0), vertices(2)))
        edges.Add(New Edge(Of T)(vertices(2), vertices(8)))

        triangles.Add(New Triangle(Of T)(edges(3), edges(4), edges(2)))

        edges.Add(New Edge(Of T)(vertices(8), vertices(9)))
        edges.Add(New Edge(Of T)(vertices(9), vertices(4)))

        triangles.Add(New Triangle(Of T)(edges(1), edges(5), edges(6)))

        edges.Add(New Edge(Of T)(vertices(2), vertices(10)))
        edges.Add(New Edge(Of T)(vertices(10), vertices(0)))

        triangles.Add(New Triangle(Of T)(edges(3), edges(7), edges(8)))

        edges.Add(New Edge(Of T)(vertices(5), vertices(2)))
        edges.Add(New Edge(Of T)(vertices(8), vertices(5)))

        triangles.Add(New Triangle(Of T)(edges(4), edges(10), edges(9)))

        edges.Add(New Edge(Of T)(vertices(9), vertices(5)))

        triangles.Add(New Triangle(Of T)(edges(5), edges(10), edges(11)))

        edges.Add(New Edge(Of T)(vertices(9), vertices(1)))
        edges.Add(New Edge(Of T)(vertices(4), vertices(1)))

        triangles.Add(New Triangle(Of T)(edges(12), edges(13), edges(6)))

        edges.Add(New Edge(Of T)(vertices(4), vertices(6)))
        edges.Add(New Edge(Of T)(vertices(1), vertices(6)))

        triangles.Add(New Triangle(Of T)(edges(14), edges(15), edges(13)))

        edges.Add(New Edge(Of T)(vertices(0), vertices(6)))

        triangles.Add(New Triangle(Of T)(edges(16), edges(14), edges(0)))

        edges.Add(New Edge(Of T)(vertices(10), vertices(6)))

        triangles.Add(New Triangle(Of T)(edges(17), edges(16), edges(8)))

        edges.Add(New Edge(Of T)(vertices(1), vertices(3)))
        edges.Add(New Edge(Of T)(vertices(9), vertices(3)))

        triangles.Add(New Triangle(Of T)(edges(18), edges(19), edges(12)))


        edges.Add(New Edge(Of T)(vertices(3), vertices(5)))

        triangles.Add(New Triangle(Of T)(edges(20), edges(19), edges(11)))

        edges.Add(New Edge(Of T)(vertices(6), vertices(11)))
        edges.Add(New Edge(Of T)(vertices(10), vertices(11)))

        triangles.Add(New Triangle(Of T)(edges(21), edges(22), edges(17)))

        edges.Add(New Edge(Of T)(vertices(1), vertices(11)))

        triangles.Add(New Triangle(Of T)(edges(23), edges(15), edges(21)))

        edges.Add(New Edge(Of T)(vertices(3), vertices(11)))

        triangles.Add(New Triangle(Of T)(edges(24), edges(18), edges(23)))

        edges.Add(New Edge(Of T)(vertices(10), vertices(7)))
        edges.Add(New Edge(Of T)(vertices(11), vertices(7)))

        triangles.Add(New Triangle(Of T)(edges(25), edges(26), edges(22)))

        edges.Add(New Edge(Of T)(vertices(3), vertices(7)))

        triangles.Add(New Triangle(Of T)(edges(26), edges(27), edges(24)))

        edges.Add(New Edge(Of T)(vertices(5), vertices(7)))

        triangles.Add(New Triangle(Of T)(edges(28), edges(27), edges(20)))

        edges.Add(New Edge(Of T)(vertices(2), vertices(7)))

        triangles.Add(New Triangle(Of T)(edges(29), edges(25), edges(7)))


        triangles.Add(New Triangle(Of T)(edges(29), edges(28), edges(9)))

        ' The first 20 entries are kept separately because split later replaces the triangles list
        ' with the finest level only.
        For i = 0 To 19
            icoTriangles(i) = triangles(i)
        Next

        split(level)

    End Sub

    ''' <summary>
    ''' Returns the payload of the corner of the bounding triangle closest in angle to the
    ''' direction. If no face is hit, tri is Nothing and reading PointA throws a
    ''' NullReferenceException.
    ''' </summary>
    Public Function getClosestVerticeValue(ByVal inclination As Double, ByVal azimuth As Double)
        Dim data As New Vector(inclination, azimuth, GoniometerType.TypeC)

        Dim tri As Triangle(Of T) = Me.getBoundingTriangle(inclination, azimuth)

        Dim V As Vertice(Of T) = tri.PointA

        ' The comparison is strict, so on a tie the earlier corner (A before B before C) is kept.
        If Vector.AngleBetween(data, V) > Vector.AngleBetween(data, tri.PointB) Then V = tri.PointB
        If Vector.AngleBetween(data, V) > Vector.AngleBetween(data, tri.PointC) Then V = tri.PointC

        Return V.value

    End Function
    ''' <summary>
    ''' Casts a ray from the centre of the sphere along the direction built from the two angles.
    ''' </summary>
    Public Function getBoundingTriangle(ByVal inclination As Double, ByVal azimuth As Double) As Triangle(Of T)

        Dim data As New Vector(inclination, azimuth, GoniometerType.TypeC)

        Dim origin As New Vector(0.0, 0.0, 0.0)

        Return Me.getBoundingTriangle(origin, data)

    End Function

    ''' <summary>
    ''' Only the root face the ray enters is searched further, and Nothing is returned when no root
    ''' face is hit.
    ''' </summary>
    Public Function getBoundingTriangle(ByVal o As Vector, ByVal d As Vector) As Triangle(Of T)

        Dim tri As Triangle(Of T)

        For Each tri In icoTriangles

            If tri.rayIntercect(o, d) Then

                Dim i As Triangle(Of T) = Me.getInnerBound(tri, o, d)

                Return i

            End If

        Next

        Return Nothing

    End Function

    ''' <summary>
    ''' Recurses into the first child the ray crosses. If no child reports a hit, for example on a
    ''' shared border, the current parent triangle is returned.
    ''' </summary>
    Private Function getInnerBound(ByVal tri As Triangle(Of T), ByVal o As Vector, ByVal d As Vector) As Triangle(Of T)

        If tri.subTriangles Is Nothing Then Return tri

        For i = 0 To tri.subTriangles.GetUpperBound(0)

            If tri.subTriangles(i).rayIntercect(o, d) Then

                Return getInnerBound(tri.subTriangles(i), o, d)

            End If

        Next

        Return tri

    End Function

    ''' <summary>
    ''' Each level splits every current triangle into four. Level 0 to 1 gives 20→80 triangles, 30
    ''' edges→60 halves plus 60 inner edges = 120 edges, and 12+30 = 42 vertices.
    ''' </summary>
    Sub split(ByVal level As Integer)

        If level < 0 Then Exit Sub

        ' Going down is done by rebuilding. m_level is reset first so that the split call inside
        ' initialize takes the Else branch.
        If level < m_level Then
            m_level = 0
            vertices.Clear()
            edges.Clear()
            triangles.Clear()
            initialize(level)
        Else

            ' When the level is unchanged the range is empty and nothing happens.
            For i = m_level To level - 1

                Dim nt As New List(Of Triangle(Of T))
                Dim ne As New List(Of Edge(Of T))

                For Each tri As Triangle(Of T) In triangles

                    Dim ta, tb, tc, td As Triangle(Of T)
                    Dim ea, eb, ec As Edge(Of T)

                    tri.split(ta, tb, tc, td, ea, eb, ec)

                    nt.Add(ta)
                    nt.Add(tb)
                    nt.Add(tc)
                    nt.Add(td)

                    ne.Add(ea)
                    ne.Add(eb)
                    ne.Add(ec)

                Next

                ' By this point every old edge has already been halved by one of its triangles, so
                ' the cached halves and midpoint are reused here rather than created twice.
                For Each e As Edge(Of T) In edges
                    ne.Add(e.subEdgeA)
                    ne.Add(e.subEdgeB)
                    vertices.Add(e.MidPoint)
                Next

                ' Only the new level stays in these lists; older triangles stay reachable through
                ' the subTriangles of icoTriangles.
                triangles = nt
                edges = ne

            Next

            m_level = level

        End If

    End Sub

    ''' <summary>
    ''' Measures each side as the angle seen from the centre between its two corners. The result is
    ''' in degrees, and the sides of the current level only are measured.
    ''' </summary>
    Sub getMinMaxAngles(ByRef minAngle As Double, ByRef maxAngle As Double)

        maxAngle = 0
        minAngle = Double.MaxValue

        For Each tri As Triangle(Of T) In triangles

            Dim a(2) As Double

            a(0) = Vector.AngleBetween(tri.PointA, tri.PointB)
            a(1) = Vector.AngleBetween(tri.PointB, tri.PointC)
            a(2) = Vector.AngleBetween(tri.PointC, tri.PointA)

            For i = 0 To 2
                maxAngle = Math.Max(maxAngle, a(i))
                minAngle = Math.Min(minAngle, a(i))
            Next

        Next

        ' Multiplying by 180/π converts radians to degrees, so, for example, 1.0 rad becomes about
        ' 57.3°.
        minAngle = minAngle * 57.295780181884766

        maxAngle = maxAngle * 57.295780181884766

    End Sub

End Class

''' <summary>
''' A segment between two vertices, with the direction taken from its construction; the midpoint and
''' halves are built lazily and cached.
''' </summary>
Public Class Edge(Of T)
    Public Property pointA As Vertice(Of T)
    Public Property PointB As Vertice(Of T)

    Dim m_midPoint As Vertice(Of T) = Nothing

    ''' <summary>
    ''' The midpoint is the plain linear average of the two endpoints; it is moved outward only when
    ''' split runs.
    ''' </summary>
    ReadOnly Property MidPoint As Vertice(Of T)
        Get
            If m_midPoint Is Nothing Then
                m_midPoint = New Vertice(Of T)(pointA.X + (PointB.X - pointA.X) * 0.5, pointA.Y + (PointB.Y - pointA.Y) * 0.5, pointA.Z + (PointB.Z - pointA.Z) * 0.5)
            End If
            Return m_midPoint
        End Get
    End Property

    Dim m_subEdgeA As Edge(Of T) = Nothing

    ''' <summary>
    ''' The first access to either half triggers split, so both halves and the midpoint are created
    ''' once and shared by every triangle that holds this edge.
    ''' </summary>
    ReadOnly Property subEdgeA As Edge(Of T)
        Get
            If m_subEdgeA Is Nothing Then
                split()
            End If
            Return m_subEdgeA
        End Get
    End Property

    Dim m_subEdgeB As Edge(Of T) = Nothing

    ReadOnly Property subEdgeB As Edge(Of T)
        Get
            If m_subEdgeB Is Nothing Then
                split()
            End If
            Return m_subEdgeB
        End Get
    End Property

    Sub New(ByVal point_a As Vertice(Of T), ByVal point_b As Vertice(Of T))
        pointA = point_a
        PointB = point_b
    End Sub

    ''' <summary>
    ''' Normalizes the cached midpoint onto the sphere before building the halves. subEdgeA starts
    ''' at pointA and subEdgeB ends at PointB, which Triangle.split relies on.
    ''' </summary>
    Sub split()
        MidPoint.Normalize()
        m_subEdgeA = New Edge(Of T)(pointA, MidPoint)
        m_subEdgeB = New Edge(Of T)(MidPoint, PointB)
    End Sub

End Class

''' <summary>
''' A face that holds its corners, its edges and precomputed terms for ray tests; once split, it
''' also keeps its four children.
''' </summary>
Public Class Triangle(Of T)
    Public Property PointA As Vertice(Of T)
    Public Property PointB As Vertice(Of T)
    Public Property PointC As Vertice(Of T)
    Public Property EdgeAB As Edge(Of T)
    Public Property EdgeBC As Edge(Of T)
    Public Property EdgeCA As Edge(Of T)
    Public Property Normal As Vector
    ''' <summary>
    ''' These vectors and dot products are computed once in each constructor, so rayIntercect and
    ''' getWeights do not rebuild them.
    ''' </summary>
    Friend Property vectorAB As Vector
    Friend Property vectorAC As Vector
    Friend Property vectorBC As Vector
    Friend Property uu As Double
    Friend Property uv As Double
    Friend Property vv As Double
    ''' <summary>
    ''' Stays Nothing until split; getInnerBound treats Nothing as a leaf.
    ''' </summary>
    Public Property subTriangles As Triangle(Of T)() = Nothing

    ''' <summary>
    ''' Takes corners already in outward winding order, as passed from split, so no orientation
    ''' check is made here.
    ''' </summary>
    Public Sub New(ByVal edge_ab As Edge(Of T), ByVal edge_bc As Edge(Of T), ByVal edge_ca As Edge(Of T), ByVal point_a As Vertice(Of T), ByVal point_b As Vertice(Of T), ByVal point_c As Vertice(Of T))
        PointA = point_a
        PointB = point_b
        PointC = point_c

        vectorAB = PointB - PointA
        vectorAC = PointC - PointA

        Normal = Vector.CrossProduct(vectorAB, vectorAC)

        EdgeAB = edge_ab
        EdgeBC = edge_bc
        EdgeCA = edge_ca

        uu = Vector.DotProduct(vectorAB, vectorAB)
        uv = Vector.DotProduct(vectorAB, vectorAC)
        vv = Vector.DotProduct(vectorAC, vectorAC)

        Me.vectorBC = PointC - PointB

    End Sub

    ''' <summary>
    ''' Derives corners from the edges. A and B come from edge_ab, and C is whichever end of edge_ca
    ''' is not A or B. Exact coordinate equality works because the edges share the same vertex
    ''' objects.
    ''' </summary>
    Public Sub New(ByVal edge_ab As Edge(Of T), ByVal edge_bc As Edge(Of T), ByVal edge_ca As Edge(Of T))

        PointA = edge_ab.pointA
        PointB = edge_ab.PointB

        PointC = IIf((edge_ca.pointA.X = PointA.X AndAlso edge_ca.pointA.Y = PointA.Y AndAlso edge_ca.pointA.Z = PointA.Z) OrElse (edge_ca.pointA.X = PointB.X AndAlso edge_ca.pointA.Y = PointB.Y AndAlso edge_ca.pointA.Z = PointB.Z), edge_ca.PointB, edge_ca.pointA)

        vectorAB = PointB - PointA
        vectorAC = PointC - PointA

        Normal = Vector.CrossProduct(vectorAB, vectorAC)

        ' If the normal points more than 90° away from corner A, it faces the centre. Swapping A
        ' and B flips it outward, so all faces wind the same way.
        If Vector.AngleBetween(PointA, Normal) > Math.PI / 2.0 Then
            Dim V As Vertice(Of T) = PointA
            PointA = PointB
            PointB = V
            vectorAB = PointB - PointA
            vectorAC = PointC - PointA
            Normal = Vector.CrossProduct(vectorAB, vectorAC)
        End If

        EdgeAB = edge_ab

        ' The edge whose ends are B and C, in either direction, becomes EdgeBC, and the other
        ' becomes EdgeCA. After the swap above, edge_ab may run from B to A.
        If (edge_bc.pointA.X = PointB.X AndAlso edge_bc.pointA.Y = PointB.Y AndAlso edge_bc.pointA.Z = PointB.Z AndAlso edge_bc.PointB.X = PointC.X AndAlso edge_bc.PointB.Y = PointC.Y AndAlso edge_bc.PointB.Z = PointC.Z) OrElse (edge_bc.PointB.X = PointB.X AndAlso edge_bc.PointB.Y = PointB.Y AndAlso edge_bc.PointB.Z = PointB.Z AndAlso edge_bc.pointA.X = PointC.X AndAlso edge_bc.pointA.Y = PointC.Y AndAlso edge_bc.pointA.Z = PointC.Z) Then
            EdgeBC = edge_bc
            EdgeCA = edge_ca
        Else
            EdgeBC = edge_ca
            EdgeCA = edge_bc
        End If

        uu = Vector.DotProduct(vectorAB, vectorAB)
        uv = Vector.DotProduct(vectorAB, vectorAC)
        vv = Vector.DotProduct(vectorAC, vectorAC)

        Me.vectorBC = PointC - PointB

    End Sub

    ''' <summary>
    ''' Cuts the face into three corner triangles and one central triangle. It returns the three new
    ''' inner edges and records the children in subTriangles.
    ''' </summary>
    Sub split(ByRef triangle_a As Triangle(Of T), ByRef triangle_b As Triangle(Of T), ByRef triangle_c As Triangle(Of T), ByRef triangle_d As Triangle(Of T), ByRef edge_a As Edge(Of T), ByRef edge_b As Edge(Of T), ByRef edge_c As Edge(Of T))

        edge_a = New Edge(Of T)(EdgeAB.MidPoint, EdgeCA.MidPoint)
        edge_b = New Edge(Of T)(EdgeBC.MidPoint, EdgeAB.MidPoint)
        edge_c = New Edge(Of T)(EdgeCA.MidPoint, EdgeBC.MidPoint)

        Dim EAa, EAb As Edge(Of T)
        Dim EBa, EBb As Edge(Of T)
        Dim ECa, ECb As Edge(Of T)

        ' Edges may run either way, so the half touching corner A is picked by comparing
        ' endpoints. The same is done for B on BC and for A on CA.
        If EdgeAB.pointA.X = PointA.X AndAlso EdgeAB.pointA.Y = PointA.Y AndAlso EdgeAB.pointA.Z = PointA.Z Then
            EAa = EdgeAB.subEdgeA
            EAb = EdgeAB.subEdgeB
        Else
            EAa = EdgeAB.subEdgeB
            EAb = EdgeAB.subEdgeA
        End If

        If EdgeBC.pointA.X = PointB.X AndAlso EdgeBC.pointA.Y = PointB.Y AndAlso EdgeBC.pointA.Z = PointB.Z Then
            EBa = EdgeBC.subEdgeA
            EBb = EdgeBC.subEdgeB
        Else
            EBa = EdgeBC.subEdgeB
            EBb = EdgeBC.subEdgeA
        End If

        If EdgeCA.pointA.X = PointA.X AndAlso EdgeCA.pointA.Y = PointA.Y AndAlso EdgeCA.pointA.Z = PointA.Z Then
            ECa = EdgeCA.subEdgeA
            ECb = EdgeCA.subEdgeB
        Else
            ECa = EdgeCA.subEdgeB
            ECb = EdgeCA.subEdgeA
        End If

        ' Fetching the halves above already normalized all three midpoints, so these constructors
        ' compute their vectors from points on the sphere. Each child lists its corners in the
        ' parent's cyclic order, which keeps the normals outward.
        triangle_a = New Triangle(Of T)(EAa, edge_a, ECa, PointA, EdgeAB.MidPoint, EdgeCA.MidPoint)

        triangle_b = New Triangle(Of T)(EBa, edge_b, EAb, PointB, EdgeBC.MidPoint, EdgeAB.MidPoint)

        triangle_c = New Triangle(Of T)(ECb, edge_c, EBb, PointC, EdgeCA.MidPoint, EdgeBC.MidPoint)

        ' The central child is mCA, mAB, mBC, a rotation of mAB→mBC→mCA, so it has the same
        ' winding as the parent.
        triangle_d = New Triangle(Of T)(edge_a, edge_b, edge_c, EdgeCA.MidPoint, EdgeAB.MidPoint, EdgeBC.MidPoint)

        Dim a(3) As Triangle(Of T)

        Me.subTriangles = a

        subTriangles(0) = triangle_a
        subTriangles(1) = triangle_b
        subTriangles(2) = triangle_c
        subTriangles(3) = triangle_d

    End Sub

    ''' <summary>
    ''' Intersects the ray Origin + r·Dir with the face plane, then tests the hit point with the
    ''' coordinates s and t along AB and AC. When given, vector_I receives the hit point.
    ''' </summary>
    Function rayIntercect(ByVal Origin As Vector, ByVal Dir As Vector, Optional ByRef vector_I As Vector = Nothing) As Boolean

        If Math.Abs(Vector.DotProduct(Normal, Dir)) < 0.0000000001 Then

            Return False

        End If

        Dim vector_W0 As Vector = Origin - PointA

        Dim a As Double = -Vector.DotProduct(Normal, vector_W0)
        Dim b As Double = Vector.DotProduct(Normal, Dir)

        If Math.Abs(b) < 0.0000000001 Then

            Return False

        End If

        ' r is the distance along Dir, measured in multiples of Dir, to the plane.
        Dim r As Double = a / b

        ' Hits behind the origin are rejected. From the centre, this drops the opposite face that
        ' the same line also crosses.
        If r < 0.0 Then

            Return False

        End If

        ' Rays from the centre only accept planes reached within 1.1 times Dir.
        If Origin.X = 0 AndAlso Origin.Y = 0 AndAlso Origin.Z = 0 AndAlso r > 1.1 Then

            Return False

        End If

        ' This is Origin + r·Dir written with a negated factor.
        vector_I = Origin - Dir * (-r)

        Dim vector_W As Vector = vector_I - PointA

        Dim wu As Double = Vector.DotProduct(vector_W, vectorAB)
        Dim wv As Double = Vector.DotProduct(vector_W, vectorAC)

        ' D is uv² − uu·vv, which is negative for any triangle with nonparallel sides. A hit
        ' inside the face needs s ≥ 0, t ≥ 0 and s + t ≤ 1.
        Dim D As Double = uv * uv - uu * vv

        Dim s As Double = (uv * wv - vv * wu) / D

        If s < 0.0 OrElse s > 1.0 Then

            Return False

        End If

        Dim tCoord As Double = (uv * wu - uu * wv) / D

        If tCoord < 0.0 OrElse (s + tCoord) > 1.0 Then

            'Da's berekend, maar Dir raakt niet de driehoek
            Return False

        End If

        Return True

    End Function

    ''' <summary>
    ''' The volume of the tetrahedron formed by the centre and the three corners is |A·(B×C)|/6.
    ''' </summary>
    Function getTetrahedronVolume() As Double

        Return Math.Abs(Vector.DotProduct(PointA, Vector.CrossProduct(PointB, PointC)) / 6.0)

    End Function

    ''' <summary>
    ''' The solid angle seen from the centre, using tan(Ω/2) = |A·(B×C)| / (1 + A·B + A·C + B·C),
    ''' which holds when the corners have unit length.
    ''' </summary>
    Function getTetrahedronSolidAngle() As Double

        Dim solidangle As Double = Math.Atan2(Math.Abs(Vector.DotProduct(PointA, Vector.CrossProduct(PointB, PointC))), (1.0 + PointA * PointB + PointA * PointC + PointB * PointC))

        If solidangle < 0.0 Then

            solidangle = solidangle + 2 * Math.PI

        End If

        Return 2 * solidangle

    End Function

    ''' <summary>
    ''' Each weight is twice the area of the sub-triangle opposite one corner: PBC for A, PAC for B
    ''' and PAB for C. At P = A, only the first is nonzero. The vector is then normalized.
    ''' </summary>
    Function getWeights(ByVal IPoint As Vector) As Vector

        Dim vector_as_ip As Vector = IPoint - PointA

        Dim w As New Vector(Vector.CrossProduct(IPoint - PointB, vectorBC).Magnitude(), Vector.CrossProduct(vector_as_ip, vectorAC).Magnitude(), Vector.CrossProduct(vector_as_ip, vectorAB).Magnitude())

        w.Normalize()

        Return w

    End Function

End Class

''' <summary>
''' A Vector position that carries one value of type T; getClosestVerticeValue returns this value.
''' </summary>
Public Class Vertice(Of T)
    Inherits Vector

    Property value As T

    Sub New(ByVal p As Vector)
        MyBase.New(p.X, p.Y, p.Z)
    End Sub

    Sub New(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        MyBase.New(x, y, z)
    End Sub

End Class

End Namespace
