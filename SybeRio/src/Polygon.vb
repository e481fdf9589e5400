Imports System.Drawing

''' <summary>
''' Vertices are kept in order, and the last vertex joins back to the first to close the shape.
''' </summary>
Public Class Polygon
    Private mVertex() As PointF

    'Construsctors
    Public Sub New(ByVal Vertices() As PointF)
        ' The copy is separate from the caller's array, so later edits to that array do not move
        ' this polygon.
        ReDim mVertex(Vertices.GetUpperBound(0))
        Array.Copy(Vertices, mVertex, Vertices.Length)
    End Sub
    ''' <summary>
    ''' Every vertex starts at (0,0) until it is set through Vertex.
    ''' </summary>
    Public Sub New(ByVal NumSides As Integer)
        ReDim mVertex(NumSides - 1)
    End Sub
    Public ReadOnly Property NumSides() As Integer
        Get
            ' A polygon built with zero sides has an empty array, whose upper bound is -1, so it
            ' also reports 0 sides.
            If mVertex Is Nothing Then Return 0
            Return mVertex.GetUpperBound(0) + 1
        End Get

    End Property
    Public Sub New(ByVal Rect As RectangleF)
        'forms a Polygon out of a rectangle
        ReDim mVertex(3)
        Dim CurPt As PointF
        ' The vertices go round the perimeter (top-left, top-right, bottom-right, bottom-left), so
        ' each pair of neighbours is an edge.
        For i As Integer = 0 To 3
            Select Case i
                Case 0
                    CurPt = New PointF(Rect.Left, Rect.Top)
                Case 1
                    CurPt = New PointF(Rect.Right, Rect.Top)
                Case 2
                    CurPt = New PointF(Rect.Right, Rect.Bottom)
                Case 3
                    CurPt = New PointF(Rect.Left, Rect.Bottom)
            End Select
            mVertex(i) = CurPt
        Next
    End Sub

    'Properties
    Default Public Property Vertex(ByVal Index As Integer) As PointF
        Get
            'if index is out of range, return 0,0
            Dim Pt As New PointF()
            ' Index is not checked elsewhere, so (0,0) for an out-of-range index cannot be told
            ' apart from a real vertex at the origin.
            If Index < 0 Or Index > mVertex.GetUpperBound(0) Then Return Pt
            Return mVertex(Index)
        End Get
        Set(ByVal Value As PointF)
            'if index is out of range then don't add it
            If Index < 0 Or Index > mVertex.GetUpperBound(0) Then Exit Property
            ' Out-of-range writes are dropped without notice.
            mVertex(Index) = Value
        End Set
    End Property

    'Functions
    Public Function PointInPolygon(ByVal Point As PointF) As Boolean
        Return PointInPolygon(mVertex, Point)
    End Function
    Public Function IntersectPolygon(ByVal Polygon As Polygon) As Boolean
        Return PolygonsIntersect(Me, Polygon)
    End Function

    'Shared Functions
    Public Shared Function PointInPolygon(ByVal Vertices() As PointF, ByVal Point As PointF) As Boolean
        'algorithm is pretty simple: it adds up the angles between successive points creating
        'the polygon with the point (say >0 counter-clockwise and <0 clockwise).  If the point
        'is outside of the polygon then the angles will add to 0, otherwise the sum will be
        '+/- 2 Pi * (winding number of polygon with respect to point)
        Dim NumSides As Integer = Vertices.GetUpperBound(0) + 1
        Dim Angle As Double, AngleSum As Double = 0
        Dim Side1 As Vector, Side2 As Vector
        For i As Integer = 0 To NumSides - 1
            Side1 = New Vector(Point, Vertices(i))
            ' Points on the boundary count as inside. This exit also keeps a zero-length side out
            ' of AngleBetween.
            If Side1.Magnitude = 0 Then Return True 'Point lies on polygon's vertex
            ' The last side wraps back to vertex 0 to close the polygon.
            If i = NumSides - 1 Then Side2 = New Vector(Point, Vertices(0)) Else Side2 = New Vector(Point, Vertices(i + 1))
            If Side2.Magnitude = 0 Then Return True 'Point lies on polygon's vertex
            Angle = Vector.AngleBetween(Side1, Side2)
            ' The comparison is exact, so points only near an edge fall through to the angle sum.
            If Math.Abs(Angle) = Math.PI Then Return True 'Point lies on polygon's side
            AngleSum += Angle
        Next
        ' Outside, the sum is near 0; inside, it is near 2 Pi. Pi splits the two. For a point at
        ' the centre of a square, the four angles are Pi/2 each, summing to 2 Pi.
        Return Math.Abs(AngleSum) > Math.PI  'Allow small rounding errors
        'the original algorithm would return True if the Angle Sum <> 0, but this
        'was acting strange.  Added the > Pi criteria and the results for my polygons were as expected
    End Function
    ''' <summary>
    ''' Only vertex containment is tested. Shapes whose edges cross with no vertex inside the other,
    ''' such as two bars forming a plus sign, report False.
    ''' </summary>
    Public Shared Function PolygonsIntersect(ByVal Polygon1 As Polygon, ByVal Polygon2 As Polygon) As Boolean
        'Finding if the polygon defined by the passed points intersects this
        'determine if any of the object points are inside of the passed polygon
        'and vice versa.  The method isn't as efficient as the line-plane method
        If Polygon1 Is Nothing Or Polygon2 Is Nothing Then Return False
        ' Both operands are evaluated here, which is fine because both polygons are known to exist
        ' by this point.
        If Polygon1.NumSides = 0 Or Polygon2.NumSides = 0 Then Return False
        Dim Point As PointF
        For i As Integer = 0 To Polygon2.NumSides - 1
            Point = Polygon2.Vertex(i)
            If Polygon1.PointInPolygon(Point) Then Return True
        Next
        For i As Integer = 0 To Polygon1.NumSides - 1
            Point = Polygon1.Vertex(i)
            If Polygon2.PointInPolygon(Point) Then Return True
        Next
        Return False
    End Function
    ''' <summary>
    ''' The comparisons are strict, so rectangles that only share an edge count as intersecting.
    ''' </summary>
    Public Shared Function RectanglesIntersect(ByVal Rect1 As Rectangle, ByVal Rect2 As Rectangle) As Boolean
        Return Not (Rect2.Left > Rect1.Right Or Rect2.Right < Rect1.Left Or Rect2.Top > Rect1.Bottom Or Rect2.Bottom < Rect1.Top)
    End Function
    Public Shared Function RectanglesIntersect(ByVal Rect1 As RectangleF, ByVal Rect2 As RectangleF) As Boolean
        Return Not (Rect2.Left > Rect1.Right Or Rect2.Right < Rect1.Left Or Rect2.Top < Rect1.Bottom Or Rect2.Bottom > Rect1.Top)
    End Function
    Public Shared Function PointInRectangle(ByVal Point As PointF, ByVal Rect As RectangleF) As Boolean
        Return Point.X >= Rect.Left AndAlso Point.X <= Rect.Right AndAlso Point.Y >= Rect.Bottom AndAlso Point.Y <= Rect.Top
    End Function
    ''' <summary>
    ''' Right and Bottom are X+Width and Y+Height, and both are included. A rectangle at X=0 that is
    ''' 10 wide accepts X=10.
    ''' </summary>
    Public Shared Function PointInRectangle(ByVal Point As System.Drawing.Point, ByVal Rect As Rectangle) As Boolean
        Return Point.X >= Rect.Left AndAlso Point.X <= Rect.Right AndAlso Point.Y >= Rect.Top AndAlso Point.Y <= Rect.Bottom
    End Function
    Public Shared Function PointInRectangle(ByVal X As Single, ByVal Y As Single, ByVal Rect As RectangleF) As Boolean
        Return X >= Rect.Left AndAlso X <= Rect.Right AndAlso Y >= Rect.Bottom AndAlso Y <= Rect.Top
    End Function
    ''' <summary>
    ''' Same inclusive edges as the Point overload.
    ''' </summary>
    Public Shared Function PointInRectangle(ByVal X As Integer, ByVal Y As Integer, ByVal Rect As Rectangle) As Boolean
        Return X >= Rect.Left AndAlso X <= Rect.Right AndAlso Y >= Rect.Top AndAlso Y <= Rect.Bottom
    End Function
End Class
