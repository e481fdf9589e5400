Imports VB = Microsoft.VisualBasic
Public Class CurveFit
    'For bezier curve section, see 
    'http://us-tech.wustl.edu/Manuals/Interpolation%20manual.pdf
    'http://www.intmath.com/differentiation-applications/5-curve-sketching.php

    Private Structure DataPoint
        Dim X As Double
        Dim Y As Double
    End Structure
    ''' <summary>
    ''' Returns in Y the Bezier-interpolated value at X. xa and ya are 1-based, xa ascending, with
    ''' at least three points. X must lie from xa(1) to xa(UBound(xa)) so the search lands on xi
    ''' &gt;= 1.
    ''' </summary>
    Sub InterpolateBez1(ByRef xa() As Double, ByRef ya() As Double, ByVal X As Double, _
                        ByRef Y As Double, Optional ByRef SmoothFactor As Single = (1.0 / 3), _
                        Optional ByRef Accuracy As Single = 0.001)
        Dim xnHigh, xnLow As Integer
        Dim xi As Int16
        Dim a, d, v1, v1abs, v2, v2abs As DataPoint

        'compute bezier control points
        xnLow = UBound(xa)
        ' Bisection despite the names: xnLow is the upper bracket and xnHigh the lower, ending
        ' with xa(xnHigh) <= X < xa(xnLow).
        Do While (xnLow - xnHigh) > 1
            ' Int16 conversion rounds half to even (2.5 to 2, 3.5 to 4), but the midpoint still
            ' falls strictly between brackets that differ by more than one.
            xi = ((xnLow + xnHigh) / 2)
            If xa(xi) > X Then
                xnLow = xi
            Else
                xnHigh = xi
            End If
        Loop
        xi = xnHigh
        a.X = xa(xi)
        a.Y = ya(xi)
        d.X = xa(xi + 1)
        d.Y = ya(xi + 1)
        ' The tangent at a spans the previous to the next point, and the tangent at d spans a to
        ' the point after d. The first and last intervals use one-sided chords instead.
        If xi = 1 Then
            v1.X = xa(xi + 1) - xa(xi)
            v1.Y = (ya(xi + 1) - ya(xi))
            v2.X = (xa(xi + 2) - xa(xi))
            v2.Y = (ya(xi + 2) - ya(xi))
        ElseIf xi = (UBound(xa) - 1) Then
            v1.X = (xa(xi + 1) - xa(xi - 1))
            v1.Y = (ya(xi + 1) - ya(xi - 1))
            v2.X = (xa(xi + 1) - xa(xi))
            v2.Y = (ya(xi + 1) - ya(xi))
        Else
            v1.X = (xa(xi + 1) - xa(xi - 1))
            v1.Y = (ya(xi + 1) - ya(xi - 1))
            v2.X = (xa(xi + 2) - xa(xi))
            v2.Y = (ya(xi + 2) - ya(xi))
        End If


        'scale vectors to length of x difference
        v1abs.X = Math.Sqrt((d.X - a.X) ^ 2 + (d.Y - a.Y) ^ 2)
        ' Handle length is the chord length |d - a| (held in v1abs.X) times SmoothFactor. For
        ' example, a=(0,0), d=(3,4) and SmoothFactor 1/3 give handles of length 5/3. A zero-length
        ' tangent stays zero.
        v1abs.Y = Math.Sqrt((v1.X) ^ 2 + (v1.Y) ^ 2)
        If v1abs.Y <> 0 Then
            v1.X = ((v1.X * v1abs.X * SmoothFactor) / v1abs.Y)
            v1.Y = ((v1.Y * v1abs.X * SmoothFactor) / v1abs.Y)
        End If
        v2abs.X = Math.Sqrt((v2.X) ^ 2 + (v2.Y) ^ 2)
        If v2abs.X <> 0 Then
            ' Negated so the control point d + v2 lies back toward a.
            v2.X = ((-v2.X * v1abs.X * SmoothFactor) / v2abs.X)
            v2.Y = ((-v2.Y * v1abs.X * SmoothFactor) / v2abs.X)
        Else '       (v2abs = 0.0)
            v2.X = -v2.X
            v2.Y = -v2.Y
        End If

        Call BezInt(a, v1, v2, d, Accuracy, X, Y)
    End Sub

    ''' <summary>
    ''' Fills yaInt at every integer x from xa(1) to xa(NbrPoints), indexed by the x value itself.
    ''' yaInt is resized to xa(NbrPoints), and entries below xa(1) stay 0. x values must fit in
    ''' Int16, and NbrPoints must be at least 3.
    ''' </summary>
    Sub InterpolateBezInteger(ByRef xa() As Int32, ByRef ya() As Double, ByRef yaInt() As Double, _
                              ByVal SmoothFactor As Single, ByVal NbrPoints As Int16)
        Dim XiBz As Int16
        Dim a, d, v1, v1abs, v2, v2abs As DataPoint
        Dim XValue As Int16, IntVal As Double

        'compute bezier control points

        ReDim yaInt(xa(NbrPoints))
        For xiBz = 1 To NbrPoints - 1

            a.X = xa(xiBz)
            a.Y = ya(xiBz)
            d.X = xa(xiBz + 1)
            d.Y = ya(xiBz + 1)
            If xiBz = 1 Then
                v1.X = xa(xiBz + 1) - xa(xiBz)
                v1.Y = (ya(xiBz + 1) - ya(xiBz))
                v2.X = (xa(xiBz + 2) - xa(xiBz))
                v2.Y = (ya(xiBz + 2) - ya(xiBz))
            ElseIf xiBz = (NbrPoints - 1) Then
                v1.X = (xa(xiBz + 1) - xa(xiBz - 1))
                v1.Y = (ya(xiBz + 1) - ya(xiBz - 1))
                v2.X = (xa(xiBz + 1) - xa(xiBz))
                v2.Y = (ya(xiBz + 1) - ya(xiBz))
            Else
                v1.X = (xa(xiBz + 1) - xa(xiBz - 1))
                v1.Y = (ya(xiBz + 1) - ya(xiBz - 1))
                v2.X = (xa(xiBz + 2) - xa(xiBz))
                v2.Y = (ya(xiBz + 2) - ya(xiBz))
            End If


            'scale vectors to length of x difference
            v1abs.X = Math.Sqrt((d.X - a.X) ^ 2 + (d.Y - a.Y) ^ 2)
            v1abs.Y = Math.Sqrt((v1.X) ^ 2 + (v1.Y) ^ 2)
            If v1abs.Y <> 0 Then
                v1.X = ((v1.X * v1abs.X * SmoothFactor) / v1abs.Y)
                v1.Y = ((v1.Y * v1abs.X * SmoothFactor) / v1abs.Y)
            End If
            v2abs.X = Math.Sqrt((v2.X) ^ 2 + (v2.Y) ^ 2)
            If v2abs.X <> 0 Then
                v2.X = ((-v2.X * v1abs.X * SmoothFactor) / v2abs.X)
                v2.Y = ((-v2.Y * v1abs.X * SmoothFactor) / v2abs.X)
            Else '       (v2abs = 0.0)
                v2.X = -v2.X
                v2.Y = -v2.Y
            End If

            ' A knot shared by two intervals is written twice; the later interval's value is kept.
            For XValue = a.X To d.X
                Call BezInt(a, v1, v2, d, 0.01, XValue, IntVal)
                yaInt(XValue) = IntVal
            Next XValue

        Next xiBz
    End Sub

    ''' <summary>
    ''' Bisects t in [0,1] until the cubic Bezier's x(t) is within Accuracy of X, then returns y(t).
    ''' There is no iteration limit, so the loop ends only if X lies between a.X and d.X and x(t)
    ''' rises with t.
    ''' </summary>
    Private Sub BezInt(ByRef a As DataPoint, ByRef v1 As DataPoint, ByRef v2 As DataPoint, _
                       ByRef d As DataPoint, ByVal Accuracy As Single, ByVal X As Double, _
                       ByRef Y As Double)
        Dim b As DataPoint, c As DataPoint
        Dim t, tLow, tHigh, dtHigh, dtLow As Double

        'compute bezier control points
        tLow = 0.0
        tHigh = 1.0
        ' b is a offset by the start handle; c is d offset by the end handle.
        b.X = a.X + v1.X
        b.Y = a.Y + v1.Y
        c.X = d.X + v2.X
        c.Y = d.Y + v2.Y
        Do
            t = tLow + 0.5 * (tHigh - tLow)
            dtLow = 1.0 - t
            ' Here dtHigh is x(t) and dtLow is 1 - t.
            dtHigh = a.X * dtLow ^ 3 + 3 * b.X * dtLow ^ 2 * t _
            + 3 * c.X * dtLow * t ^ 2 + d.X * t ^ 3
            If dtHigh > X Then
                tHigh = t
            Else
                tLow = t
            End If
        Loop While Math.Abs(X - dtHigh) >= Accuracy
        Y = a.Y * dtLow ^ 3 + 3 * b.Y * dtLow ^ 2 * t + 3 * c.Y _
                           * dtLow * t ^ 2 + d.Y * t ^ 3
    End Sub


  
#Region " Polynomial LeastSquares Fit "
    ''' <summary>
    ''' Points are 1-based, up to the smaller UBound of X and Y. C(j) is the coefficient of x^j for
    ''' j = 0..m. Returns 0, or -1 after a message box. The fit needs at least m+1 distinct x
    ''' values.
    ''' </summary>
    Public Function PolynomialLeastSquaresFit(ByRef X() As Double, ByRef Y() As Double, _
                                   ByVal m As Int16, ByRef C() As Double) As Integer
        'fits data to polynomial of degree m
        'if error; returns -1 otherwise returns 0
        'inputs: X,Y,m
        'outputs: C
        'from Pg 245, Numerical Recipes, Using Visual Basic, Volume 3

        On Error GoTo ErrHand
        Dim n As Int16
        Dim NbrPoints As Int16


        'i is the column, j is the row

        Dim i, j As Int16
        Dim ata(,) As Double
        Dim atai(,) As Double


        'Get number of points
        NbrPoints = UBound(X)
        If (UBound(Y) < NbrPoints) Then
            NbrPoints = UBound(Y)
        End If

        '
        'fill ATA
        '
        ReDim ata(m + 1, m + 1)
        Dim tmp(2 * m) As Double
        ' tmp(i) is the sum of x^i. X(n)^0 is 1 even for x = 0, so tmp(0) counts the points.
        For n = 1 To NbrPoints
            For i = 0 To 2 * m
                tmp(i) = tmp(i) + X(n) ^ i
            Next i
        Next n
        ' The normal matrix is ata(i,j) = sum of x^(i+j-2). For example, m = 1 with x = 1,2,3
        ' gives tmp = 3,6,14 and ata = [[3,6],[6,14]].
        For j = 1 To m + 1
            For i = 1 To m + 1
                ata(i, j) = tmp(i - 1 + (j - 1))
            Next i
        Next j

        '
        'invert ata
        '
        ReDim atai(m + 1, m + 1)
        Call MATRIX.MatInvDbl(ata, atai, m + 1)

        '
        'fill Aty
        '
        Dim aty(m + 1, 1) As Double
        For n = 1 To NbrPoints
            For j = 1 To m + 1
                aty(j, 1) = aty(j, 1) + X(n) ^ (j - 1) * Y(n)
            Next
        Next
        '
        'solve for coefficients
        '
        Dim acoeff(m + 1, 1) As Double
        Call MATRIX.MatPrdDbl(atai, aty, acoeff, m + 1, m + 1, 1)


        ' C is replaced: 0-based, length m+1.
        ReDim C(m)
        For j = 0 To m
            C(j) = acoeff(j + 1, 1)
        Next j

        PolynomialLeastSquaresFit = 0
        Exit Function
ErrHand:
        Resume ErrMsg
ErrMsg:
        MsgBox("Problem with PolynomialLeastSquaresFit", MsgBoxStyle.OkOnly)
        PolynomialLeastSquaresFit = -1

    End Function

    ''' <summary>
    ''' Neville interpolation through xa(1..N), ya(1..N) at X. Y is the value and dy the last
    ''' correction, an error estimate. Returns 0, or -2 after a message box.
    ''' </summary>
    Public Function polint(ByRef xa() As Double, ByRef ya() As Double, ByVal N As Short, _
                           ByVal X As Double, ByRef Y As Double, ByRef dy As Double) As Integer
       
        On Error GoTo ErrHand

        Dim c(N) As Double, d(N) As Double, dif As Double, dift As Double, ho As Double, _
            hp As Double, w As Double
        Dim i, m, ns As Short
        Dim dtemp As Double

        ' Starts from the tabulated point nearest X; ties keep the lower index.
        ns = 1
        dif = Math.Abs(X - xa(1))
        For i = 1 To N
            dift = Math.Abs(X - xa(i))
            If (dift < dif) Then
                ns = i
                dif = dift
            End If
            c(i) = ya(i)
            d(i) = ya(i)
        Next i
        Y = ya(ns)
        ' ns becomes the offset into c and d of the current tableau position.
        ns = ns - 1
        For m = 1 To N - 1
            For i = 1 To N - m
                ho = xa(i) - X
                hp = xa(i + m) - X
                dtemp = c(i + 1) - d(i)
                w = ho - hp
                ' Zero only when two xa values are equal.
                If (w = 0) Then
                    MsgBox("Failure in polint.")
                    polint = -2
                    Exit Function
                End If
                w = dtemp / w
                d(i) = hp * w
                c(i) = ho * w
            Next i
            ' Picks the correction that keeps the path through the tableau centred on the nearest
            ' point.
            If (2 * ns < N - m) Then
                dy = c(ns + 1)
            Else
                dy = d(ns)
                ns = ns - 1
            End If
            Y = Y + dy
        Next m
        polint = 0
        Exit Function

ErrHand:
        Resume ErrMsg
ErrMsg:
        MsgBox("Problem with polynomial interpolation.", MsgBoxStyle.OkOnly)
        polint = -2
        Exit Function
    End Function
    ''' <summary>
    ''' Coefficients go in C(1..np) in wrap-around order. For example, np = 5 and nl = nr = 2 put
    ''' offsets 0,1,2 at C(1),C(5),C(4) and offsets -1,-2 at C(2),C(3). Returns -2 on bad arguments
    ''' and -1 on a runtime error, each after a message box.
    ''' </summary>
    Public Function savgol(ByRef C() As Double, ByVal np As Short, ByVal nl As Short, _
                    ByVal nr As Short, ByVal ld As Short, ByVal m As Short) As Integer
        '   savgol.vb - translation of savgol.c using VB
        '
        'Description:
        'Returns in c(np), in wrap-around order 
        'consistent with the argument respond to the Fortran routine,
        'a set of Savitzky-Golay filter coefficients.
        '   nl is the number of leftpoints
        'nr is the number of rightpoints to be used.
        'ld is the order of the derivative desired (e.g. ld = 0 for smoothed function)
        'm is the order of the smoothing polynomial, also equal to the highest
        'conserved moment; usually m = 2 or m = 4.
    
        'Note: filter coefficients are set here for m = 2 to 6.  M above 6 will cause no action.

        'Inputs: nl, nr, np, Outputs: C

        'From: Numerical Recipes, Using VB, V3

        Dim d As Double, ff As Double, sum As Double
        Dim indx(7) As Short
        Dim ja(7, 7) As Double
        Dim b(7) As Double
        Dim j, k, imj, mm As Short
        Dim j1 As Double
        On Error GoTo er1

        ReDim C(np)
        ' np must cover the window, which keeps (np - k) Mod np below non-negative.
        If ((np < nl + nr + 1) Or (nl < 0) Or (nr < 0) Or (ld > m) Or (m > 6) Or (nl + nr < m)) Then
            MsgBox("Bad arguments in savgol.")
            savgol = -2
            Exit Function

        End If
        ' Moment sums of j^k over j = -nl..nr. The j = 0 term adds 1 only for k = 0.
        For k = 0 To 2 * m
            sum = 0.0
            If (k = 0) Then
                sum = 1.0
            End If
            For j = 1 To nr
                sum = sum + (j ^ k)
            Next j

            For j = 1 To nl
                sum = sum + ((-j) ^ k)
            Next j

            If (k < (2 * m - k)) Then
                imj = k
            Else
                imj = (2 * m - k)
            End If
            For mm = (-imj) To imj Step 2
                ' Each sum goes on the anti-diagonal where row + column - 2 = k, giving a
                ' symmetric normal matrix. ja holds at most 7 rows.
                ja(1 + (k + mm) \ 2, 1 + (k - mm) \ 2) = sum
            Next mm
        Next k

        If ludcmp(ja, m + 1, 7, indx, d) <> 0 Then GoTo er2

        For j = 1 To m + 1
            b(j) = 0.0
        Next j

        ' Solving with unit vector e(ld+1) yields column ld+1 of the inverse normal matrix.
        b(ld + 1) = 1.0

        If lubksb(ja, m + 1, 7, indx, b) <> 0 Then GoTo er2

        For ff = 1 To np
            C(ff) = 0.0
        Next ff

        For k = (-nl) To nr
            ' The coefficient for offset k is that solution's polynomial evaluated at k.
            sum = b(1)
            j1 = 1
            For j = 1 To m
                j1 = j1 * k
                sum = sum + (b(j + 1) * j1)
            Next j

            ff = (((np - k) Mod np) + 1)
            C(ff) = sum
        Next k

        savgol = 0
        Exit Function


er1:    Resume er2
er2:    MsgBox("problem with savgol.", MsgBoxStyle.OkOnly)
        savgol = -1
        Exit Function

    End Function


    ''' <summary>
    ''' Crout LU with implicit partial pivoting, in place: L below the diagonal (unit diagonal
    ''' implied), U on and above it. d is +1 or -1 by swap parity, so the determinant is d times the
    ''' diagonal product. N is at most 500 because of vv. Returns 0, -2 for an all-zero row, or -1
    ''' on a runtime error.
    ''' </summary>
    Public Function ludcmp(ByRef a(,) As Double, ByVal N As Short, ByVal np As Short, ByRef indx() As Short, _
                ByRef d As Double) As Integer
        
        'ludcmcomp.vb - translation of ludcmp.c using VB

        'Given a matrix a(1..N, 1..N), with physical dimension np by np, this 
        'routine returns a rowwise permutation of itself in LU form)
        'input: a, N, np, d outputs: a, indx, d

        'note: the a() matrix must be assigned; maximum size is (500 x 500)

        'from pg 40, Numerical Recipes Using VB, V3

        On Error GoTo er1
        Dim k As Double
        Dim i, imax, j As Short
        Dim big As Double, dum As Double, sum As Double
        Dim vv(500) As Double

        d = 1.0#

        For i = 1 To N

            big = 0.0#

            For j = 1 To N

                If (Math.Abs(a(i, j)) > big) Then

                    big = Math.Abs(a(i, j))

                End If

            Next j

            If (big = 0#) Then
                MsgBox("Singular matrix in ludcmp.")
                ludcmp = -2
                Exit Function
            End If

            ' Pivots are compared relative to each row's largest element.
            vv(i) = 1.0 / big
        Next i

        For j = 1 To N

            For i = 1 To j - 1

                sum = a(i, j)

                For k = 1 To i - 1
                    sum = sum - (a(i, k) * a(k, j))
                Next k

                a(i, j) = sum

            Next i

            big = 0.0#

            For i = j To N
                sum = a(i, j)

                For k = 1 To j - 1
                    sum = sum - (a(i, k) * a(k, j))

                Next k

                a(i, j) = sum
                dum = vv(i) * Math.Abs(sum)

                ' Using >= with big starting at 0 makes sure imax is set even when every candidate
                ' is zero.
                If (dum >= big) Then
                    imax = i
                    big = dum
                End If

            Next i

            If (j <> imax) Then

                For k = 1 To N
                    dum = a(imax, k)
                    a(imax, k) = a(j, k)
                    a(j, k) = dum
                Next k

                d = -d
                vv(imax) = vv(j)
            End If

            ' lubksb replays these swaps, so indx must stay paired with this a.
            indx(j) = imax

            If (a(j, j) = 0.0#) Then

                ' A zero pivot becomes a tiny value so the division below can proceed.
                a(j, j) = 1.0E-20
            End If

            If (j <> N) Then

                dum = 1.0# / (a(j, j))

                For i = j + 1 To N
                    a(i, j) = a(i, j) * dum
                Next i
            End If

        Next j

        ludcmp = 0
        Exit Function

er1:
        Resume er2
er2:
        ludcmp = -1
        Exit Function

    End Function


    ''' <summary>
    ''' Solves A*x = B using a and indx as left by ludcmp. B(1..N) is overwritten with x. Returns 0,
    ''' or -1 on a runtime error.
    ''' </summary>
    Public Function lubksb(ByRef a(,) As Double, ByVal N As Short, ByVal np As Short, _
            ByRef indx() As Short, ByRef B() As Double) As Integer

        'lubkscomp.vb - translation of lubksb.c using VB

        'input: A,N,np,indx,B;     outputs: B

        'note: Excess dimensioning is not checked for

        'Solves the set of N linear equations A*X = B.
        '(a is input, not as the matrix A, but rather as it LU decomposition;
        'determined by the routine ludcmp.) indx is input as the ermutation vector returned by
        'ludcmp; B(1..N) is input as the right-hand vector; and is returned with the solution 
        'vector x.

        'from: pg 41, Numerical Recipes Using Visual Basic, Version 3.

        On Error GoTo er1

        Dim i, ii As Short
        Dim ip, j As Short

        Dim sum As Double

        ii = 0

        For i = 1 To N

            ip = indx(i)
            sum = B(ip)

            ' Undoes the row permutation during the forward pass.
            B(ip) = B(i)


            ' ii marks the first nonzero entry of B, so leading zeros skip the inner sum.
            If (ii <> 0) Then
                For j = ii To i - 1

                    sum = sum - (a(i, j) * B(j))

                Next j

            Else

                If (sum <> 0.0#) Then
                    ii = i
                End If
            End If


            B(i) = sum
        Next i

        For i = N To 1 Step -1
            sum = B(i)
            For j = i + 1 To N

                sum = sum - (a(i, j) * B(j))
            Next j
            B(i) = sum / a(i, i)
        Next i

        lubksb = 0

        Exit Function
er1:
        Resume er2
er2:
        lubksb = -1
        Exit Function
    End Function

#End Region

    ' Numerical Recipes Using VB, Version 3, PG. 117--


    Public Sub SplineN(ByRef X() As Double, ByRef Y() As Double, ByVal N As Short, _
                       ByRef B() As Double, ByRef C() As Double, ByRef d() As Double)
        'given arrays x and y of length N containing a tabulated function ie yi =f(xi),
        'with x1 < x2 <...< xN,
        'this routine returns arrays b,c,d of length N which
        'contain the coefficients for each of the N-1 cubic splines 
        'Sj(X) = Yj + B(j)(X - x(i)) + c(j)(x - x(i))^2 + d(i)(x - x(i))^3
        'for x = x(j) and x(j+1)
        'in deriving this code, the boundary conditions were chosen to be that the resulting curve
        'has a continous first and second derivative and is smooth across the boundary 
        'between adjacent cubic splines.  The equations to solve for the Cj's are found by taking 
        'the derivatives of the cubic polynomial for each cubic spline and equating them at the 
        'appropriate boundaries. The Sj's are then found by substitution.
        Dim i As Short
        Dim W(), h(), L(), Mu(), Z() As Double


        ReDim W(N)
        ReDim h(N)
        ReDim L(N)
        ReDim Mu(N)
        ReDim Z(N)

        ReDim B(N)
        ReDim C(N)
        ReDim d(N)
        ' h(i) is a divisor below, so X must be strictly ascending.
        For i = 1 To N - 1
            h(i) = X(i + 1) - X(i)
        Next i

        For i = 2 To N - 1
            W(i) = 3.0 * (Y(i + 1) - Y(i)) / h(i) - 3 * (Y(i) - Y(i - 1)) / h(i - 1)
        Next i

        ' Zero second derivative at both ends: these seed the first row, and C(N) = 0 closes the
        ' last.
        L(1) = 1.0 : Mu(1) = 0.0 : Z(1) = 0.0



        For i = 2 To N - 1
            L(i) = 2 * (X(i + 1) - X(i - 1)) - h(i - 1) * Mu(i - 1)
            Mu(i) = h(i) / L(i)
            Z(i) = (W(i) - h(i - 1) * Z(i - 1)) / L(i)
        Next i

        L(N) = 1.0 : Z(N) = 0.0 : C(N) = 0.0

        ' The order must stay descending because the reshaping below reads B(i+1) after it is
        ' final.
        For i = N - 1 To 1 Step -1
            C(i) = Z(i) - Mu(i) * C(i + 1)
            B(i) = (Y(i + 1) - Y(i)) / h(i) - h(i) * (C(i + 1) + 2 * C(i)) / 3.0
            d(i) = (C(i + 1) - C(i)) / (3 * h(i))

            If (i > 1) Then
                ' in order to avoid clamping the curve between equal valued data points, set new Bj and Cj so that the
                ' so that the Sj'(x) and S" (x) are not equal if the consective Y's are the same, yet Y(i) is not the 
                ' same as Y(i-1).

                If ((Y(i + 1) - Y(i)) * (Y(i) - Y(i - 1))) <= 0 Then
                    B(i) = 0
                    C(i) = 3 * (Y(i + 1) - Y(i)) / (h(i) ^ 2) - B(i + 1) / h(i)
                    d(i) = (B(i + 1) - 2 * C(i) * h(i)) / (3 * h(i) ^ 2)
                    

                End If
            End If
        Next i

 
    End Sub

    ''' <summary>
    ''' Evaluates the spline at X using coefficients from SplineN over the same xa, ya and N.
    ''' </summary>
    Sub SplintN(ByRef xa() As Double, ByRef ya() As Double, ByRef B() As Double, ByRef C() As Double, _
                ByRef d() As Double, ByVal N As Short, ByVal X As Double, ByRef Y As Double)
        'calculates spline interpolated value of the function y for a given value of x.
        'xa(i) = table of x values
        'ya(i) = table of y values
        'B(i),C(i),D(i) = coefficients
        'N = number of points
        'input: xa,ya,B,C,D,N,X;   output: Y

        Dim klo As Short = 0, khi As Short, k As Short


        'locate correct cubic spline interval by using bisection

        khi = N + 1
        ' klo = 0 and khi = N+1 bracket outside the table, so bisection reads only xa(1..N).
        ' Beyond xa(N), klo stays N, whose SplineN coefficients are zero, so Y equals ya(N).
        While (khi - klo > 1)
            k = (khi + klo) / 2
            If X >= xa(k) Then
                klo = k
            Else
                khi = k
            End If

        End While

        'if x equals one of the cubic spline knots (ie xa(j)), excute the following
        'code to avoid zero spline evaluations; applies to both x = xa(1) and 
        ' x = xa(n); other x values are covered by the last case.

        If (X <= xa(1)) Then
            klo = 1 : khi = 2
        ElseIf (X = xa(N)) Then
            ' X = xa(N) would also leave klo = N, so the last real segment is used instead.
            klo = N - 1 : khi = N
        End If

        'cubic spline polynomial evaluation

        Y = ya(klo) + B(klo) * (X - xa(klo)) + C(klo) * (X - xa(klo)) ^ 2 + d(klo) * (X - xa(klo)) ^ 3

    End Sub
End Class
