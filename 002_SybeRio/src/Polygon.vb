Imports System
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' A polygon held as an ordered PointF array, so edges join consecutive vertices. The shared
''' overloads test raw vertex arrays and rectangles without needing an instance.
''' </summary>
Public Class Polygon

#Region "Fields"

  '''<summary>Ordered list of PointF's defining the vertices of the polygon</summary>
  Private mVertex As PointF()

#End Region

#Region "Public Properties"
  '''<summary> Number of sides in the Polygon</summary>
  Public ReadOnly Property NumSides As Integer
    Get
    End Get
  End Property


  '''<summary> Indexed access for Vertices of the polygon.  This indexed read/write property
  ''' allows indexed access to the values stored in the mVertex array.
  '''  Syntax is p.Vertex(23)=somePointF'</summary>
  Default Public Property Vertex(ByVal Index As Integer) As PointF
    Get
    End Get
    Set(value As PointF)
    End Set
  End Property

#End Region

#Region "Polygon Constructors"

  '''<summary> Define a Polygon by a set of vertices.  </summary>
  '''<param name="Vertices">Array of ordered vertices defining the polygon</param>
  Public Sub New(ByVal Vertices As PointF())

  End Sub 'Initialize vertices by array of PointF's


  '''<summary> Create an array of vertices</summary>
  Public Sub New(ByVal NumSides As Integer)
  End Sub

  '''<summary>Define a rectangular polygon from an existing RectangleF</summary>
  Public Sub New(Rect As RectangleF)

  End Sub 'Uses a rectangle to define vertices

#End Region

#Region "Public Instance Functions"

  ''' <summary> Determine if a PointF is inside a polygon </summary>
  ''' <para> The following algorithm determines if a point p is inside a polygon
  ''' denoted by the list of points vertices: </para>
  ''' <para>
  ''' The polygon is closed (i.e. The last point equals the first point.)  Set the count to 0.  For each side,
  ''' find any horizontal line through p that crosses the side.  Count the number of times p crosses the left
  ''' hand side of a polygon vertex.  We will count only left hand sides to avoid counting twice.  If p lies
  ''' exactly on a horizontal edge of the polygon, do not count that line twice.  If count is even, the point
  ''' is outside the polygon.  If it's odd, the point is inside the polygon. </para>
  Public Function PointInPolygon(Point As PointF) As Boolean

  End Function

  ''' <summary>True if at least one edge of the polygon intersects any edge of another polygon
  ''' </summary>
  ''' <param name="Polygon"></param>
  Public Function IntersectPolygon(Polygon As Polygon) As Boolean
  End Function

#End Region

#Region "Public Shared Functions"
  ''' <summary>
  ''' True if point is inside a Polygon
  ''' </summary>
  Public Shared Function PointInPolygon(ByVal Vertices As PointF(), Point As PointF) As Boolean
  End Function

  ''' <summary>Determine if two polygons are intersecting</summary>
  Shared Function PolygonsIntersect(Polygon1 As Polygon, Polygon2 As Polygon) As Boolean
  End Function

  ''' <summary>
  ''' Integer Rectangle counterpart of the RectangleF overload below.
  ''' </summary>
  Shared Function RectanglesIntersect(Rect1 As Rectangle, Rect2 As Rectangle) As Boolean
  End Function

  ''' <summary>
  ''' All four tests are strict, so rectangles that only share an edge do not count as
  ''' intersecting. For example, with Rect1 at X=0 and Width=10 (Right=10) and Rect2 at X=10, the
  ''' second test is 10 &lt; 10, which is False.
  ''' </summary>
  Shared Function RectanglesIntersect(Rect1 As RectangleF, Rect2 As RectangleF) As Boolean

    'For Floating point Valued Rectangle
    If Rect1.X < +Rect2.Right Then
      'Rect1 left edge is left of Rect2 right edge
      If Rect2.Left < Rect1.Right Then
        'Test Rect2 left is left of Rect1 right
        'Rect2 left edge is left of Rect1 right edge
        If Rect1.Y < Rect2.Bottom Then
          'Rect1 top is above Rect 2 bottom
          If Rect2.Y < Rect1.Bottom Then
            'Rect2 top is above Rect1 bottom
            Return True ' All conditions true so rectangles intersect
          End If
        End If
      End If
    End If
    ' Reached as soon as any one of the four tests fails, because a gap on either axis is enough
    ' to separate the rectangles.
    Return False
  End Function

  ''' <summary>
  ''' Single-precision point in a RectangleF.
  ''' </summary>
  Public Shared Function PointInRectangle(
  ByVal Point As PointF,
  ByVal Rect As RectangleF) As Boolean
  End Function

  ''' <summary>
  ''' Integer point in an integer Rectangle.
  ''' </summary>
  Public Shared Function PointInRectangle(
  ByVal Point As Point,
  ByVal Rect As Rectangle) As Boolean
  End Function

  ''' <summary>
  ''' Same test as the PointF overload, with the coordinates passed separately.
  ''' </summary>
  Public Shared Function PointInRectangle(
  ByVal X As Single,
  ByVal Y As Single,
  ByVal Rect As RectangleF) As Boolean
  End Function

  ''' <summary>
  ''' Same test as the Point overload, with integer coordinates passed separately.
  ''' </summary>
  Public Shared Function PointInRectangle(
  ByVal X As Integer,
  ByVal Y As Integer,
  ByVal Rect As Rectangle) As Boolean
  End Function

#End Region

End Class 'End Class Polygon
