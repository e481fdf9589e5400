Public Class ProMath
    ''' <summary>
    ''' The spline routines index their arrays from 1; element 0 is never read.
    ''' </summary>
    Public Const PmArrayBase As Short = 1

    '     FUNDAMENTAL PROPERTIES
    ' ========================

    Public Const Avogadron = 6.02E+23 ' Avogadro's Number (#/mole)
    Public Const Boltzmank = 1.38E-23 ' Boltzmann's Constant (J/degree Kelvin)
    Public Const Earthm = 5.98E+24 ' Mass of Earth (kg)
    Public Const Earthr = 6.37E+6 ' Radius of Earth (m)
    Public Const Electrone = 1.6E-19 ' Charge of an Electron (C)
    Public Const Electronm = 9.11E-31 ' Rest Mass of an Electron (kg)
    Public Const Gasr = 8.31 ' Gas Constant (J/(mole K))
    Public Const Gravityg = 6.67E-11 ' Gravitational Constant (N m^2/kg^2)
    Public Const Gravitya = 9.81 ' Acceleration Due to Gravity (m/s^2)
    Public Const Permitivity = 8.85E-12 ' Permittivity (F/m)
    ''' <summary>
    ''' Double precision, unlike the Single PI in ValleRex.
    ''' </summary>
    Public Const ProMathPi As Double = 3.14159265358979 ' Pi (pi)
    Public Const ProMathPi2 As Double = ProMathPi * 0.5 ' Pi/2
    Public Const Permeability = 1.26E-6 ' Permeability (H/m)
    Public Const Planckh = 6.63E-34 ' Planck's Constant (J-s)
    Public Const Protonm = 1.67E-27 ' Rest Mass of a Proton (kg)
    Public Const Speedlight = 3.0E+8 ' Speed of Light (m/s)

    ' ***************************************************************************
    ' *  NAME:               ProSwap1()
    ' *  DESCRIPTION:        Swaps two numbers.
    ' *  CALLING FORMAT:     ProSwap1(I1,I2)
    ' *  PARAMETER LIST:     I1,I2 are the variables to be swapped.
    ' *  REFERENCES:        ProMath 3 - 1 page 3 - 2.
    ' ***************************************************************************

    Public Sub swap1(ByRef i1 As Double, ByRef I2 As Double)
        Dim SVAR As Double

        SVAR = i1
        i1 = I2
        I2 = SVAR

    End Sub

    ' ***************************************************************************
    ' *  NAME:              ProSplineD()
    ' *  DESCRIPTION:       Sets up second derivatives for each data point for
    ' *                     cubic spline interpolations
    ' *  CALLING FORMAT:    ProSplineD(X(),Y(),N,YP1,YPN,Y2())
    ' *  PARAMETER LIST:
    ' *     X(),Y()         Input arrays of length N holding data points.
    ' *                       X()-monotonically increasing.
    ' *     N               Integer length of X(),Y(),Y2().
    ' *     YP1             First derivative at first data point.
    ' *                       Specify a very large number (>9.9E29) to use
    ' *                       a natural spline (second derivative 0) at X(1).
    ' *     YPN             Set as YP1, but for last data point (at X(N)).
    ' *     Y2()            Second derivatives at each data point at X().
    ' *  CALLS:             None
    ' *  METHOD:
    ' *     For more information see page 87 - 97 and page 24 - 26 in Numerical
    ' *     Recipes.
    ' ***************************************************************************
    Public Sub SplineD(ByRef X() As Double, ByRef Y() As Double, ByVal N As Short, _
      ByVal yp1 As Double, ByVal ypn As Double, ByRef Y2() As Double)
        ' Tridiagonal solve. The forward sweep stores factors in Y2 and partial results in U, and
        ' the back substitution turns them into second derivatives. Requires N >= 2 and X strictly
        ' increasing; equal neighbours divide by zero. Y2 is re-dimensioned, so the caller's array
        ' is replaced.
        Dim I, K As Short
        Dim P, QN, SIG, UN As Double

        Dim U(N) As Double
        ReDim Y2(N)
        ' Any slope above 9.9E+29 selects a natural end with second derivative 0; otherwise yp1 is
        ' the clamped end slope.
        If (yp1 > 9.9E+29) Then
            Y2(1) = 0.0#
            U(1) = 0.0#
        Else
            Y2(1) = -0.5
            U(1) = (3.0# / (X(2) - X(1))) * ((Y(2) - Y(1)) / (X(2) - X(1)) - yp1)
        End If
        For I = 2 To N - 1
            SIG = (X(I) - X(I - 1)) / (X(I + 1) - X(I - 1))
            P = SIG * Y2(I - 1) + 2.0#
            Y2(I) = (SIG - 1.0#) / P
            U(I) = (((6.0# * ((Y(I + 1) - Y(I)) / (X(I + 1) - X(I)) _
            - (Y(I) - Y(I - 1)) / (X(I) - X(I - 1))) / (X(I + 1) _
            - X(I - 1))) - (SIG * U(I - 1))) / P)
        Next I

        If (ypn > 9.9E+29) Then
            QN = 0.0#
            UN = 0.0#
        Else
            QN = 0.5
            UN = (3.0# / (X(N) - X(N - 1))) * (ypn - (Y(N) - Y(N - 1)) / (X(N) - X(N - 1)))
        End If
        ' The last point closes the forward sweep, using the end condition set just above.
        Y2(N) = (UN - QN * U(N - 1)) / (QN * Y2(N - 1) + 1.0#)
        ' Must run downward: each Y2(K) needs the finished Y2(K + 1).
        For K = N - 1 To PmArrayBase Step -1
            Y2(K) = Y2(K) * Y2(K + 1) + U(K)
        Next K


    End Sub
    ''' <summary>
    ''' Same algorithm as SplineD for Integer X. VB's / always divides in floating point, so integer
    ''' spacings are not truncated.
    ''' </summary>
    Public Sub Spline(ByRef X() As Integer, ByRef Y() As Double, ByVal N As Short, _
    ByVal yp1 As Double, ByVal ypn As Double, ByRef Y2() As Double)
        Dim I, K As Short
        Dim P, QN, SIG, UN As Double

        Dim U(N) As Double
        ReDim Y2(N)

        If (yp1 > 9.9E+29) Then
            Y2(1) = 0.0#
            U(1) = 0.0#
        Else
            Y2(1) = -0.5
            U(1) = (3.0# / (X(2) - X(1))) * ((Y(2) - Y(1)) / (X(2) - X(1)) - yp1)
        End If
        For I = 2 To N - 1
            SIG = (X(I) - X(I - 1)) / (X(I + 1) - X(I - 1))
            P = SIG * Y2(I - 1) + 2.0#
            Y2(I) = (SIG - 1.0#) / P
            U(I) = (((6.0# * ((Y(I + 1) - Y(I)) / (X(I + 1) - X(I)) _
            - (Y(I) - Y(I - 1)) / (X(I) - X(I - 1))) / (X(I + 1) _
            - X(I - 1))) - (SIG * U(I - 1))) / P)
        Next I

        If (ypn > 9.9E+29) Then
            QN = 0.0#
            UN = 0.0#
        Else
            QN = 0.5
            UN = (3.0# / (X(N) - X(N - 1))) * (ypn - (Y(N) - Y(N - 1)) / (X(N) - X(N - 1)))
        End If
        Y2(N) = (UN - QN * U(N - 1)) / (QN * Y2(N - 1) + 1.0#)
        For K = N - 1 To PmArrayBase Step -1
            Y2(K) = Y2(K) * Y2(K + 1) + U(K)
        Next K

    End Sub

    ' ***************************************************************************
    ' *  NAME:             ProSplint()
    ' *  DESCRIPTION:      Calculates a cubic spline interpolation using the X-Y
    ' *                    data set and the 2nd derivatives, generated using
    ' *                    ProSplineD().
    ' *  CALLS:            None
    ' *  PARAMETER LIST:
    ' *    xa(),ya(),y2a() Input arrays specifying the input data points, ya();
    ' *                      sorted by increasing xa() at a given point, and
    ' *                      the second derivatives at each data point, y2a().
    ' *    N               Length of the data vectors (holding X() and Y())
    ' *    X               X value for which the function is to be interpolated.
    ' *    Y               Y value to be calculated from the cubic spline
    ' *                      interpolation.
    ' *  SEE ALSO:         ProSplineD, ProSpline
    ' *  REFERENCES:       ProMath 8 - 7 page 8 - 9.
    ' *  NOTE:             Y is returned as Integer. See SplintD for double
    ' *                      valued function.
    ' ***************************************************************************
    Public Sub Splint(ByRef xa() As Integer, ByRef ya() As Double, ByRef y2a() As Double, _
    ByVal N As Short, ByVal X As Double, ByRef Y As Integer)

        Dim A, B, H As Double
        Dim K, KHI, KLO As Short

        ' The search starts one step outside each end, so KLO stays 0 below xa(1) and reaches N at
        ' or above xa(N); this is how out-of-range X is detected.
        KLO = 0
        KHI = N + 1
        Do While (KHI - KLO > 1)
            ' / gives a Double that rounds to the nearest even on conversion to Short. E.g. KLO =
            ' 0 and KHI = 3 gives 1.5, so K = 2. K still lies strictly between the two because KHI
            ' - KLO > 1.
            K = ((KHI + KLO) / 2)
            If (X >= xa(K)) Then
                KLO = K
            Else
                KHI = K
            End If
        Loop
        ' Exact hits on an end are moved into the first or last interval; otherwise X = xa(N)
        ' would leave KLO = N and be skipped.
        If X = xa(1) Then
            KLO = 1
            KHI = 2
        ElseIf X = xa(N) Then
            KLO = N - 1
            KHI = N
        End If
        If KLO = 0 Or KLO = N Then
            ' X lies outside the data range; Y is left unchanged
        Else
            H = xa(KHI) - xa(KLO)
            ' Duplicate x values leave Y unchanged, as for out-of-range X.
            If (H = 0.0#) Then
                Exit Sub
            End If
            A = (xa(KHI) - X) / H
            B = (X - xa(KLO)) / H
            ' A and B are linear weights that sum to 1; the curvature term is zero at the nodes.
            ' At the midpoint A = B = 0.5, and each y2 gets the factor -0.375. Assigning to the
            ' Integer Y rounds to the nearest even, so 2.5 becomes 2.
            Y = A * ya(KLO) + B * ya(KHI) + ((A * A * A - A) * y2a(KLO) + (B * B * B - B) * y2a(KHI)) * (H * H) / 6.0#
        End If

    End Sub

    Public Sub SplintD(ByRef xa() As Double, ByRef ya() As Double, ByRef y2a() As Double, _
    ByVal N As Short, ByVal X As Double, ByRef Y As Double)


        Dim A, B, c, H As Double
        Dim K, KHI, KLO As Short

        ' Unlike Splint, the search starts at 1 and N, so X outside the data is extrapolated from
        ' the end interval instead of skipped. N must be at least 2.
        KLO = 1
        KHI = N
        Do While (KHI - KLO > 1)
            K = ((KHI + KLO) / 2)
            If (xa(K) > X) Then
                KHI = K
            Else
                KLO = K
            End If
        Loop
        H = xa(KHI) - xa(KLO)
        If (H = 0.0#) Then
            ' Y keeps its previous value when two x values coincide.
            MsgBox("Problem with SplintD.")
        Else
            A = (xa(KHI) - X) / H
            B = (X - xa(KLO)) / H
            c = ((A * A * A - A) * y2a(KLO) + (B * B * B - B) * y2a(KHI)) * (H * H)
            Y = A * ya(KLO) + B * ya(KHI) + c / 6.0#
        End If

    End Sub
    ''' <summary>
    ''' Same bracket search as SplintD but straight-line interpolation, e.g. xa 1, 3 and ya 10, 20
    ''' give 15 at X = 2. Outside the data it extrapolates from the end interval.
    ''' </summary>
    Public Sub SplintDLinear(ByRef xa() As Double, ByRef ya() As Double, ByRef y2a() As Double, _
 ByVal N As Short, ByVal X As Double, ByRef Y As Double)


        Dim A, B, H As Double
        Dim K, KHI, KLO As Short

        KLO = 1
        KHI = N
        Do While (KHI - KLO > 1)
            K = ((KHI + KLO) / 2)
            If (xa(K) > X) Then
                KHI = K
            Else
                KLO = K
            End If
        Loop
        H = xa(KHI) - xa(KLO)
        If (H = 0.0#) Then
            MsgBox("Problem with SplintD.")
        Else
            A = (xa(KHI) - X) / H
            B = (X - xa(KLO)) / H

            Y = A * ya(KLO) + B * ya(KHI)
        End If

    End Sub

    ' ***************************************************************************
    ' *  NAME:               ArcCos()
    ' *  DESCRIPTION:        Returns the arc cosine for a given X
    ' *  CALLING FORMAT:     Y# = ArcCos(X#)
    ' *  PARAMETER LIST:     X#              ratio between 1 and -1
    ' *  DETAILS:            Given X returns Y# where Y is radians related to
    ' *                        X by X# = Cos(Y#).
    ' *  RETURNS:            ArcCos Value
    ' *
    ' ***************************************************************************
    Public Function ArcCos(ByVal X As Double) As Double

        ' Uses acos(x) = pi/2 - atan(x / sqrt(1 - x^2)), where 2 * Atan(1) = pi/2. At X = 1 the
        ' Double division gives -Infinity, so the result is 0; at X = -1 it is pi. For |X| > 1,
        ' Sqrt returns NaN.
        ArcCos = Math.Atan(-X / Math.Sqrt(-X * X + 1)) + 2 * Math.Atan(1)

    End Function

    ' ***************************************************************************
    ' *  NAME:               ArcSin()
    ' *  Description:        returns the arc sine for a given X
    ' *  CALLING FORMAT:     Y# = ArcSin(X#)
    ' *  PARAMETER LIST:     X#              ratio between -1 and 1
    ' *  DETAILS:            Given X returns Y# where Y is radians related to
    ' *                        X by X# = Sin(Y#).
    ' *  RETURNS:            ArcSin Value
    ' *
    ' ***************************************************************************
    Public Function ArcSin(ByVal X As Double) As Double

        ' At X = 1 this yields pi/2 through Atan(+Infinity); for |X| > 1 the result is NaN.
        ArcSin = Math.Atan(X / Math.Sqrt(-X * X + 1))

    End Function

    ' ***************************************************************************
    ' *  NAME:             Interpolate4NearestNeighbors()
    ' *  DESCRIPTION:      Fits a surface (X, Y, XY, constant) using 4 XYZ points.
    ' *                    Then for a given X and Y in that 2D space, it calculates
    ' *                    the Z.
    ' *  CALLING FORMAT:   Interpolate4NearestNeighbors(X, Y, xa,ya,za)
    ' *  PARAMETER LIST:
    ' *    X, Y          X and Y values Z is required at.
    ' *    xa,ya,za      Arrays of XYZ 4 points used to calculate the Z value
    ' *                    from the input X,Y.
    ' *  REFERENCES:     Numerical Recipes.
    ' ***************************************************************************
    Public Function Interpolate4NearestNeighbors(ByVal X As Double, ByVal Y As Double, ByVal xa() As Double, ByVal ya() As Double, ByVal za() As Double) As Double
        ' Fits z = a*x + b*y + c*x*y + d exactly through four points read from indices 1 to 4. Any
        ' exception in the Try makes the result 0.
        Dim i As Integer
        Dim Value As Double
        Dim SP(4, 4), SPI(4, 4), SPZ(4, 1), SPC(4, 1), z As Double
        Try
            For i = 1 To 4
                SP(i, 1) = xa(i)
                SP(i, 2) = ya(i)
                SP(i, 3) = xa(i) * ya(i)
                SP(i, 4) = 1
                SPZ(i, 1) = za(i)
            Next i
            'Invert square real array sP(),
            'store result in SPI()
            MATRIX.MatInvDbl(SP, SPI, 4)
            'multiply matrix sPi and sPz, store result in sPc
            MATRIX.MatPrdDbl(SPI, SPZ, SPC, 4, 4, 1)
            'calculate value
            z = SPC(1, 1) * X + SPC(2, 1) * Y + SPC(3, 1) * X * Y + SPC(4, 1)
            ' Results are floored at -32768; there is no upper limit.
            Value = Math.Max(-32768, z)
        Catch
            Value = 0
        End Try
        Interpolate4NearestNeighbors = Value
    End Function

    ' **************************************************************************
    ' * NAME:                  Interpolate2DArray()
    ' * DESCRIPTION:           Given a 2D array and a position x, y, returns the
    ' *                        bilinear interpolated value of the array at x,y
    ' * CALLING FORMAT:        Interpolate2DArray(Arr(),X, Y, x0, Y0, XStep, YStep, Value)
    ' * PARAMETER LIST         Arr()    Input 2D Array
    ' *                        X,Y      Input data coordinate
    ' *                        x0,y0    Origin of array data
    ' *                        xstep,
    ' *                        ystep    Stepsize along x and y. Could be different.
    ' *                        Value    Interpolated output value
    ' * RETURNS                none
    ' *************************************************************************
    Public Sub Interpolate2DArray(ByVal Arr(,) As Double, ByVal X As Double, _
            ByVal Y As Double, ByVal x0 As Double, ByRef y0 As Double, _
            ByVal xstep As Double, ByVal ystep As Double, _
            ByRef Value As Double)

        ' Arr          Input 2D array
        ' X, Y
        ' Value        Value at given X,Y

        On Error GoTo PROC_ERR

        Dim Col As Short
        Dim rOW As Short
        Dim sValue, cValue As Double

        'LOAD X COORDINATES
        Dim ColumnPts As Short = UBound(Arr, 1)

        ' Fractional column index, e.g. x0 = 10, xstep = 2 and X = 15 give 2.5. Valid from 0 to
        ' UBound inclusive; this array is 0-based, unlike the spline arrays.
        sValue = (X - x0) / xstep
        ' Out of range returns 0, which cannot be told apart from a genuine zero result.
        If sValue < 0 Or sValue > ColumnPts Then
            Value = 0
            Exit Sub
        End If

        ' LOAD COL COORDINATES
        Dim RowPts As Short = UBound(Arr, 2)

        cValue = (Y - y0) / ystep
        If cValue < 0 Or cValue > RowPts Then
            Value = 0
            Exit Sub
        End If

        ' Int floors. On the last row or column the index steps back one cell so that Col + 1
        ' stays in bounds; DeltaX is then 1 and the edge value is returned.
        Col = Int(sValue)
        If Col = ColumnPts Then Col = Col - 1
        rOW = Int(cValue)
        If rOW = RowPts Then rOW = rOW - 1

        Dim DeltaX As Double = sValue - Col
        Dim DeltaY As Double = cValue - rOW

        Dim rec1Ptinc As Double = Arr(Col, rOW)
        Dim rec3Ptinc As Double = Arr(Col + 1, rOW)
        Dim rec2Ptinc As Double = Arr(Col + 1, rOW + 1)
        Dim rec4Ptinc As Double = Arr(Col, rOW + 1)

        ' A zero corner is treated as missing data, and the result is 0.
        If rec1Ptinc = 0 Or rec3Ptinc = 0 Or rec2Ptinc = 0 Or rec4Ptinc = 0 Then
            Value = 0
            Exit Sub
        End If
        ' The four weights sum to 1. E.g. DeltaX = 0.5 and DeltaY = 0.25 weight the corners 0.375,
        ' 0.375, 0.125 and 0.125.
        Value = (1 - DeltaX) * (1 - DeltaY) * rec1Ptinc _
                + DeltaX * (1 - DeltaY) * rec3Ptinc _
                + DeltaX * DeltaY * rec2Ptinc _
                + (1 - DeltaX) * DeltaY * rec4Ptinc
        Exit Sub

' Any runtime error, such as an index or conversion failure, returns -1, unlike the 0 used for
' out-of-range or missing data.
PROC_ERR:
        ' if rOW does not exist
        Value = -1
    End Sub
End Class
