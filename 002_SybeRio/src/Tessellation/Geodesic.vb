Imports SybeRio.Math
Namespace Tessellation
''' <summary>
''' Sphere mesh built from 20 base triangles. A split replaces the triangle list with four children
''' of each current triangle. Vertices carry a value of type T for lookup by direction.
''' </summary>
Public Class Geodesic(Of T)

    ' Vertices in the three dimensional geodesic space.
    Private _vertices As List(Of Vertice(Of T))

    ' Edges in the three dimensional geodesic space.
    Private _edges As List(Of Edge(Of T))

    ' Triangles in the three dimensional geodesic space.
    Private _triangles As List(Of Triangle(Of T))

    ' Triangles of the initial icosahedron.
    Private icoTriangles As Triangle(Of T)()

    ' Level of splits for the geodesic space.
    Private m_level As Integer

    '--------------------------------------------------------------------------
    ' Propperties.
    '--------------------------------------------------------------------------

    Public Property vertices() As List(Of Vertice(Of T))
        Get
            Return _vertices
        End Get
        Set(ByVal value As List(Of Vertice(Of T)))
            _vertices = value
        End Set
    End Property

    Public Property edges() As List(Of Edge(Of T))
        Get
            Return _edges
        End Get
        Set(ByVal value As List(Of Edge(Of T)))
            _edges = value
        End Set
    End Property

    Public Property triangles() As List(Of Triangle(Of T))
        Get
            Return _triangles
        End Get
        Set(ByVal value As List(Of Triangle(Of T)))
            _triangles = value
        End Set
    End Property

    Public Property level() As Integer
        Get
            Return m_level
        End Get
        Set(ByVal value As Integer)
            m_level = value
        End Set
    End Property

    '--------------------------------------------------------------------------
    ' Constructors.
    '--------------------------------------------------------------------------

    ''' <summary>
    ''' Creates a new geodesic space.
    ''' </summary>
    Public Sub New()
        ' Even level 0 runs one split, so level becomes 1 after construction.
        initialize(0)
    End Sub

    ''' <summary>
    ''' Creates a new geodesic space and tries to split the elements.
    ''' </summary>
    Public Sub New(ByVal level As Integer)
        initialize(level)
    End Sub

    '--------------------------------------------------------------------------
    ' Private methods.
    '--------------------------------------------------------------------------

    ''' <summary>
    ''' Initialices the goedesic element.
    ''' </summary>
    Private Sub initialize(ByVal level As Integer)

        ' creates the icosahedron

        ' create vertices
        ' ---------------
        ' NOTE: vertices go clock wise.
        Dim offset As Double = (System.Math.Sqrt(5) - 1) / 4.0
        ' offset = (√5 - 1)/4, about 0.309.
        Dim v As New Vertice(Of T)(0.25, 0.5 - offset, 1.0 + offset)
        v.Normalize()
        Dim w As New Vertice(Of T)(0.25, 0.5 + offset, -1.0 - offset)
        w.Normalize()

        ' each iteration defines one pentagonal face
        Dim vertices0(0 To 11) As Vertice(Of T)
        For i As Integer = 0 To 5
            Dim zangle As Double = System.Math.PI / 180 * (60 * i)
            Dim d As New Vector(System.Math.Cos(zangle), System.Math.Sin(zangle), 0)
            ' Six 60° steps about Z give 12 vertices: even slots hold v + d and odd slots hold w -
            ' d. The sums are normalized onto the unit sphere.
            vertices0(i * 2) = New Vertice(Of T)(v + d)
            vertices0(i * 2).Normalize()
            vertices0(i * 2 + 1) = New Vertice(Of T)(w - d)
            vertices0(i * 2 + 1).Normalize()
        Next

        ' create edges
        ' ------------
        ' NOTE: the edge from the first triangle to the second triangle goes
        ' clock wise.
        Dim edges0(0 To 29) As Edge(Of T)
        ' top pentagon
        Dim ti As Integer = 0
        ' The triangles below pick edges by their index in this array. Reordering or inserting an
        ' edge changes which edges each triangle gets.
        edges0(ti) = New Edge(Of T)(vertices0(10), vertices0(0)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(0), vertices0(2)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(2), vertices0(10)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(2), vertices0(4)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(4), vertices0(10)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(4), vertices0(6)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(6), vertices0(10)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(6), vertices0(8)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(8), vertices0(10)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(8), vertices0(0)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(0), vertices0(10)) : ti += 1

        ' center edges
        edges0(ti) = New Edge(Of T)(vertices0(3), vertices0(0)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(5), vertices0(2)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(7), vertices0(4)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(9), vertices0(6)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(11), vertices0(8)) : ti += 1

        ' bottom pentagon
        edges0(ti) = New Edge(Of T)(vertices0(1), vertices0(3)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(3), vertices0(5)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(5), vertices0(1)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(5), vertices0(7)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(7), vertices0(1)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(7), vertices0(9)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(9), vertices0(1)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(9), vertices0(11)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(11), vertices0(1)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(11), vertices0(3)) : ti += 1
        edges0(ti) = New Edge(Of T)(vertices0(3), vertices0(1)) : ti += 1

        ' create triangles
        ' ----------------
        ' NOTE: triangles go clock wise.
        Dim tri0(0 To 19) As Triangle(Of T)
        ' top pentagonal face
        tri0(0) = New Triangle(Of T)(edges0(2), edges0(3), edges0(22))        ' A0
        tri0(1) = New Triangle(Of T)(edges0(23), edges0(4), edges0(24))       ' A120
        tri0(2) = New Triangle(Of T)(edges0(25), edges0(5), edges0(6))        ' A240

        ' lower pentagonal face
        tri0(3) = New Triangle(Of T)(edges0(26), edges0(12), edges0(28))      ' B0
        tri0(4) = New Triangle(Of T)(edges0(10), edges0(13), edges0(21))      ' B120
        tri0(5) = New Triangle(Of T)(edges0(29), edges0(14), edges0(15))      ' B240

        ' lower middle group
        tri0(6) = New Triangle(Of T)(edges0(27), edges0(17), edges0(23))
        tri0(7) = New Triangle(Of T)(edges0(9), edges0(16), edges0(14))

        ' upper middle group
        tri0(8) = New Triangle(Of T)(edges0(1), edges0(18), edges0(25))
        tri0(9) = New Triangle(Of T)(edges0(19), edges0(0), edges0(22))

        ' upper center group
        tri0(10) = New Triangle(Of T)(edges0(7), edges0(24), edges0(6))
        tri0(11) = New Triangle(Of T)(edges0(5), edges0(2), edges0(4))

        ' lower enter group
        tri0(12) = New Triangle(Of T)(edges0(21), edges0(12), edges0(11))
        tri0(13) = New Triangle(Of T)(edges0(13), edges0(20), edges0(26))

        ' upper front group
        tri0(14) = New Triangle(Of T)(edges0(29), edges0(8), edges0(9))
        tri0(15) = New Triangle(Of T)(edges0(15), edges0(10), edges0(28))

        ' upper center group
        tri0(16) = New Triangle(Of T)(edges0(27), edges0(7), edges0(6))
        tri0(17) = New Triangle(Of T)(edges0(1), edges0(8), edges0(29))

        ' upper advance group
        tri0(18) = New Triangle(Of T)(edges0(11), edges0(19), edges0(20))
        tri0(19) = New Triangle(Of T)(edges0(0), edges0(18), edges0(17))

        ' This sets PointC from EdgeBC.PointB, as the constructor does.
        For Each t_ As Triangle(Of T) In tri0
            With t_
                ' triangle.EdgeAB is the first three edges definition
                .PointA = .EdgeAB.PointA
                .PointB = .EdgeAB.PointB
                .PointC = .EdgeBC.PointB
            End With
        Next

        ' initialize elements
        ' ---------------
        vertices = New List(Of Vertice(Of T))(vertices0)
        edges = New List(Of Edge(Of T))(edges0)
        triangles = New List(Of Triangle(Of T))(tri0)
        ' Snapshot of the base triangles, taken before any split.
        icoTriangles = triangles.ToArray
        split(level)

    End Sub

    ''' <summary>
    ''' Return the closest vertice value from the specifed angles.
    ''' </summary>
    ''' <param name="inclination">Inclination angle in degrees.</param>
    ''' <param name="azimuth">Azimuth angle in degrees.</param>
    ''' <returns>Closest vertice value.</returns>
    Public Function getClosestVerticeValue( _
       ByVal inclination As Double, _
       ByVal azimuth As Double) As Object

        ' Inclination is measured from +Z and azimuth from +X toward +Y. E.g. inclination 90,
        ' azimuth 0 gives (1, 0, 0).
        Dim theta As Double = inclination * RadiansPerDegree
        Dim delta As Double = azimuth * RadiansPerDegree
        Dim v As New Vector({ _
           System.Math.Sin(theta) * System.Math.Cos(delta), _
           System.Math.Sin(theta) * System.Math.Sin(delta), _
           System.Math.Cos(theta)} _
           )

        ' Starting at 2 means only vertices at squared distance below 2 can win. If none does,
        ' minValue stays Nothing and the Return throws NullReferenceException.
        Dim min As Double = 2
        Dim minValue As Vertice(Of T) = Nothing


        ' Only the vertices list is searched, and split never adds to it.
        For Each vertice As Vertice(Of T) In vertices
            Dim ppv As Vector
            ppv = v - vertice

            ' Squared distance is enough for comparison, so the square root is skipped.
            Dim mag As Double = ppv.X ^ 2 + ppv.Y ^ 2 + ppv.Z ^ 2

            If min > mag Then
                min = mag
                minValue = vertice
            End If


        Next vertice

        Return minValue.value
    End Function

    ''' <summary>
    ''' Obtains the bounding triangle from the inclination and azimuth angles (in 
    ''' degrees) over the geodesic grid.
    ''' </summary>
    Public Function getBoundingTriangle(ByVal inclination As Double, ByVal azimuth As Double) As Triangle(Of T)
        ' get inclination and azimuth angles in radians
        Dim theta As Double = inclination * RadiansPerDegree
        ' Builds the same unit direction as getClosestVerticeValue and casts the ray from the
        ' origin.
        Dim delta As Double = azimuth * RadiansPerDegree
        Return getBoundingTriangle( _
           New Vector(0, 0, 0), _
           New Vector( _
              System.Math.Sin(theta) * System.Math.Cos(delta), _
              System.Math.Sin(theta) * System.Math.Sin(delta), _
              System.Math.Cos(theta)) _
           )
    End Function

    ''' <summary>
    ''' Obtains the bounding triangle from an origin vector and a direction vector
    ''' going away from the origin.
    ''' </summary>
    Public Function getBoundingTriangle(ByVal o As Vector, ByVal d As Vector) As Triangle(Of T)
        Dim intersectionVector As Vector = New Vector()
        ' All but the last ten triangles are tried first, then the last ten, and the first hit is
        ' refined. This needs at least 10 triangles, or GetRange throws.
        For Each tri As Triangle(Of T) In triangles.GetRange(0, triangles.Count - 10)
            If Not tri.rayIntercect(o, d, intersectionVector) Then Continue For
            Return getInnerBound(tri, o, d)
        Next
        For Each tri As Triangle(Of T) In triangles.GetRange(triangles.Count - 10, 10)
            If Not tri.rayIntercect(o, d, intersectionVector) Then Continue For
            Return getInnerBound(tri, o, d)
        Next


        ' Nothing when the ray meets no triangle.
        Return Nothing
    End Function

    ''' <summary>
    ''' Descends through subTriangles and returns the deepest triangle reached. The parent is
    ''' returned when no child passes the test.
    ''' </summary>
    Private Function getInnerBound( _
       ByVal triangle As Triangle(Of T), _
       ByVal o As Vector, _
       ByVal d As Vector) As Triangle(Of T)

        ' no subtriangles, return this one.
        If triangle.subTriangles Is Nothing Then Return triangle

        ' try to look for an inner bound triangle.

        ' return this if no inner triangle is found.
        Dim result As Triangle(Of T) = triangle

        For Each t0 As Triangle(Of T) In triangle.subTriangles

            ' get the vector that joins the origin of the center.
            Dim tc As Vector = t0.EdgeAB.PointA - o

            ' parallel with of tc an d
            If System.Math.Abs(d * tc) = 1 Then Return getInnerBound(t0, o, d)

        Next

        Return result

    End Function

    ''' <summary>
    ''' Splits the element in the geodesic space.
    ''' </summary>
    ''' <param name="level">Number of iterations to split the elements</param>
    Public Sub split(ByVal level As Integer)

        ' split current level edges.
        For Each e As Edge(Of T) In edges
            ' Edge.split returns early once an edge has halves, so edges split on an earlier level
            ' are not split again.
            e.split()
        Next

        ' clear triangle list, keeping the current level's triangles to split.
        Dim parents As Triangle(Of T)() = triangles.ToArray
        triangles.Clear()

        ' recompute the triangle list.
        For Each ico As Triangle(Of T) In parents

            ' split triangles
            Dim a As Triangle(Of T) = Nothing
            Dim b As Triangle(Of T) = Nothing
            Dim c As Triangle(Of T) = Nothing
            Dim d As Triangle(Of T) = Nothing
            Dim e1 As Edge(Of T) = Nothing
            Dim e2 As Edge(Of T) = Nothing
            Dim e3 As Edge(Of T) = Nothing

            ' The parent triangle's new inner edges come back through the ByRef arguments, and its
            ' subTriangles are replaced with the new children.
            ico.split(a, b, c, d, e1, e2, e3)

            ' add triangle to the geodesic space
            triangles.Add(a)
            triangles.Add(b)
            triangles.Add(c)
            triangles.Add(d)

            ' add edge to the list
            edges.Add(e1)
            ' Edges are added only after the edge loop has ended. Adding during it would
            ' invalidate the For Each enumerator.
            edges.Add(e2)
            edges.Add(e3)

        Next

        ' splits normally.
        Me.level += 1

        ' verifies if more splits are neccesary.
        If Me.level < level Then
            split(level)
        End If

    End Sub

    ''' <summary>
    ''' Gets the zenith angle and the azimuth angle respectively.
    ''' </summary>
    ''' <param name="minAngle">Zenith angle.</param>
    ''' <param name="maxAngle">Azimuth angle.</param>
    Public Sub getMinMaxAngles(ByRef minAngle As Double, ByRef maxAngle As Double)
        ' Needs at least 12 triangles. minAngle is acos(z) in degrees and maxAngle is atan2(y, x)
        ' in -180..180.
        Dim v As Vertice(Of T) = triangles(11).PointA

        minAngle = System.Math.Acos(v.Z) * (180 / System.Math.PI)
        maxAngle = System.Math.Atan2(v.Y, v.X) * (180 / System.Math.PI)
    End Sub

End Class
End Namespace
