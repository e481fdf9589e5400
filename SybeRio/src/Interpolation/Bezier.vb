Imports SybeRio.Interpolation.CommonInterpolationFunctions

Namespace Interpolation
''' <summary>
''' Fills in values with piecewise cubic Bezier segments whose control points come from each
''' segment's neighbours. The current segment is kept in P1, P2, C1T and C2T between calls.
''' </summary>
Public Class Bezier

    ''' <summary>
    ''' SmoothFactor scales how far the control points sit from the end points; 0 puts them on the
    ''' end points. Accuracy is the x tolerance that ends the search in BezInt, which stops only
    ''' once |x - Bu| falls below it.
    ''' </summary>
    Dim mSmoothFactor, mAccuracy As Single
    ''' <summary>
    ''' When False, an x outside the curve gets the end point's Y. When True, it follows the line
    ''' through the two end points on that side.
    ''' </summary>
    Dim mExtrapolate As Boolean = False

    Public Sub New()
        mSmoothFactor = 0.5
        mAccuracy = 0.01
    End Sub

    Public Property SmoothFactor() As Single
        Get
            Return mSmoothFactor
        End Get
        Set(ByVal value As Single)
            mSmoothFactor = value
        End Set
    End Property

    Public Property Accuracy() As Single
        Get
            Return mAccuracy
        End Get
        Set(ByVal value As Single)
            mAccuracy = value
        End Set
    End Property

    Public Property Extrapolate() As Boolean
        Get
            Return mExtrapolate
        End Get
        Set(ByVal value As Boolean)
            mExtrapolate = value
        End Set
    End Property

    Public Function Interpolate(ByRef Crv() As PointF, ByVal xbeg As Single, ByVal xend As Single, ByVal xstep As Single) As PointF()

        ' Fewer than three points cannot give BezierIntCrv the neighbour it reads at Crv(klo + 2),
        ' so they go to Linear.
        If Crv.Length < 3 Then
            ' Do a linear interpolation
            Dim lin As New Linear
            Return lin.Interpolate(Crv, xbeg, xend, xstep)
        Else
            ' Get the interpolated curve
            Return BezierInterpolateCurve(Crv, xbeg, xend, xstep)
        End If

    End Function

    Public Function Interpolate(ByRef Crv() As PointF, ByVal x As Single) As Single

        If Crv.Length < 3 Then
            ' Do a linear interpolation
            Dim lin As New Linear
            Return lin.Interpolate(Crv, x)
        Else
            ' Get the interpolated curve
            Dim klo As Integer = 0
            Return CSng(BezierIntCrv(Crv, x, klo))
        End If

    End Function


    Public Function Interpolate(ByRef Crv() As Point, ByVal xbeg As Single, ByVal xend As Single, ByVal xstep As Single) As PointF()

        If Crv.Length < 3 Then
            ' Do a linear interpolation
            Dim lin As New Linear
            Return lin.Interpolate(Crv, xbeg, xend, xstep)
        Else
            ' Get the curve
            Dim fCrv() As PointF = CommonInterpolationFunctions.ConvertToFloat(Crv)

            ' Get the interpolated curve
            Return Interpolate(fCrv, xbeg, xend, xstep)
        End If

    End Function

    ''' <summary>
    ''' GridPts must hold exactly GridCols * GridRows points, or Nothing is returned. An unset Rect
    ''' means the whole image.
    ''' </summary>
    Public Function Interpolate(ByRef GridPts() As InterpolationPoint, _
                                ByVal GridCols As Integer, _
                                ByVal GridRows As Integer, _
                                ByVal ImgCols As Integer, ByVal ImgRows As Integer, _
                                ByVal Rect As Rectangle) As Single(,)

        ' Make sure we have the correct number of pts
        If GridCols * GridRows <> GridPts.Length Then Return Nothing

        ' If the rectangle is not set then, set it to the sub image
        If Rect = Nothing Or Rect = New Rectangle(0, 0, 0, 0) Then
            ' Right and Bottom are used as inclusive last indices, so the size is one less than
            ' the image: a 640 x 480 image gives Right 639 and Bottom 479.
            Rect = New Rectangle(0, 0, ImgCols - 1, ImgRows - 1)
        End If

        ' Make the grid
        Dim Grid(,) As InterpolationPoint = MakeGrid(GridPts, GridCols, GridRows, True)

        ' Augment the grid for faster curve fitting
        Dim FullGrid(,) As InterpolationPoint = AugmentGrid(Grid, Rect)

        ' Now interpolate the grid
        Return BezierInterpolateGrid(FullGrid, ImgCols, ImgRows, Rect)

    End Function

    ''' <summary>
    ''' Grid is ByRef and is replaced by the result of MakeGrid, so the caller's variable holds the
    ''' new grid afterwards.
    ''' </summary>
    Public Function Interpolate(ByRef Grid(,) As InterpolationPoint, _
                                ByVal ImgCols As Integer, ByVal ImgRows As Integer, _
                                ByVal Rect As Rectangle) As Single(,)

        ' If the rectangle is not set then, set it to the sub image
        If Rect = Nothing Or Rect = New Rectangle(0, 0, 0, 0) Then
            Rect = New Rectangle(0, 0, ImgCols - 1, ImgRows - 1)
        End If

        ' Force the grid to be a rectangular grid
        Grid = MakeGrid(Grid)

        ' Augment the grid for faster curve fitting
        Dim FullGrid(,) As InterpolationPoint = AugmentGrid(Grid, Rect)

        ' Now interpolate the grid
        Return BezierInterpolateGrid(FullGrid, ImgCols, ImgRows, Rect)

    End Function



    ''' <summary>
    ''' Each bound of the output array is the size, so NewSize 100 x 50 gives 101 x 51 samples. The
    ''' first and last samples fall on the first and last input samples.
    ''' </summary>
    Public Function Interpolate(ByRef ImgArr(,) As Single, ByVal NewSize As Size) As Single(,)
        Dim NewCols As Integer = NewSize.Width + 1
        Dim NewRows As Integer = NewSize.Height + 1

        ' Make vertical curves
        Dim VertCrvs()() As PointF = MakeVertBezierCurves(ImgArr, NewCols, NewRows)

        ' Now make horizontal curves to resample the vertical curves
        Dim OutImg(NewCols - 1, NewRows - 1) As Single
        ' VertCrvs is indexed (new column)(new row).
        For j As Integer = 0 To NewRows - 1
            For i As Integer = 0 To NewCols - 1
                OutImg(i, j) = VertCrvs(i)(j).Y
            Next
        Next

        ' Return the new image
        Return OutImg

    End Function

    Public Function Interpolate(ByRef ImgArr(,) As Short, ByVal NewSize As Size) As Short(,)
        Dim NewCols As Integer = NewSize.Width + 1
        Dim NewRows As Integer = NewSize.Height + 1

        ' Make vertical curves
        Dim VertCrvs()() As PointF = MakeVertBezierCurves(ImgArr, NewCols, NewRows)

        ' Now make horizontal curves to resample the vertical curves
        Dim OutImg(NewCols - 1, NewRows - 1) As Short
        Dim Val As Double
        For j As Integer = 0 To NewRows - 1
            For i As Integer = 0 To NewCols - 1

                ' Don't let the values wrap
                Val = VertCrvs(i)(j).Y
                ' Bezier segments can overshoot the input range, and CShort raises
                ' OverflowException outside Short's range, so the value is clamped first.
                Val = System.Math.Max(Val, Short.MinValue)
                Val = System.Math.Min(Val, Short.MaxValue)
                OutImg(i, j) = CShort(Val)

            Next
        Next

        ' Return the new image
        Return OutImg

    End Function

    Private Function BezierInterpolateGrid(ByRef Grid(,) As InterpolationPoint, _
                                           ByVal ImgCols As Integer, _
                                           ByVal ImgRows As Integer, _
                                           ByVal Rect As Rectangle) As Single(,)

        ' If the rectangle is not set then, set it to the sub image
        If Rect = Nothing Or Rect = New Rectangle(0, 0, 0, 0) Then
            Rect = New Rectangle(0, 0, ImgCols - 1, ImgRows - 1)
        End If

        ' Get the horizontal Bezier curves that we need
        Dim HorizCrvs()() As PointF = MakeHorizBezierCurves(Grid, ImgCols, ImgRows, Rect)

        ' Now make an image from the bezier curves
        Dim OutImg(ImgCols - 1, ImgRows - 1) As Single

        ' Rect is clipped to the image so writes stay inside OutImg. Pixels outside Rect stay 0.
        Dim j1 As Integer = System.Math.Max(0, Rect.Left)
        Dim j2 As Integer = System.Math.Min(ImgCols - 1, Rect.Right)
        Dim i1 As Integer = System.Math.Max(0, Rect.Top)
        Dim i2 As Integer = System.Math.Min(ImgRows - 1, Rect.Bottom)
        For i As Integer = i1 To i2
            For j As Integer = j1 To j2
                OutImg(j, i) = HorizCrvs(i)(j - Rect.Left).Y
            Next
        Next

        ' Return the new image
        Return OutImg

    End Function

    ''' <summary>
    ''' First fits a curve down each grid column, evaluated at every row from Rect.Top to
    ''' Rect.Bottom. Then it fits a curve across the columns for each of those rows. Rows outside
    ''' Rect keep zero-filled arrays.
    ''' </summary>
    Private Function MakeHorizBezierCurves(ByRef Grid(,) As InterpolationPoint, ByVal ImgCols As Integer, ByVal ImgRows As Integer, ByVal Rect As Rectangle) As PointF()()
        Dim GridCols As Integer = Grid.GetUpperBound(0) + 1
        Dim GridRows As Integer = Grid.GetUpperBound(1) + 1
        If Rect = Nothing Or Rect = New Rectangle(0, 0, 0, 0) Then
            Rect = New Rectangle(0, 0, ImgCols - 1, ImgRows - 1)
        End If

        ' Make the bezier curves for each row in the grid
        Dim TempPts(GridRows - 1) As PointF
        Dim SplineCrvs(GridCols - 1)() As PointF
        For i As Integer = 0 To GridCols - 1
            SplineCrvs(i) = New PointF(ImgRows - 1) {}
        Next
        For i As Integer = 0 To GridCols - 1
            For j As Integer = 0 To GridRows - 1
                TempPts(j).X = Grid(i, j).Location.Y
                TempPts(j).Y = Grid(i, j).Value
            Next
            SplineCrvs(i) = BezierInterpolateCurve(TempPts, Rect.Top, Rect.Bottom, 1)
        Next

        ' Now make the horizontal bezier curves
        Dim i1 As Integer = Rect.Top
        Dim i2 As Integer = Rect.Bottom
        Dim TempPts1(GridCols - 1) As PointF
        Dim HorizCrvs(ImgRows - 1)() As PointF
        For i As Integer = 0 To ImgRows - 1
            HorizCrvs(i) = New PointF(ImgCols - 1) {}
        Next
        For i As Integer = i1 To i2
            For j As Integer = 0 To GridCols - 1
                ' Each grid column's X is read from row 0, so every point in a column must share
                ' that X.
                TempPts1(j).X = Grid(j, 0).Location.X
                TempPts1(j).Y = SplineCrvs(j)(i - i1).Y
            Next
            HorizCrvs(i) = BezierInterpolateCurve(TempPts1, Rect.Left, Rect.Right, 1)
        Next

        ' Return the horizontal bezier curves
        Return HorizCrvs

    End Function

    ''' <summary>
    ''' The first pass resamples along the first index for every old row. The second pass resamples
    ''' those results along the second index for every new column. With 5 old columns and 9 new
    ''' ones, xstep is 0.5 and samples fall at 0, 0.5, ..., 4.
    ''' </summary>
    Private Function MakeVertBezierCurves(ByRef ImgArr(,) As Single, ByVal NbrColsNew As Integer, ByVal NbrRowsNew As Integer) As PointF()()

        ' Get the input array dimensions
        Dim NbrColsOld As Integer = ImgArr.GetUpperBound(0) + 1
        Dim NbrRowsOld As Integer = ImgArr.GetUpperBound(1) + 1

        ' Determine steps needed for both rows and columns
        Dim xstep As Double = (NbrColsOld - 1) / (NbrColsNew - 1)
        Dim ystep As Double = (NbrRowsOld - 1) / (NbrRowsNew - 1)

        ' Do the vertical spline curve interpolation
        Dim xArr(NbrColsOld - 1) As PointF
        Dim ZrArr(NbrRowsOld - 1)() As PointF
        For i As Integer = 0 To NbrRowsOld - 1
            ZrArr(i) = New PointF(NbrColsNew - 1) {}
        Next

        ' Fit the vertical spline curves
        For j As Integer = 0 To NbrRowsOld - 1

            ' Prepare the column for the bezier routine
            For i As Integer = 0 To NbrColsOld - 1
                xArr(i).X = CSng(i)
                xArr(i).Y = ImgArr(i, j)
            Next

            ' Get the interpolated points
            Dim x As Double
            For i As Integer = 0 To NbrColsNew - 1
                ' Rounding can put the last x just past the last input X. BezierIntCrv then treats
                ' it as outside the curve.
                x = i * xstep
                ' Starting k at 0 makes BezierIntCrv rebuild the segment, so one cached from
                ' another row or column is never reused.
                Dim k As Integer = 0
                ZrArr(j)(i).X = CSng(i)
                ZrArr(j)(i).Y = CSng(BezierIntCrv(xArr, x, k))
            Next
        Next

        ' Store the horizontal columns of points so we can fit horizontal curves through them
        Dim RowPt(NbrRowsOld - 1) As PointF
        Dim HorizCrvs(NbrColsNew - 1)() As PointF
        For i As Integer = 0 To NbrColsNew - 1
            HorizCrvs(i) = New PointF(NbrRowsNew - 1) {}
        Next
        For i As Integer = 0 To NbrColsNew - 1

            ' Get the output row and place it in the spline array
            For j As Integer = 0 To NbrRowsOld - 1
                RowPt(j).X = CSng(j)
                RowPt(j).Y = ZrArr(j)(i).Y
            Next

            ' Now fit the new column with vertical curves
            Dim y As Double
            For j As Integer = 0 To NbrRowsNew - 1
                y = j * ystep
                Dim k As Integer = 0
                HorizCrvs(i)(j).X = CSng(j)
                HorizCrvs(i)(j).Y = CSng(BezierIntCrv(RowPt, y, k))
            Next

        Next

        ' Return the horizontal Bezier Curves
        Return HorizCrvs

    End Function

    ''' <summary>
    ''' Same as the Single overload. Values are widened to Single before fitting.
    ''' </summary>
    Private Function MakeVertBezierCurves(ByRef ImgArr(,) As Short, ByVal NbrColsNew As Integer, ByVal NbrRowsNew As Integer) As PointF()()

        ' Get the input array dimensions
        Dim NbrColsOld As Integer = ImgArr.GetUpperBound(0) + 1
        Dim NbrRowsOld As Integer = ImgArr.GetUpperBound(1) + 1

        ' Determine steps needed for both rows and columns
        Dim xstep As Double = (NbrColsOld - 1) / (NbrColsNew - 1)
        Dim ystep As Double = (NbrRowsOld - 1) / (NbrRowsNew - 1)

        ' Do the vertical spline curve interpolation
        Dim xArr(NbrColsOld - 1) As PointF
        Dim ZrArr(NbrRowsOld - 1)() As PointF
        For i As Integer = 0 To NbrRowsOld - 1
            ZrArr(i) = New PointF(NbrColsNew - 1) {}
        Next

        ' Fit the vertical spline curves
        For j As Integer = 0 To NbrRowsOld - 1

            ' Prepare the column for the bezier routine
            For i As Integer = 0 To NbrColsOld - 1
                xArr(i).X = CSng(i)
                xArr(i).Y = CSng(ImgArr(i, j))
            Next

            ' Get the interpolated points
            Dim x As Double
            For i As Integer = 0 To NbrColsNew - 1
                x = i * xstep
                Dim k As Integer = 0
                ZrArr(j)(i).X = CSng(i)
                ZrArr(j)(i).Y = CSng(BezierIntCrv(xArr, x, k))
            Next
        Next

        ' Store the horizontal columns of points so we can fit horizontal curves through them
        Dim RowPt(NbrRowsOld - 1) As PointF
        Dim HorizCrvs(NbrColsNew - 1)() As PointF
        For i As Integer = 0 To NbrColsNew - 1
            HorizCrvs(i) = New PointF(NbrRowsNew - 1) {}
        Next
        For i As Integer = 0 To NbrColsNew - 1

            ' Get the output row and place it in the spline array
            For j As Integer = 0 To NbrRowsOld - 1
                RowPt(j).X = CSng(j)
                RowPt(j).Y = ZrArr(j)(i).Y
            Next

            ' Now fit the new column with vertical curves
            Dim y As Double
            For j As Integer = 0 To NbrRowsNew - 1
                y = j * ystep
                Dim k As Integer = 0
                HorizCrvs(i)(j).X = CSng(j)
                HorizCrvs(i)(j).Y = CSng(BezierIntCrv(RowPt, y, k))
            Next

        Next

        ' Return the horizontal Bezier Curves
        Return HorizCrvs

    End Function

    Private Function BezierInterpolateCurve(ByRef Crv() As PointF, ByVal xbeg As Double, ByVal xend As Double, ByVal xstep As Double) As PointF()
        Dim klo As Integer

        ' Allocate a new curve
        Dim dEps As Double = 0.00001 * xstep
        ' CInt rounds to nearest, so the last point can pass xend by up to half a step. From 0 to
        ' 10 with step 1 gives 11 points, but 0 to 10.6 gives 12, the last at x = 11. xstep must
        ' be positive.
        Dim nSteps As Integer = CInt((System.Math.Abs(xend - xbeg) + dEps) / xstep) + 1
        Dim fCrv(nSteps - 1) As PointF

        ' Make sure that we start at the lower end point
        If xbeg > xend Then
            Dim dSwap As Double = xbeg
            xbeg = xend
            xend = dSwap
        End If

        ' Fit the curve
        Dim x As Double
        Dim y As Double
        ' klo carries over between samples so points in the same interval reuse the segment.
        ' Starting at 0 forces the first sample to rebuild it.
        klo = 0
        For i As Integer = 0 To fCrv.GetUpperBound(0)
            x = xbeg + i * xstep
            y = BezierIntCrv(Crv, x, klo)
            fCrv(i).X = CSng(x)
            fCrv(i).Y = CSng(y)
        Next

        ' Return the curve
        Return fCrv

    End Function

    ''' <summary>
    ''' Crv needs at least three points in ascending X. klo is the interval from the previous call
    ''' and is updated here.
    ''' </summary>
    Private Function BezierIntCrv(ByRef Crv() As PointF, ByVal x As Double, ByRef klo As Integer) As Double
        ' Get the last index of the curve
        Dim nCrv As Integer = Crv.GetUpperBound(0)

        ' Make sure that the point is in the curve
        If x < Crv(0).X Then
            ' Are we extrapolating
            If mExtrapolate = True Then
                P1 = New Vector(Crv(0).X, Crv(0).Y)
                P2 = New Vector(Crv(1).X, Crv(1).Y)
                Dim Slope As Vector = P1 - P2
                Slope.Normalize()
                ' A vertical end segment has no finite gradient, so the end value is used.
                If Slope.C(0) <> 0 Then
                    Dim Grad As Double = Slope.C(1) / Slope.C(0)
                    Return Crv(0).Y + (Grad * (x - Crv(0).X))
                Else
                    Return Crv(0).Y
                End If
            Else
                Return Crv(0).Y
            End If

        ElseIf x > Crv(nCrv).X Then
            ' Are we extrapolating
            If mExtrapolate = True Then
                P1 = New Vector(Crv(nCrv - 1).X, Crv(nCrv - 1).Y)
                P2 = New Vector(Crv(nCrv).X, Crv(nCrv).Y)
                Dim Slope As Vector = P2 - P1
                Slope.Normalize()
                If Slope.C(0) <> 0.0 Then
                    Dim Grad As Double = Slope.C(1) / Slope.C(0)
                    Return Crv(nCrv).Y + (Grad * (x - Crv(nCrv).X))
                Else
                    Return Crv(nCrv).Y
                End If
            Else
                Return Crv(nCrv).Y
            End If
        End If

        ' Get the lower index for the interval
        Dim klo1 As Integer = Locate(Crv, x, klo)

        ' Get the interpolation of the interval if needed
        If klo1 <> klo Or klo = 0 Then
            Dim A1, A2, C1, C2, C3, M1, M2 As Vector
            Dim d1, d2, d3, u1, u2 As Double

            ' Update the low index
            klo = klo1

            ' Get the interpolation of the interval
            P1 = New Vector(Crv(klo).X, Crv(klo).Y)
            P2 = New Vector(Crv(klo + 1).X, Crv(klo + 1).Y)

            ' Make sure that we have different points
            If P1 = P2 Then
                Return Crv(klo).Y
            End If

            ' Need to make two extra auxilliary points
            If klo = 0 Then
                ' Beginning point
                A1 = P1 - (P2 - P1)
                A2 = New Vector(Crv(klo + 2).X, Crv(klo + 2).Y)
            ElseIf klo = nCrv - 1 Then
                ' End point
                A1 = New Vector(Crv(klo - 1).X, Crv(klo - 1).Y)
                A2 = P2 + (P2 - P1)
            Else
                ' Mid points
                A1 = New Vector(Crv(klo - 1).X, Crv(klo - 1).Y)
                A2 = New Vector(Crv(klo + 2).X, Crv(klo + 2).Y)
            End If

            ' Make the auxiliary points
            C1 = (A1 + P1) / 2
            C2 = (P1 + P2) / 2
            C3 = (P2 + A2) / 2

            ' Make the segment magnitudes
            d1 = (P1 - A1).Magnitude
            d2 = (P2 - P1).Magnitude
            d3 = (A2 - P2).Magnitude

            ' Make the parameters
            u1 = d1 / (d1 + d2)
            u2 = d2 / (d2 + d3)

            ' Find the midpoints of the segment
            M1 = C1 + (u1 * (C2 - C1))
            M2 = C2 + (u2 * (C3 - C2))

            ' Get the bezier control points
            C1T = P1 + mSmoothFactor * (C2 - M1)
            C2T = P2 + mSmoothFactor * (C2 - M2)


        End If

        ' Get the interval value
        Return BezInt(P1, C1T, C2T, P2, mAccuracy, x)

    End Function

    ''' <summary>
    ''' These fields are shared by every call on this instance, and a call on another curve
    ''' overwrites them.
    ''' </summary>
    Dim P1, P2, C1T, C2T As Vector

    ''' <summary>
    ''' Bisects u in [0, 1] until the segment's x is within Accuracy of x, then returns y at that u.
    ''' This needs x to rise steadily along the segment. Each pass halves the range, so 0.01 on a
    ''' unit-wide segment takes about 7 passes.
    ''' </summary>
    Private Function BezInt(ByRef P1 As Vector, ByRef C1 As Vector, ByRef C2 As Vector, ByRef P2 As Vector, ByVal Accuracy As Single, ByVal x As Double) As Double
        ' Use a binary search technique
        Dim u, uprev As Double
        Dim ulow As Double = 0
        Dim uhigh As Double = 1
        Dim Bu, omu, u2, omu2 As Double
        Do
            uprev = u
            u = ulow + 0.5 * (uhigh - ulow)

            omu = 1 - u
            u2 = u * u
            omu2 = omu * omu

            Bu = P1.C(0) * omu * omu2 + 3 * C1.C(0) * omu2 * u + 3 * C2.C(0) * omu * u2 + P2.C(0) * u * u2

            If Bu > x Then
                uhigh = u
            Else
                ulow = u
            End If

        Loop While System.Math.Abs(x - Bu) >= Accuracy AndAlso u <> uprev

        ' Get the bezier y value for the same u value
        u2 = u * u
        omu2 = omu * omu

        Return P1.C(1) * omu * omu2 + 3 * C1.C(1) * omu2 * u + 3 * C2.C(1) * omu * u2 + P2.C(1) * u * u2

    End Function


End Class
End Namespace
