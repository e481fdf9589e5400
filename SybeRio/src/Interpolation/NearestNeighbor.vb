' Picks the value of the closest known sample instead of blending values. For sorted curves it
' takes the nearer end of the bracketing segment; for scattered points and grids it takes the
' point with the smallest squared distance, found by scanning all of them. The fill overloads run
' that scan for every pixel of a clipped rectangle in a new image, so the cost grows with pixels
' times points. Outside a curve's X range, the end Y values are returned.
Namespace Interpolation
    Public Class NearestNeighbor
        ''' <summary>
        ''' Set to False by the constructor.
        ''' </summary>
        Private mExtrapolate As Boolean

        Public Sub New()
            mExtrapolate = False
        End Sub

#Region "Properties"
        Public Property Extrapolate() As Boolean
            Get
                Return mExtrapolate
            End Get
            Set(ByVal value As Boolean)
                mExtrapolate = value
            End Set
        End Property
#End Region

#Region "Interpolate To Fill Bounding Rectangle"
        ''' <summary>
        ''' Only pixels inside Rect, clipped to the image, are filled, and the rest stay 0. The
        ''' loops include Rect.Right and Rect.Bottom, so Rect(2, 3, 4, 5) fills columns 2 to 6 and
        ''' rows 3 to 8.
        ''' </summary>
        Public Function Interpolate(ByRef GridPts() As InterpolationPoint, ImgCols As Integer, ImgRows As Integer, Rect As Rectangle) As Single(,)
            ' For a structure, Nothing is the default Rectangle, so both tests catch an empty
            ' rectangle. An empty rectangle selects the whole image, since its Right and Bottom
            ' become ImgCols - 1 and ImgRows - 1.
            If Rect = Nothing Or Rect.Equals(New Rectangle(0, 0, 0, 0)) Then
                Rect = New Rectangle(0, 0, ImgCols - 1, ImgRows - 1)
            End If

            Dim ReturnImg(ImgCols - 1, ImgRows - 1) As Single

            Dim rectLeft As Integer = Math.Max(0, Rect.Left)
            Dim rectRight As Integer = Math.Min(ImgCols - 1, Rect.Right)
            Dim rectTop As Integer = Math.Max(0, Rect.Top)
            Dim rectBottom As Integer = Math.Min(ImgRows - 1, Rect.Bottom)

            For col As Integer = rectLeft To rectRight
                For row As Integer = rectTop To rectBottom
                    ReturnImg(col, row) = FindNearestNeighbor(GridPts, col, row)
                Next
            Next

            Return ReturnImg
        End Function

        ''' <summary>
        ''' Same filling as above, with each pixel searched against a 2D grid of points.
        ''' </summary>
        Public Function Interpolate(ByRef Grid(,) As InterpolationPoint, ImgCols As Integer, ImgRows As Integer, Rect As Rectangle) As Single(,)
            If Rect = Nothing Or Rect.Equals(New Rectangle(0, 0, 0, 0)) Then
                Rect = New Rectangle(0, 0, ImgCols - 1, ImgRows - 1)
            End If

            Dim ReturnImg(ImgCols - 1, ImgRows - 1) As Single

            Dim rectLeft As Integer = Math.Max(0, Rect.Left)
            Dim rectRight As Integer = Math.Min(ImgCols - 1, Rect.Right)
            Dim rectTop As Integer = Math.Max(0, Rect.Top)
            Dim rectBottom As Integer = Math.Min(ImgRows - 1, Rect.Bottom)

            For col As Integer = rectLeft To rectRight
                For row As Integer = rectTop To rectBottom
                    ReturnImg(col, row) = FindNearestNeighbor(Grid, col, row)
                Next
            Next

            Return ReturnImg
        End Function

        Public Function Interpolate(ByRef Crv() As PointF, ByVal xbeg As Single, _
                                    ByVal xend As Single, ByVal xstep As Single) As PointF()
            Return NearestNeighborInterpolateCurve(Crv, xbeg, xend, xstep)
        End Function
#End Region

#Region "Interpolate at specified location"
        ''' <summary>
        ''' klo starts at 0 for each single evaluation.
        ''' </summary>
        Public Function Interpolate(ByRef Crv() As PointF, ByVal x As Single) As Single
            Dim klo As Integer = 0
            Return CSng(NearestNeighborIntCrv(Crv, x, klo))
        End Function

        ''' <summary>
        ''' Integer points are converted to PointF and resampled through the PointF overload.
        ''' </summary>
        Public Function Interpolate(ByRef Crv() As Point, ByVal xbeg As Single, _
                                    ByVal xend As Single, ByVal xstep As Single) As PointF()
            Dim Crv1() As PointF = CommonInterpolationFunctions.ConvertToFloat(Crv)
            Return Interpolate(Crv1, xbeg, xend, xstep)
        End Function

        ''' <summary>
        ''' The grid layout is not used to narrow the search; every grid point is compared with Loc.
        ''' </summary>
        Public Function Interpolate(ByRef Grid(,) As InterpolationPoint, ByVal Loc As PointF) As Single
            Return FindNearestNeighbor(Grid, Loc.X, Loc.Y)
        End Function

        Public Function Interpolate(ByRef GridPts() As InterpolationPoint, ByVal Loc As PointF) As Single
            Return FindNearestNeighbor(GridPts, Loc.X, Loc.Y)
        End Function

        Private Function NearestNeighborInterpolateCurve(ByRef Crv() As PointF, ByVal xbeg As Double, _
                                                         ByVal xend As Double, ByVal xstep As Double) As PointF()
            Dim klo As Integer
            Dim x As Double
            Dim y As Double
            Dim i As Integer
            Dim tol As Double = 0.00001 * xstep
            Dim UB As Integer
            Dim ReturnCrv() As PointF

            ' Sized and ordered like the linear resampler: Int((|xend - xbeg| + tol) / xstep) + 1
            ' samples, running upward from the smaller end, with tol keeping an end on the step
            ' grid from being lost to rounding.
            ReDim ReturnCrv(CInt(Int((Math.Abs(xend - xbeg) + tol) / xstep)))

            'Swap if out of order
            If (xbeg > xend) Then
                Dim xtemp As Double

                xtemp = xbeg
                xbeg = xend
                xend = xtemp
            End If

            UB = Crv.GetUpperBound(0)

            ' klo is passed by reference, so each sample hands the segment index found for the
            ' previous sample to the next Locate call.
            klo = 0

            For i = 0 To ReturnCrv.GetUpperBound(0)
                x = xbeg + xstep * i
                y = NearestNeighborIntCrv(Crv, x, klo)
                ReturnCrv(i).X = CSng(x)
                ReturnCrv(i).Y = CSng(y)

            Next

            Return ReturnCrv
        End Function

        ''' <summary>
        ''' Crv must be sorted by ascending X, and beyond either end the end point's Y is returned.
        ''' </summary>
        Private Function NearestNeighborIntCrv(ByRef Crv() As PointF, ByVal x As Double, ByRef klo As Integer) As Double
            Dim UB As Integer
            Dim y As Double
            Dim kkhi As Integer

            UB = Crv.GetUpperBound(0)

            'Extrapolate to the left if necessary
            If x < Crv(0).X Then
                y = Crv(0).Y

                'Extrapolate to the right if necessary
            ElseIf x > Crv(UB).X Then
                y = Crv(UB).Y
            Else
                klo = CommonInterpolationFunctions.Locate(Crv, x, klo)
                kkhi = klo + 1

                ' The strict comparison sends ties to the left point: X values 0 and 2 with x = 1
                ' return Crv(klo).Y.
                If Math.Abs(x - Crv(kkhi).X) < Math.Abs(x - Crv(klo).X) Then
                    y = Crv(kkhi).Y
                Else
                    y = Crv(klo).Y
                End If
            End If

            Return y
        End Function

        ''' <summary>
        ''' A linear scan comparing squared distances, so no square root is needed; among equally
        ''' close points the first one wins.
        ''' </summary>
        Private Function FindNearestNeighbor(ByVal GridPts() As InterpolationPoint, _
                                             ByVal x As Single, ByVal y As Single) As Single
            Dim MinIdx As Integer
            Dim dist As Single
            Dim disttocompare As Single
            Dim xdiff As Single
            Dim ydiff As Single
            Dim i As Integer

            'comparitively huge value
            disttocompare = 1.0E+36F
            ' If no squared distance falls below the starting value of 1e36, index 0 is returned.
            MinIdx = 0

            For i = 0 To GridPts.GetUpperBound(0)
                xdiff = GridPts(i).Location.X - x
                ydiff = GridPts(i).Location.Y - y
                dist = CSng(xdiff * xdiff + ydiff * ydiff)
                If dist < disttocompare Then
                    disttocompare = dist
                    MinIdx = i
                End If
            Next

            Return GridPts(MinIdx).Value
        End Function

        Private Function FindNearestNeighbor(ByVal Grid(,) As InterpolationPoint, _
                                             ByVal x As Single, ByVal y As Single) As Single
            Dim iMinIdx As Integer
            Dim jMinIdx As Integer
            Dim dist As Single
            Dim disttocompare As Single
            Dim xdiff As Single
            Dim ydiff As Single
            Dim i As Integer
            Dim j As Integer

            'comparitively huge value
            disttocompare = 1.0E+36F
            iMinIdx = 0
            jMinIdx = 0

            ' Scans row by row, so among equally close points the lowest j wins, and then the
            ' lowest i.
            For j = 0 To Grid.GetUpperBound(1)
                For i = 0 To Grid.GetUpperBound(0)
                    xdiff = Grid(i, j).Location.X - x
                    ydiff = Grid(i, j).Location.Y - y
                    dist = CSng(xdiff * xdiff + ydiff * ydiff)
                    If dist < disttocompare Then
                        disttocompare = dist
                        iMinIdx = i
                        jMinIdx = j
                    End If
                Next
            Next

            Return Grid(iMinIdx, jMinIdx).Value
        End Function
#End Region
    End Class
End Namespace
