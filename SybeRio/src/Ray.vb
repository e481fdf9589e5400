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
    ''' <summary>
    ''' True when the infinite lines of the two rays cross, with the crossing in IntPt (even behind
    ''' either origin); False for parallel rays, IntPt then left as it was.
    ''' </summary>
    Public Function Intersect(ByVal Ray As Ray, ByRef IntPt As PointF) As Boolean
        Dim Rprime As New Vector(-Ray.Direction.C(1), Ray.Direction.C(0))
        Rprime.Normalize()
        If Rprime * Direction = 0 Then Return False
        IntPt = Intersect(Ray)
        Return True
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

    ' Ray-file record used by RayGenerator's ray writers: start position, direction cosines, flux,
    ' wavelength, intensity and the position and direction errors, each a Double.
    Public mXPosition, mYPosition, mZPosition As Double
    Public mCosX, mCosY, mCosZ As Double
    Public mFlux, mWavelength_nm, mIntensity, mWaveFrontError As Double
    Public mPositionErrorX, mPositionErrorY, mPositionErrorZ As Double
    Public mDirectionErrorX, mDirectionErrorY, mDirectionErrorZ As Double
    Public mActive As Boolean

    ''' <summary>
    ''' An active ray leaving Start along Dir (not normalized here); Coordinate and Direction get
    ''' the same values.
    ''' </summary>
    Public Shared Function CreateNewFromStart(ByVal Start As FlexPoint3D, ByVal Dir As FlexVector3D, ByVal Flux As Double, ByVal Wavelength_nm As Double) As Ray
        Dim NewRay As New Ray
        NewRay.mXPosition = Start.X : NewRay.mYPosition = Start.Y : NewRay.mZPosition = Start.Z
        NewRay.mCosX = Dir.X : NewRay.mCosY = Dir.Y : NewRay.mCosZ = Dir.Z
        NewRay.Coordinate = New Vector(Start.X, Start.Y, Start.Z)
        NewRay.Direction = New Vector(Dir.X, Dir.Y, Dir.Z)
        NewRay.mFlux = Flux
        NewRay.mWavelength_nm = Wavelength_nm
        NewRay.mActive = True
        Return NewRay
    End Function

    ''' <summary>
    ''' The wavelength in nm as the current culture writes a Double, like the other fields of an
    ''' ASCII ray line.
    ''' </summary>
    Public Shared Function WavelengthToDoubleString(ByVal Wavelength_nm As Double) As String
        Return Wavelength_nm.ToString
    End Function

    ''' <summary>
    ''' Position, direction and flux scaled by the given factors and rounded to whole numbers.
    ''' </summary>
    Public Function createIntegers(ByVal ConvFactorPos As Double, ByVal ConvFactorDir As Double, ByVal ConvFactorInt As Double) As RayInteger
        Dim RayInt As RayInteger
        RayInt.XPos = CInt(mXPosition * ConvFactorPos) : RayInt.YPos = CInt(mYPosition * ConvFactorPos) : RayInt.ZPos = CInt(mZPosition * ConvFactorPos)
        RayInt.XDir = CInt(mCosX * ConvFactorDir) : RayInt.YDir = CInt(mCosY * ConvFactorDir) : RayInt.ZDir = CInt(mCosZ * ConvFactorDir)
        RayInt.Flux = CShort(mFlux * ConvFactorInt)
        Return RayInt
    End Function

End Class
