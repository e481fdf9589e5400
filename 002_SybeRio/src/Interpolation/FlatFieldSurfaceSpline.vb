Imports System.Drawing
Imports SybeRioCS

Namespace Interpolation
''' <summary>
''' Fits a cubic spline surface over a grid of control values and samples it onto an image of a
''' requested size. The spline arrays are 1-based as in NR, and index 0 is never read.
''' </summary>
Public Class FlatFieldSurfaceSpline
    Private ControlPointsX As Integer       'Number of control points in the X (column) direction
    Private ControlPointsY As Integer       'Number of control points in the Y (row) direction
    Private PIXELSPACING As Integer         'Pixel distance between control points
    Private PIXELSPACINGX As Single         'Column distance between control pts
    Private PIXELSPACINGY As Single         'Row distance between control points
    Private Max_Rows As Integer             'Number of rows in the image
    Private Max_Cols As Integer             'Number of columns in the image

#Region "  Cubic Splines     "

    ' Routines from Numerical Recipes in C for Interpolation - Cubic Spline Interpolators
    ' spline  - Calculates Second Derivatives for the Cubic Spline Interpolation
    ' splint  - Returns the interpolated value of y for a given value of x.
    ' mat_3d_nrC  - Memory allocation for the double precision tensor with subscript range
    '                  "double ydum[][][]; mat_3d_dpC(ydum, nxtens, nytens, nztens);
    ' mat_2d_nrC  - Memory allocation for the double precision matrix with subscript range 
    '                  "double **y2tmp; mat_dp_nrC(y2tmp, nrows, ncols);"

    Private Sub Spline(ByVal x As Double(), ByVal y As Double(), ByVal n As Integer, ByVal yp1 As Double, ByVal ypn As Double, ByRef y2 As Double())
        'Naming of variables is same as in NR
        'That "flat surface" property is only associated with
        '  boundary conditions of first or second derivatives = 0, so that for
        '  yp1 = ypn = 0 the implication is that more of the same surface (a plane)
        '  is assumed if you were to find control points above, below, left or right
        '  of the surface

        '#     pragma Explicit_Arg_Chk
        '        Given arrays "x" and "y" of length "n" containing a tabulated function 
        ' -and given "yp1" and "ypn", the values of the first derviative of the 
        ' -interpolating function at points 1 and n (first and last such control values),
        ' -this routine returns and array y2 of length n which contains the second-
        ' -derivatives of the interpolating function at the tabulated points x[i].

        Dim i, k As Integer
        Dim Num_Contl_Pts As Integer
        Dim p As Double
        Dim qn As Double
        Dim sig As Double
        Dim un As Double
        Dim u As Double() 'Vector of length Num_Contl_Pts - 1

        Num_Contl_Pts = n
        ' u spans 0..n-1, but only 1..n-1 are used, matching NR's 1-based indexing.
        ReDim u(Num_Contl_Pts - 1)

        ' Any yp1 above 0.99E30 selects a natural start, where the second derivative is zero.
        ' Otherwise yp1 is taken as the first derivative.
        If (yp1 > 0.99E+30) Then
            y2(1) = 0.0#
            u(1) = 0.0#
        Else
            y2(1) = -0.5
            u(1) = (3.0 / (x(2) - x(1))) * ((y(2) - y(1)) / (x(2) - x(1)) - yp1)
        End If

        'NR loop goes to 'n-1'
        For i = 2 To n - 1
            ' sig is the position of x(i) within x(i-1)..x(i+1), which is 0.5 for evenly spaced
            ' points. Equal x values make it NaN.
            sig = (x(i) - x(i - 1)) / (x(i + 1) - x(i - 1))
            p = sig * y2(i - 1) + 2.0
            y2(i) = (sig - 1.0) / p
            u(i) = (y(i + 1) - y(i)) / (x(i + 1) - x(i)) - (y(i) - y(i - 1)) / (x(i) - x(i - 1))
            u(i) = (6.0 * u(i) / (x(i + 1) - x(i - 1)) - sig * u(i - 1)) / p
        Next i

        If (ypn > 0.99E30) Then
            qn = 0.0#
            un = 0.0#
        Else
            qn = 0.5
            un = (3.0 / (x(n) - x(n - 1))) * (ypn - (y(n) - y(n - 1)) / (x(n) - x(n - 1)))
        End If
        ' Under a natural end, qn and un are both 0, so y2(n) comes out exactly 0.
        y2(n) = (un - qn * u(n - 1)) / (qn * y2(n - 1) + 1.0)

        ' Back substitution of the tridiagonal system. Until this loop runs, y2 holds elimination
        ' factors rather than second derivatives.
        For k = n - 1 To 1 Step -1
            y2(k) = y2(k) * y2(k + 1) + u(k)
        Next k
    End Sub

    ''' <summary>
    ''' xa must be ascending and 1-based over 1..n. An x outside the range falls into the first or
    ''' last interval and extrapolates that cubic.
    ''' </summary>
    Private Sub Splint(ByVal xa As Double(), ByVal ya As Double(), ByVal y2a As Double(), ByVal n As Integer, ByVal x As Double, ByRef y As Double)
        'Naming of variables is same as in NR
        '#     pragma Explicit_Arg_Chk
        'Given the arrays "xa" and "ya", which tabulate a function (with the xa[i]'
        '-in order), and given the array y2a, which is the output from "spline" above,
        '-and given a value of "x", this routine returns a cubic-spline interpolated value
        '-"y".

        Dim klo, khi As Integer
        Dim h, b, a As Double

        'Look for correct interval bisection:
        klo = 1
        khi = n
        ' Bisection ends with khi = klo + 1, bracketing x.
        Do While (khi - klo > 1)
            Dim k As Integer
            k = (khi + klo) >> 1
            If (xa(k) > x) Then
                khi = k
            Else
                klo = k
            End If
        Loop       'klo=khi-1 . 1 hold the cl. interval

        'khi and klo bracket the input value of "x".
        h = xa(khi) - xa(klo)
        ' With duplicate xa values y is not assigned, so the caller's variable keeps its prior
        ' value.
        If (h = 0.0#) Then
            Exit Sub    'bad xa input
        End If

        'Cubic spline polynomials is applied
        a = (xa(khi) - x) / h
        b = (x - xa(klo)) / h
        ' At the midpoint, a = b = 0.5, so y = the average of the two ya values minus 0.0625 * h^2
        ' * (y2a(klo) + y2a(khi)).
        y = a * ya(klo) + b * ya(khi) + ((a ^ 3 - a) * y2a(klo) + (b ^ 3 - b) * y2a(khi)) * (h ^ 2) / 6.0
    End Sub

    ''' <summary>
    ''' Runs one natural spline along each of the m rows of ya (length n) and returns second
    ''' derivatives in the same 1-based layout. Row 0 and column 0 stay zero.
    ''' </summary>
    Private Function Spline2D(ByVal x2a As Double(), ByVal ya As Double(,), ByVal m As Integer, ByVal n As Integer) As Double(,)
        'Naming of variables is same as in NR which uses malloc (memory allocation)
        '  to dynamically allocate memory. In VB or .NET, it is done differently
        'Given an "n" by "m" tabulated function ya[1..m][1..n], and tabulated 
        ' -independent variables x2a[1..m], this routine constructs 1 array of 
        ' -secondderivatives y2a[1..m][1..n] by making m calls to "spline" of 
        ' -length "n" arrays

        '#     pragma Explicit_Arg_Chk
        Dim j As Integer

        'Declare a new variable as per the VERY confusing info in point 3) of
        '"Changes From 2.1 to 3.0"
        Dim flat As Double(,) = New Double(m, n) {}

        Dim yTemp As Double()
        Dim y2Temp As Double()
        ReDim yTemp(n)
        ReDim y2Temp(n)

        For j = 1 To m
            ' Each row of a Double(m, n) array has n + 1 elements. Row j therefore starts at
            ' element j*(n+1), plus 1 to skip column 0, times 8 bytes per Double. For n = 4 and j
            ' = 2 that is element 11, byte 88.
            Buffer.BlockCopy(ya, (j * (n + 1) + 1) * 8, yTemp, 1 * 8, n * 8)
            'Values >= 1.0E30 will sig boundary conds to be "naturals"
            Call Spline(x2a, yTemp, n, 1.0E+30, 1.0E+30, y2Temp)
            ' Writes back to the same offsets, so flat lines up element for element with ya.
            Buffer.BlockCopy(y2Temp, 1 * 8, flat, (j * (n + 1) + 1) * 8, n * 8)
        Next j

        Return flat
    End Function

    Private Sub Col_Splint(ByVal xa As Double(), ByVal ya As Double(), ByVal y2a As Double(), ByVal Co As Integer, ByRef PlaneA As Single(,))
        Dim Rw As Integer
        Dim yTemp As Double
        ' Image row Rw maps to the control coordinate (Rw - 1) / PIXELSPACINGY. With a spacing of
        ' 26, row 27 lands on coordinate 1.0, the second control row.
        For Rw = 1 To Max_Rows
            'Find the spline values between y-coordinates
            Call Splint(xa, ya, y2a, (ControlPointsY), (Rw - 1) / (PIXELSPACINGY), yTemp)
            ' The Double result is narrowed to Single. It goes into image column Co, the control
            ' column index, which Splint2DPlane reads back before the row pass.
            PlaneA(Rw, Co) = yTemp
        Next Rw
    End Sub

    Private Sub Row_Splint(ByVal xa As Double(), ByVal ya As Double(), ByVal y2a As Double(), ByVal Ro As Integer, ByRef PlaneA As Single(,))
        Dim Ontrl_Col, Col As Integer
        Dim yTemp As Double

        'Find the spline values between the x-coordinates
        For Ontrl_Col = 1 To ControlPointsX
            'Pass the ROW of the col-wise "flat" array to "splint"
            'Use NR splint ctrl_pts are 1 through y (use >)
            Call Splint(xa, ya, y2a, ControlPointsX, Ontrl_Col - 1, yTemp)
            ' The Single product is rounded to Integer. With a spacing of 26, control 3 lands on
            ' column 53.
            Col = (Ontrl_Col - 1) * (PIXELSPACINGX) + 1
            PlaneA(Ro, Col) = yTemp

            ' Pixels between control columns are filled by linear steps only when the spacing
            ' exceeds one pixel.
            If PIXELSPACINGX > 1 AndAlso Ontrl_Col < ControlPointsX Then
                Dim xv, x1v, Delt_x As Single
                Dim yNext As Double
                x1v = PlaneA(Ro, Col)
                Call Splint(xa, ya, y2a, ControlPointsX, Ontrl_Col, yNext)
                'Find intervening values from x1 to x2, before next control value
                For xv = Col + 1 To CInt(Ontrl_Col * PIXELSPACINGX + 1) - 1
                    'Trivial interpolation from x1 to x2
                    Delt_x = yNext - x1v
                    ' Each pixel adds 1/PIXELSPACINGX of the difference to its left neighbour.
                    PlaneA(Ro, xv) = PlaneA(Ro, xv - 1) + Delt_x / PIXELSPACINGX
                Next xv
            End If          'End going from x1 to x2
        Next Ontrl_Col
    End Sub

    ''' <summary>
    ''' Two passes: first down each control column for every image row, then across the rows at
    ''' control-row spacing. The output is dimensioned (rRows, rCols), so row 0 and column 0 are
    ''' unused.
    ''' </summary>
    Private Function Splint2DPlane(ByVal x1p As Double(), ByVal x2p As Double(), ByVal ya As Double(,), ByVal y2a As Double(,), ByVal mp As Integer, ByVal np As Integer, ByVal rCols As Integer, ByVal rRows As Integer) As Single(,)

        'Naming variables same as in NR. In "flat" terms, this routine allocates memory

        Dim Co As Integer           'Control Columns
        Dim NewPlane As Single(,)   'Double subscripts
        ComColor.DebugMsg("Creating New 2D Array for Spline Interpolation", True)
        ReDim NewPlane(rRows, rCols)
        ComColor.DebugMsg("Creating TEMP 1D Array for Spline Interpolation", True)
        Dim ya_Temp As Double()
        Dim y2a_Temp As Double()
        ' These are 1-based buffers sized to the control count, with index 0 unused.
        ReDim ya_Temp(ControlPointsY)
        ReDim y2a_Temp(ControlPointsY)

        'Loop across the arrays to find interpolation points
        For Co = 1 To ControlPointsX

            'Double array is tabulated function, geting row in first call,
            '  column is second call
            ComColor.DebugMsg("Populating 1D Array with Column " + Co.ToString + " of 2D Array", True)
            For iRw As Integer = 1 To ControlPointsY
                ya_Temp(iRw) = ya(iRw, Co)
            Next iRw
            Call Spline(x1p, ya_Temp, ControlPointsY, 1.0E+30, 1.0E+30, y2a_Temp)

            'Interpolate a column of the original to the output array
            ComColor.DebugMsg("Calling Col_Splint...", True)
            ' Col_Splint reads Max_Rows and PIXELSPACINGY, which getSplineFit must set first.
            Call Col_Splint(x1p, ya_Temp, y2a_Temp, Co, NewPlane)
        Next Co

        'Interpolate along the rows ignoring any control blanks
        Dim Ro As Integer           'Control Rows
        Dim xa_Temp As Double()
        Dim ya_Temp2 As Double()
        Dim y2a_Temp2 As Double()

        'Make the arrays of doubles for NR functions
        ComColor.DebugMsg("Creating TEMP double arrays for Spline Interpolation", True)
        ReDim xa_Temp(ControlPointsX)
        ReDim ya_Temp2(ControlPointsX)
        ReDim y2a_Temp2(ControlPointsX)

        'Find Ctrl value in 1 d arrays py2a_temp[] and ya_temp[] due to call
        ComColor.DebugMsg("Transferring Original Values Between Arrays...", True)
        'xa ctrl values
        For iCol As Integer = 1 To (ControlPointsX)
            ' X control coordinates run 0..ControlPointsX-1 with unit spacing.
            xa_Temp(iCol) = (iCol - 1)
        Next iCol

        'Find the spline values
        ComColor.DebugMsg("Calling Row_Splint...", True)
        ' Every image row is filled by the row pass.
        For Ro = 1 To Max_Rows
            'ya ctrl values in temporary array
            For iCol As Integer = 1 To (ControlPointsX)
                ya_Temp2(iCol) = NewPlane(Ro, iCol)
            Next iCol
            Call Spline(xa_Temp, ya_Temp2, ControlPointsX, 1.0E+30, 1.0E+30, y2a_Temp2)
            Call Row_Splint(xa_Temp, ya_Temp2, y2a_Temp2, Ro, NewPlane)
        Next Ro

        ya_Temp = Nothing
        ya_Temp2 = Nothing
        xa_Temp = Nothing
        y2a_Temp = Nothing
        y2a_Temp2 = Nothing

        ComColor.DebugMsg("Returning Plane")
        Return NewPlane
    End Function

#End Region

    'New Method to Spline
    Public Function getSplineFit(ByVal o_points As InterpolationPoint(,), ByVal newSize As Size) As Single(,)
        Dim xp As Double()      'Independent variable in the X (column) direction
        Dim yp As Double()      'Independent variable in the Y (row) direction
        Dim zp As Double(,)     'Function to be interpolated
        Dim iCol As Integer     'Column Index
        Dim iRw As Integer      'Row Index

        With newSize
            ' Max_Cols and Max_Rows are read by Col_Splint and Row_Splint, so they must be set
            ' before any spline call.
            Max_Cols = .Width
            Max_Rows = .Height
        End With

        'Get the Control Points from the zero-based array of Interp_Points by
        '  subtracting 1 from the control point and adding 1 to the array index
        With o_points
            ' o_points is zero-based (row, column), so each count is its upper bound + 1.
            ControlPointsX = .GetUpperBound(1) + 1
            ControlPointsY = .GetUpperBound(0) + 1
        End With

        '# pragma Requires ControlPointsX>1 and ControlPointsY>1
        Dim nPixSpacing As Integer = ((Max_Cols - 1) / (ControlPointsX - 1)) + 1

        'Store a global variable
        PIXELSPACING = nPixSpacing
        ' With 101 columns and 5 control points this gives 100 / 4 = 25. Single division keeps
        ' the fraction.
        PIXELSPACINGX = CSng(Max_Cols - 1) / CSng(ControlPointsX - 1)
        ' At least two control points are needed in each direction. With one, the division by zero
        ' yields infinity.
        PIXELSPACINGY = CSng(Max_Rows - 1) / (ControlPointsY - 1)

        ' Index 0 is unused. Entries 1..N hold the control coordinates.
        ReDim xp(ControlPointsX)
        ReDim yp(ControlPointsY)

        ' The log file is opened for append even when LogDebug is off. Only the writes below check
        ' the flag.
        Dim DebugOut As New IO.StreamWriter(ComColor.LogFilePath, True)

        'Vector of Control Points in X (ocolumn) Direction
        ComColor.DebugMsg("Vector of X (column) Control Points...", True)
        If ComColor.LogDebug Then DebugOut.WriteLine("xp:=[")
        For iCol = 1 To ControlPointsX
            xp(iCol) = iCol - 1
            If ComColor.LogDebug Then DebugOut.WriteLine((iCol - 1).ToString + "  " + xp(iCol).ToString)
        Next iCol

        'Vector of Control Points in the Y (row) Direction
        ComColor.DebugMsg("Vector of Control Points in the Y (row) Direction", True)
        If ComColor.LogDebug Then DebugOut.WriteLine("];")
        If ComColor.LogDebug Then DebugOut.WriteLine("yp:=[")
        For iRw = 1 To ControlPointsY
            yp(iRw) = iRw - 1
            If ComColor.LogDebug Then DebugOut.WriteLine((iRw - 1).ToString + " " + yp(iRw).ToString)
        Next iRw
        If ComColor.LogDebug Then DebugOut.WriteLine("];")

        DebugOut.Close()
        DebugOut.Dispose()

        ComColor.DebugMsg("Matrix of Control Points", True)
        ' zp is 1-based (row, column). Row 0 and column 0 stay zero, which the BlockCopy offsets
        ' in Spline2D rely on.
        ReDim zp(ControlPointsY, ControlPointsX)
        For iRw = 1 To ControlPointsY
            For iCol = 1 To ControlPointsX
                'Double array are an extension of Vectors (1-D arrays), so in VB.Net 1 
                '  array index is preferred for C#
                zp(iRw, iCol) = o_points(iRw - 1, iCol - 1).Z
            Next iCol
        Next iRw

        ComColor.DebugMsg("Spline Surface on 2D Array", True)
        ' Splines each control row along X, with the length taken from ControlPointsX.
        Dim d2y As Double(,) = Spline2D(xp, zp, ControlPointsY, ControlPointsX)

        'Prepare to call function below
        With newSize
            ' yp and xp fill the x1p and x2p slots, and Width and Height go in as rCols and rRows.
            Dim yFloat As Single(,) = Splint2DPlane(yp, xp, zp, d2y, ControlPointsY, ControlPointsX, .Width, .Height)
            Return yFloat
        End With
    End Function

#Region "  2D Polynomial Order Fit   "

    'Fit a second order polynomial to grid points with 1 rings 
    Public Function PolynomialFitPad(ByVal gridPoints As InterpolationPoint(,), ByVal PadNumber As Integer) As InterpolationPoint(,)
        ' degree is the order of the polynomial equation to be used in the fit.
        ' gridPoints is a 2D interpolation point array representing the grid points to be used in the fitting process, plus the calculated points.
        ' PadNumber is the number of "rings" the grid is to grow.

        'Current constraints are that polynomialOrder <= PadNumber

        'Declare local variables.
        Dim i, j As Integer 'Variables to hold indeces.
        Dim xGrid, yGrid, newXGrid, newYGrid As Integer 'These values hold counters for grid points in both x and y direction.
        Dim gridWidth, gridHeight As Integer 'These values are used to keep track of the width and height of the grid.
        Dim polynomialOrder As Integer 'This is the order of the polynomial.
        Dim newGridPoints(,) As SybeRio.InterpolationPoint 'This array is used to store the grid points.
        Dim c() As Double 'This value is a double array used to store the orders of the polynomial. (random word for coefficents)
        Dim Xk(,), Yk() As Double
        Dim xp, yp As Double
        'This is the array used to store the x/y data as it is compared to Arr.
        Dim k As Integer

        'Initialize variables.
        polynomialOrder = PadNumber

        'Get width/height.
        xGrid = gridPoints.GetUpperBound(1) + 1
        yGrid = gridPoints.GetUpperBound(0) + 1
        ' The grid grows by PadNumber on every side. A 5 x 4 grid with PadNumber 2 becomes 9 wide
        ' by 8 high.
        gridWidth = (PadNumber * 2) + xGrid
        gridHeight = (PadNumber * 2) + yGrid

        'Resize the array accordingly.
        ReDim newGridPoints(gridHeight - 1, gridWidth - 1)
        ReDim c((polynomialOrder + 1) * (polynomialOrder + 2))
        ReDim Yk(yGrid * xGrid)
        ' Xk has one row per input point and columns for the powers 0..polynomialOrder.
        ReDim Xk(yGrid * xGrid, polynomialOrder)

        ' Set the X[] and Y[] matrix for a least-squares fit of the data to
        ' a polynomial of order 2 (i.e. quadratic polynomial): f(x) = a + bx + cx2.
        ' Find the elements of the matrix M and V and solve for the constants a, b, c.
        k = 0

        For i = 0 To (yGrid - 1)

            For j = 0 To (xGrid - 1)

                xp = gridPoints(i, j).Loc.X()
                yp = gridPoints(i, j).Loc.Y()

                For power As Integer = 0 To polynomialOrder
                    ' Only the x location is raised to powers here. Math.Pow(0, 0) is 1, so column
                    ' 0 is 1 even at x = 0.
                    Xk(k, power) = Pow(xp, power)
                Next power

                Yk(k) = gridPoints(i, j).Z

                k += 1

            Next j
        Next i

        ' Xkt starts as the transpose of Xk. The lines below reassign both, so their order matters.
        Dim Xkt(,) As Double = Transpose(Xk)
        Dim XtY() As Double = MultiplyMatrixVector(Xkt, Yk)

        Xk = geoMath.MultiplyMatrix(Xkt, Xk)
        Xkt = geoMath.InverseOfMatrix(Xk)
        c = MultiplyMatrixVector(Xkt, XtY)

        For i = 0 To newGridPoints.GetUpperBound(0)
            For j = 0 To newGridPoints.GetUpperBound(1)
                ' Indices PadNumber..PadNumber + size - 1 map straight back to the original grid.
                If i < (yGrid + PadNumber) And i >= PadNumber Then
                    If j < (xGrid + PadNumber) And j >= PadNumber Then
                        'These grid points are the grid points that came in, and can simply be copied.
                        newGridPoints(i, j) = gridPoints(i - PadNumber, j - PadNumber)
                        Continue For
                    End If
                End If
                newGridPoints(i, j) = gridPoints(0, 0)
                ' Pad positions are evaluated at grid offsets relative to the original corner.
                ' With PadNumber 2, j = 0 gives x = -2.
                newGridPoints(i, j).Z = EvaluatePOF((0 - PadNumber) + j, (0 - PadNumber) + i, polynomialOrder, Xkt, Xk, c)
            Next j
        Next i

        'Return the value.
        Return newGridPoints
    End Function

    ''' <summary>
    ''' The integer power is widened to Double. Math.Pow returns 1 for any value raised to 0.
    ''' </summary>
    Private Function Pow(ByVal Value As Double, ByVal Power As Integer) As Double
        Dim Return_Value As Double
        Return_Value = Math.Pow(Value, Power)
        Return Return_Value
    End Function

    Private Function Transpose(ByVal A(,) As Double) As Double(,)
        Dim T(A.GetUpperBound(1), A.GetUpperBound(0)) As Double
        For r As Integer = 0 To A.GetUpperBound(0)
            For s As Integer = 0 To A.GetUpperBound(1)
                T(s, r) = A(r, s)
            Next s
        Next r
        Return T
    End Function

    Private Function MultiplyMatrixVector(ByVal A(,) As Double, ByVal v() As Double) As Double()
        Dim result(A.GetUpperBound(0)) As Double
        For r As Integer = 0 To A.GetUpperBound(0)
            For s As Integer = 0 To A.GetUpperBound(1)
                result(r) += A(r, s) * v(s)
            Next s
        Next r
        Return result
    End Function

    'Evaluate a polynomial to a given level.
    Private Function EvaluatePOF(ByVal x As Integer, ByVal y As Integer, ByVal degree As Integer, ByVal xPowers(,) As Double, ByVal yPowers(,) As Double, ByVal Coeff() As Double) As Double

        Dim AX As Double
        Dim M As Integer
        Dim k As Integer

        ' Coefficients are read from index 2 onward.
        k = 2
        AX = 0.0#
        For i As Integer = 0 To degree
            For j As Integer = 0 To (i + 1)
                M = i - j
                AX += Coeff(k) * Math.Pow(x, CDbl(M)) * Math.Pow(y, CDbl(j)) * Pow(xPowers(x, M), j) * Pow(yPowers(y, j), M)
                k += 1
            Next
        Next i

        Return (AX)

    End Function

#End Region

    'Extrapolate the surface from the exisiting grid to make an ellipsoid
    Public Shared Function EllipsoidPad(ByVal gridPoints As InterpolationPoint(,), ByVal PadNumber As Integer) As InterpolationPoint(,)
        ' 1. Extend grid (as vectors) to ellipse reference frame
        ' 2. Fit ellipse to vectors that are outside of the grid at a
        ' specified PadNumber
    End Function

End Class
End Namespace
