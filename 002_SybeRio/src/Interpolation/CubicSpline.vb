Imports System.Drawing

Namespace Interpolation
''' <summary>
''' Natural cubic spline interpolation of curves, grids and images, using zero-based ports of the NR
''' spline and splint routines.
''' </summary>
Public Class CubicSpline
    Private mExtrapolate As Boolean
    Private myp1 As Double
    Private mypn As Double
    ''' <summary>
    ''' One second derivative per curve point, zero-based and in the same order as the curve the
    ''' point overloads are given.
    ''' </summary>
    Private mSpln As Double()                     'Second Derivatives
    ''' <summary>
    ''' A jagged array with one second-derivative array per vertical curve.
    ''' </summary>
    Private mVertSplns As Double()()             'Second Derivatives for vertical curves
    Private mVertCrvs As PointF()()              'Cross Section Vertical Curves for a Grid

    ''' <summary>
    ''' True to Extrapolate the Curve Beyond the Discrete Points
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Extrapolate() As Boolean
        Get
            Return mExtrapolate
        End Get
        Set(ByVal Value As Boolean)
            mExtrapolate = Value
        End Set
    End Property

    ''' <summary>
    ''' First Derivative Boundary Condition for the First Discrete Point
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property yp1() As Double
        Get
            Return myp1
        End Get
        Set(ByVal Value As Double)
            myp1 = Value
        End Set
    End Property

    ''' <summary>
    ''' First Derivative Boundary Condition for the Last Discrete Point
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ypn() As Double
        Get
            Return mypn
        End Get
        Set(ByVal Value As Double)
            mypn = Value
        End Set
    End Property

#Region "  Cubic Spline Interpolating Functions      "

    ''' <summary>
    ''' Interpolate a Single Precision Curve as a List of Ordered Points
    ''' </summary>
    ''' <param name="Xbeg">Interpolation Range Beginning X Value</param>
    ''' <param name="Xend">Interpolation Range Ending X Value</param>
    ''' <param name="Xstep">Interpolation Range Step</param>
    ''' <param name="Crv">Ordered (x, y) Values of Y defined at given X</param>
    ''' <returns>List of Interpolated (x, y) Values</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef Crv() As PointF, ByVal xbeg As Single, ByVal xend As Single, ByVal xstep As Single) As PointF()
        Return (CubicSplineInterpolateCurve(Crv, xbeg, xend, xstep))
    End Function

    ''' <summary>
    ''' Interpolate a Curve at a Given Point
    ''' </summary>
    ''' <param name="Crv">Curve to Interpolate</param>
    ''' <param name="x">Interpolation Points X Coordinate</param>
    ''' <returns>Interpolated Point</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef Crv() As PointF, ByVal x As Single) As Single
        ' Splint resets klo to 0 on entry, so every call does a full bisection.
        Dim Klo As Integer
        Klo = 0
        Return (Splint(Crv, mSpln, x, Klo))
    End Function

    ''' <summary>
    ''' Interpolate a Curve at a Given Point
    ''' </summary>
    ''' <param name="Crv">Curve to Interpolate</param>
    ''' <param name="x">Interpolation Points X Coordinate</param>
    ''' <returns>Interpolated Point</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef Crv() As PointD, ByVal x As Double) As Double
        Dim Klo As Integer
        Klo = 0
        Return (Splint(Crv, mSpln, x, Klo))
    End Function

    ''' <summary>
    ''' Interpolate a 1 Discrete curve and produce a list of interpolate points over a given
    ''' range
    ''' </summary>
    ''' <param name="Xbeg">Interpolation Range Beginning X Value</param>
    ''' <param name="Xend">Interpolation Range Ending X Value</param>
    ''' <param name="Xstep">Interpolation Range Step Size</param>
    ''' <param name="Crv">Ordered (x, y) Values of Y defined at given X</param>
    ''' <returns>List of Interpolated (x, y) Values</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef Crv() As Point, ByVal xbeg As Single, ByVal xend As Single, ByVal xstep As Single) As PointF()
        Dim iPt As Integer
        Dim PntArr() As PointF
        ' An empty Crv gives an empty PntArr. A Nothing Crv throws at Length.
        ReDim PntArr(Crv.Length - 1)
        For iPt = 0 To PntArr.Length - 1
            PntArr(iPt) = New PointF(Crv(iPt).X, Crv(iPt).Y)
        Next iPt
        Return (Interpolate(PntArr, xbeg, xend, xstep))
    End Function

    ''' <summary>
    ''' Interpolate a 2D-Grid (or on an area defied by associated location as a list
    ''' of given points)
    ''' </summary>
    ''' <param name="GridPts">Grid Defined as an Unordered List of Points</param>
    ''' <param name="GridCols">Number of Grid Columns</param>
    ''' <param name="GridRows">Number of Grid Rows</param>
    ''' <param name="ImgCols">Number of Interpolation Image Columns</param>
    ''' <param name="ImgRows">Number of Interpolation Image Rows</param>
    ''' <param name="Rect">Interpolation Rectangle</param>
    ''' <returns>Interpolation Image</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef GridPts() As InterpolationPoint, ByVal GridCols As Integer, ByVal GridRows As Integer, ByVal ImgCols As Integer, ByVal ImgRows As Integer, ByVal Rect As Rectangle) As Single(,)
        Dim xjrows As Integer               'Index for interpolation Rectangle Rows
        Dim xjcols As Integer               'Index for interpolation Rectangle Columns
        Dim xiyrows As Integer              'Inetrpolation Image Rows
        Dim xixcols As Integer              'Interpolation Image Columns
        Dim StepSizeX As Double             'Interpolation Step Size in X
        Dim StepSizeY As Double             'Interpolation Step Size in Y
        Dim Qrect As Rectangle              'Interpolation Rectangle (Quick Access)
        Dim Oplane As Single(,)             'Interpolation Image
        Dim Grid As InterpolationPoint(,)   'Sorted Grid

        'Use Quick Access Rectangle into a Query-able formatt
        Qrect = Rect
        ' Width and Height end up holding the last column and row coordinates, not sizes. Rect(10,
        ' 20, 100, 50) becomes Width 109 and Height 69. Setting X and Y to Left and Top leaves
        ' them unchanged.
        With Qrect
            'Set Qrect Limits = to Q array Bounds, each instance API call
            .Y = .Top : .X = .Left : .Width = (.Right - 1) : .Height = (.Bottom - 1)
        End With

        'Constuct the Grids on the Original and Mapped Images
        ComColor.DebugMsg("Making Interpolation Grid")
        ' Orders the unordered points into a GridRows x GridCols array before splining.
        Grid = CommonInterpolationFunctions.MakeGrid(GridPts, GridCols, GridRows)
        Oplane = CubicSplineInterpolateGrid(Grid, ImgCols, ImgRows, Rect)
        Return (Oplane)
    End Function

    ''' <summary>
    ''' Interpolate Grid on a 2D-Grid Array to an Image of Specified Dimensions
    ''' </summary>
    ''' <param name="Grid">2D Interpolation Grid</param>
    ''' <param name="ImgCols">Number of Interpolation Image Columns</param>
    ''' <param name="ImgRows">Number of Interpolation Image Rows</param>
    ''' <param name="Rect">Interpolation Rectangle</param>
    ''' <returns>Interpolation Image</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef Grid(,) As InterpolationPoint, ByVal ImgCols As Integer, ByVal ImgRows As Integer, ByVal Rect As Rectangle) As Single(,)
        ' Rect is handed on unchanged; CubicSplineInterpolateGrid makes its own Right/Bottom
        ' conversion.
        Return CubicSplineInterpolateGrid(Grid, ImgCols, ImgRows, Rect)
    End Function

    ''' <summary>
    ''' Interpolate Image to Produce an Image of Larger Dimensions
    ''' </summary>
    ''' <param name="ImgArr">Array of Spot Values</param>
    ''' <param name="NewSize">New Size</param>
    ''' <returns>An Array of Interpolated Values</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef ImgArr(,) As Short, ByVal NewSize As Size) As Short(,)
        Dim Bvertices As Double()()            'Vertical Splines
        Bvertices = MakeCubicSplines(ImgArr, NewSize)
    End Function

    ''' <summary>
    ''' Interpolate Array of Values to an Array of Disrete Locations. Arrays cannot be undefined.
    ''' </summary>
    ''' <param name="ImgArr">Array of Spot Values</param>
    ''' <param name="NewSize">New Size</param>
    ''' <returns>An Array of Interpolated Values</returns>
    ''' <remarks></remarks>
    Public Function Interpolate(ByRef ImgArr(,) As Single, ByVal NewSize As Size) As Single(,)
    End Function

    ''' <summary>
    ''' Check Proper Ordering of Grid Points
    ''' </summary>
    ''' <param name="Grid">2D Grid or Grid Points Defined by (x,y,z)</param>
    ''' <returns>Grid Array</returns>
    ''' <remarks></remarks>
    Public Function MakeGrid(ByRef Grid(,) As InterpolationPoint) As InterpolationPoint(,)
    End Function

    ''' <summary>
    ''' Create a 2D Grid Array from unordered grid points
    ''' </summary>
    ''' <param name="GridPts">Unordered Grid points</param>
    ''' <param name="GridCols">Number of Columns in Grid</param>
    ''' <param name="GridRows">Number of Rows in Grid</param>
    ''' <returns>Grid Array</returns>
    ''' <remarks></remarks>
    Public Function MakeGrid(ByRef GridPts() As InterpolationPoint, ByVal GridCols As Integer, ByVal GridRows As Integer) As InterpolationPoint(,)
    End Function

    ''' <summary>
    ''' Extrapolate the Grid over a Given Rectangle
    ''' </summary>
    ''' <param name="Grid">2D Grid or Grid Points Defined by (x,y,z)</param>
    ''' <param name="Rect">Extrapolation Rectangle</param>
    ''' <returns>Extrapolated Grid</returns>
    ''' <remarks></remarks>
    Public Function ExtrapolateGrid(ByRef Grid(,) As InterpolationPoint, ByVal Rect As RectangleF) As InterpolationPoint(,)
    End Function

#End Region

#Region "    Cubic Splint Interpolating Private Functions       "

    ''' <summary>
    ''' Crv must be sorted ascending by X, and y2a must match it index for index. klo returns the
    ''' lower bracket index. An x outside the curve extrapolates the end interval's cubic.
    ''' </summary>
    Private Function Splint(ByRef Crv() As PointF, ByRef y2a() As Double, ByVal x As Double, ByRef klo As Integer) As Double

        ' Routines from Numerical Recipes in C for Interpolation - Cubic Spline Interpolators
        ' spline  - Calculates Second Derivatives for the Cubic Spline Interpolation
        ' splint  - Returns the interpolated value of y for a given value of x.
        ' mat_3d_nrC  - Memory allocation for the double precision tensor with subscript range
        '                  "double ydum[][][]; mat_3d_dpC(ydum, nxtens, nytens, nztens);
        ' mat_2d_nrC  - Memory allocation for the double precision matrix with subscript range 
        '                  "double **y2tmp; mat_dp_nrC(y2tmp, nrows, ncols);"

        'Naming of variables is same as in NR

        '#     pragma Explicit_Arg_Chk
        '   Given the arrays "xa" and "ya", which tabulate a function (with the xa[i]'
        '  -in order), and given the array y2a, which is the output from "spline"'
        '  -above, and given a value of "x", this routine returns a cubic-spline-
        '  -interpolated value "y".'
        Dim Return_Value As Double
        Return_Value = 0
        'Look for correct interval bisection
        klo = 0
        Dim khi As Integer
        ' An empty Crv gives khi = -1, which skips the loop and then throws at Crv(-1).
        khi = Crv.Length - 1
        Do While (khi - klo > 1)
            Dim k As Integer
            k = (khi + klo) >> 1
            ' Exactly one of the two tests moves a bound, because both compare the same Crv(k).
            If (Crv(k).X > x) Then khi = k
            If (Crv(k).X <= x) Then klo = k
        Loop
        'khi and klo bracket the input value of "x".
        'Get delta x unless equal -> x too close to itself
        Dim h As Double
        h = Crv(khi).X - Crv(klo).X
        ' Coincident X values, including a one-point curve, return 0.
        If (h = 0.0#) Then Exit Function    'Checks for bad input
        'Cubic spline polynomials now applied
        Dim a, b As Double
        a = (Crv(khi).X - x) / h
        b = (CType(x, Double) - Crv(klo).X) / h
        ' At x = Crv(klo).X, a = 1 and b = 0, so the result is exactly Crv(klo).Y. At the midpoint
        ' it is the average minus 0.0625 * h^2 * (y2a(klo) + y2a(khi)).
        Return_Value = a * Crv(klo).Y + b * Crv(khi).Y + ((a ^ 3 - a) * y2a(klo) + (b ^ 3 - b) * y2a(khi)) * (h ^ 2) / 6.0
        Return Return_Value
    End Function

    ''' <summary>
    ''' The PointD twin of the PointF Splint, with the same bracketing and edge cases.
    ''' </summary>
    Private Function Splint(ByRef Crv() As PointD, ByRef y2a() As Double, ByVal x As Double, ByRef klo As Integer) As Double

        ' Routines from Numerical Recipes in C for Interpolation - Cubic Spline Interpolators
        ' spline  - Calculates Second Derivatives for the Cubic Spline Interpolation
        ' splint  - Returns the interpolated value of y for a given value of x.
        ' mat_3d_nrC  - Memory allocation for the double precision tensor with subscript range
        '                  "double ydum[][][]; mat_3d_dpC(ydum, nxtens, nytens, nztens);
        ' mat_2d_nrC  - Memory allocation for the double precision matrix with subscript range 
        '                  "double **y2tmp; mat_dp_nrC(y2tmp, nrows, ncols);"

        'Naming of variables is same as in NR

        '#     pragma Explicit_Arg_Chk
        '   Given the arrays "xa" and "ya", which tabulate a function (with the xa[i]'
        '  -in order), and given the array y2a, which is the output from "spline"'
        '  -above, and given a value of "x", this routine returns a cubic-spline-
        '  -interpolated value "y".'
        Dim Return_Value As Double
        Return_Value = 0
        'Look for correct interval bisection
        klo = 0
        Dim khi As Integer
        khi = Crv.Length - 1
        Do While (khi - klo > 1)
            Dim k As Integer
            k = (khi + klo) >> 1
            If (Crv(k).X > x) Then khi = k
            If (Crv(k).X <= x) Then klo = k
        Loop
        'khi and klo bracket the input value of "x".
        'Get delta x unless equal -> x too close to itself
        Dim h As Double
        h = Crv(khi).X - Crv(klo).X
        If (h = 0.0#) Then Exit Function    'Checks for bad input
        'Cubic spline polynomials now applied
        Dim a, b As Double
        a = (Crv(khi).X - x) / h
        b = (CType(x, Double) - Crv(klo).X) / h
        Return_Value = a * Crv(klo).Y + b * Crv(khi).Y + ((a ^ 3 - a) * y2a(klo) + (b ^ 3 - b) * y2a(khi)) * (h ^ 2) / 6.0
        Return Return_Value
    End Function

    ''' <summary>
    ''' Make Cubic Splines from a "Valid" Grid
    ''' </summary>
    ''' <param name="Crv">(x, y) values that define the line</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function MakeCubicSpline(ByRef Crv() As PointF) As Double()
        ' 1.0E+30 at both ends gives a natural spline. For (0,0), (1,1), (2,0) the second
        ' derivatives are 0, -3, 0, and Splint at x = 0.5 returns 0.6875.
        Return (Spline(Crv, 1.0E+30, 1.0E+30))
    End Function

    Private Function Spline(ByRef Crv() As PointF, ByVal yp1 As Double, ByVal ypn As Double) As Double()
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
        Dim y2() As Double
        'NR loop goes from 1 to n; .Net loops from 0 to n-1; 
        'The array y2[] contains one index more, making a dimension of "n"
        'Control points = upper_bound +1; control value = .GetUpperBound(0) + 1
        If yp1 > 0.99 * Double.MaxValue Then
            ' The 1.0E+30 natural sentinel is far below 0.99 * Double.MaxValue, so it takes the
            ' Else branch and y2 gets exactly Crv.Length entries.
            ReDim y2(Crv.Length)
        Else
            ReDim y2(Crv.Length - 1)
        End If

        Dim i, k As Integer
        Dim n As Integer
        Dim p As Double
        Dim qn As Double
        Dim sig As Double
        Dim un As Double
        Dim u() As Double       'Vector of length n-1

        ' At least two points are needed. With one, u(n - 2) below is out of range.
        n = Crv.Length
        ReDim u(n - 1)

        ' Only ypn is tested again at the other end, so the two ends choose natural or clamped
        ' independently.
        If (yp1 > 0.99E+30) Then
            y2(0) = 0.0#
            u(0) = 0.0#
        Else
            y2(0) = -0.5
            ' A clamped start needs Crv(1), and equal first X values divide by zero, giving
            ' Infinity or NaN rather than an exception.
            u(0) = (3.0 / (Crv(1).X - Crv(0).X)) * ((Crv(1).Y - Crv(0).Y) / (Crv(1).X - Crv(0).X) - yp1)
        End If

        'NR loop goes to 'n-1', which is 'n-2' for zero-based indexing
        For i = 1 To n - 2
            ' For evenly spaced points sig = 0.5, so p = 0.5 * y2(i - 1) + 2.
            sig = (Crv(i).X - Crv(i - 1).X) / (Crv(i + 1).X - Crv(i - 1).X)
            p = sig * y2(i - 1) + 2.0
            ' Forward elimination of the tridiagonal system. y2 and u hold intermediate factors
            ' until the back-substitution below.
            y2(i) = (sig - 1.0) / p
            u(i) = (Crv(i + 1).Y - Crv(i).Y) / (Crv(i + 1).X - Crv(i).X) - (Crv(i).Y - Crv(i - 1).Y) / (Crv(i).X - Crv(i - 1).X)
            u(i) = (6.0 * u(i) / (Crv(i + 1).X - Crv(i - 1).X) - sig * u(i - 1)) / p
        Next i

        If (ypn > 0.99E30) Then
            qn = 0.0#
            un = 0.0#
        Else
            qn = 0.5
            un = (3.0 / (Crv(n - 1).X - Crv(n - 2).X)) * (ypn - (Crv(n - 1).Y - Crv(n - 2).Y) / (Crv(n - 1).X - Crv(n - 2).X))
        End If
        ' With a natural end, qn = un = 0, so y2(n - 1) = 0.
        y2(n - 1) = (un - qn * u(n - 2)) / (qn * y2(n - 2) + 1.0)

        ' Back substitution turns the stored factors into second derivatives, from the end towards
        ' index 0.
        For k = n - 2 To 0 Step -1
            y2(k) = y2(k) * y2(k + 1) + u(k)
        Next k

        Return (y2)

    End Function

    ''' <summary>
    ''' The PointD twin of the PointF Spline, with the same sizing, boundary rules and limits.
    ''' </summary>
    Private Function Spline(ByRef Crv() As PointD, ByVal yp1 As Double, ByVal ypn As Double) As Double()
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
        Dim y2() As Double
        'NR loop goes from 1 to n; .Net loops from 0 to n-1; 
        'The array y2[] contains one index more, making a dimension of "n"
        'Control points = upper_bound +1; control value = .GetUpperBound(0) + 1
        If yp1 > 0.99 * Double.MaxValue Then
            ReDim y2(Crv.Length)
        Else
            ReDim y2(Crv.Length - 1)
        End If

        Dim i, k As Integer
        Dim n As Integer
        Dim p As Double
        Dim qn As Double
        Dim sig As Double
        Dim un As Double
        Dim u() As Double       'Vector of length n-1

        n = Crv.Length
        ReDim u(n - 1)

        If (yp1 > 0.99E+30) Then
            y2(0) = 0.0#
            u(0) = 0.0#
        Else
            y2(0) = -0.5
            u(0) = (3.0 / (Crv(1).X - Crv(0).X)) * ((Crv(1).Y - Crv(0).Y) / (Crv(1).X - Crv(0).X) - yp1)
        End If

        'NR loop goes to 'n-1', which is 'n-2' for zero-based indexing
        For i = 1 To n - 2
            sig = (Crv(i).X - Crv(i - 1).X) / (Crv(i + 1).X - Crv(i - 1).X)
            p = sig * y2(i - 1) + 2.0
            y2(i) = (sig - 1.0) / p
            u(i) = (Crv(i + 1).Y - Crv(i).Y) / (Crv(i + 1).X - Crv(i).X) - (Crv(i).Y - Crv(i - 1).Y) / (Crv(i).X - Crv(i - 1).X)
            u(i) = (6.0 * u(i) / (Crv(i + 1).X - Crv(i - 1).X) - sig * u(i - 1)) / p
        Next i

        If (ypn > 0.99E30) Then
            qn = 0.0#
            un = 0.0#
        Else
            qn = 0.5
            un = (3.0 / (Crv(n - 1).X - Crv(n - 2).X)) * (ypn - (Crv(n - 1).Y - Crv(n - 2).Y) / (Crv(n - 1).X - Crv(n - 2).X))
        End If
        y2(n - 1) = (un - qn * u(n - 2)) / (qn * y2(n - 2) + 1.0)

        For k = n - 2 To 0 Step -1
            y2(k) = y2(k) * y2(k + 1) + u(k)
        Next k

        Return (y2)

    End Function

    Private Function CubicSplineInterpolateCurve(ByRef Crv() As PointF, ByVal xbeg As Double, ByVal xend As Double, ByVal xstep As Double) As PointF()
        Dim iv As Integer                   'New PointArray Index (Interpolate Newmber)
        Dim x As Double
        Dim y As Double
        Dim PointArray() As PointF
        Dim Klo As Integer

        ' Fewer than two points returns Nothing.
        If Crv.Length < 2 Then Exit Function
        'Alocate the space required for a new point array
        ReDim PointArray(CInt((xend - xbeg) / xstep))                         'Collect Interpolate Points

        'Spline one dim array starting at xbeg, finishing at xend, and incremnted with xstep
        Klo = 0
        ' The array holds CInt((xend - xbeg) / xstep) + 1 points, and CInt rounds half to even.
        ' For 0 to 10 step 2.5 that gives 5 points ending at 10, while step 4 gives CInt(2.5) = 2,
        ' so 3 points ending at 8.
        For iv = 0 To (PointArray.Length - 1)
            ' x is computed from iv rather than accumulated, so rounding error does not build up
            ' along the range.
            x = xbeg + iv * xstep
            ' Splint resets Klo to 0 on each call.
            y = Splint(Crv, mSpln, x, Klo)
            PointArray(iv) = New PointF(x, y)
        Next
        Return (PointArray)

    End Function

    Private Function CubicSplineInterpolateGrid(ByRef Grid(,) As InterpolationPoint, ByVal ImgCols As Integer, ByVal ImgRows As Integer, ByVal Rect As Rectangle) As Single(,)

        '# pragma Requires VERTICES instanceof Array and VERTICES instanceof InterpetationPoint and'
        '    ImgCols instanceof Number and ImageRows instanceof Number and VERTICES.length >= 4 and'
        '    ImgCols >= VERTICES.length and ImageRows >= VERTICES[0].length

        Dim Vrows As Integer                'Vertices Rows
        Dim Vcols As Integer                'Vertices Columns
        Dim StepSizeX As Double             'Interpolation Step Size in X
        Dim StepSizeY As Double             'Interpolation Step Size in Y
        Dim CrvYs() As Double               'New Sampled Y Arguments
        Dim Vrect As RectangleF             'Interpolation Rectangle
        Dim OPlane(,) As Single               'Interpolation Image
        Dim Qrect As Rectangle              'Interpolation Rectangle (Quick Access)

        Qrect = Rect
        With Qrect
            'Set Qrect Limits = to Q array Bounds, each instance API call
            .Y = .Top : .X = .Left : .Width = (.Right - 1) : .Height = (.Bottom - 1)
        End With

        'Copy Grid into Grid in InterpetationPoint Format
        Vrect = New RectangleF(Grid(0, 0).Loc, New SizeF(Grid(Grid.GetUpperBound(0), Grid.GetUpperBound(1)).Loc))
        ' The last grid row and column indices, shifted by the rectangle's top-left corner. A
        ' 5-row grid with Top 20 gives 24.
        Vrows = Rect.Top + Grid.GetUpperBound(0)
        Vcols = Rect.Left + Grid.GetUpperBound(1)

        ReDim CrvYs(Vrows)

        'Find Cross Section Curves on rows
        ComColor.DebugMsg("Making Horizontal Splines")
        mVertSplns = MakeCubicSplines(Grid, ImgCols, ImgRows, Qrect)
    End Function

    ''' <summary>
    ''' Interpolate Grid on a 2D-Grid Array to an Image of Specified Dimensions
    ''' </summary>
    ''' <param name="Grid">2D Interpolation Grid</param>
    ''' <param name="ImgCols">Number of Interpolation Image Columns</param>
    ''' <param name="ImgRows">Number of Interpolation Image Rows</param>
    ''' <param name="Rect">Interpolation Rectangle</param>
    ''' <returns>Interpolation Image</returns>
    ''' <remarks></remarks>
    Public Function MakeCubicSplines(ByRef Grid(,) As InterpolationPoint, ByVal ImgCols As Integer, ByVal ImgRows As Integer, ByVal Rect As Rectangle) As Double()()
    End Function

    ''' <summary>
    ''' Make Vertical Bezier Curves
    ''' </summary>
    ''' <param name="ImgArr">Image Array</param>
    ''' <param name="NewSize">New Number of Columns and Rows</param>
    ''' <returns>Array of Bezier Curves</returns>
    ''' <remarks></remarks>
    Private Function MakeCubicSplines(ByRef ImgArr(,) As Single, ByVal NewSize As Size) As Double()()

    End Function

    Private Function MakeCubicSplines(ByRef ImgArr(,) As Short, ByVal NewSize As Size) As Double()()
        'Rows = Height
        'Columns = Width
        '# pragma Explicit_Arg_Chk

        ' Find original values along the grids columns
        ReDim mVertSplns(NewSize.Height - 1)
    End Function

#End Region

End Class
End Namespace
