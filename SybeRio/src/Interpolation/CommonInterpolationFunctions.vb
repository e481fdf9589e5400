' Shared helpers that find interpolation intervals and build rectilinear grids of
' InterpolationPoint values. Locate bisects a curve sorted by X, or the first row and first column
' of a 2D grid, to find the lower index of the interval around a point, clamping outside points to
' the end interval. MakeGrid sorts scattered points into rows and columns, can snap each row to
' its mean Y and each column to its mean X, and returns an array indexed (column, row).
' AugmentGrid extends such a grid with at most one edge column or row per side to cover a
' rectangle, filling the new points through a Linear interpolator over the original grid.
Namespace Interpolation
Friend Class CommonInterpolationFunctions

#Region "Public Shared Functions"
    ''' <summary>
    ''' Returns jlo such that x lies between Crv(jlo).X and Crv(jlo+1).X, for X ascending or
    ''' descending as judged by the first and last points. Outside the curve it returns the end
    ''' interval, 0 or UpperBound-1. A node equal to x yields its own index, except the last node,
    ''' which yields UpperBound-1. The jlo argument is the bisection's starting lower bound and must
    ''' not lie past the true interval. Example: X = 0,1,2,3 and x = 2.5 gives jm 2, then jlo 2.
    ''' </summary>
    Public Shared Overloads Function Locate(ByRef Crv() As System.Drawing.PointF, ByVal x As Double, Optional ByVal jlo As Integer = 0) As Integer
        Dim jm, jhi As Integer
        ' Find the relavent interval for interpolation.
        If Crv(0).X < Crv(Crv.GetUpperBound(0)).X Then
            If x < Crv(0).X Then
                jlo = 0
            ElseIf x > Crv(Crv.GetUpperBound(0)).X Then
                jlo = Crv.GetUpperBound(0) - 1
            Else
                jhi = Crv.GetUpperBound(0)
                Do While (jhi - jlo) > 1
                    ' The division is done in floating point and rounded back to Integer. While
                    ' jhi - jlo is at least 2, the midpoint falls strictly between them, so each
                    ' pass narrows the interval.
                    jm = (jhi + jlo) / 2
                    If Crv(jm).X > x Then
                        jhi = jm
                    Else
                        jlo = jm
                    End If
                Loop
            End If
        Else
            ' Descending X mirrors the comparisons, so an x greater than the first point lies
            ' before the curve's start.
            If x > Crv(0).X Then
                jlo = 0
            ElseIf x < Crv(Crv.GetUpperBound(0)).X Then
                jlo = Crv.GetUpperBound(0) - 1
            Else
                jhi = Crv.GetUpperBound(0)
                Do While (jhi - jlo) > 1
                    jm = CInt((jhi + jlo) / 2)
                    If Crv(jm).X < x Then
                        jhi = jm
                    Else
                        jlo = jm
                    End If
                Loop
            End If
        End If
        Return jlo
    End Function
    ''' <summary>
    ''' Runs the same bisection separately for X along row 0 and for Y along column 0. It returns
    ''' (column, row) of the lower corner of the cell holding Loc, clamped to the edge cell outside
    ''' the grid. It assumes every row shares column 0's Y values and every column shares row 0's X
    ''' values, as MakeGrid with FixLocations produces.
    ''' </summary>
    Public Shared Overloads Function Locate(ByRef Grid(,) As InterpolationPoint, _
                                            ByRef Loc As System.Drawing.PointF) As System.Drawing.Point
        Dim x As Single = Loc.X
        Dim y As Single = Loc.Y
        Dim jlo As Integer = 0
        Dim jhi, jm, klo, khi, km As Integer
        If Grid(0, 0).Location.X < Grid(Grid.GetUpperBound(0), 0).Location.X Then
            If x < Grid(0, 0).Location.X Then
                jlo = 0
            ElseIf x > Grid(Grid.GetUpperBound(0), 0).Location.X Then
                jlo = Grid.GetUpperBound(0) - 1
            Else
                jhi = Grid.GetUpperBound(0)
                Do While (jhi - jlo) > 1
                    jm = CInt((jhi + jlo) / 2)
                    If Grid(jm, 0).Location.X > x Then
                        jhi = jm
                    Else
                        jlo = jm
                    End If
                Loop
            End If
        Else
            If x > Grid(0, 0).Location.X Then
                jlo = 0
            ElseIf x < Grid(Grid.GetUpperBound(0), 0).Location.X Then
                jlo = Grid.GetUpperBound(0) - 1
            Else
                jhi = Grid.GetUpperBound(0)
                Do While (jhi - jlo) > 1
                    jm = CInt((jhi + jlo) / 2)
                    If Grid(jm, 0).Location.X < x Then
                        jhi = jm
                    Else
                        jlo = jm
                    End If
                Loop
            End If
        End If

        klo = 0
        If Grid(0, 0).Location.Y < Grid(0, Grid.GetUpperBound(1)).Location.Y Then
            If y < Grid(0, 0).Location.Y Then
                klo = 0
            ElseIf y > Grid(0, Grid.GetUpperBound(1)).Location.Y Then
                klo = Grid.GetUpperBound(1) - 1
            Else
                khi = Grid.GetUpperBound(1)
                Do While (khi - klo) > 1
                    km = CInt((khi + klo) / 2)
                    If Grid(0, km).Location.Y > y Then
                        khi = km
                    Else
                        klo = km
                    End If
                Loop
            End If
        Else
            If y > Grid(0, 0).Location.Y Then
                klo = 0
            ElseIf y < Grid(0, Grid.GetUpperBound(1)).Location.Y Then
                klo = Grid.GetUpperBound(1) - 1
            Else
                khi = Grid.GetUpperBound(1)
                Do While (khi - klo) > 1
                    km = CInt((khi + klo) / 2)
                    If Grid(0, km).Location.Y < y Then
                        khi = km
                    Else
                        klo = km
                    End If
                Loop
            End If
        End If

        Return New System.Drawing.Point(jlo, klo)
    End Function
    ''' <summary>
    ''' Builds a new PointF array of the same length through the implicit Point to PointF widening.
    ''' </summary>
    Public Shared Function ConvertToFloat(ByRef Crv() As System.Drawing.Point) As System.Drawing.PointF()
        Dim RetCrv(Crv.GetUpperBound(0)) As System.Drawing.PointF
        For i As Integer = 0 To Crv.GetUpperBound(0)
            RetCrv(i) = Crv(i)
        Next
        Return RetCrv
    End Function

#Region "Grid Functions"
    ''' <summary>
    ''' Turns a flat list of GridCols*GridRows points into a (column, row) array; any other count
    ''' returns Nothing. Sorting works on a copy, so GridPts keeps its order. In the sorted copy,
    ''' row j is indices j*GridCols to j*GridCols+GridCols-1, and column k is indices k, k+GridCols,
    ''' k+2*GridCols and so on.
    ''' </summary>
    Public Shared Overloads Function MakeGrid(ByRef GridPts() As InterpolationPoint, _
                                              ByVal GridCols As Integer, _
                                              ByVal GridRows As Integer, _
                                              Optional ByVal FixLocations As Boolean = True) As InterpolationPoint(,)
        If GridCols * GridRows <> GridPts.Length Then Return Nothing
        Dim j, k As Integer
        Dim tValue As Double
        Dim index As Integer
        Dim tGridPts() As InterpolationPoint
        tGridPts = New InterpolationPoint(GridPts.GetUpperBound(0)) {}
        System.Array.Copy(GridPts, tGridPts, GridPts.Length)

        ' Every later step relies on this sort placing each row's GridCols points in one
        ' consecutive block, rows in order; otherwise blocks would mix points from different rows.
        Dim comp As GridComparer = New GridComparer(GridComparer.GridCompareMethod.AscendingRows)
        Array.Sort(tGridPts, comp)                      ' Sort array ascending by Row.
        If FixLocations Then

            ' Snaps each row to one Y, the mean of its points, e.g. Ys 1.9, 2.0 and 2.1 all become
            ' 2.0, so row Ys can be read from column 0 alone.
            For j = 0 To GridRows - 1
                tValue = 0
                index = j * GridCols                    ' Index to 1D array
                For k = 0 To GridCols - 1
                    tValue = tValue + tGridPts(index).Location.Y
                    index = index + 1                    ' Update 1D index
                Next
                tValue = tValue / GridCols
                index = j * GridCols                    ' Reset index counter.
                For k = 0 To GridCols - 1
                    tGridPts(index).Location = New System.Drawing.PointF(tGridPts(index).Location.X, _
                                                                            tValue)
                    index = index + 1
                Next

            Next
        End If

        Dim ColGridPts() As InterpolationPoint
        ReDim ColGridPts(GridCols - 1)


        ' Reorders each row block with the column comparer so that position k in a row holds the
        ' k-th column. ColGridPts is scratch space reused for one row at a time.
        For j = 0 To GridRows - 1
            index = j * GridCols                    ' Index to 1D array
            For k = 0 To GridCols - 1
                ColGridPts(k) = tGridPts(index)     ' Retrieve a row
                index = index + 1                    ' Update 1D index
            Next
            comp = New GridComparer(GridComparer.GridCompareMethod.AscendingColumns)
            Array.Sort(ColGridPts, comp)                   ' Now sort row by X.
            index = j * GridCols                    ' Reset Index to 1D array
            For k = 0 To GridCols - 1
                tGridPts(index) = ColGridPts(k)     ' Put it back into the original array.
                index = index + 1                   ' Update 1D Index
            Next


        Next


        If FixLocations Then

            ' Snaps each column to the mean X of its GridRows points, stepping through the copy
            ' with stride GridCols; e.g. with 3 columns and 2 rows, column 1 averages indices 1
            ' and 4.
            For j = 0 To GridCols - 1
                tValue = 0
                index = j                    ' Index to 1D array
                For k = 0 To GridRows - 1
                    tValue = tValue + tGridPts(index).Location.X
                    index = index + GridCols                      ' Update 1D index
                Next
                tValue = tValue / GridRows
                index = j                      ' Reset Index to 1D array
                For k = 0 To GridRows - 1
                    tGridPts(index).Location = New System.Drawing.PointF(CType(tValue, Single), _
                                                                             tGridPts(index).Location.Y)
                    index = index + GridCols
                Next

            Next
        End If


        Dim GridLoc(GridCols - 1, GridRows - 1) As InterpolationPoint


        index = 0                                                ' Reset Index
        ' Index j*GridCols+k of the row-major copy goes to GridLoc(k, j), so the first dimension
        ' is the column.
        For j = 0 To GridRows - 1
            For k = 0 To GridCols - 1
                GridLoc(k, j) = tGridPts(index)
                index = index + 1
            Next
        Next
        Return GridLoc
    End Function
    ''' <summary>
    ''' Flattens an existing grid row by row and rebuilds it with FixLocations left at True, which
    ''' re-sorts the points and re-averages row Ys and column Xs. The count check in the other
    ''' overload always passes here.
    ''' </summary>
    Public Shared Overloads Function MakeGrid(ByRef Grid(,) As InterpolationPoint) As InterpolationPoint(,)
        Dim ColCount As Integer = Grid.GetUpperBound(0) + 1
        Dim RowCount As Integer = Grid.GetUpperBound(1) + 1
        Dim GridPts(ColCount * RowCount - 1) As InterpolationPoint
        Dim index As Integer = 0
        For j As Integer = 0 To RowCount - 1
            For k As Integer = 0 To ColCount - 1
                GridPts(index) = Grid(k, j)
                index = index + 1
            Next
        Next
        Return MakeGrid(GridPts, ColCount, RowCount)
    End Function

#Region "Augment Grid"
    ''' <summary>
    ''' Returns a grid covering Rect, adding at most one column on each of left and right and one
    ''' row on each of top and bottom, placed exactly on Rect's edges. If Rect already lies within
    ''' the grid's extent, the same array is returned. The extent is read from Grid(0,0) and the
    ''' last column and row, so X and Y must ascend along the grid.
    ''' </summary>
    Public Shared Function AugmentGrid(ByRef Grid(,) As InterpolationPoint, _
                                       ByVal Rect As System.Drawing.RectangleF) As InterpolationPoint(,)

        ' This function allows one to expand the grid to a specified rectangle.
        Dim left As System.Single = Math.Min(Rect.Left, Grid(0, 0).Location.X)
        Dim right As System.Single = Math.Max(Rect.Right, Grid(Grid.GetUpperBound(0), 0).Location.X)
        Dim top As System.Single = Math.Min(Rect.Top, Grid(0, 0).Location.Y)
        Dim bottom As System.Single = Math.Max(Rect.Bottom, Grid(0, Grid.GetUpperBound(1)).Location.Y)
        Dim rct As New System.Drawing.RectangleF(left, top, right - left, bottom - top)

        Dim Lfixed, Rfixed, Tfixed, Bfixed As Boolean
        Lfixed = False
        Rfixed = False
        Tfixed = False
        Bfixed = False
        ' The offsets shift original indices by one when a column or row is added on the left or
        ' top. XCount and YCount grow by one for each expanded side.
        Dim LeftOffset As Integer = 0
        Dim TopOffset As Integer = 0
        Dim XCount As Integer = Grid.GetUpperBound(0) + 1
        Dim YCount As Integer = Grid.GetUpperBound(1) + 1

        ''Determine if the Rect lies outside the current grid.
        If rct.Left < Grid(0, 0).Location.X Then Lfixed = True : LeftOffset = 1 : XCount = XCount + 1
        If rct.Right > Grid(Grid.GetUpperBound(0), 0).Location.X Then Rfixed = True : XCount = XCount + 1
        If rct.Top < Grid(0, 0).Location.Y Then Tfixed = True : TopOffset = 1 : YCount = YCount + 1
        If rct.Bottom > Grid(0, Grid.GetUpperBound(1)).Location.Y Then Bfixed = True : YCount = YCount + 1

        If Not Lfixed And Not Rfixed And _
            Not Tfixed And Not Bfixed Then Return Grid
        ' XPts and YPts hold the new grid's column Xs and row Ys: the optional near edge, then the
        ' original row 0 Xs or column 0 Ys, then the optional far edge.
        Dim XPts(XCount - 1) As Single
        Dim YPts(YCount - 1) As Single

        ' Determine the x-axis row locations.
        If Lfixed Then XPts(0) = rct.Left

        For i As Integer = 0 To Grid.GetUpperBound(0)
            XPts(i + LeftOffset) = Grid(i, 0).Location.X
        Next
        If Rfixed Then XPts(XCount - 1) = rct.Right

        'Determine the y-axis row locations.
        If Tfixed Then YPts(0) = rct.Top

        For i As Integer = 0 To Grid.GetUpperBound(1)
            YPts(i + TopOffset) = Grid(0, i).Location.Y
        Next
        If Bfixed Then YPts(YCount - 1) = rct.Bottom


        Dim RetGrd(XCount - 1, YCount - 1) As InterpolationPoint
        ' New points take their Value from this interpolator evaluated on the original grid.
        ' Extrapolate is set because every new point lies outside that grid.
        Dim Interpolator As New Linear
        Interpolator.Extrapolate = True

        ' Now Iterate across the side to fill in the points that were not part of the original grid.
        For j As Integer = 0 To YCount - 1
            For i As Integer = 0 To XCount - 1
                RetGrd(i, j) = New InterpolationPoint
                Dim loc As New System.Drawing.PointF(XPts(i), YPts(j))
                ' A point inside the original extent, bounds included, is an original node and is
                ' mapped back by subtracting the offsets. Example: original Xs 0,1,2 and Ys 0,1
                ' with Rect from (-1,0) to (2,3) give XPts -1,0,1,2 and YPts 0,1,3; RetGrd(1,1) at
                ' (0,1) is Grid(0,1), while RetGrd(0,0) at (-1,0) is interpolated.
                Dim origin As Boolean =
                    (loc.X >= Grid(0, 0).Location.X) And (loc.X <= (Grid(Grid.GetUpperBound(0), 0).Location.X)) And _
                    (loc.Y >= Grid(0, 0).Location.Y) And (loc.Y <= (Grid(0, Grid.GetUpperBound(1)).Location.Y))
                If origin Then
                    RetGrd(i, j) = Grid(i - LeftOffset, j - TopOffset)
                Else
                    RetGrd(i, j).Location = loc
                    RetGrd(i, j).Value = Interpolator.Interpolate(Grid, loc)
                End If
            Next
        Next
        Return RetGrd
    End Function
#End Region


#End Region
#End Region

#Region " Constructor"
    ''' <summary>
    ''' Private, so the class, whose members are all Shared, cannot be instantiated.
    ''' </summary>
    Private Sub New()
    End Sub
#End Region

End Class
End Namespace
