' Fits cubic splines, either natural or with the end slope fixed, and uses them to resample 1D
' curves, control-point grids and whole images. Spline solves the tridiagonal system for each
' curve's second derivatives. Splint evaluates one point from those values plus a bracketing
' index, which callers carry forward while x rises. Two-dimensional work is done in two passes:
' MakeCubicSplines fits a spline along every source row, samples those row splines at each output
' column to build vertical curves, fits those too, and stores them in mVertCrvs and mVertSplns.
' The grid and image Interpolate methods then walk each output column down those vertical splines,
' so MakeCubicSplines must run before that loop.
Namespace Interpolation
Public Class CubicSpline
    ''' <summary>
    ''' Read only by CubicSplineInterpolateCurve; when False, samples beyond either end of the curve
    ''' take the Y of that end point.
    ''' </summary>
    Private mExtrapolate As Boolean = False
    ''' <summary>
    ''' First derivative forced at the first point of every fitted curve; any value above 0.99E30
    ''' makes Spline use a natural end (zero second derivative) instead.
    ''' </summary>
    Private myp1 As Double
    ''' <summary>
    ''' Same role as myp1, for the last point of each curve.
    ''' </summary>
    Private mypn As Double
    ''' <summary>
    ''' Second derivatives cached by MakeCubicSpline and the single-point Interpolate; it starts
    ''' with one element, so a longer curve fails the length check and is fitted on first use.
    ''' </summary>
    Private mSpln() As Double = New Double(0) {}
    ''' <summary>
    ''' Filled by MakeCubicSplines with one array per output column, index-aligned with mVertCrvs.
    ''' </summary>
    Private mVertSplns()() As Double '2nd derivative values for the vertical spline functions
    Private mVertCrvs()() As PointF 'vertical curvess of x,y data points

#Region " Properties"

    Public Property Extrapolate() As Boolean
        Get
            Return mExtrapolate
        End Get
        Set(ByVal Value As Boolean)
            mExtrapolate = Value
        End Set
    End Property

    ''' <summary>
    ''' Changing this does not refit the cached mSpln; it only affects later Spline calls.
    ''' </summary>
    Public Property yp1() As Double
        Get
            Return myp1
        End Get
        Set(ByVal Value As Double)
            myp1 = Value
        End Set
    End Property

    Public Property ypn() As Double
        Get
            Return mypn
        End Get
        Set(ByVal Value As Double)
            mypn = Value
        End Set
    End Property

#End Region

#Region " Integer coordinate methods"

    ''' <summary>
    ''' 1.0E+30 is above the 0.99E30 threshold in Spline, so a new instance fits natural splines at
    ''' both ends.
    ''' </summary>
    Sub New()
        myp1 = 1.0E+30
        mypn = 1.0E+30
    End Sub

#End Region

#Region " Functions "

#Region "   Single Crv Functions "

    Public Function Interpolate(ByRef Crv() As PointF, ByVal xbeg As Single, ByVal xend As Single, ByVal xstep As Single) As PointF()
        Return CubicSplineInterpolateCurve(Crv, xbeg, xend, xstep)
    End Function

    ''' <summary>
    ''' The cache is refitted only when the curve's upper bound differs from mSpln's, so a different
    ''' curve of the same length reuses the previous second derivatives unless MakeCubicSpline is
    ''' called first.
    ''' </summary>
    Public Function Interpolate(ByRef Crv() As PointF, ByVal x As Single) As Single
        If (mSpln.GetUpperBound(0) <> Crv.GetUpperBound(0)) Then
            mSpln = Spline(Crv, myp1, mypn)
        End If
        ' Starting the bracket at 0 on each call makes Splint search forward from the first
        ' segment.
        Dim khi As Integer = 0
        Return Splint(Crv, mSpln, x, khi)
    End Function

    ''' <summary>
    ''' Integer points are turned into PointF first, then follow the same fitting and sampling path.
    ''' </summary>
    Public Function Interpolate(ByRef Crv() As Point, ByVal xbeg As Single, ByVal xend As Single, ByVal xstep As Single) As PointF()
        Return Interpolate(CommonInterpolationFunctions.ConvertToFloat(Crv), xbeg, xend, xstep)
    End Function

#End Region

#Region "   Image Functions "

    ''' <summary>
    ''' Control points must fill a GridCols by GridRows grid exactly, otherwise Nothing is returned;
    ''' they are arranged into a grid, augmented to cover Rect, then interpolated into an ImgCols by
    ''' ImgRows array.
    ''' </summary>
    Public Function Interpolate( _
        ByRef GridPts() As InterpolationPoint, _
        ByVal GridCols As Integer, _
        ByVal GridRows As Integer, _
        ByVal ImgCols As Integer, _
        ByVal ImgRows As Integer, _
        ByVal Rect As Rectangle) As Single(,)

        If Not (((GridCols * GridRows) = GridPts.Length)) Then Return Nothing
        ' An empty Rect means the whole image; width and height are one less than the image size
        ' so Right and Bottom equal the last column and row index, which the inclusive loops
        ' downstream rely on.
        If Rect = Nothing Or Rect = New Rectangle(0, 0, 0, 0) Then Rect = New Rectangle(0, 0, ImgCols - 1, ImgRows - 1)
        Dim Grid(,) As InterpolationPoint = CommonInterpolationFunctions.MakeGrid(GridPts, GridCols, GridRows, True)
        Grid = CommonInterpolationFunctions.AugmentGrid(Grid, Rect)
        Return CubicSplineInterpolateGrid(Grid, ImgCols, ImgRows, Rect)
    End Function

    ''' <summary>
    ''' Because Grid is ByRef and is reassigned from MakeGrid, the caller's array variable ends up
    ''' holding the rebuilt grid.
    ''' </summary>
    Public Function Interpolate( _
     ByRef Grid(,) As InterpolationPoint, _
     ByVal ImgCols As Integer, _
     ByVal ImgRows As Integer, _
     ByVal Rect As Rectangle) As Single(,)
        If Rect = Nothing Or Rect = New Rectangle(0, 0, 0, 0) Then Rect = New Rectangle(0, 0, ImgCols - 1, ImgRows - 1)
        Grid = CommonInterpolationFunctions.MakeGrid(Grid)
        Dim AugGrid(,) As InterpolationPoint = CommonInterpolationFunctions.AugmentGrid(Grid, Rect)
        Return CubicSplineInterpolateGrid(AugGrid, ImgCols, ImgRows, Rect)
    End Function

#End Region

#End Region

#Region " Subs "

#Region "   Downsampling Subroutines "

    ''' <summary>
    ''' Output is (Width+1) by (Height+1), because NewSize holds last indices rather than counts;
    ''' each value is its column's vertical spline evaluated at integer y.
    ''' </summary>
    Public Function Interpolate(ByRef ImgArr(,) As Short, ByVal NewSize As Size) As Short(,)
        mVertSplns = MakeCubicSplines(ImgArr, NewSize)

        Dim khi As Integer
        Dim xlast As Integer = NewSize.Width + 1
        Dim ylast As Integer = NewSize.Height + 1
        Dim yval As Double
        Dim newimg(xlast - 1, ylast - 1) As Short

        For x As Integer = 0 To xlast - 1
            ' Each column is a separate curve, so the bracket restarts at 0; within a column y
            ' only grows, letting Splint move it forward.
            khi = 0
            For y As Integer = 0 To ylast - 1
                yval = Splint(mVertCrvs(x), mVertSplns(x), y, khi)
                ' Clamping to the Short range keeps the CType conversion, which rounds to nearest,
                ' from overflowing when the spline overshoots.
                yval = Math.Max(yval, Short.MinValue)
                yval = Math.Min(yval, Short.MaxValue)
                newimg(x, y) = CType(yval, Short)
            Next
        Next
        Return newimg
    End Function

    ''' <summary>
    ''' Same resampling as the Short overload, but values go straight into Single with no clamping.
    ''' </summary>
    Public Function Interpolate(ByRef ImgArr(,) As Single, ByVal NewSize As Size) As Single(,)
        mVertSplns = MakeCubicSplines(ImgArr, NewSize)

        Dim khi As Integer
        Dim xlast As Integer = NewSize.Width + 1
        Dim ylast As Integer = NewSize.Height + 1
        Dim newimg(xlast - 1, ylast - 1) As Single

        For x As Integer = 0 To xlast - 1
            khi = 0
            For y As Integer = 0 To ylast - 1
                newimg(x, y) = Splint(mVertCrvs(x), mVertSplns(x), y, khi)
            Next
        Next
        Return newimg
    End Function

#End Region

#Region "   Grid Subroutines "

    Public Function MakeGrid(ByRef Grid(,) As InterpolationPoint) As InterpolationPoint(,)
        Return CommonInterpolationFunctions.MakeGrid(Grid)
    End Function

    Public Function MakeGrid(ByRef GridPts() As InterpolationPoint, ByVal GridCols As Integer, ByVal GridRows As Integer) As InterpolationPoint(,)
        Return CommonInterpolationFunctions.MakeGrid(GridPts, GridCols, GridRows, True)
    End Function

    ''' <summary>
    ''' Rebuilds the grid, then extends it to cover Rect using the RectangleF form of AugmentGrid.
    ''' </summary>
    Public Function ExtrapolateGrid(ByRef Grid(,) As InterpolationPoint, ByVal Rect As RectangleF) As InterpolationPoint(,)
        Dim Grid1(,) As InterpolationPoint = MakeGrid(Grid)
        Return CommonInterpolationFunctions.AugmentGrid(Grid1, Rect)
    End Function

#End Region

#End Region

#Region " Private Functions "

    ''' <summary>
    ''' Evaluates the cubic between Crv(klo) and Crv(klo+1) using the second derivatives in y2a. klo
    ''' is ByRef, so a caller stepping x upward keeps the bracket between calls. The Locate search
    ''' runs only once x reaches the upper end of the current segment, so an x below Crv(klo).X uses
    ''' the current segment's cubic extended leftward.
    ''' </summary>
    Private Function Splint(ByRef Crv() As PointF, ByRef y2a() As Double, ByVal x As Double, ByRef klo As Integer) As Double
        Dim a As Double
        Dim b As Double
        Dim h As Double
        Dim khi As Integer

        If (x >= Crv(klo + 1).X) Then
            klo = CommonInterpolationFunctions.Locate(Crv, x, klo)
        End If

        khi = klo + 1
        h = Crv(khi).X - Crv(klo).X
        ' Two points with the same X leave no segment width, so 0 is returned rather than dividing
        ' by zero.
        If (h = 0) Then Return 0

        ' a and b are the fractional distances from the right and left ends and sum to 1; at x =
        ' Crv(klo).X, a=1 and b=0, so the result is exactly Crv(klo).Y.
        a = (Crv(khi).X - x) / h
        b = (x - Crv(klo).X) / h
        ' The second-derivative terms vanish at both segment ends, so the curve passes through
        ' every data point. Example: with second derivatives 0 and -3 on (0,0)-(1,1), x=0.5 gives
        ' 0.5 + 0.375*3/6 = 0.6875.
        Splint = a * Crv(klo).Y + b * Crv(khi).Y + ((a * a * a - a) * y2a(klo) + (b * b * b - b) * y2a(khi)) * (h * h) / 6.0
    End Function

    ''' <summary>
    ''' Fits Crv and stores the result in mSpln, so a following single-point Interpolate on a curve
    ''' of the same length uses these values.
    ''' </summary>
    Public Function MakeCubicSpline(ByRef Crv() As PointF) As Double()
        mSpln = Spline(Crv, myp1, mypn)
        Return mSpln
    End Function

    ''' <summary>
    ''' Solves for the second derivative at every point; Crv needs at least two points with strictly
    ''' increasing X. The forward sweep stores elimination factors in y2 and right-hand sides in u,
    ''' and back substitution then overwrites y2 with the second derivatives.
    ''' </summary>
    Private Function Spline(ByRef Crv() As PointF, ByVal yp1 As Double, ByVal ypn As Double) As Double()
        Dim sig As Double
        Dim p As Double
        Dim qn As Double
        Dim un As Double

        Dim n As Integer = Crv.GetUpperBound(0)
        Dim u() As Double = New Double(n) {}
        Dim y2() As Double = New Double(n) {}
        Dim i As Integer
        Dim k As Integer

        ' A huge yp1 selects a natural start; otherwise the first row of the system enforces slope
        ' yp1 at the first point.
        If (yp1 > 0.99E30) Then
            y2(0) = 0
            u(0) = 0#
        Else
            y2(0) = -0.5
            u(0) = (3.0 / (Crv(1).X - Crv(0).X)) * ((Crv(1).Y - Crv(0).Y) / (Crv(1).X - Crv(0).X) - yp1)
        End If

        For i = 1 To n - 1
            ' sig is where point i falls between its neighbours, from 0 to 1; for evenly spaced X
            ' it is 0.5.
            sig = (Crv(i).X - Crv(i - 1).X) / (Crv(i + 1).X - Crv(i - 1).X)
            p = sig * y2(i - 1) + 2.0
            y2(i) = (sig - 1.0) / p

            u(i) = (6.0 * ((Crv(i + 1).Y - Crv(i).Y) / (Crv(i + 1).X - Crv(i).X) - _
                (Crv(i).Y - Crv(i - 1).Y) / (Crv(i).X - Crv(i - 1).X)) / _
                (Crv(i + 1).X - Crv(i - 1).X) - sig * u(i - 1)) / p
        Next

        If (ypn > 0.99E30) Then
            qn = 0.0
            un = 0.0
        Else
            qn = 0.5
            ' Last row of the system: a natural end when qn and un are 0, otherwise it forces
            ' slope ypn at the last point.
            un = (3.0 / (Crv(n).X - Crv(n - 1).X)) * (ypn - (Crv(n).Y - Crv(n - 1).Y) / (Crv(n).X - Crv(n - 1).X))
        End If

        y2(n) = (un - qn * u(n - 1)) / (qn * y2(n - 1) + 1.0)

        ' Back substitution from the end. For (0,0),(1,1),(2,0) with natural ends, the sweep gives
        ' y2(1)=-0.25 and u(1)=-3, and this loop yields 0, -3, 0.
        For k = n - 1 To 0 Step -1
            y2(k) = y2(k) * y2(k + 1) + u(k)
        Next
        Return y2
    End Function

    ''' <summary>
    ''' Samples the fitted curve every xstep from the smaller of xbeg and xend upward, so output X
    ''' always ascends whichever order the ends are given in.
    ''' </summary>
    Private Function CubicSplineInterpolateCurve( _
        ByRef Crv() As PointF, _
        ByVal xbeg As Double, _
        ByVal xend As Double, _
        ByVal xstep As Double) As PointF()

        Dim i As Integer
        Dim k As Integer
        Dim last As Integer
        Dim Crv2() As PointF
        Dim x As Double
        Dim y As Double
        Dim Xtol As Double = 0.00001 * xstep
        ' The count uses the absolute span: xbeg 0, xend 1, xstep 0.25 gives CInt(4.00001)+1 = 5
        ' samples at 0, 0.25, 0.5, 0.75 and 1. Xtol nudges the quotient up against floating-point
        ' shortfall.
        Dim NumPixels As Integer = CInt((System.Math.Abs(xend - xbeg) + Xtol) / xstep) + 1
        Dim Temp As Double
        Dim Spln() As Double
        ReDim Crv2(NumPixels - 1)

        If (xbeg > xend) Then
            Temp = xbeg
            xbeg = xend
            xend = Temp
        End If

        last = Crv.GetUpperBound(0)
        Spln = Spline(Crv, myp1, mypn)

        ' k is shared by all samples because x rises monotonically, so each Splint call resumes
        ' from the previous segment.
        k = 0
        For i = 0 To Crv2.Length - 1
            x = xbeg + i * xstep
            ' Outside the data range the end point's Y is held flat, unless Extrapolate is set, in
            ' which case Splint evaluates x anyway.
            If x < Crv(0).X Then
                If mExtrapolate Then
                    y = Splint(Crv, Spln, x, k)
                Else
                    y = Crv(0).Y
                End If
            ElseIf x > Crv(last).X Then
                If mExtrapolate Then
                    y = Splint(Crv, Spln, x, k)
                Else
                    y = Crv(last).Y
                End If
            Else
                y = Splint(Crv, Spln, x, k)
            End If
            Crv2(i).X = CSng(x)
            Crv2(i).Y = CSng(y)
        Next i

        Return Crv2
    End Function

    ''' <summary>
    ''' Evaluates the vertical splines at each integer y inside Rect clipped to the image; pixels
    ''' outside that region stay 0.
    ''' </summary>
    Private Function CubicSplineInterpolateGrid( _
        ByRef Grid(,) As InterpolationPoint, _
        ByVal ImgCols As Integer, ByVal ImgRows As Integer, ByVal Rect As Rectangle) As Single(,)

        If Rect = Nothing Or Rect = New Rectangle(0, 0, 0, 0) Then Rect = New Rectangle(0, 0, ImgCols - 1, ImgRows - 1)
        mVertSplns = MakeCubicSplines(Grid, ImgCols, ImgRows, Rect)
        Dim Img(ImgCols - 1, ImgRows - 1) As Single

        Dim x1 As Integer = Math.Max(0, Rect.Left)
        Dim x2 As Integer = Math.Min(ImgCols - 1, Rect.Right)
        Dim y1 As Integer = Math.Max(0, Rect.Top)
        Dim y2 As Integer = Math.Min(ImgRows - 1, Rect.Bottom)

        Dim x, y, k As Integer
        ' Only columns x1..x2 get vertical splines in MakeCubicSplines, which clips Rect the same
        ' way, so this range must match it.
        For x = x1 To x2
            k = 0
            For y = y1 To y2
                Img(x, y) = Splint(mVertCrvs(x), mVertSplns(x), y, k)
            Next
        Next
        Return Img
    End Function

    ''' <summary>
    ''' Builds both passes of the grid fit. Horizontal splines run across each grid row, with X from
    ''' Location.X and Y from Value. Each output column in Rect then samples every row spline at its
    ''' own x, giving one vertical curve per column.
    ''' </summary>
    Public Function MakeCubicSplines(ByRef Grid(,) As InterpolationPoint, _
                               ByVal ImgCols As Integer, ByVal ImgRows As Integer, ByVal Rect As Rectangle) As Double()()
        Dim GridCols As Integer = Grid.GetUpperBound(0) + 1
        Dim GridRows As Integer = Grid.GetUpperBound(1) + 1
        If Rect = Nothing Then Rect = New Rectangle(0, 0, ImgCols - 1, ImgRows - 1)

        Dim Crv(GridRows - 1)() As PointF, Spln()() As Double
        For row As Integer = 0 To GridRows - 1
            ReDim Crv(row)(GridCols - 1)
        Next

        ReDim Spln(GridRows - 1)
        For row As Integer = 0 To GridRows - 1
            ReDim Spln(row)(GridCols - 1)
        Next

        For row As Integer = 0 To GridRows - 1
            For col As Integer = 0 To GridCols - 1
                Crv(row)(col).X = Grid(col, row).Location.X
                Crv(row)(col).Y = Grid(col, row).Value
            Next
            Spln(row) = Spline(Crv(row), myp1, mypn)
        Next

        Dim xstart As Integer = Math.Max(0, Rect.Left)
        Dim xstop As Integer = Math.Min(ImgCols - 1, Rect.Right)
        Dim xtmp As Double
        Dim ktmp As Integer
        Dim Crv2((ImgCols - 1))() As PointF, Spln2()() As Double
        For col As Integer = 0 To ImgCols - 1
            ReDim Crv2(col)(GridRows - 1)
        Next

        ReDim Spln2(ImgCols - 1)
        For col As Integer = 0 To ImgCols - 1
            ReDim Spln2(col)(GridRows - 1)
        Next

        For col As Integer = xstart To xstop
            xtmp = col
            ktmp = 0
            For row As Integer = 0 To GridRows - 1
                ' Each row is a different curve, so the bracket search starts over for every row.
                ktmp = 0
                ' Each grid row is placed at the Y of its first column's location, so rows are
                ' treated as horizontal lines.
                Crv2(col)(row).X = Grid(0, row).Location.Y
                Crv2(col)(row).Y = Splint(Crv(row), Spln(row), xtmp, ktmp)
            Next
            Spln2(col) = Spline(Crv2(col), myp1, mypn)
        Next
        ' Curves are kept alongside their second derivatives because Splint needs both; only
        ' columns xstart..xstop are filled.
        mVertCrvs = Crv2
        mVertSplns = Spln2
        Return mVertSplns
    End Function

    ''' <summary>
    ''' Fits one horizontal spline per source row, with X set to the column index, then builds
    ''' NewSize.Width+1 vertical curves. With ImgXlast 100 and Width 50, rscale is 2 and output
    ''' column 10 samples source x 20; with ImgYlast 100 and Height 50, sscale is 2 and source row
    ''' 40 sits at output y 20.
    ''' </summary>
    Private Function MakeCubicSplines(ByRef ImgArr(,) As Single, _
                                ByVal NewSize As Size) As Double()()

        Dim ImgXlast As Integer = ImgArr.GetUpperBound(0)
        Dim ImgYlast As Integer = ImgArr.GetUpperBound(1)
        Dim rlast As Integer = NewSize.Width
        Dim slast As Integer = NewSize.Height
        Dim rscale As Double = ImgXlast / rlast
        Dim sscale As Double = ImgYlast / slast

        Dim Crv(ImgYlast)() As PointF, Spln()() As Double
        For row As Integer = 0 To ImgYlast
            ReDim Crv(row)(ImgXlast)
        Next

        ReDim Spln(ImgYlast)
        For row As Integer = 0 To ImgYlast
            ReDim Spln(row)(ImgXlast)
        Next

        For row As Integer = 0 To ImgYlast
            For col As Integer = 0 To ImgXlast
                Crv(row)(col).X = col
                Crv(row)(col).Y = ImgArr(col, row)
            Next
            Spln(row) = Spline(Crv(row), myp1, mypn)
        Next

        Dim rtmp As Double
        Dim stmp As Double
        Dim ktmp As Integer

        Dim Crv2(rlast)() As PointF, Spln2()() As Double
        For col As Integer = 0 To rlast
            ReDim Crv2(col)(ImgYlast)
        Next

        ReDim Spln2(rlast)
        For col As Integer = 0 To rlast
            ReDim Spln2(col)(ImgYlast)
        Next

        For col As Integer = 0 To rlast
            rtmp = col * rscale
            ' ktmp carries from row to row. Every row curve has the same X values 0..ImgXlast and
            ' rtmp is fixed for the column, so the bracket found for one row also fits the next.
            ktmp = 0
            For row As Integer = 0 To ImgYlast
                ' Dividing by sscale maps the source row into output row units, so the vertical
                ' spline is later evaluated directly at output y.
                stmp = row / sscale
                Crv2(col)(row).X = stmp
                Crv2(col)(row).Y = Splint(Crv(row), Spln(row), rtmp, ktmp)
            Next
            Spln2(col) = Spline(Crv2(col), myp1, mypn)
        Next
        mVertCrvs = Crv2
        mVertSplns = Spln2
        Return mVertSplns
    End Function

    ''' <summary>
    ''' Same two-pass fit as the Single overload; Short pixels become the Y values of the row
    ''' curves.
    ''' </summary>
    Private Function MakeCubicSplines(ByRef ImgArr(,) As Short, _
                            ByVal NewSize As Size) As Double()()

        Dim ImgXlast As Integer = ImgArr.GetUpperBound(0)
        Dim ImgYlast As Integer = ImgArr.GetUpperBound(1)
        Dim rlast As Integer = NewSize.Width
        Dim slast As Integer = NewSize.Height
        Dim rscale As Double = ImgXlast / rlast
        Dim sscale As Double = ImgYlast / slast

        Dim Crv(ImgYlast)() As PointF, Spln()() As Double
        For row As Integer = 0 To ImgYlast
            ReDim Crv(row)(ImgXlast)
        Next

        ReDim Spln(ImgYlast)

        For row As Integer = 0 To ImgYlast
            ReDim Spln(row)(ImgXlast)
        Next

        For row As Integer = 0 To ImgYlast
            For col As Integer = 0 To ImgXlast
                Crv(row)(col).X = col
                Crv(row)(col).Y = ImgArr(col, row)
            Next
            Spln(row) = Spline(Crv(row), myp1, mypn)
        Next

        Dim rtmp As Double
        Dim stmp As Double
        Dim ktmp As Integer

        Dim Crv2(rlast)() As PointF, Spln2()() As Double
        For col As Integer = 0 To rlast
            ReDim Crv2(col)(ImgYlast)
        Next

        ReDim Spln2(rlast)
        For col As Integer = 0 To rlast
            ReDim Spln2(col)(ImgYlast)
        Next

        For col As Integer = 0 To rlast
            rtmp = col * rscale
            ktmp = 0
            For row As Integer = 0 To ImgYlast
                stmp = row / sscale
                Crv2(col)(row).X = stmp
                Crv2(col)(row).Y = Splint(Crv(row), Spln(row), rtmp, ktmp)
            Next
            Spln2(col) = Spline(Crv2(col), myp1, mypn)
        Next
        mVertCrvs = Crv2
        mVertSplns = Spln2
        Return mVertSplns
    End Function

#End Region

End Class

End Namespace
