Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Runtime.InteropServices
Imports SybeRioCS

''' <summary>
''' Helpers shared inside SybeRio: distance scales, array arithmetic on image planes, cropping,
''' padding and orientation, plane compression, hole filling and line defect search. Image planes
''' are indexed (column, row). Where two planes are combined, pixel (x, y) of the first meets pixel
''' (x + OffsetX, y + OffsetY) of the second, and the result has the size of the first.
''' </summary>
Friend Module FriendFunctions

    ''' <summary>
    ''' Positions 1 to 6 of the colour filter wheel; image and colour matrix columns are indexed
    ''' by filter position.
    ''' </summary>
    Friend Const cNbrFilterWheelPositions As Integer = 6

#Region " Scales and formatting "

    ''' <summary>
    ''' Pixels per unit of a length held in DistanceScale and DistanceUnit on measurement m:
    ''' 1 for pixels, the column and row counts for relative lengths (0 to 1 spans the image), and
    ''' 1 / (units per meter × meters per pixel) for physical lengths.
    ''' </summary>
    Friend Function GetDistanceToPixelsScaleFactor(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase, ByVal DistanceUnit As DistanceUnitType) As PointF
        Select Case DistanceScale
            Case DistanceScaleType.Physical
                Dim UnitsPerMeter As Single = UOM.GetDistanceConversionFactor(DistanceUnit)
                Return New PointF(CSng(1 / (UnitsPerMeter * m.ScaleFactorCol)), CSng(1 / (UnitsPerMeter * m.ScaleFactorRow)))
            Case DistanceScaleType.Relative
                Return New PointF(m.NbrCols, m.NbrRows)
            Case Else
                Return New PointF(1, 1)
        End Select
    End Function

    ''' <summary>
    ''' A value for display with about four significant digits; very large and very small values
    ''' are written in exponent form. Example: 1234.567 gives "1235", 0.012345 gives "0.01235".
    ''' </summary>
    Friend Function RiFormat(ByVal Value As Double) As String
        Dim a As Double = Math.Abs(Value)
        If Value = 0 OrElse Double.IsNaN(Value) OrElse Double.IsInfinity(Value) Then Return Value.ToString()
        If a >= 100000 OrElse a < 0.001 Then Return Value.ToString("0.000E+00")
        If a >= 1000 Then Return Value.ToString("0")
        If a >= 100 Then Return Value.ToString("0.0")
        If a >= 10 Then Return Value.ToString("0.00")
        If a >= 1 Then Return Value.ToString("0.000")
        Return Value.ToString("0.0000#")
    End Function

    ''' <summary>
    ''' Mean of the values, e.g. a 2 × 2 block of pixels.
    ''' </summary>
    Friend Function CalcPelAverage(ByVal Values() As Single) As Single
        If Values Is Nothing OrElse Values.Length = 0 Then Return 0
        Dim Sum As Double = 0
        For Each v As Single In Values
            Sum += v
        Next
        Return CSng(Sum / Values.Length)
    End Function

#End Region

#Region " Polygons "

    ''' <summary>
    ''' Where the edge Point1-Point2 crosses row YLocation. Returns 0 when the row misses the edge,
    ''' -1 for an edge lying on the row (XIntercept -1), and 1 with XIntercept set otherwise.
    ''' </summary>
    Friend Function IntersectScanLine(ByVal YLocation As Integer, ByVal Point1 As Point, ByVal Point2 As Point, ByRef XIntercept As Integer) As Integer
        If (YLocation < Point1.Y And YLocation < Point2.Y) Or (YLocation > Point1.Y And YLocation > Point2.Y) Then
            Return 0
        End If
        If Point1.Y = Point2.Y Then
            XIntercept = -1
            Return -1
        End If
        If Point1.X = Point2.X Then
            XIntercept = Point1.X
        Else
            Dim Slope As Single = CSng(Point2.Y - Point1.Y) / CSng(Point2.X - Point1.X)
            XIntercept = CInt(((YLocation - Point1.Y) / Slope) + Point1.X)
        End If
        Return 1
    End Function

    ''' <summary>
    ''' Even-odd test of a pixel against a polygon given by its vertices.
    ''' </summary>
    Private Function PixelInPolygon(ByVal x As Integer, ByVal y As Integer, ByVal Region() As Point) As Boolean
        Dim Inside As Boolean = False
        Dim j As Integer = Region.Length - 1
        For i As Integer = 0 To Region.Length - 1
            If ((Region(i).Y > y) <> (Region(j).Y > y)) AndAlso
               (x < (Region(j).X - Region(i).X) * (y - Region(i).Y) / CDbl(Region(j).Y - Region(i).Y) + Region(i).X) Then
                Inside = Not Inside
            End If
            j = i
        Next
        Return Inside
    End Function

    ''' <summary>
    ''' Even-odd test of a point against a polygon, e.g. a chromaticity against a colour gamut.
    ''' </summary>
    Friend Function PointInPolygon(ByVal Vertices() As PointF, ByVal P As PointF) As Boolean
        Dim Inside As Boolean = False
        Dim j As Integer = Vertices.Length - 1
        For i As Integer = 0 To Vertices.Length - 1
            If ((Vertices(i).Y > P.Y) <> (Vertices(j).Y > P.Y)) AndAlso
               (P.X < (Vertices(j).X - Vertices(i).X) * (P.Y - Vertices(i).Y) / (Vertices(j).Y - Vertices(i).Y) + Vertices(i).X) Then
                Inside = Not Inside
            End If
            j = i
        Next
        Return Inside
    End Function

    ''' <summary>
    ''' Largest value of the plane inside the polygon (starting from 0, so an all-negative region
    ''' gives 0); MinValue gets the smallest. Pixels outside the plane are skipped.
    ''' </summary>
    Friend Function GetMaxValueInPolygon(ByVal ImgArr(,) As Short, ByVal Region() As Point, ByRef MinValue As Short) As Short
        Dim MaxValue As Short = 0
        MinValue = Short.MaxValue
        If ImgArr Is Nothing OrElse Region Is Nothing OrElse Region.Length < 3 Then Return MaxValue
        Dim Left As Integer = Integer.MaxValue, Right As Integer = Integer.MinValue
        Dim Top As Integer = Integer.MaxValue, Bottom As Integer = Integer.MinValue
        For Each p As Point In Region
            Left = Math.Min(Left, p.X) : Right = Math.Max(Right, p.X)
            Top = Math.Min(Top, p.Y) : Bottom = Math.Max(Bottom, p.Y)
        Next
        Left = Math.Max(Left, 0) : Top = Math.Max(Top, 0)
        Right = Math.Min(Right, ImgArr.GetUpperBound(0)) : Bottom = Math.Min(Bottom, ImgArr.GetUpperBound(1))
        For y As Integer = Top To Bottom
            For x As Integer = Left To Right
                If PixelInPolygon(x, y, Region) Then
                    If ImgArr(x, y) > MaxValue Then MaxValue = ImgArr(x, y)
                    If ImgArr(x, y) < MinValue Then MinValue = ImgArr(x, y)
                End If
            Next
        Next
        Return MaxValue
    End Function

#End Region

#Region " Crop, pad and orientation "

    ''' <summary>
    ''' Copy of the part of Arr inside Rect, whose Right and Bottom are the last column and row
    ''' kept (columns Rect.X to Rect.Right, rows Rect.Y to Rect.Bottom), as the crop rectangles of
    ''' CalcClipRange and MakeEvenDimensions are built. Parts of Rect outside Arr, e.g. a negative
    ''' origin, come out as 0.
    ''' </summary>
    Private Function CropOut(Of T)(ByVal Arr(,) As T, ByVal Rect As Rectangle) As T(,)
        Dim Result(Math.Max(Rect.Width, 0), Math.Max(Rect.Height, 0)) As T
        For x As Integer = 0 To Result.GetUpperBound(0)
            Dim sx As Integer = x + Rect.X
            If sx < 0 OrElse sx > Arr.GetUpperBound(0) Then Continue For
            For y As Integer = 0 To Result.GetUpperBound(1)
                Dim sy As Integer = y + Rect.Y
                If sy >= 0 AndAlso sy <= Arr.GetUpperBound(1) Then Result(x, y) = Arr(sx, sy)
            Next
        Next
        Return Result
    End Function

    Friend Sub CropArraySingle(ByRef Arr(,) As Single, ByVal Rect As Rectangle)
        Arr = CropOut(Arr, Rect)
    End Sub

    Friend Sub CropArrayShort(ByRef Arr(,) As Short, ByVal Rect As Rectangle)
        Arr = CropOut(Arr, Rect)
    End Sub

    Friend Function CropOutArraySingle(ByVal Arr(,) As Single, ByVal Rect As Rectangle) As Single(,)
        Return CropOut(Arr, Rect)
    End Function

    Friend Function CropOutArrayShort(ByVal Arr(,) As Short, ByVal Rect As Rectangle) As Short(,)
        Return CropOut(Arr, Rect)
    End Function

    ''' <summary>
    ''' Grows Arr by the given numbers of zero columns on the left and right and zero rows at the
    ''' top and bottom. A missing array (Nothing) stays missing.
    ''' </summary>
    Friend Sub PadArray(Of T)(ByRef Arr(,) As T, ByVal Left As Integer, ByVal Right As Integer, ByVal Top As Integer, ByVal Bottom As Integer)
        If Arr Is Nothing Then Exit Sub
        Dim Result(Arr.GetUpperBound(0) + Left + Right, Arr.GetUpperBound(1) + Top + Bottom) As T
        For x As Integer = 0 To Arr.GetUpperBound(0)
            For y As Integer = 0 To Arr.GetUpperBound(1)
                Result(x + Left, y + Top) = Arr(x, y)
            Next
        Next
        Arr = Result
    End Sub

    ''' <summary>
    ''' Mirror reverses the columns, Flip the rows, and Transpose then swaps columns and rows.
    ''' </summary>
    Friend Function ModifyArrayOrientation(Of T)(ByVal Arr(,) As T, ByVal Mirror As Boolean, ByVal Flip As Boolean, ByVal Transpose As Boolean) As T(,)
        Return ImageProcessUnSafe.Remap(Arr, Transpose, Mirror, Flip)
    End Function

#End Region

#Region " Array arithmetic "

    Private Function InOther(Of T)(ByVal Other(,) As T, ByVal x As Integer, ByVal y As Integer) As Boolean
        Return x >= 0 AndAlso y >= 0 AndAlso x <= Other.GetUpperBound(0) AndAlso y <= Other.GetUpperBound(1)
    End Function

    ''' <summary>
    ''' Array1 + Array2; where Array2 has no pixel the value of Array1 is kept.
    ''' </summary>
    Friend Function ArrayAddSingle(ByVal Array1(,) As Single, ByVal Array2(,) As Single, ByVal OffsetX As Integer, ByVal OffsetY As Integer) As Single(,)
        Dim Result(Array1.GetUpperBound(0), Array1.GetUpperBound(1)) As Single
        For x As Integer = 0 To Array1.GetUpperBound(0)
            For y As Integer = 0 To Array1.GetUpperBound(1)
                Result(x, y) = Array1(x, y)
                If InOther(Array2, x + OffsetX, y + OffsetY) Then Result(x, y) += Array2(x + OffsetX, y + OffsetY)
            Next
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Array1 - Array2; where Array2 has no pixel the value of Array1 is kept.
    ''' </summary>
    Friend Function ArraySubtractSingle(ByVal Array1(,) As Single, ByVal Array2(,) As Single, ByVal OffsetX As Integer, ByVal OffsetY As Integer) As Single(,)
        Dim Result(Array1.GetUpperBound(0), Array1.GetUpperBound(1)) As Single
        For x As Integer = 0 To Array1.GetUpperBound(0)
            For y As Integer = 0 To Array1.GetUpperBound(1)
                Result(x, y) = Array1(x, y)
                If InOther(Array2, x + OffsetX, y + OffsetY) Then Result(x, y) -= Array2(x + OffsetX, y + OffsetY)
            Next
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Array1 × Array2; 0 where Array2 has no pixel.
    ''' </summary>
    Friend Function ArrayMultiplySingle(ByVal Array1(,) As Single, ByVal Array2(,) As Single, ByVal OffsetX As Integer, ByVal OffsetY As Integer) As Single(,)
        Dim Result(Array1.GetUpperBound(0), Array1.GetUpperBound(1)) As Single
        For x As Integer = 0 To Array1.GetUpperBound(0)
            For y As Integer = 0 To Array1.GetUpperBound(1)
                If InOther(Array2, x + OffsetX, y + OffsetY) Then Result(x, y) = Array1(x, y) * Array2(x + OffsetX, y + OffsetY)
            Next
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Array1 / Array2; 0 where Array2 has no pixel or is 0.
    ''' </summary>
    Friend Function ArrayDivideSingle(ByVal Array1(,) As Single, ByVal Array2(,) As Single, ByVal OffsetX As Integer, ByVal OffsetY As Integer) As Single(,)
        Dim Result(Array1.GetUpperBound(0), Array1.GetUpperBound(1)) As Single
        For x As Integer = 0 To Array1.GetUpperBound(0)
            For y As Integer = 0 To Array1.GetUpperBound(1)
                If InOther(Array2, x + OffsetX, y + OffsetY) AndAlso Array2(x + OffsetX, y + OffsetY) <> 0 Then
                    Result(x, y) = Array1(x, y) / Array2(x + OffsetX, y + OffsetY)
                End If
            Next
        Next
        Return Result
    End Function

    Friend Function ArrayAddConstantSingle(ByVal Arr(,) As Single, ByVal ConstantValue As Single) As Single(,)
        Dim Result(Arr.GetUpperBound(0), Arr.GetUpperBound(1)) As Single
        For x As Integer = 0 To Arr.GetUpperBound(0)
            For y As Integer = 0 To Arr.GetUpperBound(1)
                Result(x, y) = Arr(x, y) + ConstantValue
            Next
        Next
        Return Result
    End Function

    Friend Function RaiseArrayToPower(ByVal Arr(,) As Single, ByVal Exponent As Single) As Single(,)
        Dim Result(Arr.GetUpperBound(0), Arr.GetUpperBound(1)) As Single
        For x As Integer = 0 To Arr.GetUpperBound(0)
            For y As Integer = 0 To Arr.GetUpperBound(1)
                Result(x, y) = CSng(Math.Pow(Arr(x, y), Exponent))
            Next
        Next
        Return Result
    End Function

    Friend Function ScaleArray(ByVal Arr(,) As Single, ByVal Scalar As Double) As Single(,)
        Dim Result(,) As Single = CType(Arr.Clone, Single(,))
        UnSafe.ScaleArray(Result, Scalar)
        Return Result
    End Function

    ''' <summary>
    ''' Gray values times Scalar, rounded and held to the Short range.
    ''' </summary>
    Friend Function ScaleArray(ByVal Arr(,) As Short, ByVal Scalar As Double) As Short(,)
        Dim Result(Arr.GetUpperBound(0), Arr.GetUpperBound(1)) As Short
        For x As Integer = 0 To Arr.GetUpperBound(0)
            For y As Integer = 0 To Arr.GetUpperBound(1)
                Result(x, y) = ToShort(Arr(x, y) * Scalar)
            Next
        Next
        Return Result
    End Function

    Private Function ToShort(ByVal Value As Double) As Short
        If Double.IsNaN(Value) Then Return 0
        Return CShort(Math.Max(Short.MinValue, Math.Min(Short.MaxValue, Math.Round(Value))))
    End Function

    ''' <summary>
    ''' Array1 × Scale1 + Array2 × Scale2 in physical values; where Array2 has no pixel only the
    ''' first term counts.
    ''' </summary>
    Friend Function ArrayAddShort(ByVal Array1(,) As Short, ByVal Scale1 As Single, ByVal Array2(,) As Short, ByVal Scale2 As Single, ByVal OffsetX As Integer, ByVal OffsetY As Integer) As Single(,)
        Dim Result(Array1.GetUpperBound(0), Array1.GetUpperBound(1)) As Single
        For x As Integer = 0 To Array1.GetUpperBound(0)
            For y As Integer = 0 To Array1.GetUpperBound(1)
                Result(x, y) = Array1(x, y) * Scale1
                If InOther(Array2, x + OffsetX, y + OffsetY) Then Result(x, y) += Array2(x + OffsetX, y + OffsetY) * Scale2
            Next
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Raw gray difference Array1 - Array2, held to the Short range; Array1 is kept where Array2
    ''' has no pixel.
    ''' </summary>
    Friend Function ArraySubtractShort(ByVal Array1(,) As Short, ByVal Array2(,) As Short, ByVal OffsetX As Integer, ByVal OffsetY As Integer) As Short(,)
        Dim Result(Array1.GetUpperBound(0), Array1.GetUpperBound(1)) As Short
        For x As Integer = 0 To Array1.GetUpperBound(0)
            For y As Integer = 0 To Array1.GetUpperBound(1)
                If InOther(Array2, x + OffsetX, y + OffsetY) Then
                    Result(x, y) = ToShort(CInt(Array1(x, y)) - Array2(x + OffsetX, y + OffsetY))
                Else
                    Result(x, y) = Array1(x, y)
                End If
            Next
        Next
        Return Result
    End Function

    Friend Function ArrayMultiplyShort(ByVal Array1(,) As Short, ByVal Scale1 As Single, ByVal Array2(,) As Short, ByVal Scale2 As Single, ByVal OffsetX As Integer, ByVal OffsetY As Integer) As Single(,)
        Dim Result(Array1.GetUpperBound(0), Array1.GetUpperBound(1)) As Single
        For x As Integer = 0 To Array1.GetUpperBound(0)
            For y As Integer = 0 To Array1.GetUpperBound(1)
                If InOther(Array2, x + OffsetX, y + OffsetY) Then Result(x, y) = Array1(x, y) * Scale1 * Array2(x + OffsetX, y + OffsetY) * Scale2
            Next
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Physical quotient (Array1 × Scale1) / (Array2 × Scale2); 0 where the divisor is 0 or
    ''' missing.
    ''' </summary>
    Friend Function ArrayDivideShort(ByVal Array1(,) As Short, ByVal Scale1 As Single, ByVal Array2(,) As Short, ByVal Scale2 As Single, ByVal OffsetX As Integer, ByVal OffsetY As Integer) As Single(,)
        Dim Result(Array1.GetUpperBound(0), Array1.GetUpperBound(1)) As Single
        For x As Integer = 0 To Array1.GetUpperBound(0)
            For y As Integer = 0 To Array1.GetUpperBound(1)
                If InOther(Array2, x + OffsetX, y + OffsetY) Then
                    Dim d As Single = Array2(x + OffsetX, y + OffsetY) * Scale2
                    If d <> 0 Then Result(x, y) = Array1(x, y) * Scale1 / d
                End If
            Next
        Next
        Return Result
    End Function

    ''' <summary>
    ''' (Array1 × Scale1) × Array2 with Array2 already in physical values.
    ''' </summary>
    Friend Function ArrayMultiplySingleShort(ByVal Array1(,) As Short, ByVal Scale1 As Single, ByVal Array2(,) As Single, ByVal OffsetX As Integer, ByVal OffsetY As Integer) As Single(,)
        Dim Result(Array1.GetUpperBound(0), Array1.GetUpperBound(1)) As Single
        For x As Integer = 0 To Array1.GetUpperBound(0)
            For y As Integer = 0 To Array1.GetUpperBound(1)
                If InOther(Array2, x + OffsetX, y + OffsetY) Then Result(x, y) = Array1(x, y) * Scale1 * Array2(x + OffsetX, y + OffsetY)
            Next
        Next
        Return Result
    End Function

    ''' <summary>
    ''' (Array1 × Scale1) - Array2 with Array2 already in physical values; the first term alone
    ''' where Array2 has no pixel.
    ''' </summary>
    Friend Function ArraySubtractSingleShort(ByVal Array1(,) As Short, ByVal Scale1 As Single, ByVal Array2(,) As Single, ByVal OffsetX As Integer, ByVal OffsetY As Integer) As Single(,)
        Dim Result(Array1.GetUpperBound(0), Array1.GetUpperBound(1)) As Single
        For x As Integer = 0 To Array1.GetUpperBound(0)
            For y As Integer = 0 To Array1.GetUpperBound(1)
                Result(x, y) = Array1(x, y) * Scale1
                If InOther(Array2, x + OffsetX, y + OffsetY) Then Result(x, y) -= Array2(x + OffsetX, y + OffsetY)
            Next
        Next
        Return Result
    End Function

    ''' <summary>
    ''' (Image1 × Scale1) × Image2, Image2 shifted by Offset.
    ''' </summary>
    Friend Function MultiplyImages(ByVal Image1(,) As Short, ByVal Scale1 As Single, ByVal Image2(,) As Single, ByVal Offset As Point) As Single(,)
        Return ArrayMultiplySingleShort(Image1, Scale1, Image2, Offset.X, Offset.Y)
    End Function

    ''' <summary>
    ''' The frame holding both planes when each is placed by its centre: the centre of the frame is
    ''' the larger centre on each axis, and the frame reaches as far right and down as either plane.
    ''' </summary>
    Private Function CombinedFrame(ByVal ub0a As Integer, ByVal ub1a As Integer, ByVal ub0b As Integer, ByVal ub1b As Integer,
                                   ByVal CenterColA As Integer, ByVal CenterRowA As Integer, ByVal CenterColB As Integer, ByVal CenterRowB As Integer,
                                   ByRef Center As Point) As Size
        Center = New Point(Math.Max(CenterColA, CenterColB), Math.Max(CenterRowA, CenterRowB))
        Return New Size(Center.X + Math.Max(ub0a - CenterColA, ub0b - CenterColB) + 1, Center.Y + Math.Max(ub1a - CenterRowA, ub1b - CenterRowB) + 1)
    End Function

    ''' <summary>
    ''' Sum of two planes in physical values, each placed by its centre in the frame that holds both.
    ''' </summary>
    Friend Function ArrayAddShortAdvanced(ByVal Array1(,) As Short, ByVal Scale1 As Single, ByVal Array2(,) As Short, ByVal Scale2 As Single,
                                          ByVal CenterCol1 As Integer, ByVal CenterRow1 As Integer, ByVal CenterCol2 As Integer, ByVal CenterRow2 As Integer) As Single(,)
        Dim Center As Point
        Dim Frame As Size = CombinedFrame(Array1.GetUpperBound(0), Array1.GetUpperBound(1), Array2.GetUpperBound(0), Array2.GetUpperBound(1), CenterCol1, CenterRow1, CenterCol2, CenterRow2, Center)
        Dim Result(Frame.Width - 1, Frame.Height - 1) As Single
        AddPlaced(Result, Array1, Scale1, Center.X - CenterCol1, Center.Y - CenterRow1)
        AddPlaced(Result, Array2, Scale2, Center.X - CenterCol2, Center.Y - CenterRow2)
        Return Result
    End Function

    ''' <summary>
    ''' One plane in physical values placed by its centre in the frame it shares with another plane
    ''' whose upper bounds and centre are given, the same frame ArrayAddShortAdvanced builds.
    ''' </summary>
    Friend Function ShortToSingleWithOffset(ByVal Arr(,) As Short, ByVal ScaleFactor As Single, ByVal OtherUpperBound0 As Integer, ByVal OtherUpperBound1 As Integer,
                                            ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal OtherCenterCol As Integer, ByVal OtherCenterRow As Integer) As Single(,)
        Dim Center As Point
        Dim Frame As Size = CombinedFrame(Arr.GetUpperBound(0), Arr.GetUpperBound(1), OtherUpperBound0, OtherUpperBound1, CenterCol, CenterRow, OtherCenterCol, OtherCenterRow, Center)
        Dim Result(Frame.Width - 1, Frame.Height - 1) As Single
        AddPlaced(Result, Arr, ScaleFactor, Center.X - CenterCol, Center.Y - CenterRow)
        Return Result
    End Function

    Private Sub AddPlaced(ByVal Target(,) As Single, ByVal Arr(,) As Short, ByVal ScaleFactor As Single, ByVal dx As Integer, ByVal dy As Integer)
        For x As Integer = 0 To Arr.GetUpperBound(0)
            For y As Integer = 0 To Arr.GetUpperBound(1)
                Target(x + dx, y + dy) += Arr(x, y) * ScaleFactor
            Next
        Next
    End Sub

    ''' <summary>
    ''' Adds Image × CoefX, × CoefY and × CoefZ to the X, Y and Z sums, one colour filter image of a
    ''' colour calibration at a time. Rows are done in parallel.
    ''' </summary>
    Friend Sub ColorCalArrayParallel(ByVal Image(,) As Short, ByVal X(,) As Single, ByVal Y(,) As Single, ByVal Z(,) As Single, ByVal CoefX As Single, ByVal CoefY As Single, ByVal CoefZ As Single)
        Threading.Tasks.Parallel.For(0, Image.GetUpperBound(1) + 1,
            Sub(row As Integer)
                For col As Integer = 0 To Image.GetUpperBound(0)
                    Dim v As Single = Image(col, row)
                    X(col, row) += v * CoefX
                    Y(col, row) += v * CoefY
                    Z(col, row) += v * CoefZ
                Next
            End Sub)
    End Sub

    Friend Sub ColorCalArrayParallel(ByVal Image(,) As Single, ByVal X(,) As Single, ByVal Y(,) As Single, ByVal Z(,) As Single, ByVal CoefX As Single, ByVal CoefY As Single, ByVal CoefZ As Single)
        Threading.Tasks.Parallel.For(0, Image.GetUpperBound(1) + 1,
            Sub(row As Integer)
                For col As Integer = 0 To Image.GetUpperBound(0)
                    Dim v As Single = Image(col, row)
                    X(col, row) += v * CoefX
                    Y(col, row) += v * CoefY
                    Z(col, row) += v * CoefZ
                Next
            End Sub)
    End Sub

    ''' <summary>
    ''' Largest gray value of the plane.
    ''' </summary>
    Friend Function FindMaxValue(ByVal Arr(,) As Short) As Short
        Dim MaxValue As Short = Short.MinValue
        For Each v As Short In Arr
            If v > MaxValue Then MaxValue = v
        Next
        Return MaxValue
    End Function

    Friend Function ShortToUShort(ByVal Arr(,) As Short) As UShort(,)
        Dim Result(Arr.GetUpperBound(0), Arr.GetUpperBound(1)) As UShort
        For x As Integer = 0 To Arr.GetUpperBound(0)
            For y As Integer = 0 To Arr.GetUpperBound(1)
                Result(x, y) = CUShort(Math.Max(0S, Arr(x, y)))
            Next
        Next
        Return Result
    End Function

#End Region

#Region " Normalizing to gray values "

    Private Function MaxAbs(ByVal Arr(,) As Single, ByVal Current As Double) As Double
        If Arr Is Nothing Then Return Current
        For Each v As Single In Arr
            If Not Single.IsNaN(v) AndAlso Math.Abs(v) > Current Then Current = Math.Abs(v)
        Next
        Return Current
    End Function

    Private Function ToGray(ByVal Arr(,) As Single, ByVal ScaleFactor As Double, ByVal LowerLimit As Single) As Short(,)
        If Arr Is Nothing Then Return Nothing
        Dim Result(Arr.GetUpperBound(0), Arr.GetUpperBound(1)) As Short
        For x As Integer = 0 To Arr.GetUpperBound(0)
            For y As Integer = 0 To Arr.GetUpperBound(1)
                Result(x, y) = ToShort(Math.Max(Arr(x, y), LowerLimit) / ScaleFactor)
            Next
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Physical values to gray values: the largest magnitude becomes 32767 and ScaleFactor is set so
    ''' that gray value × ScaleFactor gives the physical value back. An all-zero plane keeps factor 1.
    ''' </summary>
    Friend Function NormalizeArray(ByVal Arr(,) As Single, ByRef ScaleFactor As Single) As Short(,)
        Dim m As Double = MaxAbs(Arr, 0)
        ScaleFactor = If(m > 0, CSng(m / Short.MaxValue), 1.0F)
        Return ToGray(Arr, ScaleFactor, Single.MinValue)
    End Function

    ''' <summary>
    ''' Stretches gray values in place so that the largest magnitude is 32767, and changes
    ''' ScaleFactor so the physical values stay the same.
    ''' </summary>
    Friend Sub NormalizeArray(ByRef Arr(,) As Short, ByRef ScaleFactor As Single)
        Dim m As Integer = 0
        For Each v As Short In Arr
            m = Math.Max(m, Math.Abs(CInt(v)))
        Next
        If m = 0 OrElse m = Short.MaxValue Then Exit Sub
        Dim Stretch As Double = Short.MaxValue / CDbl(m)
        Arr = ScaleArray(Arr, Stretch)
        ScaleFactor = CSng(ScaleFactor / Stretch)
    End Sub

    ''' <summary>
    ''' X, Y and Z physical planes to gray planes with one common ScaleFactor, taken from the largest
    ''' magnitude of the three. Values below LowerLimit are raised to it first. X and Z may be
    ''' Nothing for monochromatic data.
    ''' </summary>
    Friend Sub NormalizeTristimulusArrays(ByVal X(,) As Single, ByVal Y(,) As Single, ByVal Z(,) As Single,
                                          ByRef TrisX(,) As Short, ByRef TrisY(,) As Short, ByRef TrisZ(,) As Short,
                                          ByRef ScaleFactor As Single, Optional ByVal LowerLimit As Single = Single.MinValue)
        Dim m As Double = MaxAbs(Z, MaxAbs(Y, MaxAbs(X, 0)))
        If LowerLimit > 0 Then m = Math.Max(m, LowerLimit)
        ScaleFactor = If(m > 0, CSng(m / Short.MaxValue), 1.0F)
        TrisX = ToGray(X, ScaleFactor, LowerLimit)
        TrisY = ToGray(Y, ScaleFactor, LowerLimit)
        TrisZ = ToGray(Z, ScaleFactor, LowerLimit)
    End Sub

    Friend Sub NormalizeTristimulusArraysFast(ByVal X(,) As Single, ByVal Y(,) As Single, ByVal Z(,) As Single,
                                              ByRef TrisX(,) As Short, ByRef TrisY(,) As Short, ByRef TrisZ(,) As Short, ByRef ScaleFactor As Single)
        NormalizeTristimulusArrays(X, Y, Z, TrisX, TrisY, TrisZ, ScaleFactor)
    End Sub

    Friend Sub NormalizeTristimulusArrays_Threaded(ByVal X(,) As Single, ByVal Y(,) As Single, ByVal Z(,) As Single,
                                                   ByRef TrisX(,) As Short, ByRef TrisY(,) As Short, ByRef TrisZ(,) As Short, ByRef ScaleFactor As Single)
        NormalizeTristimulusArrays(X, Y, Z, TrisX, TrisY, TrisZ, ScaleFactor)
    End Sub

#End Region

#Region " Compression "

    Friend Function DecompressBytes(ByVal ByteArray() As Byte) As Byte()
        Return CommonFunctions.DecompressBytes(ByteArray)
    End Function

    ''' <summary>
    ''' Gray plane from bytes written without compression (2 bytes a pixel) or, when the count does
    ''' not match, from the GZip form CommonFunctions.CompressBytes writes.
    ''' </summary>
    Friend Sub DecompressShortArray(ByVal ByteArray() As Byte, ByRef Arr(,) As Short, ByVal NbrCols As Integer, ByVal NbrRows As Integer)
        Dim Raw() As Byte = ByteArray
        If ByteArray.Length <> NbrCols * NbrRows * 2 Then Raw = CommonFunctions.DecompressBytes(ByteArray)
        Arr = UnSafe.ByteToShort(Raw, NbrCols, NbrRows)
    End Sub

    ''' <summary>
    ''' Gray value to an 8-bit level: the top 8 of the 15 value bits, so 32767 gives 255; negative
    ''' values give 0. The inverse (ByteToGray) keeps the measurement's scale factor valid.
    ''' </summary>
    Private Function GrayToByte(ByVal Value As Short) As Byte
        Return CByte(Math.Max(0, CInt(Value) >> 7))
    End Function

    Private Function ByteToGray(ByVal Value As Integer) As Short
        Return CShort(Math.Min(Short.MaxValue, Value << 7))
    End Function

    Private Function EncodeBitmap(ByVal Planes()(,) As Short, ByVal Pack16 As Boolean, ByVal Format As ImageFormat, ByVal Quality As Long) As Byte()
        Dim Cols As Integer = Planes(0).GetUpperBound(0) + 1
        Dim Rows As Integer = Planes(0).GetUpperBound(1) + 1
        Using Bmp As New Bitmap(Cols, Rows, PixelFormat.Format24bppRgb)
            Dim Data As BitmapData = Bmp.LockBits(New Rectangle(0, 0, Cols, Rows), ImageLockMode.WriteOnly, PixelFormat.Format24bppRgb)
            Dim Buffer(Data.Stride * Rows - 1) As Byte
            For y As Integer = 0 To Rows - 1
                For x As Integer = 0 To Cols - 1
                    Dim i As Integer = y * Data.Stride + x * 3
                    If Pack16 Then
                        ' Lossless 16-bit: red holds the high byte and green the low byte.
                        Dim u As Integer = CInt(Planes(0)(x, y)) And &HFFFF
                        Buffer(i + 2) = CByte(u >> 8)
                        Buffer(i + 1) = CByte(u And &HFF)
                    ElseIf Planes.Length = 3 Then
                        Buffer(i + 2) = GrayToByte(Planes(0)(x, y))
                        Buffer(i + 1) = GrayToByte(Planes(1)(x, y))
                        Buffer(i) = GrayToByte(Planes(2)(x, y))
                    Else
                        Dim b As Byte = GrayToByte(Planes(0)(x, y))
                        Buffer(i) = b : Buffer(i + 1) = b : Buffer(i + 2) = b
                    End If
                Next
            Next
            Marshal.Copy(Buffer, 0, Data.Scan0, Buffer.Length)
            Bmp.UnlockBits(Data)
            Using ms As New MemoryStream
                If Format.Equals(ImageFormat.Jpeg) Then
                    Dim Codec As ImageCodecInfo = Array.Find(ImageCodecInfo.GetImageEncoders(), Function(c) c.FormatID = ImageFormat.Jpeg.Guid)
                    Dim Params As New EncoderParameters(1)
                    Params.Param(0) = New EncoderParameter(Encoder.Quality, Math.Max(0L, Math.Min(100L, Quality)))
                    Bmp.Save(ms, Codec, Params)
                Else
                    Bmp.Save(ms, Format)
                End If
                Return ms.ToArray()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads an image written by the functions above; each colour channel comes back as a gray plane
    ''' (red, green, blue for X, Y, Z).
    ''' </summary>
    Private Function DecodeBitmap(ByVal Bytes() As Byte, ByRef Red(,) As Byte, ByRef Green(,) As Byte, ByRef Blue(,) As Byte) As Boolean
        If Bytes Is Nothing OrElse Bytes.Length = 0 Then Return False
        Using ms As New MemoryStream(Bytes), Img As Image = Image.FromStream(ms), Bmp As New Bitmap(Img)
            Dim Data As BitmapData = Bmp.LockBits(New Rectangle(0, 0, Bmp.Width, Bmp.Height), ImageLockMode.ReadOnly, PixelFormat.Format24bppRgb)
            Dim Buffer(Data.Stride * Bmp.Height - 1) As Byte
            Marshal.Copy(Data.Scan0, Buffer, 0, Buffer.Length)
            ReDim Red(Bmp.Width - 1, Bmp.Height - 1)
            ReDim Green(Bmp.Width - 1, Bmp.Height - 1)
            ReDim Blue(Bmp.Width - 1, Bmp.Height - 1)
            For y As Integer = 0 To Bmp.Height - 1
                For x As Integer = 0 To Bmp.Width - 1
                    Dim i As Integer = y * Data.Stride + x * 3
                    Blue(x, y) = Buffer(i) : Green(x, y) = Buffer(i + 1) : Red(x, y) = Buffer(i + 2)
                Next
            Next
            Bmp.UnlockBits(Data)
        End Using
        Return True
    End Function

    ''' <summary>
    ''' One plane as a gray JPEG of the given quality (0 to 100). The plane is stored as gray, so the
    ''' channel index is not needed to read it back.
    ''' </summary>
    Friend Function CompressToJPEG(ByVal Arr(,) As Short, ByVal CompressionLevel As Long, ByVal TristimlusIndex As MeasurementBase.TristimlusType) As Byte()
        Return EncodeBitmap({Arr}, False, ImageFormat.Jpeg, CompressionLevel)
    End Function

    ''' <summary>
    ''' One plane as an 8-bit gray PNG (lossless for the top 8 value bits).
    ''' </summary>
    Friend Function CompressToPNG8(ByVal Arr(,) As Short, ByVal TristimlusIndex As MeasurementBase.TristimlusType) As Byte()
        Return EncodeBitmap({Arr}, False, ImageFormat.Png, 100)
    End Function

    ''' <summary>
    ''' One plane as a lossless PNG with all 16 bits (high byte in red, low byte in green).
    ''' </summary>
    Friend Function CompressToPNG16(ByVal Arr(,) As Short, ByVal TristimlusIndex As MeasurementBase.TristimlusType) As Byte()
        Return EncodeBitmap({Arr}, True, ImageFormat.Png, 100)
    End Function

    ''' <summary>
    ''' X, Y and Z as the red, green and blue channels of one JPEG.
    ''' </summary>
    Friend Function CompressToColorJPEG(ByVal TrisX(,) As Short, ByVal TrisY(,) As Short, ByVal TrisZ(,) As Short, ByVal CompressionLevel As Long) As Byte()
        Return EncodeBitmap({TrisX, TrisY, TrisZ}, False, ImageFormat.Jpeg, CompressionLevel)
    End Function

    ''' <summary>
    ''' Plane from an 8-bit image: with one channel (PNG) its gray level, with three (JPEG) the mean
    ''' of red, green and blue.
    ''' </summary>
    Friend Function DecompressBitmap8(ByVal CompressedBytes() As Byte, ByVal NbrChannels As Integer) As Short(,)
        Dim R(,) As Byte = Nothing, G(,) As Byte = Nothing, B(,) As Byte = Nothing
        If Not DecodeBitmap(CompressedBytes, R, G, B) Then Return Nothing
        Dim Result(R.GetUpperBound(0), R.GetUpperBound(1)) As Short
        For x As Integer = 0 To R.GetUpperBound(0)
            For y As Integer = 0 To R.GetUpperBound(1)
                If NbrChannels >= 3 Then
                    Result(x, y) = ByteToGray(CInt(Math.Round((CInt(R(x, y)) + G(x, y) + B(x, y)) / 3.0)))
                Else
                    Result(x, y) = ByteToGray(R(x, y))
                End If
            Next
        Next
        Return Result
    End Function

    ''' <summary>
    ''' X, Y and Z from the red, green and blue channels of an image CompressToColorJPEG wrote.
    ''' </summary>
    Friend Sub DecompressBitmapColor(ByVal CompressedBytes() As Byte, ByRef TrisX(,) As Short, ByRef TrisY(,) As Short, ByRef TrisZ(,) As Short)
        Dim R(,) As Byte = Nothing, G(,) As Byte = Nothing, B(,) As Byte = Nothing
        If Not DecodeBitmap(CompressedBytes, R, G, B) Then Exit Sub
        ReDim TrisX(R.GetUpperBound(0), R.GetUpperBound(1))
        ReDim TrisY(R.GetUpperBound(0), R.GetUpperBound(1))
        ReDim TrisZ(R.GetUpperBound(0), R.GetUpperBound(1))
        For x As Integer = 0 To R.GetUpperBound(0)
            For y As Integer = 0 To R.GetUpperBound(1)
                TrisX(x, y) = ByteToGray(R(x, y))
                TrisY(x, y) = ByteToGray(G(x, y))
                TrisZ(x, y) = ByteToGray(B(x, y))
            Next
        Next
    End Sub

#End Region

#Region " Image enhancement and repair "

    ''' <summary>
    ''' Histogram equalization of the pixels inside Rect (the whole plane for an empty Rect): each
    ''' value v goes to Min + (Max - Min) × (share of pixels at or below v), so the levels spread
    ''' evenly over the range the region had. Pixels outside Rect are unchanged.
    ''' </summary>
    Friend Function HistoEqualizeArray(ByVal Arr(,) As Short, ByVal Rect As Rectangle) As Short(,)
        Dim Result(,) As Short = CType(Arr.Clone, Short(,))
        Dim Area As Rectangle = ClipToArray(Rect, Arr)
        If Area.Width <= 0 OrElse Area.Height <= 0 Then Return Result
        Dim Counts(65535) As Integer
        Dim MinV As Integer = Integer.MaxValue, MaxV As Integer = Integer.MinValue
        For x As Integer = Area.Left To Area.Right - 1
            For y As Integer = Area.Top To Area.Bottom - 1
                Dim v As Integer = Arr(x, y)
                Counts(v + 32768) += 1
                MinV = Math.Min(MinV, v) : MaxV = Math.Max(MaxV, v)
            Next
        Next
        Dim Total As Double = CDbl(Area.Width) * Area.Height
        Dim Map(65535) As Short
        Dim Running As Long = 0
        For i As Integer = MinV + 32768 To MaxV + 32768
            Running += Counts(i)
            Map(i) = ToShort(MinV + (MaxV - MinV) * (Running / Total))
        Next
        For x As Integer = Area.Left To Area.Right - 1
            For y As Integer = Area.Top To Area.Bottom - 1
                Result(x, y) = Map(Arr(x, y) + 32768)
            Next
        Next
        Return Result
    End Function

    Private Function ClipToArray(Of T)(ByVal Rect As Rectangle, ByVal Arr(,) As T) As Rectangle
        Dim Whole As New Rectangle(0, 0, Arr.GetUpperBound(0) + 1, Arr.GetUpperBound(1) + 1)
        If Rect.Width <= 0 OrElse Rect.Height <= 0 Then Return Whole
        Return Rectangle.Intersect(Rect, Whole)
    End Function

    ''' <summary>
    ''' Values for the pixels of Area interpolated from the pixels just around it: the mean of the
    ''' linear interpolation between the left and right neighbours and the one between the top and
    ''' bottom neighbours (a side outside the plane is left out).
    ''' </summary>
    Private Function InterpolateArea(ByVal Area As Rectangle, ByVal GetValue As Func(Of Integer, Integer, Double), ByVal Cols As Integer, ByVal Rows As Integer) As Double(,)
        Dim Result(Area.Width - 1, Area.Height - 1) As Double
        Dim L As Integer = Area.Left - 1, R As Integer = Area.Right, T As Integer = Area.Top - 1, B As Integer = Area.Bottom
        For x As Integer = Area.Left To Area.Right - 1
            For y As Integer = Area.Top To Area.Bottom - 1
                Dim Sum As Double = 0, n As Integer = 0
                Dim h As Double = Interp1(L >= 0, R < Cols, If(L >= 0, GetValue(L, y), 0), If(R < Cols, GetValue(R, y), 0), (x - L) / CDbl(R - L), n)
                Dim v As Double = Interp1(T >= 0, B < Rows, If(T >= 0, GetValue(x, T), 0), If(B < Rows, GetValue(x, B), 0), (y - T) / CDbl(B - T), n)
                Result(x - Area.Left, y - Area.Top) = If(n > 0, (h + v) / n, 0)
            Next
        Next
        Return Result
    End Function

    Private Function Interp1(ByVal HasA As Boolean, ByVal HasB As Boolean, ByVal a As Double, ByVal b As Double, ByVal t As Double, ByRef n As Integer) As Double
        If HasA AndAlso HasB Then
            n += 1
            Return a + (b - a) * t
        ElseIf HasA Then
            n += 1
            Return a
        ElseIf HasB Then
            n += 1
            Return b
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Fills Area (clipped to the plane) by interpolation from the surrounding pixels or with 0, as
    ''' RemovalMethod says; None leaves the plane alone.
    ''' </summary>
    Friend Sub RemoveHoles(ByRef Arr(,) As Short, ByVal Area As Rectangle, ByVal RemovalMethod As RemoveHoleMethod)
        If Arr Is Nothing OrElse RemovalMethod = RemoveHoleMethod.None Then Exit Sub
        Dim A(,) As Short = Arr
        Dim Clip As Rectangle = Rectangle.Intersect(Area, New Rectangle(0, 0, A.GetUpperBound(0) + 1, A.GetUpperBound(1) + 1))
        If Clip.Width <= 0 OrElse Clip.Height <= 0 Then Exit Sub
        Dim Values(,) As Double = Nothing
        If RemovalMethod = RemoveHoleMethod.Interpolate Then Values = InterpolateArea(Clip, Function(x, y) A(x, y), A.GetUpperBound(0) + 1, A.GetUpperBound(1) + 1)
        For x As Integer = Clip.Left To Clip.Right - 1
            For y As Integer = Clip.Top To Clip.Bottom - 1
                A(x, y) = If(Values Is Nothing, 0S, ToShort(Values(x - Clip.Left, y - Clip.Top)))
            Next
        Next
    End Sub

    Friend Sub RemoveHoles(ByRef Arr(,) As Single, ByVal Area As Rectangle, ByVal RemovalMethod As RemoveHoleMethod)
        If Arr Is Nothing OrElse RemovalMethod = RemoveHoleMethod.None Then Exit Sub
        Dim A(,) As Single = Arr
        Dim Clip As Rectangle = Rectangle.Intersect(Area, New Rectangle(0, 0, A.GetUpperBound(0) + 1, A.GetUpperBound(1) + 1))
        If Clip.Width <= 0 OrElse Clip.Height <= 0 Then Exit Sub
        Dim Values(,) As Double = Nothing
        If RemovalMethod = RemoveHoleMethod.Interpolate Then Values = InterpolateArea(Clip, Function(x, y) A(x, y), A.GetUpperBound(0) + 1, A.GetUpperBound(1) + 1)
        For x As Integer = Clip.Left To Clip.Right - 1
            For y As Integer = Clip.Top To Clip.Bottom - 1
                A(x, y) = If(Values Is Nothing, 0.0F, CSng(Values(x - Clip.Left, y - Clip.Top)))
            Next
        Next
    End Sub

#End Region


#Region " Colour error "

    ''' <summary>
    ''' Colour error of each block (Params.BlockSize) against Params.CIEReference in the CIE 1976
    ''' u'v' diagram, in units of the tolerance ellipse with semi-axes a and b turned by theta
    ''' (degrees): 1 lies on the ellipse. The result covers Rect (the whole measurement for an
    ''' empty Rect), one pixel a block.
    ''' </summary>
    Friend Function CalcColorErrorImage(ByVal Measurement As Measurement, ByVal Params As ColorErrorParams, ByVal Rect As Rectangle) As RiImage
        Dim PlaneX(,) As Single = Measurement.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX)
        Dim PlaneY(,) As Single = Measurement.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY)
        Dim PlaneZ(,) As Single = Measurement.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ)
        Dim Area As Rectangle = ClipToArray(Rect, PlaneY)
        Dim Block As New Size(Math.Max(1, Params.BlockSize.Width), Math.Max(1, Params.BlockSize.Height))
        Dim Cols As Integer = Math.Max(1, Area.Width \ Block.Width)
        Dim Rows As Integer = Math.Max(1, Area.Height \ Block.Height)
        Dim uRef, vRef As Double
        UVPrime(Params.CIEReference.X, Params.CIEReference.Y, Params.CIEReference.Z, uRef, vRef)
        Dim Theta As Double = Params.theta * Math.PI / 180
        Dim Errors(Cols - 1, Rows - 1) As Single
        For bx As Integer = 0 To Cols - 1
            For by As Integer = 0 To Rows - 1
                Dim sx As Double = 0, sy As Double = 0, sz As Double = 0
                For x As Integer = Area.Left + bx * Block.Width To Math.Min(Area.Left + (bx + 1) * Block.Width, Area.Right) - 1
                    For y As Integer = Area.Top + by * Block.Height To Math.Min(Area.Top + (by + 1) * Block.Height, Area.Bottom) - 1
                        sx += PlaneX(x, y) : sy += PlaneY(x, y) : sz += PlaneZ(x, y)
                    Next
                Next
                Dim u, v As Double
                If UVPrime(sx, sy, sz, u, v) Then
                    Dim du As Double = u - uRef, dv As Double = v - vRef
                    Dim p As Double = (du * Math.Cos(Theta) + dv * Math.Sin(Theta)) / Params.a
                    Dim q As Double = (-du * Math.Sin(Theta) + dv * Math.Cos(Theta)) / Params.b
                    Errors(bx, by) = CSng(Math.Sqrt(p * p + q * q))
                End If
            Next
        Next
        Dim ScaleFactor As Single
        Dim Gray(,) As Short = NormalizeArray(Errors, ScaleFactor)
        Return New RiImage(Gray, ScaleFactor)
    End Function

    Private Function UVPrime(ByVal X As Double, ByVal Y As Double, ByVal Z As Double, ByRef u As Double, ByRef v As Double) As Boolean
        Dim d As Double = X + 15 * Y + 3 * Z
        If d = 0 Then Return False
        u = 4 * X / d
        v = 9 * Y / d
        Return True
    End Function

#End Region

#Region " Line defects "

    Private Function DefectTristimType(ByVal Tris As MeasurementBase.TristimlusType) As TristimType
        Select Case Tris
            Case MeasurementBase.TristimlusType.TrisX
                Return TristimType.X
            Case MeasurementBase.TristimlusType.TrisZ
                Return TristimType.Z
            Case Else
                Return TristimType.Y
        End Select
    End Function

    ''' <summary>
    ''' Mean of each row (Rows True) or column of Plane inside Area.
    ''' </summary>
    Private Function LineMeans(ByVal Plane(,) As Single, ByVal Area As Rectangle, ByVal Rows As Boolean) As Double()
        Dim n As Integer = If(Rows, Area.Height, Area.Width)
        Dim Means(n - 1) As Double
        For i As Integer = 0 To n - 1
            Dim Sum As Double = 0
            If Rows Then
                For x As Integer = Area.Left To Area.Right - 1
                    Sum += Plane(x, Area.Top + i)
                Next
                Means(i) = Sum / Area.Width
            Else
                For y As Integer = Area.Top To Area.Bottom - 1
                    Sum += Plane(Area.Left + i, y)
                Next
                Means(i) = Sum / Area.Height
            End If
        Next
        Return Means
    End Function

    ''' <summary>
    ''' Relative deviation of each line mean from the median of the line means within HalfWindow
    ''' lines on either side (the line itself left out): (mean - median) / median.
    ''' </summary>
    Private Function LineDeviations(ByVal Means() As Double, ByVal HalfWindow As Integer) As Double()
        Dim Dev(Means.Length - 1) As Double
        For i As Integer = 0 To Means.Length - 1
            Dim Neighbours As New List(Of Double)
            For j As Integer = Math.Max(0, i - HalfWindow) To Math.Min(Means.Length - 1, i + HalfWindow)
                If j <> i Then Neighbours.Add(Means(j))
            Next
            If Neighbours.Count = 0 Then Continue For
            Neighbours.Sort()
            Dim Median As Double
            If Neighbours.Count Mod 2 = 1 Then
                Median = Neighbours(Neighbours.Count \ 2)
            Else
                Median = (Neighbours(Neighbours.Count \ 2 - 1) + Neighbours(Neighbours.Count \ 2)) / 2
            End If
            Dev(i) = If(Median <> 0, (Means(i) - Median) / Math.Abs(Median), Means(i) - Median)
        Next
        Return Dev
    End Function

    ''' <summary>
    ''' Turns runs of neighbouring flagged lines into line defects: a run of rows becomes one
    ''' horizontal defect across Area, a run of columns one vertical defect. Value is the largest
    ''' deviation of the run and AvgValue the mean of its line means.
    ''' </summary>
    Private Function CollectLines(ByVal m As MeasurementBase, ByVal Tris As MeasurementBase.TristimlusType, ByVal Area As Rectangle, ByVal Rows As Boolean,
                                  ByVal Flagged() As Boolean, ByVal Dev() As Double, ByVal Means() As Double) As List(Of ROILineDefect)
        Dim Result As New List(Of ROILineDefect)
        Dim i As Integer = 0
        While i < Flagged.Length
            If Not Flagged(i) Then
                i += 1
                Continue While
            End If
            Dim First As Integer = i
            Dim Peak As Double = 0, Sum As Double = 0
            While i < Flagged.Length AndAlso Flagged(i)
                If Math.Abs(Dev(i)) > Math.Abs(Peak) Then Peak = Dev(i)
                Sum += Means(i)
                i += 1
            End While
            Dim Count As Integer = i - First
            Dim R As Rectangle
            If Rows Then
                R = New Rectangle(Area.Left, Area.Top + First, Area.Width, Count)
            Else
                R = New Rectangle(Area.Left + First, Area.Top, Count, Area.Height)
            End If
            Dim d As New ROILineDefect(R, m)
            d.Orientation = If(Rows, ROILineDefect.LineDefectOrientation.Horizontal, ROILineDefect.LineDefectOrientation.Vertical)
            d.TristimulusType = DefectTristimType(Tris)
            d.Value = CSng(Peak)
            d.AvgValue = CSng(Sum / Count)
            d.NumPixels = R.Width * R.Height
            Result.Add(d)
        End While
        Return Result
    End Function

    Private Function FindLines(ByVal m As MeasurementBase, ByVal Tris As MeasurementBase.TristimlusType, ByVal Rows As Boolean, ByVal Bright As Boolean, ByVal Dark As Boolean,
                               ByVal Threshold As Single, ByVal HalfWindow As Integer, ByVal Rect As Rectangle) As List(Of ROILineDefect)
        Dim Plane(,) As Single = m.GetTristimulusArrayF(Tris)
        If Plane Is Nothing Then Return New List(Of ROILineDefect)
        Dim Area As Rectangle = ClipToArray(Rect, Plane)
        Dim Means() As Double = LineMeans(Plane, Area, Rows)
        Dim Dev() As Double = LineDeviations(Means, Math.Max(1, HalfWindow))
        Dim Flagged(Dev.Length - 1) As Boolean
        For i As Integer = 0 To Dev.Length - 1
            Flagged(i) = (Bright AndAlso Dev(i) > Threshold) OrElse (Dark AndAlso Dev(i) < -Threshold)
        Next
        Return CollectLines(m, Tris, Area, Rows, Flagged, Dev, Means)
    End Function

    Private Sub ModeToSides(ByVal Mode As ImageProcessUnSafe.PixelDefectMode, ByRef Bright As Boolean, ByRef Dark As Boolean)
        Bright = Mode <> ImageProcessUnSafe.PixelDefectMode.DarkDefect
        Dark = Mode <> ImageProcessUnSafe.PixelDefectMode.BrightDefect AndAlso Mode <> ImageProcessUnSafe.PixelDefectMode.MarkBrighterThanMedian
    End Sub

    ''' <summary>
    ''' Rows inside Rect whose mean differs from the median of the rows within BlockHeight rows of it
    ''' by more than Threshold (a fraction, 0.05 = 5 %), brighter, darker or either as Mode says.
    ''' </summary>
    Friend Function FindRowDefects(ByVal m As MeasurementBase, ByVal Tris As MeasurementBase.TristimlusType, ByVal Mode As ImageProcessUnSafe.PixelDefectMode,
                                   ByVal Threshold As Single, ByVal BlockHeight As Integer, ByVal Rect As Rectangle) As List(Of ROILineDefect)
        Dim Bright, Dark As Boolean
        ModeToSides(Mode, Bright, Dark)
        Return FindLines(m, Tris, True, Bright, Dark, Threshold, BlockHeight, Rect)
    End Function

    ''' <summary>
    ''' Columns as FindRowDefects does rows, with BlockWidth columns on either side.
    ''' </summary>
    Friend Function FindColDefects(ByVal m As MeasurementBase, ByVal Tris As MeasurementBase.TristimlusType, ByVal Mode As ImageProcessUnSafe.PixelDefectMode,
                                   ByVal Threshold As Single, ByVal BlockWidth As Integer, ByVal Rect As Rectangle) As List(Of ROILineDefect)
        Dim Bright, Dark As Boolean
        ModeToSides(Mode, Bright, Dark)
        Return FindLines(m, Tris, False, Bright, Dark, Threshold, BlockWidth, Rect)
    End Function

    ''' <summary>
    ''' Bright and dark rows, columns or both (LineType) inside Rect, each line compared with the
    ''' median of the two lines on either side.
    ''' </summary>
    Friend Function FindLineDefects(ByVal m As Measurement, ByVal Tris As MeasurementBase.TristimlusType, ByVal LineType As ImageProcess.LineDefectType,
                                    ByVal Threshold As Single, ByVal Rect As Rectangle) As List(Of ROILineDefect)
        Dim Result As New List(Of ROILineDefect)
        If LineType <> ImageProcess.LineDefectType.Column Then Result.AddRange(FindLines(m, Tris, True, True, True, Threshold, 2, Rect))
        If LineType <> ImageProcess.LineDefectType.Row Then Result.AddRange(FindLines(m, Tris, False, True, True, Threshold, 2, Rect))
        Return Result
    End Function

    ''' <summary>
    ''' Lines of a difference image (measurement minus its smooth reference) whose mean magnitude
    ''' exceeds Threshold, in the difference's own units.
    ''' </summary>
    Friend Function FindLineDefects(ByVal m As MeasurementF, ByVal Difference As MeasurementF, ByVal Tris As MeasurementBase.TristimlusType,
                                    ByVal LineType As ImageProcess.LineDefectType, ByVal Threshold As Single) As List(Of ROILineDefect)
        Dim Result As New List(Of ROILineDefect)
        Dim Plane(,) As Single = Difference.GetTristimulusArrayF(Tris)
        If Plane Is Nothing Then Return Result
        Dim Area As New Rectangle(0, 0, Plane.GetUpperBound(0) + 1, Plane.GetUpperBound(1) + 1)
        For Each Rows As Boolean In {True, False}
            If Rows AndAlso LineType = ImageProcess.LineDefectType.Column Then Continue For
            If Not Rows AndAlso LineType = ImageProcess.LineDefectType.Row Then Continue For
            Dim Means() As Double = LineMeans(Plane, Area, Rows)
            Dim Flagged(Means.Length - 1) As Boolean
            For i As Integer = 0 To Means.Length - 1
                Flagged(i) = Math.Abs(Means(i)) > Threshold
            Next
            Result.AddRange(CollectLines(m, Tris, Area, Rows, Flagged, Means, Means))
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Adds to LineDefectList the defects of NewDefectList that do not overlap one already there
    ''' (the same line found in another channel); a list still Nothing takes the new list as it is.
    ''' </summary>
    Friend Sub MergeROILineDefectLists(ByVal NewDefectList As List(Of ROILineDefect), ByRef LineDefectList As List(Of ROILineDefect))
        If NewDefectList Is Nothing Then Exit Sub
        If LineDefectList Is Nothing Then
            LineDefectList = NewDefectList
            Exit Sub
        End If
        Dim Existing As New List(Of ROILineDefect)(LineDefectList)
        For Each d As ROILineDefect In NewDefectList
            If Not Existing.Exists(Function(e) e.Rect.IntersectsWith(d.Rect)) Then LineDefectList.Add(d)
        Next
    End Sub

#End Region

#Region " Camera image handles "

    ''' <summary>
    ''' Hands a gray plane with its image information to the camera image library and returns the
    ''' library's handle in ImagePtr.
    ''' </summary>
    Friend Sub ImageArrayToHandle(ByVal Arr(,) As Short, ByVal ImageInfo As RiImage20NoLead.ImageType, ByRef ImagePtr As Integer)
        RiImage20NoLead.riShortSafeArrayToHandleNew(ImagePtr, ImageInfo, Arr(0, 0))
    End Sub

#End Region

End Module
