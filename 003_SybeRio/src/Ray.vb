Imports System.Drawing

Partial Public Class Ray

    ''' <summary>
    ''' Direction is not normalized. For rays built from a line, it spans BegPt to EndPt, so a
    ''' distance of 1 reaches EndPt.
    ''' </summary>
    Public Coordinate As Vector
    Public Direction As Vector
    Public FluxX As Single
    Public FluxY As Single
    Public FluxZ As Single
    Public WaveLength As Single

    'Constructors
    Public Sub New()
        Coordinate = New Vector(3)
        Direction = New Vector(3)
    End Sub
    Public Sub New(ByVal Line As Line)
        Coordinate = New Vector(Line.BegPt)
        Direction = New Vector(Line.BegPt, Line.EndPt)
    End Sub
    Public Sub New(ByVal Line As LineF)
        Coordinate = New Vector(Line.BegPt)
        Direction = New Vector(Line.BegPt, Line.EndPt)
    End Sub

    'Functions
    Public Function Intersect(ByVal IntersectionSurface As Surface) As Surface.IntersectionResult
        Return IntersectionSurface.Intersect(Me)
    End Function
    Public Function Intersect(ByVal Ray As Ray) As PointF
        ' This is the other ray's direction turned 90 degrees. Its dot product is the same for
        ' every point on the other ray's line, which is what the solve below relies on. Only the
        ' first two components are used.
        Dim Rprime As New Vector(-Ray.Direction.C(1), Ray.Direction.C(0))
        Rprime.Normalize()
        Dim Denominator As Double = Rprime * Direction
        ' Nothing for a PointF gives (0,0), which looks the same as a real crossing at the origin.
        If Denominator = 0 Then Return Nothing 'Rays are Parallel, Return Nothing
        Dim Numerator As Double = Rprime * Ray.Coordinate
        ' Dist is measured in multiples of Direction and may be negative. The result is where the
        ' two infinite lines cross, even if that is behind the origin.
        Dim Dist As Double = (Numerator - Rprime * Coordinate) / Denominator
        Dim IntPt As Vector = Coordinate + Direction * Dist
        Return New PointF(CSng(IntPt.C(0)), CSng(IntPt.C(1)))

    End Function
    Public Function Intersect(ByVal Line As LineF, ByRef IntPt As PointF) As Boolean
        'returns true if this ray intersects with Line and false if not
        'If an intersection occurs, the intersection coordinates are returned via IntPt
        Dim LineRay As New Ray(Line) 'create a ray type out of the line
        'Get the Intersection of the two Rays. This is the intersection of the two infinite lines
        'If the two Rays intersect, then check to see if the point is actually on the Line segment
        If Not Intersect(LineRay, IntPt) Then Return False
        Dim Len As Double = Line.Length
        ' A point on the line lies on the segment only if it is within Len of both ends. With Len
        ' 10, a point 3 past EndPt is 13 from BegPt and is rejected.
        If Vector.DistanceBetween(IntPt, Line.BegPt) > Len Then Return False
        If Vector.DistanceBetween(IntPt, Line.EndPt) > Len Then Return False
        Return True
    End Function

    Public Function GetBytes() As Byte()
        ' Layout: Coordinate bytes, then Direction bytes, then 4 bytes of FluxY. FluxX, FluxZ and
        ' WaveLength are not part of it.
        Dim Data As Byte() = New Byte(Coordinate.GetSize + Direction.GetSize + Runtime.InteropServices.Marshal.SizeOf(Me.FluxY) - 1) {}
        Dim Pos As Integer = 0
        Array.Copy(Coordinate.GetBytes, 0, Data, Pos, Coordinate.GetSize)
        Pos += Coordinate.GetSize
        Array.Copy(Direction.GetBytes, 0, Data, Pos, Direction.GetSize)
        Pos += Direction.GetSize
        Array.Copy(BitConverter.GetBytes(Me.FluxY), 0, Data, Pos, 4)
        Return Data
    End Function

    ''' <summary>
    ''' Reads in the same order as GetBytes from index onward. Coordinate and Direction must already
    ''' have the writer's sizes, because GetSize sets the offsets.
    ''' </summary>
    Public Sub SetBytes(ByVal bytes() As Byte, ByVal index As Integer)
        Coordinate.SetBytes(bytes, index)
        Dim NewIndex As Integer = Coordinate.GetSize
        Direction.SetBytes(bytes, index + NewIndex)
        NewIndex += Direction.GetSize
        FluxY = BitConverter.ToSingle(bytes, index + NewIndex)
    End Sub

End Class
