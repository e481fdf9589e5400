' Turns a rectangular grid of values at pixel locations into a dense per-pixel surface, and can
' first widen that grid with extrapolated border points. getSplineFit fits natural cubic splines
' along the Y knots for each control column, fills full-height columns at the control X positions,
' then refits along every pixel row to fill all columns. Grid counts and output size sit in fields
' that the column and row evaluators read, so getSplineFit sets them first. PolynomialFitPad and
' EllipsoidPad return a grid grown by PadNumber on every side, with the border filled from a
' fitted polynomial or from a half-ellipsoid around the peak.
Imports System.Drawing

Namespace Interpolation
Public Class FlatFieldSurfaceSpline

    ' user assignments of control points and data points
    Private ControlPointsX As Integer = 84  'number of x coordinates of data control points (where surface is solved via spline fit)
    ''' <summary>
    ''' getSplineFit overwrites both counts from the grid's dimensions before any spline work;
    ''' Col_Splint walks ControlPointsY segments and Row_Splint walks ControlPointsX segments.
    ''' </summary>
    Private ControlPointsY As Integer = 84  'number of y coordinates of data control points (where surface is solved via spline fit)

    'Pixel spacing for equally spaced grid
    Private PIXELSPACING As Integer = 12
    Private PIXELSPACINGX As Single = 12
    Private PIXELSPACINGY As Single = 12

    ''' <summary>
    ''' Output height and width in pixels; getSplineFit replaces them with newSize, and they end the
    ''' trailing extrapolation loops in Col_Splint and Row_Splint.
    ''' </summary>
    Private Max_Rows As Integer = 1024
    Private Max_Cols As Integer = 1024

    'Spline fitting of 1 dimensional data
    Private Sub Spline(ByVal x() As Double, ByVal y() As Double, ByVal n As Integer, ByVal yp1 As Double, ByVal ypn As Double, ByRef y2() As Double)
        ' Computes the second derivatives y2 at the n knots by solving the cubic-spline
        ' tridiagonal system: the forward loop eliminates the sub-diagonal and keeps the reduced
        ' right side in u, the backward loop substitutes from the last knot down. x must be
        ' strictly increasing, since equal neighbours divide by zero, and n must be at least 2.
        Dim i, k As Integer
        Dim p, qn, sig, un As Double
        Dim u() As Double = New Double(n - 1) {}
        ' An end slope above 9.9e29 selects a natural end with zero second derivative; otherwise
        ' the first derivative at x(0) is fixed to yp1. Both callers pass 1e30 for each end, so
        ' their splines are natural at both ends.
        If yp1 > 9.9 * (10 ^ 29) Then
            y2(0) = 0.0
            u(0) = 0.0
        Else
            y2(0) = -0.5
            u(0) = (3.0 / (x(1) - x(0))) * ((y(1) - y(0)) / (x(1) - x(0)) - yp1)
        End If
        For i = 1 To n - 2
            ' sig is the share of the span x(i-1)..x(i+1) lying left of knot i; for knots at 6, 18
            ' and 30 it is 12 / 24 = 0.5, so p = 0.5·y2(i-1) + 2.
            sig = (x(i) - x(i - 1)) / (x(i + 1) - x(i - 1))
            p = sig * y2(i - 1) + 2.0
            y2(i) = (sig - 1.0) / p
            u(i) = (y(i + 1) - y(i)) / (x(i + 1) - x(i)) - (y(i) - y(i - 1)) / (x(i) - x(i - 1))
            u(i) = (6.0 * u(i) / (x(i + 1) - x(i - 1)) - sig * u(i - 1)) / p
        Next i
        ' The same sentinel test for the last knot: with qn and un both zero, y2(n-1) comes out as
        ' 0.
        If ypn > 9.9 * (10 ^ 29) Then
            qn = 0.0
            un = 0.0
        Else
            qn = 0.5
            un = (3.0 / (x(n - 1) - x(n - 2))) * (ypn - (y(n - 1) - y(n - 2)) / (x(n - 1) - x(n - 2)))
        End If
        y2(n - 1) = (un - qn * u(n - 2)) / (qn * y2(n - 2) + 1.0)
        ' Back substitution turns the stored coefficients in y2 into final second derivatives,
        ' each from the one above it.
        For k = n - 2 To 0 Step -1
            y2(k) = y2(k) * y2(k + 1) + u(k)
        Next k
    End Sub

    'Subprogram to interpolate splint given arrays xa and ya, both of length n, 
    'Input: x = value for interpolation of output value y
    Private Sub Splint(ByVal xa() As Double, ByVal ya() As Double, ByVal y2a() As Double, ByVal n As Integer, ByVal x As Double, ByRef y As Double)
        ' Finds the bracketing interval by bisection, keeping xa(klo) <= x < xa(khi), then blends
        ' the two end values linearly with weights a and b and adds a cubic term from the second
        ' derivatives, which is zero at both knots.
        Dim k As Integer
        Dim a, b, h As Double
        Dim klo As Integer = 1  'or 0 for VB subscript
        Dim khi As Integer = n
        Do While ((khi - klo) > 1) 'find nearest x
            k = (khi + klo) \ 2
            If (xa(k) > x) Then
                khi = k
            Else
                klo = k
            End If
        Loop
        h = xa(khi) - xa(klo)
        a = (xa(khi) - x) / h
        b = (x - xa(klo)) / h
        y = (a * ya(klo)) + (b * ya(khi)) + (((((((a * a * a) - a) * y2a(klo)) + (((b * b * b) - b) * y2a(khi))) * (h * h))) / 6.0)
    End Sub

    'Routine for spline fitting 2D data. Uses SPLINE and SPLINT from Numerical Recipes
    Private Sub Spline2D(ByVal x2a() As Double, ByVal ya(,) As Double, ByVal m As Integer, ByVal n As Integer, ByRef y2a(,) As Double)
        Dim j, k As Integer
        ' For each index j along the first grid axis, a natural spline through ya(j, ·) against
        ' the knots x2a yields second derivatives that are copied into y2a(j, ·).
        Dim ytmp() As Double = New Double(n - 1) {}
        Dim y2tmp() As Double = New Double(n - 1) {}
        For j = 0 To m - 1
            For k = 0 To n - 1
                ytmp(k) = ya(j, k)
                ' Spline runs once per k while ytmp is still being filled; only the call at k =
                ' n-1 sees the whole row, and its output is what the copy loop keeps.
                Spline(x2a, ytmp, n, 1.0 * 10 ^ 30, 1.0 * 10 ^ 30, y2tmp)
            Next k
            For k = 0 To n - 1
                y2a(j, k) = y2tmp(k)
            Next k
        Next j
    End Sub

    'Discrete equally spaced interpolated points between control points determined by the spline fit
    Private Sub Col_Splint(ByVal xa() As Double, ByVal ya() As Double, ByVal y2a() As Double, ByVal Co As Integer, ByRef PlaneA(,) As Double)
        ' Evaluates one spline at every integer pixel from 0 to Max_Rows-1 into column Co of
        ' PlaneA. h comes from the first interval and serves every segment, so the knots are
        ' expected to be equally spaced; pixels before the first knot and from the last knot on
        ' are extrapolated with the first and last segment's cubic.
        Dim i, k As Integer
        Dim a, b, h As Double
        Dim klo As Integer = 0
        Dim khi As Integer = 1
        h = xa(khi) - xa(klo)
        ' With knots at 6, 18 and 30 (h = 12), pixels 0 to 5 use segment 0 with a above 1 and b
        ' below 0; at pixel 6, a = 1 and b = 0, giving exactly ya(0).
        For i = 0 To CInt(xa(klo)) - 1
            a = (xa(khi) - i) / h
            b = (i - xa(klo)) / h
            PlaneA(Co, i) = (a * ya(klo)) + (b * ya(khi)) + (((((((a * a * a) - a) * y2a(klo)) + (((b * b * b) - b) * y2a(khi))) * (h * h))) / 6.0)
        Next i
        For k = 0 To ControlPointsY - 2
            klo = k
            khi = k + 1
            ' CInt rounds each knot to the nearest pixel; a segment covers its start pixel up to
            ' the pixel before the next knot, so each interior pixel is written once.
            For i = CInt(xa(klo)) To CInt(xa(khi)) - 1
                a = (xa(khi) - i) / h
                b = (i - xa(klo)) / h
                PlaneA(Co, i) = (a * ya(klo)) + (b * ya(khi)) + (((((((a * a * a) - a) * y2a(klo)) + (((b * b * b) - b) * y2a(khi))) * (h * h))) / 6.0)
            Next i
        Next k
        ' klo and khi still hold the last pair after the loop, so the final knot and every pixel
        ' past it use the last segment.
        For i = CInt(xa(khi)) To Max_Rows - 1
            a = (xa(khi) - i) / h
            b = (i - xa(klo)) / h
            PlaneA(Co, i) = (a * ya(klo)) + (b * ya(khi)) + (((((((a * a * a) - a) * y2a(klo)) + (((b * b * b) - b) * y2a(khi))) * (h * h))) / 6.0)
        Next i
    End Sub

    Private Sub Row_Splint(ByVal xa() As Double, ByVal ya() As Double, ByVal y2a() As Double, ByVal Ro As Integer, ByRef PlaneA(,) As Double)
        ' Mirror of Col_Splint along the first array index: fills PlaneA(i, Ro) for i from 0 to
        ' Max_Cols-1 over ControlPointsX knots, with the same first-interval h, knot rounding and
        ' extrapolation at both ends.
        Dim i, k As Integer
        Dim a, b, h As Double
        Dim klo As Integer = 0
        Dim khi As Integer = 1
        h = xa(khi) - xa(klo)
        For i = 0 To CInt(xa(klo)) - 1
            a = (xa(khi) - i) / h
            b = (i - xa(klo)) / h
            PlaneA(i, Ro) = (a * ya(klo)) + (b * ya(khi)) + (((((((a * a * a) - a) * y2a(klo)) + (((b * b * b) - b) * y2a(khi))) * (h * h))) / 6.0)
        Next i
        For k = 0 To ControlPointsX - 2
            klo = k
            khi = k + 1
            For i = CInt(xa(klo)) To CInt(xa(khi)) - 1 'klo side is where finding y
                a = (xa(khi) - i) / h
                b = (i - xa(klo)) / h
                PlaneA(i, Ro) = (a * ya(klo)) + (b * ya(khi)) + (((((((a * a * a) - a) * y2a(klo)) + (((b * b * b) - b) * y2a(khi))) * (h * h))) / 6.0)
            Next i
        Next k
        For i = CInt(xa(khi)) To Max_Cols - 1
            a = (xa(khi) - i) / h
            b = (i - xa(klo)) / h
            PlaneA(i, Ro) = (a * ya(klo)) + (b * ya(khi)) + (((((((a * a * a) - a) * y2a(klo)) + (((b * b * b) - b) * y2a(khi))) * (h * h))) / 6.0)
        Next i
    End Sub

    'Routine for interpolating between control points of 2-D data determined from spline fit giving discrete equally spaced interpolated points
    Private Sub Splint2DPlane(ByVal x1p() As Double, ByVal x2p() As Double, ByVal ya(,) As Double, ByVal y2a(,) As Double, ByVal mp As Integer, ByVal np As Integer, ByRef LFWhite(,) As Double)

        ' Two passes whose order matters: the first writes full-height columns only at the rounded
        ' control X positions x1p(j), and the second reads those columns back to build every pixel
        ' row. mp counts knots in x1p and np in x2p.
        Dim j, k As Integer
        ' Upper bound Math.Max(mp, np) lets the same buffers hold either a row of np values or a
        ' column of mp values.
        Dim ytmp() As Double = New Double(Math.Max(mp, np)) {}
        Dim y2tmp() As Double = New Double(Math.Max(mp, np)) {}

        For j = 0 To mp - 1
            For k = 0 To np - 1
                ytmp(k) = ya(j, k)
                y2tmp(k) = y2a(j, k)
            Next k
            ' Column pass: evaluates control column j's precomputed spline along the Y knots x2p
            ' over all Max_Rows pixels.
            Col_Splint(x2p, ytmp, y2tmp, CInt(x1p(j)), LFWhite)
        Next j

        ' Row pass: for each pixel row, gathers the values at the mp control columns, fits a fresh
        ' natural spline along x1p and writes it across all Max_Cols columns, the control columns
        ' included.
        For j = 0 To Max_Rows - 1
            For k = 0 To mp - 1
                ytmp(k) = LFWhite(CInt(x1p(k)), j)
            Next k
            Spline(x1p, ytmp, mp, 1.0 * 10 ^ 30, 1.0 * 10 ^ 30, y2tmp)
            Row_Splint(x1p, ytmp, y2tmp, j, LFWhite)
        Next j

    End Sub

    Public Function getSplineFit(ByVal points(,) As InterpolationPoint, ByVal newSize As Size) As Double(,)
        ' Axis 0 of the grid runs along X and axis 1 along Y; the counts live in fields because
        ' Col_Splint and Row_Splint read them.
        ControlPointsX = points.GetUpperBound(0) + 1 'can be accessed as data column numbers and row numbers here, readme "SPLINE_FITTING.txt"
        ControlPointsY = points.GetUpperBound(1) + 1
        ' + 1 because points array is zero based count

        If ControlPointsX <= 1 OrElse ControlPointsY <= 1 Then
            ' A spline needs at least two knots on each axis; with fewer the caller gets Nothing
            ' instead of an array.
            Return Nothing
        End If

        Dim x2, x1 As Double()
        Dim ya(,), Y2a(,) As Double
        Dim LFWhite(,) As Double

        x1 = New Double(ControlPointsY - 1) {}
        x2 = New Double(ControlPointsX - 1) {}
        ya = New Double(ControlPointsX - 1, ControlPointsY - 1) {}
        Y2a = New Double(ControlPointsX - 1, ControlPointsY - 1) {}
        ' Output is indexed (x, y), width first; each control location must round to a pixel
        ' inside this size, because the spline passes use them as array indices.
        LFWhite = New Double(newSize.Width - 1, newSize.Height - 1) {}

        ' Must be set before Splint2DPlane, whose helpers stop their extrapolation loops at these
        ' bounds.
        Max_Cols = newSize.Width
        Max_Rows = newSize.Height

        'Assignment of control points
        For j As Integer = 0 To points.GetUpperBound(1) '1024', 0 to 1023
            ' Y knots come from the first column and X knots from the first row, so every point in
            ' a grid row is taken to share one Y and every point in a column one X, increasing
            ' with the index.
            x1(j) = points(0, j).Location.Y 'control points "scale" to sensor pixel positions.
        Next
        For i As Integer = 0 To points.GetUpperBound(0) '1024', 0 to 1023
            x2(i) = points(i, 0).Location.X 'control points "scale" to sensor pixel positions.
        Next
        For j As Integer = 0 To points.GetUpperBound(1) '1024', 0 to 1023
            For i As Integer = 0 To points.GetUpperBound(0) '1024', 0 to 1023
                ya(i, j) = points(i, j).Value 'luminance values at "scaled" locations are set at control points.
            Next i
        Next j

        'Splines the data points to determine the spline coefficients
        Spline2D(x1, ya, ControlPointsX, ControlPointsY, Y2a)

        'Interpolating between control points to generate equally spaced data points (pixel steps)
        Splint2DPlane(x2, x1, ya, Y2a, ControlPointsX, ControlPointsY, LFWhite) 'Producing smooth continuous function between scaled flat field points

        ' The result holds a value at every pixel, including extrapolated margins outside the
        ' control grid.
        Return LFWhite

    End Function

    ''' <summary>
    ''' Returns a grid grown by PadNumber points on each side: originals sit in the centre and
    ''' border values are sums of c·x^i·y^j with i and j each up to 6, using coefficients from
    ''' SybeRioCS.SVD.SVD.CalcCoefficients and x, y in grid-index units rather than pixel locations.
    ''' Grids with fewer than three points on an axis, or PadNumber below 1, come back as the same
    ''' array.
    ''' </summary>
    Function PolynomialFitPad(ByVal gridPoints(,) As InterpolationPoint, ByVal PadNumber As Integer) As InterpolationPoint(,)
        If gridPoints.GetUpperBound(0) <= 1 OrElse gridPoints.GetUpperBound(1) <= 1 OrElse PadNumber < 1 Then Return gridPoints

        Dim newGridPoints(gridPoints.GetUpperBound(0) + (PadNumber * 2), gridPoints.GetUpperBound(1) + (PadNumber * 2)) As InterpolationPoint
        Dim Values(gridPoints.GetUpperBound(0), gridPoints.GetUpperBound(1)) As Single

        For i = 0 To gridPoints.GetUpperBound(0)
            For j = 0 To gridPoints.GetUpperBound(1)
                Values(i, j) = gridPoints(i, j).Value
            Next
        Next

        Dim originX As Double
        Dim originY As Double
        Dim PolyOrder As Integer = 6
        Dim coefficients() As Double = SybeRioCS.SVD.SVD.CalcCoefficients(Values, PolyOrder, originX, originY, False, True)
        ' The power tables are indexed by padded grid indices, where input index i sits at i +
        ' PadNumber, so the origin is shifted by the same amount.
        originX += PadNumber
        originY += PadNumber

        'extrapolate:
        Dim spacingX As Double = (gridPoints(1, 0).Location.X - gridPoints(0, 0).Location.X)
        ' The step between the first two points on each axis sets every padded location, so the
        ' grid is expected to be evenly spaced.
        Dim spacingY As Double = (gridPoints(0, 1).Location.Y - gridPoints(0, 0).Location.Y)
        ' x_powers(x, i) = (x - originX)^i for every padded column index, so EvaluatePOF only
        ' multiplies cached values; with PolyOrder 6 each index holds 7 entries.
        Dim x_powers(gridPoints.GetUpperBound(0) + (PadNumber * 2), PolyOrder) As Double
        For x = 0 To gridPoints.GetUpperBound(0) + (PadNumber * 2)
            For i = 0 To PolyOrder
                x_powers(x, i) = Pow(x - originX, i)
            Next
        Next

        Dim y_powers(gridPoints.GetUpperBound(1) + (PadNumber * 2), PolyOrder) As Double
        For y = 0 To gridPoints.GetUpperBound(1) + (PadNumber * 2)
            For i = 0 To PolyOrder
                y_powers(y, i) = Pow(y - originY, i)
            Next
        Next

        ' Originals go in at offset PadNumber; with PadNumber 2, input (0,0) lands at (2,2).
        For i = 0 To gridPoints.GetUpperBound(0)
            For j = 0 To gridPoints.GetUpperBound(1)
                newGridPoints(PadNumber + i, PadNumber + j) = gridPoints(i, j)
            Next
        Next

        ' Top and bottom strips span the full padded width, so they also fill all four corners;
        ' row y and its mirror at the last index minus y are set together. With PadNumber 2, first
        ' Y 6 and spacing 12, top rows 0 and 1 get Y = -18 and -6, and the bottom rows lie 24 and
        ' 12 past the last Y.
        For x = 0 To gridPoints.GetUpperBound(0) + (PadNumber * 2)
            For y = 0 To PadNumber - 1
                Dim pos As New PointF(CSng(gridPoints(0, 0).Location.X + ((x - PadNumber) * spacingX)), CSng(gridPoints(0, 0).Location.Y + ((y - PadNumber) * spacingY)))
                Dim val As Double = EvaluatePOF(x, y, PolyOrder, x_powers, y_powers, coefficients)
                ' The value is clamped to the Single range, so an extrapolation too large for
                ' Single is stored as its nearest limit.
                newGridPoints(x, y) = New InterpolationPoint(pos, CSng(Math.Max(Math.Min(val, Single.MaxValue), Single.MinValue)))
                val = EvaluatePOF(x, gridPoints.GetUpperBound(1) + (PadNumber * 2) - y, PolyOrder, x_powers, y_powers, coefficients)
                pos = New PointF(pos.X, CSng(gridPoints(0, gridPoints.GetUpperBound(1)).Location.Y + ((PadNumber - y) * spacingY)))
                newGridPoints(x, gridPoints.GetUpperBound(1) + (PadNumber * 2) - y) = New InterpolationPoint(pos, CSng(Math.Max(Math.Min(val, Single.MaxValue), Single.MinValue)))
            Next
        Next

        ' Left and right strips cover only the original rows, PadNumber to PadNumber plus the
        ' upper bound, since the corners are already set; column x and its mirror are filled
        ' together, the right one placed past the last original X.
        For y = PadNumber To PadNumber + gridPoints.GetUpperBound(1)
            For x = 0 To PadNumber - 1
                Dim pos As New PointF(CSng(gridPoints(0, 0).Location.X + ((x - PadNumber) * spacingX)), CSng(gridPoints(0, 0).Location.Y + ((y - PadNumber) * spacingY)))
                Dim val As Double = EvaluatePOF(x, y, PolyOrder, x_powers, y_powers, coefficients)
                newGridPoints(x, y) = New InterpolationPoint(pos, CSng(Math.Max(Math.Min(val, Single.MaxValue), Single.MinValue)))
                pos = New PointF(CSng(gridPoints(gridPoints.GetUpperBound(0), 0).Location.X + ((PadNumber - x) * spacingX)), pos.Y)
                val = EvaluatePOF(gridPoints.GetUpperBound(0) + (PadNumber * 2) - x, y, PolyOrder, x_powers, y_powers, coefficients)
                newGridPoints(gridPoints.GetUpperBound(0) + (PadNumber * 2) - x, y) = New InterpolationPoint(pos, CSng(Math.Max(Math.Min(val, Single.MaxValue), Single.MinValue)))
            Next
        Next

        Return newGridPoints

    End Function

    ''' <summary>
    ''' Integer power by repeated multiplication; its only callers pass powers 0 to PolyOrder, and
    ''' power 0 gives 1 even for a zero Value.
    ''' </summary>
    Private Function Pow(ByVal Value As Double, ByVal Power As Integer) As Double
        If Power = 0 Then Return 1
        If Power = 1 Then Return Value

        Dim p As Double = Value
        For i = 1 To Power - 1
            p *= Value
        Next
        Return p
    End Function
    ''' <summary>
    ''' Sums Coeff(k)·x^i·y^j for i and j from 0 to degree with k = i·(degree+1) + j, so the x power
    ''' is the outer index; for degree 6 that is 49 terms, and Coeff(7) multiplies x to the first
    ''' power alone.
    ''' </summary>
    Private Function EvaluatePOF(ByVal x As Integer, ByVal y As Integer, ByVal degree As Integer, ByVal xPowers(,) As Double, ByVal yPowers(,) As Double, ByVal Coeff As Double()) As Double
        Dim sum As Double = 0
        Dim coeffCounter As Integer = 0
        Dim xPow As Double
        Dim yPow As Double
        For i = 0 To degree
            xPow = xPowers(x, i)
            For j = 0 To degree
                yPow = yPowers(y, j)
                sum += (Coeff(coeffCounter) * xPow * yPow)
                coeffCounter += 1
            Next

        Next
        Return sum
    End Function

    ''' <summary>
    ''' Treats the values as the upper half of an ellipsoid centred on the largest one, v²/v0² +
    ''' dx²/a² + dy²/b² = 1, with separate semi-axes on each side of the peak, and fills the border
    ''' with v0·√(1 - dx²/a² - dy²/b²). Past the ellipsoid the radicand turns negative and Math.Sqrt
    ''' yields NaN. Small grids or PadNumber below 1 return the input array itself.
    ''' </summary>
    Public Shared Function EllipsoidPad(ByVal gridPoints(,) As InterpolationPoint, ByVal PadNumber As Integer) As InterpolationPoint(,)
        If gridPoints.GetUpperBound(0) <= 1 OrElse gridPoints.GetUpperBound(1) <= 1 OrElse PadNumber < 1 Then Return gridPoints
        Dim MaxPoint As Point
        Dim newGridPoints(gridPoints.GetUpperBound(0) + (PadNumber * 2), gridPoints.GetUpperBound(1) + (PadNumber * 2)) As InterpolationPoint
        Dim MaxValue As Double = 0
        ' Strict greater-than starting from zero means the first maximum wins on ties, and if no
        ' value is positive MaxPoint stays at (0, 0).
        For i = 0 To gridPoints.GetUpperBound(0)
            For j = 0 To gridPoints.GetUpperBound(1)
                If MaxValue < gridPoints(i, j).Value Then
                    MaxValue = gridPoints(i, j).Value
                    MaxPoint = New Point(i, j)
                End If
            Next
        Next

        Dim originPos As PointF = gridPoints(MaxPoint.X, MaxPoint.Y).Location
        Dim originValue As Double = gridPoints(MaxPoint.X, MaxPoint.Y).Value
        Dim valueRadius As Double = gridPoints(MaxPoint.X, 0).Value
        Dim yRadius As Double = gridPoints(MaxPoint.X, 0).Location.Y - originPos.Y

        ' Each semi-axis is solved from the edge point in the peak's row or column: b = √(dy² / (1
        ' - v²/v0²)). With v0 100 and edge value 60 at dy -36, 1 - 0.36 = 0.64, 1296 / 0.64 = 2025
        ' and bMinus = 45; an edge value equal to the peak gives a zero denominator.
        Dim bMinus As Double = Math.Sqrt(Math.Pow(yRadius, 2) / (1 - (Math.Pow(valueRadius, 2) / Math.Pow(originValue, 2))))
        valueRadius = gridPoints(MaxPoint.X, gridPoints.GetUpperBound(1)).Value
        yRadius = gridPoints(MaxPoint.X, gridPoints.GetUpperBound(1)).Location.Y - originPos.Y
        Dim bPlus As Double = Math.Sqrt(Math.Pow(yRadius, 2) / (1 - (Math.Pow(valueRadius, 2) / Math.Pow(originValue, 2))))
        valueRadius = gridPoints(gridPoints.GetUpperBound(0), MaxPoint.Y).Value
        Dim xRadius As Double = gridPoints(gridPoints.GetUpperBound(0), MaxPoint.Y).Location.X - originPos.X
        Dim aPlus As Double = Math.Sqrt(Math.Pow(xRadius, 2) / (1 - (Math.Pow(valueRadius, 2) / Math.Pow(originValue, 2))))
        valueRadius = gridPoints(0, MaxPoint.Y).Value
        xRadius = gridPoints(0, MaxPoint.Y).Location.X - originPos.X
        Dim aMinus As Double = Math.Sqrt(Math.Pow(xRadius, 2) / (1 - (Math.Pow(valueRadius, 2) / Math.Pow(originValue, 2))))

        ' Spacing is measured in the peak's row and column and applied to every padded location.
        Dim spacingX As Double = (gridPoints(1, MaxPoint.Y).Location.X - gridPoints(0, MaxPoint.Y).Location.X)
        Dim spacingY As Double = (gridPoints(MaxPoint.X, 1).Location.Y - gridPoints(MaxPoint.X, 0).Location.Y)

        For i = 0 To gridPoints.GetUpperBound(0)
            For j = 0 To gridPoints.GetUpperBound(1)
                newGridPoints(PadNumber + i, PadNumber + j) = gridPoints(i, j)
            Next
        Next

        Dim aMinusSquared As Double = Math.Pow(aMinus, 2)
        Dim aPlusSquared As Double = Math.Pow(aPlus, 2)
        Dim bMinusSquared As Double = Math.Pow(bMinus, 2)
        Dim bPlusSquared As Double = Math.Pow(bPlus, 2)
        Dim originValueSquared As Double = Math.Pow(originValue, 2)

        ' Top and bottom strips, corners included: points left of the peak's column use aMinus and
        ' the rest aPlus, while the top strip uses bMinus and the bottom strip bPlus.
        For x = 0 To gridPoints.GetUpperBound(0) + (PadNumber * 2)
            For y = 0 To PadNumber - 1
                Dim pos As New PointF(CSng(gridPoints(0, MaxPoint.Y).Location.X + ((x - PadNumber) * spacingX)), CSng(gridPoints(MaxPoint.X, 0).Location.Y + ((y - PadNumber) * spacingY)))
                Dim val As Double
                If x - PadNumber < MaxPoint.X Then
                    val = Math.Sqrt(originValueSquared * (1 - (Math.Pow(pos.X - originPos.X, 2) / aMinusSquared) - (Math.Pow(pos.Y - originPos.Y, 2) / bMinusSquared)))
                Else
                    val = Math.Sqrt(originValueSquared * (1 - (Math.Pow(pos.X - originPos.X, 2) / aPlusSquared) - (Math.Pow(pos.Y - originPos.Y, 2) / bMinusSquared)))
                End If
                newGridPoints(x, y) = New InterpolationPoint(pos, CSng(val))
                pos = New PointF(pos.X, CSng(gridPoints(MaxPoint.X, gridPoints.GetUpperBound(1)).Location.Y + ((PadNumber - y) * spacingY)))
                If x - PadNumber < MaxPoint.X Then
                    val = Math.Sqrt(originValueSquared * (1 - (Math.Pow(pos.X - originPos.X, 2) / aMinusSquared) - (Math.Pow(pos.Y - originPos.Y, 2) / bPlusSquared)))
                Else
                    val = Math.Sqrt(originValueSquared * (1 - (Math.Pow(pos.X - originPos.X, 2) / aPlusSquared) - (Math.Pow(pos.Y - originPos.Y, 2) / bPlusSquared)))
                End If
                newGridPoints(x, gridPoints.GetUpperBound(1) + (PadNumber * 2) - y) = New InterpolationPoint(pos, CSng(val))
            Next
        Next

        ' Left and right strips over the original rows: the left strip uses aMinus and the right
        ' aPlus, with bMinus for rows above the peak's row and bPlus for the others.
        For y = PadNumber To PadNumber + gridPoints.GetUpperBound(1)
            For x = 0 To PadNumber - 1
                Dim pos As New PointF(CSng(gridPoints(0, MaxPoint.Y).Location.X + ((x - PadNumber) * spacingX)), CSng(gridPoints(MaxPoint.X, 0).Location.Y + ((y - PadNumber) * spacingY)))
                Dim val As Double
                If y - PadNumber < MaxPoint.Y Then
                    val = Math.Sqrt(originValueSquared * (1 - (Math.Pow(pos.X - originPos.X, 2) / aMinusSquared) - (Math.Pow(pos.Y - originPos.Y, 2) / bMinusSquared)))
                Else
                    val = Math.Sqrt(originValueSquared * (1 - (Math.Pow(pos.X - originPos.X, 2) / aMinusSquared) - (Math.Pow(pos.Y - originPos.Y, 2) / bPlusSquared)))
                End If
                newGridPoints(x, y) = New InterpolationPoint(pos, CSng(val))
                pos = New PointF(CSng(gridPoints(gridPoints.GetUpperBound(0), MaxPoint.Y).Location.X + ((PadNumber - x) * spacingX)), pos.Y)
                If y - PadNumber < MaxPoint.Y Then
                    val = Math.Sqrt(originValueSquared * (1 - (Math.Pow(pos.X - originPos.X, 2) / aPlusSquared) - (Math.Pow(pos.Y - originPos.Y, 2) / bMinusSquared)))
                Else
                    val = Math.Sqrt(originValueSquared * (1 - (Math.Pow(pos.X - originPos.X, 2) / aPlusSquared) - (Math.Pow(pos.Y - originPos.Y, 2) / bPlusSquared)))
                End If
                newGridPoints(gridPoints.GetUpperBound(0) + (PadNumber * 2) - x, y) = New InterpolationPoint(pos, CSng(val))
            Next
        Next

        Return newGridPoints
    End Function

End Class
End Namespace
