' Computes piecewise-linear and bilinear estimates: it resamples or evaluates a curve sorted by X,
' samples 2D arrays at fractional positions, and estimates values on a rectilinear grid or from
' scattered points. The public Interpolate overloads only convert arguments and dispatch to
' private workers. The shared mExtrapolate flag decides what happens outside the data: either the
' end slope or bilinear surface is continued, or the result falls back to zero, the constant end
' values or the nearest corner. Outside a cell, values come from fitting v = a*x + b*y + c*x*y + d
' exactly through four corner points, which inside a rectangle gives the same result as the
' bilinear weights used elsewhere.
Namespace Interpolation

    Public Class Linear

        ''' <summary>
        ''' Shared by every overload and set to True by the constructor, so slopes and surfaces are
        ''' continued past the data unless a caller turns this off.
        ''' </summary>
        Private mExtrapolate As Boolean

        Public Sub New()
            mExtrapolate = True
        End Sub

        Public Property Extrapolate() As Boolean
            Get
                Return mExtrapolate
            End Get
            Set(ByVal value As Boolean)
                mExtrapolate = value
            End Set
        End Property

        Public Function Interpolate(ByRef Crv() As PointF, xbeg As Single, xend As Single, xstep As Single) As PointF()
            Return LinearInterpolateCurve(Crv, xbeg, xend, xstep)
        End Function

        ''' <summary>
        ''' Crv must be sorted by ascending X. With extrapolation on it needs at least two points,
        ''' because the end slopes read Crv(1) and Crv(UB - 1). klo restarts at 0 on each call
        ''' instead of carrying over as it does in a resampling loop.
        ''' </summary>
        Public Function Interpolate(ByRef Crv() As PointF, ByVal x As Single) As Single
            Dim klo As Integer
            Dim m1 As Double
            Dim m2 As Double
            Dim UB As Integer = Crv.GetUpperBound(0)

            ' End slopes come from the first and last segments: points (0,0),(1,2) at the start
            ' give m1 = 2. With extrapolation off both slopes are 0, so values beyond the ends
            ' stay at the end Y values.
            If mExtrapolate Then
                m1 = (Crv(1).Y - Crv(0).Y) / (Crv(1).X - Crv(0).X)
                m2 = (Crv(UB).Y - Crv(UB - 1).Y) / (Crv(UB).X - Crv(UB - 1).X)
            Else
                m1 = 0.0
                m2 = 0.0
            End If

            klo = 0
            Return CSng(LinearIntCrv(Crv, x, m1, m2, klo))
        End Function

        ''' <summary>
        ''' Integer points are converted to PointF and resampled through the PointF overload.
        ''' </summary>
        Public Function Interpolate(ByRef Crv() As Point, xbeg As Single, xend As Single, xstep As Single) As PointF()
            Dim Crv1() As PointF = CommonInterpolationFunctions.ConvertToFloat(Crv)
            Return Interpolate(Crv1, xbeg, xend, xstep)
        End Function

        ''' <summary>
        ''' Samples the array at a fractional (Col, Row), where dimension 0 is the column and
        ''' dimension 1 the row.
        ''' </summary>
        Public Function Interpolate(ByRef ImgArr(,) As Single, ByVal Col As Single, ByVal Row As Single) As Single
            Return CSng(LinearIntImgArr(ImgArr, Col, Row))
        End Function

        Public Function Interpolate(ByRef ImgArr(,) As Int16, ByVal Col As Single, ByVal Row As Single) As Single
            Return CSng(LinearIntImgArr(ImgArr, Col, Row))
        End Function

        ''' <summary>
        ''' Resizing a whole image is handed to SybeRioCS.UnSafe.InterpolateImage, and mExtrapolate
        ''' is not passed to it.
        ''' </summary>
        Public Function Interpolate(ByRef ImgArr(,) As Int16, NewSize As Size) As Int16(,)
            Return SybeRioCS.UnSafe.InterpolateImage(ImgArr, NewSize)
        End Function

        Public Function Interpolate(ByRef ImgArr(,) As Single, NewSize As Size) As Single(,)
            Return SybeRioCS.UnSafe.InterpolateImage(ImgArr, NewSize)
        End Function

        ''' <summary>
        ''' Grid is indexed (column, row) and must be rectilinear, because LinearIntGrid reads each
        ''' column's X from row 0 and each row's Y from column 0.
        ''' </summary>
        Public Function Interpolate(ByRef Grid(,) As InterpolationPoint, ByVal Loc As PointF) As Single
            Return CSng(LinearIntGrid(Grid, Loc))
        End Function

        Public Function Interpolate(ByRef GridPts() As InterpolationPoint, ByVal Loc As PointF) As Single
            Dim NumPts As Integer = GridPts.GetUpperBound(0) + 1

            ' Fewer than four points cannot fix the four coefficients of the surface fit, so 0 is
            ' returned.
            If NumPts < 4 Then Return 0.0F

            Dim In4NearestNeighbors() As InterpolationPoint

            If NumPts = 4 Then
                In4NearestNeighbors = GridPts
            Else
                ' Sorting a copy leaves the caller's array order unchanged; the first four entries
                ' after sorting with a comparer built from Loc become the fit points.
                Dim AllGridPts(NumPts - 1) As InterpolationPoint

                Array.Copy(GridPts, AllGridPts, GridPts.Length)

                Dim Comp As GridLocComparer = New GridLocComparer(Loc)
                Array.Sort(AllGridPts, Comp)

                ReDim In4NearestNeighbors(3)
                Array.Copy(AllGridPts, In4NearestNeighbors, 4)
            End If

            Return CSng(LinearInt4NearestNeighbors(In4NearestNeighbors, Loc))
        End Function

        ''' <summary>
        ''' Fits the surface through exactly the four given points, in the given order, and
        ''' evaluates it at Loc.
        ''' </summary>
        Public Function Interpolate(ByVal P1 As InterpolationPoint, ByVal P2 As InterpolationPoint, ByVal P3 As InterpolationPoint, ByVal P4 As InterpolationPoint, ByVal Loc As PointF) As Single
            Dim In4NearestNeighbors(3) As InterpolationPoint

            In4NearestNeighbors(0) = P1
            In4NearestNeighbors(1) = P2
            In4NearestNeighbors(2) = P3
            In4NearestNeighbors(3) = P4
            Return CSng(LinearInt4NearestNeighbors(In4NearestNeighbors, Loc))
        End Function

        ''' <summary>
        ''' Fits a first-degree polynomial by least squares and returns coefficient 1 as the slope.
        ''' Each call refits, so calling Slope and Intercept on the same data fits twice.
        ''' </summary>
        Public Function Slope(ByVal points() As PointF) As Double
            Dim p As New PolynomialLeastSquaresFit(1)
            Dim coeffs() As Double = p.ComputeLeastSquares(points)
            Return coeffs(1)
        End Function

        ''' <summary>
        ''' Same fit as Slope, but returns coefficient 0.
        ''' </summary>
        Public Function Intercept(ByVal points() As PointF) As Double
            Dim p As New PolynomialLeastSquaresFit(1)
            Dim coeffs() As Double = p.ComputeLeastSquares(points)
            Return coeffs(0)
        End Function

        Private Function LinearInterpolateCurve(ByRef Crv() As PointF, ByVal xbeg As Double, ByVal xend As Double, ByVal xstep As Double) As PointF()
            Dim klo As Integer
            Dim x As Double
            Dim y As Double
            Dim m2 As Double
            Dim m1 As Double
            Dim i As Integer
            ' tol absorbs rounding in the division, so an end that lies exactly on the step grid
            ' is not dropped.
            Dim tol As Double = 0.00001 * xstep
            Dim UB As Integer
            Dim ReturnCrv() As PointF

            UB = Crv.GetUpperBound(0)
            ' The upper bound is Int((|xend - xbeg| + tol) / xstep), giving one more sample than
            ' steps: xbeg 0, xend 1 and xstep 0.25 give Int(4.00001) = 4, so five points 0, 0.25,
            ' ..., 1 are produced. xstep must be positive.
            ReDim ReturnCrv(CInt(Int((Math.Abs(xend - xbeg) + tol) / xstep)))

            'Swap if out of order
            If (xbeg > xend) Then
                Dim xtemp As Double

                ' Sizing already used the absolute span, so swapping only moves the start point
                ' and samples always run upward from the smaller end; xbeg 1, xend 0 still yields
                ' 0 to 1.
                xtemp = xbeg
                xbeg = xend
                xend = xtemp
            End If

            If mExtrapolate Then
                m1 = (Crv(1).Y - Crv(0).Y) / (Crv(1).X - Crv(0).X)
                m2 = (Crv(UB).Y - Crv(UB - 1).Y) / (Crv(UB).X - Crv(UB - 1).X)
            Else
                m1 = 0.0
                m2 = 0.0
            End If

            ' klo is passed by reference, so each sample hands the segment index found for the
            ' previous sample to the next Locate call as x rises with i.
            klo = 0

            For i = 0 To ReturnCrv.GetUpperBound(0)
                x = xbeg + xstep * i
                y = LinearIntCrv(Crv, x, m1, m2, klo)
                ReturnCrv(i).X = CSng(x)
                ReturnCrv(i).Y = CSng(y)

            Next

            Return ReturnCrv
        End Function

        ''' <summary>
        ''' Crv must be sorted by ascending X. Outside [Crv(0).X, Crv(UB).X] the value follows the
        ''' line through the end point with slope m1 or m2: a first point (0,0) with m1 = 2 gives y
        ''' = -1 at x = -0.5, or 0 when m1 is 0. Inside that range, klo is updated by Locate and
        ''' treated as the left end of the segment holding x.
        ''' </summary>
        Private Function LinearIntCrv(ByRef Crv() As PointF, ByVal x As Double, _
                                      ByVal m1 As Double, ByVal m2 As Double, _
                                      ByRef klo As Integer) As Double
            Dim UB As Integer
            Dim y As Double
            Dim kkhi As Integer
            Dim slope As Double

            UB = Crv.GetUpperBound(0)

            'Extrapolate to the left if necessary
            If x < Crv(0).X Then
                y = Crv(0).Y + m1 * (x - Crv(0).X)

                'Extrapolate to the right if necessary
            ElseIf x > Crv(UB).X Then
                y = Crv(UB).Y + m2 * (x - Crv(UB).X)
            Else
                klo = CommonInterpolationFunctions.Locate(Crv, x, klo)
                kkhi = klo + 1

                ' Straight line between the two bracketing points: the segment (1,2)-(3,6) at x =
                ' 2 gives slope 2 and y = 4.
                slope = (Crv(kkhi).Y - Crv(klo).Y) / (Crv(kkhi).X - Crv(klo).X)
                y = Crv(klo).Y + slope * (x - Crv(klo).X)
            End If

            Return y
        End Function

        ''' <summary>
        ''' Bilinear sample of the four pixels around (Col, Row); the Single overload below follows
        ''' the same steps.
        ''' </summary>
        Private Function LinearIntImgArr(ByRef ImgArr(,) As Int16, ByVal Col As Single, ByVal Row As Single) As Double
            Dim sumColLeft As Double
            Dim sumColRight As Double
            Dim sumRowBottom As Double
            Dim sumRowTop As Double
            Dim c1 As Integer
            Dim c2 As Integer
            Dim r1 As Integer
            Dim r2 As Integer
            Dim Interpolation As Double

            ' Int rounds down, so Col -0.5 gives -1 and takes the outside branch, while a Col
            ' between the last index and one past it rounds down to the last index and stays in
            ' this path.
            c1 = CInt(Int(Col))
            r1 = CInt(Int(Row))

            ' Only positions whose rounded-down index lies outside the array reach this branch.
            ' With extrapolation on, the surface of the nearest edge cell is continued; otherwise
            ' 0 is returned.
            If (c1 > ImgArr.GetUpperBound(0)) Or (r1 > ImgArr.GetUpperBound(1)) Or (c1 < 0) Or (r1 < 0) Then
                If mExtrapolate Then
                    Return LinearInt4NearestNeighbors(ImgArr, Col, Row)
                Else
                    Return 0.0
                End If
            End If

            ' On the last column or row the cell is shifted back by one so c2 and r2 stay in
            ' range. Col equal to the last index then gets sumColLeft 1, putting all the weight on
            ' that column; past it, the weights leave the 0 to 1 range and extrapolate from the
            ' last cell.
            If (c1 = ImgArr.GetUpperBound(0)) Then c1 -= 1
            If (r1 = ImgArr.GetUpperBound(1)) Then r1 -= 1

            sumColLeft = Col - c1
            sumRowTop = Row - r1

            c2 = c1 + 1
            r2 = r1 + 1

            sumColRight = 1.0 - sumColLeft
            sumRowBottom = 1.0 - sumRowTop

            ' Each corner's weight is the product of the fractions toward it: Col 2.25 and Row 3.5
            ' give c1 2 and r1 3, with weights 0.375 on (2,3), 0.125 on (3,3), 0.125 on (3,4) and
            ' 0.375 on (2,4), summing to 1.
            Interpolation = sumColRight * sumRowBottom * ImgArr(c1, r1) + _
                            sumColLeft * sumRowBottom * ImgArr(c2, r1) + _
                            sumColLeft * sumRowTop * ImgArr(c2, r2) + _
                            sumColRight * sumRowTop * ImgArr(c1, r2)

            Return Interpolation
        End Function

        ''' <summary>
        ''' Same steps as the Int16 overload, applied to Single arrays.
        ''' </summary>
        Private Function LinearIntImgArr(ByRef ImgArr(,) As Single, ByVal Col As Single, ByVal Row As Single) As Double
            Dim sumColLeft As Double
            Dim sumColRight As Double
            Dim sumRowBottom As Double
            Dim sumRowTop As Double
            Dim c1 As Integer
            Dim c2 As Integer
            Dim r1 As Integer
            Dim r2 As Integer
            Dim Interpolation As Double

            c1 = CInt(Int(Col))
            r1 = CInt(Int(Row))

            If (c1 > ImgArr.GetUpperBound(0)) Or (r1 > ImgArr.GetUpperBound(1)) Or (c1 < 0) Or (r1 < 0) Then
                If mExtrapolate Then
                    Return LinearInt4NearestNeighbors(ImgArr, Col, Row)
                Else
                    Return 0.0
                End If
            End If

            If (c1 = ImgArr.GetUpperBound(0)) Then c1 -= 1
            If (r1 = ImgArr.GetUpperBound(1)) Then r1 -= 1

            sumColLeft = Col - c1
            sumRowTop = Row - r1

            c2 = c1 + 1
            r2 = r1 + 1

            sumColRight = 1.0 - sumColLeft
            sumRowBottom = 1.0 - sumRowTop

            Interpolation = sumColRight * sumRowBottom * ImgArr(c1, r1) + _
                            sumColLeft * sumRowBottom * ImgArr(c2, r1) + _
                            sumColLeft * sumRowTop * ImgArr(c2, r2) + _
                            sumColRight * sumRowTop * ImgArr(c1, r2)

            Return Interpolation
        End Function

        Private Function LinearIntGrid(ByRef Grid(,) As InterpolationPoint, ByVal Loc As PointF) As Double
            Dim Conv As Point
            Dim iLeft As Integer
            Dim iRight As Integer
            Dim jTop As Integer
            Dim jBottom As Integer
            Dim xPcntRight As Double
            Dim xPcntLeft As Double
            Dim yPcntBottom As Double
            Dim yPcntTop As Double
            Dim Interpolation As Double
            Dim InCenter As Boolean

            ' Locate returns a Point whose X and Y are taken as the column and row of the cell's
            ' top-left corner, so Grid must also hold index iLeft + 1 and jTop + 1.
            Conv = CommonInterpolationFunctions.Locate(Grid, Loc)
            iLeft = Conv.X
            jTop = Conv.Y
            iRight = iLeft + 1
            jBottom = jTop + 1

            ' Cell edges come from row 0 for X and from column 0 for Y, which assumes every column
            ' shares one X and every row shares one Y.
            InCenter = (Loc.X >= Grid(iLeft, 0).Location.X) And (Loc.X <= Grid(iRight, 0).Location.X) And _
                       (Loc.Y >= Grid(0, jTop).Location.Y) And (Loc.Y <= Grid(0, jBottom).Location.Y)

            If InCenter Then
                ' Fractions across the cell: edges at X 10 and 20 with Loc.X 12.5 give xPcntRight
                ' 0.25, so the left corners receive 0.75 of the X weight.
                xPcntRight = (Loc.X - Grid(iLeft, 0).Location.X) / (Grid(iRight, 0).Location.X - Grid(iLeft, 0).Location.X)
                yPcntBottom = (Loc.Y - Grid(0, jTop).Location.Y) / (Grid(0, jBottom).Location.Y - Grid(0, jTop).Location.Y)

                xPcntLeft = 1.0 - xPcntRight
                yPcntTop = 1.0 - yPcntBottom

                Interpolation = xPcntLeft * yPcntTop * Grid(iLeft, jTop).Value + _
                                xPcntRight * yPcntTop * Grid(iRight, jTop).Value + _
                                xPcntRight * yPcntBottom * Grid(iRight, jBottom).Value + _
                                xPcntLeft * yPcntBottom * Grid(iLeft, jBottom).Value

            Else
                ' Do 4 nearest neightbors if not in center
                Dim nearest As InterpolationPoint()

                ' Corners go around the cell in the same order as the bilinear sum, and the
                ' surface fit passes through each corner's value.
                ReDim nearest(3)
                nearest(0) = Grid(iLeft, jTop)
                nearest(1) = Grid(iRight, jTop)
                nearest(2) = Grid(iRight, jBottom)
                nearest(3) = Grid(iLeft, jBottom)

                If mExtrapolate Then
                    Interpolation = LinearInt4NearestNeighbors(nearest, Loc)
                Else
                    Dim idx As Integer
                    Dim dist As Double
                    Dim dx As Double, dy As Double
                    Dim lastdist As Double

                    ' Without extrapolation, the value of the corner closest to Loc by squared
                    ' distance is returned; the strict comparison keeps the earlier corner on
                    ' ties.
                    idx = 0
                    dx = nearest(0).Location.X - Loc.X
                    dy = nearest(0).Location.Y - Loc.Y
                    lastdist = dx * dx + dy * dy

                    For i As Integer = 1 To 3
                        dx = nearest(i).Location.X - Loc.X
                        dy = nearest(i).Location.Y - Loc.Y

                        dist = dx * dx + dy * dy

                        If dist < lastdist Then
                            lastdist = dist
                            idx = i
                        End If
                    Next

                    Interpolation = nearest(idx).Value
                End If
            End If

            Return Interpolation
        End Function

        ''' <summary>
        ''' Solves for a, b, c and d in v = a*x + b*y + c*x*y + d through the four points by
        ''' inverting the 4x4 system, then evaluates at Loc. With four rectangle corners this equals
        ''' bilinear interpolation inside the rectangle and continues the same surface outside it.
        ''' The points must not make the matrix singular, for example by all lying on one line.
        ''' </summary>
        Private Function LinearInt4NearestNeighbors(ByRef NearestNeighbors() As InterpolationPoint, ByVal Loc As PointF) As Double
            ' Entries beyond the fourth are ignored.
            If (NearestNeighbors.GetUpperBound(0) < 3) Then
                Return 0.0
            End If

            Dim i As Integer
            Dim Coeffs As Vector
            Dim ConstMatrix As RiMatrix
            Dim YVector As Vector

            ConstMatrix = New RiMatrix(4, 4)
            YVector = New Vector(4)

            ' Row i of the matrix and element i of YVector describe the same point, which keeps
            ' the system consistent.
            For i = 0 To 3
                ConstMatrix.C(i, 0) = NearestNeighbors(i).Location.X
                ConstMatrix.C(i, 1) = NearestNeighbors(i).Location.Y
                ConstMatrix.C(i, 2) = NearestNeighbors(i).Location.X * NearestNeighbors(i).Location.Y
                ConstMatrix.C(i, 3) = 1.0
                YVector.C(i) = NearestNeighbors(i).Value
            Next

            Coeffs = ConstMatrix.Inverse * YVector

            Return Coeffs.C(0) * Loc.X + Coeffs.C(1) * Loc.Y + Coeffs.C(2) * Loc.X * Loc.Y + _
                   Coeffs.C(3)
        End Function


        ''' <summary>
        ''' Extrapolates from the edge cell nearest to (Col, Row). Each coordinate is clamped to a
        ''' cell whose two indices both exist, and the surface through that cell's four pixels is
        ''' evaluated at the unclamped position: with 10 columns, Col 12 uses columns 8 and 9, and
        ''' Col -3 uses columns 0 and 1. The array needs at least two columns and two rows.
        ''' </summary>
        Private Function LinearInt4NearestNeighbors(ByRef ImgArr(,) As Single, ByVal Col As Single, ByVal Row As Single) As Double
            Dim Coeffs As Vector
            Dim NumCols As Integer
            Dim NumRows As Integer
            Dim ColLoc As Integer
            Dim RowLoc As Integer
            Dim ConstMatrix As RiMatrix
            Dim YVector As Vector
            Dim i As Integer

            NumCols = ImgArr.GetUpperBound(0) + 1
            NumRows = ImgArr.GetUpperBound(1) + 1

            If Col < 0 Then
                ColLoc = 0
            ElseIf Col > (NumCols - 1) Then
                ColLoc = NumCols - 2
            Else
                ColLoc = CInt(Int(Col))
            End If

            ' A Col exactly on the last index, which happens when only Row is outside, rounds down
            ' to NumCols - 1 and is shifted back so ColLoc + 1 stays in range.
            If ColLoc = (NumCols - 1) Then ColLoc -= 1

            If Row < 0 Then
                RowLoc = 0
            ElseIf Row > (NumRows - 1) Then
                RowLoc = NumRows - 2
            Else
                RowLoc = CInt(Int(Row))
            End If

            If RowLoc = (NumRows - 1) Then RowLoc -= 1

            ConstMatrix = New RiMatrix(4, 4)
            YVector = New Vector(4)

            ' Corners are stored in the order (ColLoc,RowLoc), (ColLoc+1,RowLoc),
            ' (ColLoc+1,RowLoc+1), (ColLoc,RowLoc+1). Indices 2 and 3 are assigned out of
            ' sequence, but the matrix rows and the YVector elements use the same mapping.
            ConstMatrix.C(0, 0) = ColLoc
            ConstMatrix.C(1, 0) = ColLoc + 1
            ConstMatrix.C(3, 0) = ColLoc
            ConstMatrix.C(2, 0) = ColLoc + 1

            ConstMatrix.C(0, 1) = RowLoc ' y - values of first 2 points and last 2 points are the same
            ConstMatrix.C(1, 1) = RowLoc
            ConstMatrix.C(3, 1) = RowLoc + 1
            ConstMatrix.C(2, 1) = RowLoc + 1

            For i = 0 To 3
                ConstMatrix.C(i, 2) = ConstMatrix.C(i, 0) * ConstMatrix.C(i, 1)
                ConstMatrix.C(i, 3) = 1.0
            Next

            YVector.C(0) = ImgArr(ColLoc, RowLoc)
            YVector.C(1) = ImgArr(ColLoc + 1, RowLoc)
            YVector.C(3) = ImgArr(ColLoc, RowLoc + 1)
            YVector.C(2) = (ImgArr(ColLoc + 1, RowLoc + 1))

            Coeffs = ConstMatrix.Inverse * YVector

            Return Coeffs.C(0) * Col + Coeffs.C(1) * Row + Coeffs.C(2) * Col * Row + _
                   Coeffs.C(3)
        End Function

        ''' <summary>
        ''' Int16 counterpart of the Single overload above, with identical clamping and corner
        ''' order.
        ''' </summary>
        Private Function LinearInt4NearestNeighbors(ByRef ImgArr(,) As Int16, ByVal Col As Single, ByVal Row As Single) As Double
            Dim Coeffs As Vector
            Dim NumCols As Integer
            Dim NumRows As Integer
            Dim ColLoc As Integer
            Dim RowLoc As Integer
            Dim ConstMatrix As RiMatrix
            Dim YVector As Vector
            Dim i As Integer

            NumCols = ImgArr.GetUpperBound(0) + 1
            NumRows = ImgArr.GetUpperBound(1) + 1

            If Col < 0 Then
                ColLoc = 0
            ElseIf Col > (NumCols - 1) Then
                ColLoc = NumCols - 2
            Else
                ColLoc = CInt(Int(Col))
            End If

            If ColLoc = (NumCols - 1) Then ColLoc -= 1

            If Row < 0 Then
                RowLoc = 0
            ElseIf Row > (NumRows - 1) Then
                RowLoc = NumRows - 2
            Else
                RowLoc = CInt(Int(Row))
            End If

            If RowLoc = (NumRows - 1) Then RowLoc -= 1

            ConstMatrix = New RiMatrix(4, 4)
            YVector = New Vector(4)

            ConstMatrix.C(0, 0) = ColLoc
            ConstMatrix.C(1, 0) = ColLoc + 1
            ConstMatrix.C(3, 0) = ColLoc
            ConstMatrix.C(2, 0) = ColLoc + 1

            ConstMatrix.C(0, 1) = RowLoc ' y - values of first 2 points and last 2 points are the same
            ConstMatrix.C(1, 1) = RowLoc
            ConstMatrix.C(3, 1) = RowLoc + 1
            ConstMatrix.C(2, 1) = RowLoc + 1

            For i = 0 To 3
                ConstMatrix.C(i, 2) = ConstMatrix.C(i, 0) * ConstMatrix.C(i, 1)
                ConstMatrix.C(i, 3) = 1.0
            Next

            YVector.C(0) = ImgArr(ColLoc, RowLoc)
            YVector.C(1) = ImgArr(ColLoc + 1, RowLoc)
            YVector.C(3) = ImgArr(ColLoc, RowLoc + 1)
            YVector.C(2) = (ImgArr(ColLoc + 1, RowLoc + 1))

            Coeffs = ConstMatrix.Inverse * YVector

            Return Coeffs.C(0) * Col + Coeffs.C(1) * Row + Coeffs.C(2) * Col * Row + _
                   Coeffs.C(3)
        End Function

    End Class

End Namespace
