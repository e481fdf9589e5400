''' <summary>
''' A general M x N matrix stored as C(row, column) with zero-based indices. C is public, and
''' subclasses replace it whole.
''' </summary>
Public Class RiMatrix
    Const VX As Integer = 0
    Const VY As Integer = 1
    Const VZ As Integer = 2

#Region " Definitions of matrix properties"
    Public C(,) As Double

    ''' <summary>
    ''' The array constructor keeps the array it is given, so the clone is given a copy of C
    ''' and edits to one do not show in the other.
    ''' </summary>
    Public Function Clone() As RiMatrix
        Return New RiMatrix(CType(C.Clone(), Double(,)))
    End Function

#End Region
#Region " Implementation of Operators"

    ''' <summary>
    ''' Elements are compared exactly, with no tolerance. Matrices of different shape are
    ''' unequal, and neither operand may be Nothing.
    ''' </summary>
    Public Shared Operator =(m1 As RiMatrix, m2 As RiMatrix) As Boolean
        If m1.DimensionM <> m2.DimensionM Then Return False
        If m1.DimensionN <> m2.DimensionN Then Return False

        For i As Integer = 0 To m1.DimensionM - 1
            For j As Integer = 0 To m1.DimensionN - 1
                If m1.C(i, j) <> m2.C(i, j) Then Return False
            Next
        Next

        Return True
    End Operator

    Public Shared Operator <>(m1 As RiMatrix, m2 As RiMatrix) As Boolean
        If m1.DimensionM <> m2.DimensionM Then Return True
        If m1.DimensionN <> m2.DimensionN Then Return True

        For i As Integer = 0 To m1.DimensionM - 1
            For j As Integer = 0 To m1.DimensionN - 1
                If m1.C(i, j) <> m2.C(i, j) Then Return True
            Next
        Next

        Return False
    End Operator

#End Region
#Region " Definitions of common matrices"

    ''' <summary>
    ''' Angles in radians about X, Y and Z are read from RotationAngle.C(0), C(1) and C(2). The
    ''' method writes into the existing C, which must be at least 3 x 3. All-zero angles give
    ''' the identity.
    ''' </summary>
    Public Sub CreateRotationMatrix(RotationAngle As Vector)
        C(0, 0) = System.Math.Cos(RotationAngle.C(2)) * System.Math.Cos(RotationAngle.C(1))
        C(0, 1) = System.Math.Sin(RotationAngle.C(2)) * System.Math.Cos(RotationAngle.C(1))
        C(0, 2) = System.Math.Sin(RotationAngle.C(1))
        C(1, 0) = System.Math.Cos(RotationAngle.C(2)) * System.Math.Sin(RotationAngle.C(0)) * System.Math.Sin(RotationAngle.C(1)) - System.Math.Sin(RotationAngle.C(2)) * System.Math.Cos(RotationAngle.C(0))
        C(1, 1) = System.Math.Sin(RotationAngle.C(2)) * System.Math.Sin(RotationAngle.C(0)) * System.Math.Sin(RotationAngle.C(1)) + System.Math.Cos(RotationAngle.C(2)) * System.Math.Cos(RotationAngle.C(0))
        C(1, 2) = -System.Math.Sin(RotationAngle.C(0)) * System.Math.Cos(RotationAngle.C(1))
        C(2, 0) = -System.Math.Cos(RotationAngle.C(2)) * System.Math.Cos(RotationAngle.C(0)) * System.Math.Sin(RotationAngle.C(1)) - System.Math.Sin(RotationAngle.C(2)) * System.Math.Sin(RotationAngle.C(0))
        C(2, 1) = -System.Math.Sin(RotationAngle.C(2)) * System.Math.Sin(RotationAngle.C(1)) * System.Math.Cos(RotationAngle.C(0)) + System.Math.Cos(RotationAngle.C(2)) * System.Math.Sin(RotationAngle.C(0))
        C(2, 2) = System.Math.Cos(RotationAngle.C(0)) * System.Math.Cos(RotationAngle.C(1))
    End Sub

    ''' <summary>
    ''' Returns dimension of matrix
    ''' </summary>
    ''' <returns>Number of dimensions</returns>
    Public ReadOnly Property DimensionN() As Integer
        Get
            ' This is the column count; DimensionM below is the row count.
            Return C.GetUpperBound(1) + 1
        End Get
    End Property
    Public ReadOnly Property DimensionM() As Integer
        Get
            Return C.GetUpperBound(0) + 1
        End Get
    End Property
    Public Shared Operator *(A As RiMatrix, B As RiMatrix) As RiMatrix
        ' Matric multiplication c_im = sum_j a_ij * b_jm
        ' A as ixj, B as jxm, result is ixm
        If A.DimensionN <> B.DimensionM Then Return Nothing
        ' The new matrix starts at zero, so the products can be summed in place. Example: 2 x
        ' 3 times 3 x 4 gives 2 x 4.
        Dim C As New RiMatrix(A.DimensionM, B.DimensionN)

        For i As Integer = 0 To A.DimensionM - 1
            For m As Integer = 0 To B.DimensionN - 1
                For j As Integer = 0 To A.DimensionN - 1
                    C.C(i, m) = C.C(i, m) + (A.C(i, j) * B.C(j, m))
                Next
            Next
        Next

        Return C
    End Operator

    ''' <summary>
    ''' Creates a rotation matrix
    ''' </summary>
    ''' <param name="RotationAngle">The rotation angle given in radians. Rotation around x, y and z axis.</param>
    Public Sub New(RotationAngle As Vector)
        ' C must exist before CreateRotationMatrix writes into it.
        ReDim C(2, 2)
        Call CreateRotationMatrix(RotationAngle)
    End Sub

    ''' <summary>
    ''' Create a matrix of size i,j
    ''' </summary>
    ''' <param name="DimensionM"></param>
    ''' <param name="DimensionN"></param>
    ''' <remarks></remarks>
    Public Sub New(DimensionM As Integer, DimensionN As Integer)
        ReDim C(DimensionM - 1, DimensionN - 1)
    End Sub

    ''' <summary>
    ''' Contructor for an empty unit matrix
    ''' </summary>
    Public Sub New()
        ' This 3 x 3 identity is also the starting matrix for subclasses that call no other
        ' base constructor.
        ReDim C(2, 2)
        C(0, 0) = 1
        C(1, 1) = 1
        C(2, 2) = 1
    End Sub

    ''' <summary>
    ''' Contructor for defined matrix
    ''' </summary>
    ''' <param name="Arr">Creates a matrix with elements defined in an array.
    ''' </param>
    Public Sub New(Arr(,) As Double)
        ReDim C(Arr.GetUpperBound(0), Arr.GetUpperBound(1))
        ' The ReDim above is discarded. C becomes the caller's array itself, so later changes
        ' to Arr change this matrix.
        C = Arr
    End Sub

    Public Sub New(Arr(,) As Single)
        ' Unlike the Double overload, this copies each element into new storage.
        ReDim C(Arr.GetUpperBound(0), Arr.GetUpperBound(1))
        For i_m As Integer = 0 To Arr.GetUpperBound(0)
            For j_m As Integer = 0 To Arr.GetUpperBound(1)
                C(i_m, j_m) = Arr(i_m, j_m)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Matrix solve
    ''' 
    ''' Solves the set of n linear equations 
    ''' AX= B 
    ''' Here a is input, not as the matrix A but rather as its LU decomposition, determined by the routine ludcmp. index is input as the
    ''' permutation vector returned by ludcmp. b is input as the right hand side vector B, and
    ''' returns with the solution vector X. a, n, and index are not modified by this routine
    ''' and can be used for successive calls with different right-hand sides b. This routine is
    ''' also efficient for plain matrix inversion (see Ref 1).
    ''' </summary>
    ''' <param name="a"></param>
    ''' <param name="n"></param>
    ''' <param name="index"></param>
    ''' <param name="b"></param>
    ''' <remarks></remarks>
    Private Sub Matlub(a(,) As Double, n As Integer, ByRef index() As Integer, ByRef b() As Double)
        ' Works on indices 1..n. index must come from Matlud on the same a, and b is
        ' overwritten with the solution.
        Dim sum As Double
        Dim ii As Integer = 0
        Dim ip As Integer
        Dim j As Integer
        Dim i As Integer
        For i = 1 To n
            ip = index(i)
            sum = b(ip)
            b(ip) = b(i)
            ' ii marks the first nonzero entry of b. Before it every sum is zero, so the
            ' subtraction loop starts there.
            If ii <> 0 Then
                For j = ii To i - 1
                    sum = sum - a(i, j) * b(j)
                Next j
            ElseIf (sum <> 0) Then
                ii = i
            End If
            b(i) = sum
        Next i
        ' This is back substitution, and it divides by each a(i, i).
        For i = n To 1 Step -1
            sum = b(i)
            If i < n Then
                For j = i + 1 To n
                    sum = sum - a(i, j) * b(j)
                Next j
            End If
            b(i) = sum / a(i, i)
        Next i
    End Sub

    ''' <summary>
    ''' LU decomposition
    ''' 
    ''' Given a matrix a(1:n, 1:n), with physical dimension np by np, this routine replaces it 
    ''' by the LU decomposition of a rowwise permutation of itself. a and n are input. a is output, 
    ''' arranged as in equation (2.3.14) above; index(1:n) is an output vector that records 
    ''' the row permutation effected by the partial pivoting; d is output as +/- 1 depending 
    ''' on whether the number of row interchanges was even or odd, respectively. This routine 
    ''' is used in combination with lubksb to solve linear equations or invert a matrix 
    ''' (see reference)
    ''' </summary>
    ''' <param name="a"></param>
    ''' <param name="n"></param>
    ''' <param name="index"></param>
    ''' <param name="d"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Matlud(ByRef a(,) As Double, n As Integer, ByRef index() As Integer, ByRef d As Double) As Boolean
        ' Replaces a(1..n, 1..n) in place by its combined L and U factors, and index(j)
        ' records the row swapped into row j. Returns False for an all-zero row or a zero
        ' pivot before the last column.
        Dim TINY As Double = 1.0E-20
        Dim sum As Double
        Dim dum As Double
        Dim big As Double
        Dim LoopIndex As Integer
        Dim k As Integer
        Dim imax As Integer
        Dim i As Integer
        Dim j As Integer
        ' vv(i) holds 1 / (largest magnitude in row i), so pivot candidates are compared as if
        ' each row were scaled to 1.
        Dim vv(n) As Double
        d = 1.0#
        For i = 1 To n
            big = 0.0#
            For j = 1 To n
                If Math.Abs(a(i, j)) > big Then big = Math.Abs(a(i, j))
            Next j
            If big = 0.0 Then Return False
            ' No nonzero largest element.
            vv(i) = 1.0# / big
            ' Save the scaling.
        Next i
        For j = 1 To n
            If j > 1 Then
                For i = 1 To j - 1
                    sum = a(i, j)
                    If i > 1 Then
                        ' Row 0 and column 0 of the array built by Inverse stay zero, so the k
                        ' = 0 terms add nothing.
                        For k = 0 To i - 1
                            sum = sum - a(i, k) * a(k, j)
                        Next k
                        a(i, j) = sum
                    End If
                Next i
            End If
            big = 0.0#
            For i = j To n
                sum = a(i, j)
                If j > 1 Then
                    For k = 0 To j - 1
                        sum = sum - a(i, k) * a(k, j)
                    Next k
                    a(i, j) = sum
                End If
                dum = vv(i) * Math.Abs(sum)
                ' Because the test is >=, a tie goes to the later row.
                If dum >= big Then
                    imax = i
                    big = dum
                End If
            Next i
            If j <> imax Then
                For k = 1 To n
                    'we interchange rows
                    dum = a(imax, k)
                    a(imax, k) = a(j, k)
                    a(j, k) = dum
                Next k
                d = -d
                ' ...and change the parity of d.
                vv(imax) = vv(j)
                ' Also interchange the scale factor.
            End If
            index(j) = imax
            If j <> n Then
                If a(j, j) = 0.0# Then
                    a(j, j) = TINY
                    Return False
                End If
                ' If the pivot element is zero the matrix is singular (at least to the precision of the algorithm).
                ' For some applications on singular matrices,
                ' it is desirable to substitute TINY for zero.
                dum = 1.0# / a(j, j)
                ' Divide by the pivot element.
                For i = j + 1 To n
                    a(i, j) = a(i, j) * dum
                Next i
            End If
        Next j
        ' A zero last pivot is only replaced, so the call still returns True and the inverse
        ' gets entries of order 1e20.
        If a(n, n) = 0.0# Then a(n, n) = TINY
        ' Finally, if the last diagonal element is zero, it can be replaced by TINY
        Return True
    End Function

    ''' <summary>
    ''' Returns the inverse of the matrix
    ''' </summary>
    ''' <returns>An inverted matrix</returns>
    ''' <remarks></remarks>
    Public Function Inverse() As RiMatrix
        ' A non-square matrix returns Nothing. Sizes 1 to 3 use closed forms and larger sizes
        ' use LU decomposition.
        Dim d As Double
        Dim Dimension As Integer = DimensionN
        If DimensionN <> DimensionM Then Return Nothing
        Select Case Dimension
            Case 1
                Dim iC(0, 0) As Double
                ' A zero element gives an infinite entry rather than Nothing.
                iC(0, 0) = 1 / C(0, 0)
                Return New RiMatrix(iC)
            Case 2
                Dim iC(,) As Double = Get2x2Inverse(C)
                If iC Is Nothing Then Return Nothing
                Return New RiMatrix(iC)
            Case 3
                Dim iC(,) As Double = Get3x3Inverse(C)
                If iC Is Nothing Then Return Nothing
                Return New RiMatrix(iC)
        End Select

        Dim Y(Dimension - 1, Dimension - 1) As Double
        Dim index() As Integer
        ' index and b get Dimension + 1 slots so the LU routines can use indices 1..Dimension.
        ReDim index(Dimension)
        Dim b() As Double
        ReDim b(Dimension)

        For j_m As Integer = 0 To Dimension - 1
            For k_m As Integer = 0 To Dimension - 1
                Y(j_m, k_m) = 0.0
            Next
            Y(j_m, j_m) = 1.0
        Next

        ' Make a copy of the Matrix
        Dim a(Dimension, Dimension) As Double
        ' The copy is shifted by one, so row and column 0 are unused padding.
        For i_m As Integer = 1 To Dimension
            For j_m As Integer = 1 To Dimension
                a(i_m, j_m) = CType(C(i_m - 1, j_m - 1), Double)
            Next
        Next

        ' A zero row or a zero pivot before the last column makes the inverse Nothing.
        If Not Matlud(a, Dimension, index, d) Then Return Nothing


        For j_m As Integer = 1 To Dimension
            ' Column j of the identity is the right-hand side, and its solution is column j of
            ' the inverse.
            For i_m As Integer = 1 To Dimension : b(i_m) = CType(Y(i_m - 1, j_m - 1), Double) : Next
            Call Matlub(a, Dimension, index, b)
            For i_m As Integer = 1 To Dimension : Y(i_m - 1, j_m - 1) = CType(b(i_m), Double) : Next
        Next

        Return New RiMatrix(Y)
    End Function

    ''' <summary>
    ''' Computes the adjugate divided by the determinant, and only an exactly zero determinant
    ''' returns Nothing. Example: ((1,2),(3,4)) has det -2 and inverse ((-2,1),(1.5,-0.5)).
    ''' </summary>
    Private Function Get2x2Inverse(ByRef A(,) As Double) As Double(,)

        If A.GetUpperBound(0) <> 1 Or A.GetUpperBound(1) <> 1 Then Return Nothing
        Dim det As Double = (A(0, 0) * A(1, 1) - A(1, 0) * A(0, 1))
        If det = 0 Then Return Nothing
        Dim rdet As Double = 1 / det
        Dim I(1, 1) As Double
        I(0, 0) = rdet * A(1, 1)
        I(0, 1) = -rdet * A(0, 1)
        I(1, 0) = -rdet * A(1, 0)
        I(1, 1) = rdet * A(0, 0)

        Return I
    End Function

    ''' <summary>
    ''' The determinant is expanded along the first row. Each entry is a transposed cofactor
    ''' times 1/det, and only an exactly zero determinant returns Nothing.
    ''' </summary>
    Private Function Get3x3Inverse(ByRef A(,) As Double) As Double(,)

        If A.GetUpperBound(0) <> 2 Or A.GetUpperBound(1) <> 2 Then Return Nothing
        Dim det As Double = A(0, 0) * (A(1, 1) * A(2, 2) - A(1, 2) * A(2, 1)) - _
            A(0, 1) * (A(1, 0) * A(2, 2) - A(1, 2) * A(2, 0)) + _
            A(0, 2) * (A(1, 0) * A(2, 1) - A(1, 1) * A(2, 0))

        If det = 0 Then Return Nothing
        Dim rdet As Double = 1 / det
        Dim I(2, 2) As Double
        I(0, 0) = rdet * (A(1, 1) * A(2, 2) - A(1, 2) * A(2, 1))
        I(0, 1) = rdet * (A(0, 2) * A(2, 1) - A(0, 1) * A(2, 2))
        I(0, 2) = rdet * (A(0, 1) * A(1, 2) - A(0, 2) * A(1, 1))
        I(1, 0) = rdet * (A(1, 2) * A(2, 0) - A(1, 0) * A(2, 2))
        I(1, 1) = rdet * (A(0, 0) * A(2, 2) - A(0, 2) * A(2, 0))
        I(1, 2) = rdet * (A(0, 2) * A(1, 0) - A(0, 0) * A(1, 2))
        I(2, 0) = rdet * (A(1, 0) * A(2, 1) - A(1, 1) * A(2, 0))
        I(2, 1) = rdet * (A(0, 1) * A(2, 0) - A(0, 0) * A(2, 1))
        I(2, 2) = rdet * (A(0, 0) * A(1, 1) - A(0, 1) * A(1, 0))

        Return I
    End Function

    ''' <summary>
    ''' A size below 1 returns Nothing.
    ''' </summary>
    Public Shared Function Identity(Dimension As Integer) As RiMatrix
        If Dimension < 1 Then Return Nothing
        Dim I(Dimension - 1, Dimension - 1) As Double
        For i_m = 0 To Dimension - 1
            I(i_m, i_m) = 1
        Next
        Return New RiMatrix(I)
    End Function

    ''' <summary>
    ''' Rounds matrix elements.
    ''' </summary>
    Public Function Round(Optional NumDecimalPlaces As Integer = 0) As RiMatrix
        ' Returns a new matrix and leaves this one unchanged.
        Dim Rounded(DimensionM - 1, DimensionN - 1) As Double

        ' Make a copy of the Matrix
        For i_m = 0 To DimensionM - 1
            For j_m = 0 To DimensionN - 1
                ' Halves round to even, so 2.5 becomes 2. A NumDecimalPlaces outside 0..15
                ' throws ArgumentOutOfRangeException.
                Rounded(i_m, j_m) = System.Math.Round(C(i_m, j_m), NumDecimalPlaces)
            Next
        Next

        Dim R As New RiMatrix(Rounded)
        Return R

    End Function
#End Region

End Class
