' Represents a vector of Double components, stored in one array C of any length, with arithmetic,
' geometry, construction and byte-serialization helpers. Nearly every operation reads or replaces
' C directly. The element-wise operators size their result from the left operand. The in-place
' methods (Rotate, Translate, Transform) compute a new Vector and then swap in its array. Most
' geometric helpers, and the byte format, assume three components.
Imports System.Drawing

Public Class Vector

    ''' <summary>
    ''' Component storage; its length is the vector's Dimension. Any constructor or in-place method
    ''' may replace it with a different array instance.
    ''' </summary>
    Public C As Double()

    ''' <summary>
    ''' Copies every component into a freshly allocated array, so later edits to the clone never
    ''' reach this vector's C.
    ''' </summary>
    Public Function Clone() As Vector
        Dim ReturnVector As New Vector(C.Length)
        For i As Integer = 0 To C.GetUpperBound(0)
            ReturnVector.C(i) = C(i)
        Next i
        Return ReturnVector
    End Function

#Region "Properties"

    Public Property X() As Double
        Get
            Return C(0)
        End Get
        Set(ByVal Value As Double)
            C(0) = Value
        End Set
    End Property

    Public Property Y() As Double
        Get
            Return C(1)
        End Get
        Set(ByVal Value As Double)
            C(1) = Value
        End Set
    End Property

    ''' <summary>
    ''' Indexes C(2), so on a 2D vector this throws IndexOutOfRangeException.
    ''' </summary>
    Public Property Z() As Double
        Get
            Return C(2)
        End Get
        Set(ByVal Value As Double)
            C(2) = Value
        End Set
    End Property

#End Region

#Region "Operator Overloads"

    ''' <summary>
    ''' Each result row i sums t.C(i, j) * v1.C(j) over j below v1.Dimension. Result entries start
    ''' at zero, which the += accumulation relies on. The result has DimensionM components, whatever
    ''' v1's length.
    ''' </summary>
    Public Shared Operator *(ByVal t As RiMatrix, ByVal v1 As Vector) As Vector
        Dim Result As New Vector(t.DimensionM)

        For i As Integer = 0 To t.DimensionM - 1
            For j As Integer = 0 To v1.Dimension - 1
                Result.C(i) += t.C(i, j) * v1.C(j)
            Next j
        Next i

        Return Result
    End Operator

    ''' <summary>
    ''' Both operand orders are defined, so 2 * v and v * 2 give the same result.
    ''' </summary>
    Public Shared Operator *(ByVal Scaler As Double, ByVal v1 As Vector) As Vector
        Dim Result As New Vector(v1.Dimension)

        For i As Integer = 0 To v1.Dimension - 1
            Result.C(i) = Scaler * v1.C(i)
        Next i

        Return Result
    End Operator

    Public Shared Operator *(ByVal v1 As Vector, ByVal Scaler As Double) As Vector
        Dim Result As New Vector(v1.Dimension)

        For i As Integer = 0 To v1.Dimension - 1
            Result.C(i) = Scaler * v1.C(i)
        Next i

        Return Result
    End Operator

    ''' <summary>
    ''' Follows IEEE division: a zero Scaler yields infinities, or NaN for zero components.
    ''' </summary>
    Public Shared Operator /(ByVal v1 As Vector, ByVal Scaler As Double) As Vector
        Dim Result As New Vector(v1.Dimension)

        For i As Integer = 0 To v1.Dimension - 1
            Result.C(i) = v1.C(i) / Scaler
        Next i

        Return Result
    End Operator

    Public Shared Operator -(ByVal v1 As Vector) As Vector
        Dim result As New Vector(v1.Dimension)

        For i As Integer = 0 To v1.Dimension - 1
            result.C(i) = -v1.C(i)
        Next i

        Return result
    End Operator

    ''' <summary>
    ''' Loops over v1's length only: a shorter v2 throws, and extra v2 components are ignored.
    ''' </summary>
    Public Shared Operator -(ByVal v1 As Vector, ByVal v2 As Vector) As Vector
        Dim result As New Vector(v1.Dimension)

        For i As Integer = 0 To v1.Dimension - 1
            result.C(i) = v1.C(i) - v2.C(i)
        Next i

        Return result
    End Operator

    Public Shared Operator +(ByVal v1 As Vector, ByVal v2 As Vector) As Vector
        Dim result As New Vector(v1.Dimension)

        For i As Integer = 0 To v1.Dimension - 1
            result.C(i) = v1.C(i) + v2.C(i)
        Next i

        Return result
    End Operator

    ''' <summary>
    ''' Dot product with no dimension check; DotProduct wraps this with one.
    ''' </summary>
    Public Shared Operator *(ByVal v1 As Vector, ByVal v2 As Vector) As Double
        Dim Result As Double = 0

        For i As Integer = 0 To v1.Dimension - 1
            Result += v1.C(i) * v2.C(i)
        Next i

        Return Result
    End Operator

    ''' <summary>
    ''' Clones first because Transform replaces the target's array, leaving v itself untouched.
    ''' </summary>
    Public Shared Operator *(ByVal T As Transformation, ByVal v As Vector) As Vector
        Dim Result As Vector = v.Clone
        Result.Transform(T)
        Return Result
    End Operator

    ''' <summary>
    ''' Exact floating-point comparison over v1's components only. Trailing components of a longer
    ''' v2 are not compared.
    ''' </summary>
    Public Shared Operator =(ByVal v1 As Vector, ByVal v2 As Vector) As Boolean
        For i As Integer = 0 To v1.Dimension - 1
            If v1.C(i) <> v2.C(i) Then
                Return False
            End If
        Next i
        Return True
    End Operator

    Public Shared Operator <>(ByVal v1 As Vector, ByVal v2 As Vector) As Boolean
        For i As Integer = 0 To v1.Dimension - 1
            If v1.C(i) <> v2.C(i) Then
                Return True
            End If
        Next i
        Return False
    End Operator

#End Region

#Region "Shared/Common Functions"

    ''' <summary>
    ''' Multiplies component by component in place, e.g. (1,2,3) scaled by (2,0,1) becomes (2,0,3).
    ''' </summary>
    Public Sub Scale(ByVal v1 As Vector)
        For i As Integer = 0 To C.Length - 1
            C(i) *= v1.C(i)
        Next i
    End Sub

    Public Function Magnitude() As Double
        Dim Result As Double = 0

        For i As Integer = 0 To C.Length - 1
            Result += C(i) * C(i)
        Next i

        Return Math.Sqrt(Result)
    End Function

    ''' <summary>
    ''' Same sum as Magnitude without the square root. Because sqrt is monotonic, comparing squared
    ''' lengths orders vectors the same way.
    ''' </summary>
    Public Function MagnitudeSquared() As Double
        Dim Result As Double = 0

        For i As Integer = 0 To C.Length - 1
            Result += C(i) * C(i)
        Next i

        Return Result
    End Function

    ''' <summary>
    ''' A zero vector gives 0/0, so every component becomes NaN.
    ''' </summary>
    Public Sub Normalize()
        Dim mag As Double = Magnitude()
        For i As Integer = 0 To C.Length - 1
            C(i) /= mag
        Next i
    End Sub

    Public Sub ReverseDirection()
        For i As Integer = 0 To C.Length - 1
            C(i) *= -1
        Next i
    End Sub

    ''' <summary>
    ''' Works on a clone and returns it; this vector is unchanged.
    ''' </summary>
    Public Function Round(ByVal NumDecimalPlaces As Integer) As Vector
        Dim Result As Vector = Clone()

        For i As Integer = 0 To Result.C.Length - 1
            Result.C(i) = Math.Round(Result.C(i), NumDecimalPlaces)
        Next i

        Return Result
    End Function

    Public Shared Function CrossProduct(ByVal v1 As Vector, ByVal v2 As Vector) As Vector
        '-- Purpose: returns cross-product of vectors

        If v1.Dimension <> 3 Or v2.Dimension <> 3 Then
            ' Non-3D input yields Nothing rather than an exception, so callers must check.
            Return Nothing
        End If

        ' Standard determinant expansion, e.g. (1,0,0) x (0,1,0) gives A=0, B=0, C=1, i.e.
        ' (0,0,1).
        Dim A As Double = v1.C(1) * v2.C(2) - v2.C(1) * v1.C(2)
        Dim B As Double = v2.C(0) * v1.C(2) - v1.C(0) * v2.C(2)
        Dim C As Double = v1.C(0) * v2.C(1) - v2.C(0) * v1.C(1)

        Return New Vector(A, B, C)
    End Function

    Public Shared Function DotProduct(ByVal v1 As Vector, ByVal v2 As Vector) As Double
        '-- Purpose: returns dot-product of vectors

        If v1.Dimension <> v2.Dimension Then
            '-- Mismatch in dimension
            Return 0
        End If

        ' On a dimension mismatch the 0 returned above looks the same as a true zero for
        ' perpendicular vectors.
        Return v1 * v2
    End Function

    Public Shared Function AngleBetween(ByVal v1 As Vector, ByVal v2 As Vector) As Double
        ' When both inputs are 2D the result is a signed angle. Otherwise it is the unsigned angle
        ' in [0, π].
        If v1.Dimension = 2 And v2.Dimension = 2 Then
            Return AngleBetween2D(v1, v2)
        Else
            ' Clamping keeps rounding error (e.g. a ratio of 1.0000000002) inside Acos's domain,
            ' which would otherwise return NaN. A zero-length input still divides by zero.
            Return Math.Acos(Math.Max(-1.0, Math.Min(1.0, (v1 * v2) / (v1.Magnitude * v2.Magnitude))))
        End If
    End Function

    Public Shared Function DistanceBetween(ByVal Point1 As Point, ByVal Point2 As Point) As Double
        ' Integer coordinates are subtracted, then converted to Double before squaring.
        Dim x1 As Double = Point2.X - Point1.X
        Dim y1 As Double = Point2.Y - Point1.Y
        Return Math.Sqrt((x1 * x1) + (y1 * y1))
    End Function

    Public Shared Function DistanceBetween(ByVal Point1 As PointF, ByVal Point2 As PointF) As Double
        Dim x1 As Double = Point2.X - Point1.X
        Dim y1 As Double = Point2.Y - Point1.Y
        Return Math.Sqrt((x1 * x1) + (y1 * y1))
    End Function

    ''' <summary>
    ''' Angle from v1 to v2, counterclockwise positive, wrapped into [-π, π]. For v1=(-1,1) at 3π/4
    ''' and v2=(-1,-1) at -3π/4, dtheta is -3π/2; adding 2π gives π/2.
    ''' </summary>
    Private Shared Function AngleBetween2D(ByVal v1 As Vector, ByVal v2 As Vector) As Double
        Dim theta1 As Double = Math.Atan2(v1.C(1), v1.C(0))
        Dim theta2 As Double = Math.Atan2(v2.C(1), v2.C(0))

        Dim dtheta As Double = theta2 - theta1

        ' Atan2 results lie in [-π, π], so each loop runs at most once.
        While (dtheta > Math.PI)
            dtheta -= 2 * Math.PI
        End While

        While (dtheta < -Math.PI)
            dtheta += 2 * Math.PI
        End While

        Return dtheta
    End Function

#End Region

#Region "Constructors"

    Public ReadOnly Property Dimension() As Integer
        Get
            Return C.Length
        End Get
    End Property

    Public Sub New(ByVal Dimensions As Integer)
        ' The new array is zero-filled, giving a zero vector of the requested length.
        ReDim C(Dimensions - 1)
    End Sub

    Public Sub New()
        ' Default is the 3D zero vector.
        ReDim C(2)
    End Sub

    Public Sub New(ByVal X As Double, ByVal Y As Double, ByVal Z As Double)
        ReDim C(2)
        C(0) = X : C(1) = Y : C(2) = Z
    End Sub

    Public Sub New(ByVal X As Double, ByVal Y As Double)
        ReDim C(1)
        C(0) = X : C(1) = Y
    End Sub

    Public Sub New(ByVal Arr() As Double)
        ReDim C(Arr.GetUpperBound(0))
        ' C ends up referring to the caller's array itself, not a copy. Later changes to Arr show
        ' through this vector, and the reverse.
        C = Arr
    End Sub

    Public Sub New(ByVal Point As PointF)
        ReDim C(1)
        C(0) = Point.X : C(1) = Point.Y
    End Sub

    Public Sub New(ByVal Point1 As PointF, ByVal Point2 As PointF)
        ReDim C(1)
        ' Displacement pointing from Point1 to Point2.
        C(0) = Point2.X - Point1.X
        C(1) = Point2.Y - Point1.Y
    End Sub

    Public Sub New(ByVal GoniPosition As GoniPosition)
        C = GoniPosition.Vector.C
    End Sub

    Public Sub New(ByVal CIEColor As CIEColor)
        ReDim C(2)
        C(0) = CIEColor.X : C(1) = CIEColor.Y : C(2) = CIEColor.Z
    End Sub

    ' Create a vector from spherical coordinates (inclination and azimuth values)
    ' This constructor can be used to calculate the cartesian components of a 
    ' direction for a number of different goniometer types. Simply pass in the 
    ' desired goniometer type and the corresponding inclination and azimuth values.
    Public Sub New(ByVal Inclination As Double, ByVal Azimuth As Double, ByVal GoniType As GoniometerType)
        ' Angles are in radians, as Math.Sin/Cos expect. Every case yields a unit vector. An
        ' unmatched GoniType leaves (0,0,0).
        ReDim C(2)

        Select Case GoniType

            Case GoniometerType.Spherical_A
                ' With Rx = 0 the Sin(Rx) terms vanish, so the formulas reduce to (cos Az·sin Inc,
                ' sin Az·sin Inc, -cos Inc). Inclination 0 gives (0,0,-1).
                Dim Rx As Double = 0
                Dim Ry As Double = -(Math.PI - Inclination)
                Dim Theta_x As Double = Azimuth
                C(0) = -Math.Cos(Theta_x) * Math.Cos(Rx) * Math.Sin(Ry) - Math.Sin(Theta_x) * Math.Sin(Rx)
                C(1) = -Math.Sin(Theta_x) * Math.Sin(Ry) * Math.Cos(Rx) + Math.Cos(Theta_x) * Math.Sin(Rx)
                C(2) = Math.Cos(Rx) * Math.Cos(Ry)

            Case GoniometerType.Spherical_TH
                Dim Theta_field As Double = Azimuth
                Dim Theta_source As Double = Inclination
                ' Inclination and Azimuth both 0 give (0,0,1); Inclination π/2 gives (0,1,0).
                C(0) = Math.Sin(Theta_field) * Math.Cos(Theta_source)
                C(1) = Math.Sin(Theta_source)
                C(2) = Math.Cos(Theta_field) * Math.Cos(Theta_source)

            Case GoniometerType.Spherical_RzRx
                Dim RightAngle As Double = Inclination
                Dim FieldAngle As Double = Azimuth
                ' Inclination π/2 gives (1,0,0); both angles 0 give (0,0,1).
                C(0) = Math.Sin(RightAngle)
                C(1) = Math.Cos(RightAngle) * Math.Sin(FieldAngle)
                C(2) = Math.Cos(RightAngle) * Math.Cos(FieldAngle)

            Case GoniometerType.Spherical
                ' Inclination is measured from +Z: Inclination 0 gives (0,0,1), and Inclination
                ' π/2 with Azimuth 0 gives (1,0,0).
                C(0) = Math.Sin(Inclination) * Math.Cos(Azimuth)
                C(1) = Math.Sin(Inclination) * Math.Sin(Azimuth)
                C(2) = Math.Cos(Inclination)

        End Select

    End Sub
#End Region

    Public Sub Rotate(ByVal R As RotationMatrix)
        ' Vectors that are not 3D are left unchanged without any error.
        If Me.Dimension <> 3 Then
            Exit Sub
        End If

        ' Converts to RiMatrix so the matrix-times-vector operator above does the multiplication.
        ' The product's array then replaces C.
        Dim Result As Vector = CType(R, RiMatrix) * Me
        C = Result.C
    End Sub

    Public Sub Rotate(ByVal RotationAngle As Double, ByVal RotationAxis As Vector)
        If Me.Dimension <> 3 Then
            Exit Sub
        End If

        Dim RM As New RotationMatrix(RotationAngle, RotationAxis)
        Dim Result As Vector = CType(RM, RiMatrix) * Me
        C = Result.C
    End Sub

    Public Sub Translate(ByVal dv As Vector)
        ' A dimension mismatch leaves the vector unchanged without any error.
        If Me.Dimension <> dv.Dimension Then
            Exit Sub
        End If

        Dim Result As Vector = Me + dv
        C = Result.C
    End Sub

    Public Sub Transform(ByVal T As Transformation)
        ' Whatever array the returned vector holds becomes this vector's C.
        Dim Result As Vector = T.Transform(Me)
        C = Result.C
    End Sub

#Region "Byte Conversion Functions"

    Public Function GetBytes() As Byte()
        '-- Purpose: Get the array of bytes that represent this
        '-- vector. (total 24 bytes)
        Dim Bytes(23) As Byte
        ' Layout is X, Y, Z, each 8 bytes in BitConverter's machine byte order. Only the first
        ' three components are written, and a 2D vector throws here.
        Array.Copy(BitConverter.GetBytes(C(0)), 0, Bytes, 0, 8)
        Array.Copy(BitConverter.GetBytes(C(1)), 0, Bytes, 8, 8)
        Array.Copy(BitConverter.GetBytes(C(2)), 0, Bytes, 16, 8)
        Return Bytes
    End Function

    Public Sub SetBytes(ByVal bytes() As Byte, ByVal index As Integer)
        '-- Purpose: Set the vector values based on an array of 24 bytes.
        C(0) = BitConverter.ToDouble(bytes, index + 0)
        ' The reads span bytes index through index+23, so the array must hold at least index+24
        ' bytes. The reader must share the writer's byte order.
        C(1) = BitConverter.ToDouble(bytes, index + 8)
        C(2) = BitConverter.ToDouble(bytes, index + 16)
    End Sub

    ''' <summary>
    ''' Matches the fixed 24-byte layout of GetBytes and SetBytes, whatever this vector's Dimension.
    ''' </summary>
    Public Function GetSize() As Integer
        '-- always returns 3 * sizeof(double), for now
        Return 24
    End Function

#End Region

End Class
