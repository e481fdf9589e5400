' Traces contour lines at a threshold level across a rectangular grid, with one tracer for Byte
' data and one for Single data, plus a class that pairs a drawable line with its pen. A caller
' sets DataArray and Level, then calls GetContourPoints. That method scans the grid border and
' then the interior for edges whose two end values lie on opposite sides of the level. From each
' unvisited crossing it calls the recursive AddLineSegment, which walks from cell to cell,
' interpolating a point on each crossed edge and marking edges in a visit grid that later scans
' and steps skip. All walk state lives in shared fields, and points are appended to the caller's
' list in grid index coordinates.
Imports System.Collections.Generic, System.Text
Imports System.Drawing

Public Class ContourLines

    Private mLevel As Single
    ''' <summary>
    ''' Indexed (first, second); the first index becomes the X of each output point and the second
    ''' the Y.
    ''' </summary>
    Private mDataArray(,) As Byte

    ' temp variables for new linked list format. changes to Direction implementaion
    Private tmpNewLine As Boolean
    ''' <summary>
    ''' Direction of the last step in index terms: Down raises the second index, Up lowers it, Right
    ''' raises the first and Left lowers it. It also tells which edge of the current cell was just
    ''' crossed, so that edge is not taken back.
    ''' </summary>
    Private tmpDirection_ As Direction
    ''' <summary>
    ''' tmpX and tmpY name the current cell by its lowest-index corner, so the cell spans tmpX to
    ''' tmpX + 1 and tmpY to tmpY + 1.
    ''' </summary>
    Private tmpX As Integer
    Private tmpY As Integer
    ''' <summary>
    ''' Last interpolated crossing; GetContourPoints reads it again after an interior walk returns.
    ''' </summary>
    Private tmpcx As Single
    Private tmpcy As Single

    ' tempory array to hold a background status of a segment
    Private Backgnd(,) As Byte

    ' Direction of the slant
    Private Enum Direction
        Down = 1
        Right
        Up
        Left
    End Enum

    Private mCoordList As List(Of PointF)

    ' Holds threshold level for output
    Public Property Level() As Single
        Get
            Return mLevel
        End Get
        Set(ByVal value As Single)
            mLevel = value
        End Set
    End Property

    ' Holds the input data
    Public Property DataArray() As Byte(,)
        Get
            Return mDataArray
        End Get
        Set(ByVal value As Byte(,))
            mDataArray = value
        End Set
    End Property

    ' This procedure finds the segments of contour of reference level.
    Public Sub GetContourPoints(ByVal CoordList As List(Of PointF))
        ' ReDim without Preserve gives a zeroed visit grid on every call. Bit 1 marks the edge
        ' from (I, j) to (I + 1, j), and bit 2 marks the edge from (I, j) to (I, j + 1).
        ReDim Backgnd(mDataArray.GetUpperBound(0), mDataArray.GetUpperBound(1))
        ' The caller's list is appended to and never cleared here.
        mCoordList = CoordList

        tmpNewLine = False

        ' Seek for the slanted segments on the left side of the matrix

        Dim I, j As Integer

        ' Scanning column-wise and row-wise separately, times two
        j = 0
        ' Border at second index 0, walked inward with Down. The Xor is true when exactly one end
        ' exceeds Level, and a value equal to Level counts as below: with Level 15 the pair 15, 20
        ' crosses but the pair 10, 15 does not.
        For I = 0 To mDataArray.GetUpperBound(0) - 1
            If (Backgnd(I, j) And CByte(1)) = 0 Then
                If mLevel < mDataArray(I, j) Xor mLevel < mDataArray(I + 1, j) Then
                    tmpDirection_ = Direction.Down
                    tmpX = I
                    tmpY = j
                    tmpNewLine = True
                    AddLineSegment(1)
                End If
            End If
        Next

        ' Opposite border; Up makes the first step lower the second index into the last row of
        ' cells.
        j = mDataArray.GetUpperBound(1)
        For I = 0 To mDataArray.GetUpperBound(0) - 1
            If (Backgnd(I, j) And CByte(1)) = 0 Then
                If mLevel < mDataArray(I, j) Xor mLevel < mDataArray(I + 1, j) Then
                    tmpDirection_ = Direction.Up
                    tmpX = I
                    tmpY = j
                    tmpNewLine = True
                    AddLineSegment(1)
                End If
            End If
        Next

        ' Border at first index 0, using bit 2 and entered with Right.
        I = 0
        For j = 0 To mDataArray.GetUpperBound(1) - 1
            If (Backgnd(I, j) And CByte(2)) = 0 Then
                If mLevel < mDataArray(I, j) Xor mLevel < mDataArray(I, j + 1) Then
                    tmpDirection_ = Direction.Right
                    tmpX = I
                    tmpY = j
                    tmpNewLine = True
                    AddLineSegment(3)
                End If
            End If
        Next

        ' Last first-index border, entered with Left.
        I = mDataArray.GetUpperBound(0)
        For j = 0 To mDataArray.GetUpperBound(1) - 1
            If (Backgnd(I, j) And CByte(2)) = 0 Then
                If mLevel < mDataArray(I, j) Xor mLevel < mDataArray(I, j + 1) Then
                    tmpDirection_ = Direction.Left
                    tmpX = I
                    tmpY = j
                    tmpNewLine = True
                    AddLineSegment(3)
                End If
            End If
        Next


        ' Seek for the slanted segment around the entire matrix

        For j = 1 To mDataArray.GetUpperBound(1) - 1
            ' Interior edges along the first index are scanned only after all border starts, so
            ' only crossings left unmarked by those walks start a line here.
            For I = 0 To mDataArray.GetUpperBound(0) - 1
                If (Backgnd(I, j) And CByte(1)) = 0 Then
                    If mLevel < mDataArray(I, j) Xor mLevel < mDataArray(I + 1, j) Then
                        tmpDirection_ = Direction.Down
                        tmpX = I
                        tmpY = j
                        tmpNewLine = True
                        ' Mode 2 computes the start point without setting bit 1 on this edge, so a
                        ' walk that closes on itself can re-enter this edge through mode 1 and
                        ' record it.
                        AddLineSegment(2)
                        ' After the walk returns, the last point it computed is appended once
                        ' more.
                        mCoordList.Add(New PointF(tmpcx, tmpcy))
                    End If
                End If
            Next
        Next

    End Sub

    ' Add next horisontal or vertical segment to the line.  This function is recursive.
    Private Sub AddLineSegment(ByVal LineMode As Integer)
        ' LineMode 1 - horisontal; 2 - diagonal; 3 - vertical; 4 - end of the line; 5 - skip this point

        Select Case LineMode
            Case 1
                Backgnd(tmpX, tmpY) = Backgnd(tmpX, tmpY) Or CByte(1)

                ' Linear interpolation along the first index: values 10 and 20 with Level 15 give
                ' (10 - 15) / (10 - 20) = 0.5, so the point is tmpX + 0.5. The crossing test
                ' guarantees the two values differ, so the denominator is never zero. The CSng
                ' casts keep the difference out of Byte arithmetic, where a negative result such
                ' as 10 - 20 would overflow.
                tmpcx = tmpX + (mDataArray(tmpX, tmpY) - mLevel) / (CSng(mDataArray(tmpX, tmpY)) - CSng(mDataArray(tmpX + 1, tmpY)))
                tmpcy = tmpY
                ' CInt(True) is -1, so an Up step moves to cell tmpY - 1. A Down step keeps tmpY,
                ' since cell tmpY lies on the higher side of edge row tmpY.
                tmpY = tmpY + CInt(tmpDirection_ = Direction.Up)

            Case 2

                ' Same point as mode 1, but the edge is left unmarked.
                tmpcx = tmpX + (mDataArray(tmpX, tmpY) - mLevel) / (CSng(mDataArray(tmpX, tmpY)) - CSng(mDataArray(tmpX + 1, tmpY)))
                tmpcy = tmpY
                tmpY = tmpY + CInt(tmpDirection_ = Direction.Up)

            Case 3

                Backgnd(tmpX, tmpY) = Backgnd(tmpX, tmpY) Or CByte(2)

                tmpcx = tmpX
                ' Interpolation along the second index; values 200 and 100 with Level 150 give
                ' tmpY + 0.5.
                tmpcy = tmpY + (mDataArray(tmpX, tmpY) - mLevel) / (CSng(mDataArray(tmpX, tmpY)) - CSng(mDataArray(tmpX, tmpY + 1)))
                ' Left moves to the cell with the lower first index, while Right keeps tmpX.
                tmpX = tmpX + CInt(tmpDirection_ = Direction.Left)

        End Select

        If tmpNewLine Then
            ' The separator can never be a real point, because each interpolated offset lies
            ' between 0 and 1 and every cell index is non-negative. The flag is then cleared so
            ' the rest of the walk adds plain points.
            mCoordList.Add(New PointF(-99, -99))
            mCoordList.Add(New PointF(tmpcx, tmpcy))
            tmpNewLine = False
        Else
            mCoordList.Add(New PointF(tmpcx, tmpcy))
        End If

        ' Stop when the step leaves the grid, because there is no cell starting at the last
        ' index. The recursion moves the shared cell reference, so the same test follows each
        ' recursive call before the next edge of the cell is read.
        If tmpX < 0 Or tmpY < 0 Or tmpX = mDataArray.GetUpperBound(0) Or tmpY = mDataArray.GetUpperBound(1) Then Exit Sub

        ' Edge at row tmpY of the cell. It is skipped when the walk came in through it (Down) or
        ' when it is already marked, and the tmpY > 0 test keeps the walk off that edge in the
        ' first row of cells.
        If Not (tmpDirection_ = Direction.Down Or (Backgnd(tmpX, tmpY) And CByte(1)) <> 0) Then
            If (mLevel < mDataArray(tmpX, tmpY) Xor mLevel < mDataArray(tmpX + 1, tmpY)) And tmpY > 0 Then
                tmpDirection_ = Direction.Up
                ' Each crossed edge adds one nested call, so stack depth grows with the length of
                ' the line.
                AddLineSegment(1)
                If tmpX < 0 Or tmpY < 0 Or tmpX >= mDataArray.GetUpperBound(0) Or tmpY >= mDataArray.GetUpperBound(1) Then Exit Sub
            End If
        End If

        ' Edge at column tmpX, skipped when the walk entered through it moving Right.
        If Not (tmpDirection_ = Direction.Right Or (Backgnd(tmpX, tmpY) And CByte(2)) <> 0) Then
            If mLevel < mDataArray(tmpX, tmpY) Xor mLevel < mDataArray(tmpX, tmpY + 1) Then
                tmpDirection_ = Direction.Left
                AddLineSegment(3)
                If tmpX < 0 Or tmpY < 0 Or tmpX >= mDataArray.GetUpperBound(0) Or tmpY >= mDataArray.GetUpperBound(1) Then Exit Sub
            End If
        End If

        ' Edge at row tmpY + 1. tmpY is advanced before the call because mode 1 reads the edge at
        ' the current tmpY.
        If Not (tmpDirection_ = Direction.Up Or (Backgnd(tmpX, tmpY + 1) And CByte(1)) <> 0) Then
            If mLevel < mDataArray(tmpX, tmpY + 1) Xor mLevel < mDataArray(tmpX + 1, tmpY + 1) Then
                tmpDirection_ = Direction.Down
                tmpY = tmpY + 1
                AddLineSegment(1)
                If tmpX < 0 Or tmpY < 0 Or tmpX >= mDataArray.GetUpperBound(0) Or tmpY >= mDataArray.GetUpperBound(1) Then Exit Sub
            End If
        End If

        ' Edge at column tmpX + 1, not tried in the last row of cells because of the extra tmpY
        ' bound. Edges are tried in the order row tmpY, column tmpX, row tmpY + 1, column tmpX +
        ' 1, so when a cell has several unvisited crossings the first in that order is followed
        ' first.
        If Not (tmpDirection_ = Direction.Left Or (Backgnd(tmpX + 1, tmpY) And CByte(2)) <> 0) And tmpY < mDataArray.GetUpperBound(1) - 1 Then
            If mLevel < mDataArray(tmpX + 1, tmpY) Xor mLevel < mDataArray(tmpX + 1, tmpY + 1) Then
                tmpDirection_ = Direction.Right
                tmpX = tmpX + 1
                AddLineSegment(3)
                If tmpX < 0 Or tmpY < 0 Or tmpX >= mDataArray.GetUpperBound(0) Or tmpY >= mDataArray.GetUpperBound(1) Then Exit Sub
            End If
        End If
    End Sub

End Class


''' <summary>
''' Same tracer for Single data; subtraction of Single values does not throw, so no casts are
''' needed.
''' </summary>
Public Class ContourLinesF

    Private mLevel As Single
    Private mDataArray(,) As Single

    ' temp variables for new linked list format. changes to Direction implementaion
    Private tmpNewLine As Boolean
    Private tmpDirection_ As Direction
    Private tmpX As Integer
    Private tmpY As Integer
    Private tmpcx As Single
    Private tmpcy As Single

    ' tempory array to hold a background status of a segment
    Private Backgnd(,) As Byte

    ' Direction of the slant
    Private Enum Direction
        Down = 1
        Right
        Up
        Left
    End Enum

    Private mCoordList As List(Of PointF)

    ' Holds threshold level for output
    Public Property Level() As Single
        Get
            Return mLevel
        End Get
        Set(ByVal value As Single)
            mLevel = value
        End Set
    End Property

    ' Holds the input data
    Public Property DataArray() As Single(,)
        Get
            Return mDataArray
        End Get
        Set(ByVal value As Single(,))
            mDataArray = value
        End Set
    End Property

    ' This procedure finds the segments of contour of reference level.
    Public Sub GetContourPoints(ByVal CoordList As List(Of PointF))
        ' Fresh zeroed visit grid with the same bit meanings as the Byte tracer.
        ReDim Backgnd(mDataArray.GetUpperBound(0), mDataArray.GetUpperBound(1))
        mCoordList = CoordList

        tmpNewLine = False

        ' Seek for the slanted segments on the left side of the matrix

        Dim I, j As Integer

        ' Scanning column-wise and row-wise separately, times two
        j = 0
        For I = 0 To mDataArray.GetUpperBound(0) - 1
            If (Backgnd(I, j) And CByte(1)) = 0 Then
                If mLevel < mDataArray(I, j) Xor mLevel < mDataArray(I + 1, j) Then
                    tmpDirection_ = Direction.Down
                    tmpX = I
                    tmpY = j
                    tmpNewLine = True
                    AddLineSegment(1)
                End If
            End If
        Next

        j = mDataArray.GetUpperBound(1)
        For I = 0 To mDataArray.GetUpperBound(0) - 1
            If (Backgnd(I, j) And CByte(1)) = 0 Then
                If mLevel < mDataArray(I, j) Xor mLevel < mDataArray(I + 1, j) Then
                    tmpDirection_ = Direction.Up
                    tmpX = I
                    tmpY = j
                    tmpNewLine = True
                    AddLineSegment(1)
                End If
            End If
        Next

        I = 0
        For j = 0 To mDataArray.GetUpperBound(1) - 1
            If (Backgnd(I, j) And CByte(2)) = 0 Then
                If mLevel < mDataArray(I, j) Xor mLevel < mDataArray(I, j + 1) Then
                    tmpDirection_ = Direction.Right
                    tmpX = I
                    tmpY = j
                    tmpNewLine = True
                    AddLineSegment(3)
                End If
            End If
        Next

        I = mDataArray.GetUpperBound(0)
        For j = 0 To mDataArray.GetUpperBound(1) - 1
            If (Backgnd(I, j) And CByte(2)) = 0 Then
                If mLevel < mDataArray(I, j) Xor mLevel < mDataArray(I, j + 1) Then
                    tmpDirection_ = Direction.Left
                    tmpX = I
                    tmpY = j
                    tmpNewLine = True
                    AddLineSegment(3)
                End If
            End If
        Next


        ' Seek for the slanted segment around the entire matrix

        For j = 1 To mDataArray.GetUpperBound(1) - 1
            For I = 0 To mDataArray.GetUpperBound(0) - 1
                If (Backgnd(I, j) And CByte(1)) = 0 Then
                    If mLevel < mDataArray(I, j) Xor mLevel < mDataArray(I + 1, j) Then
                        tmpDirection_ = Direction.Down
                        tmpX = I
                        tmpY = j
                        tmpNewLine = True
                        AddLineSegment(2)
                        mCoordList.Add(New PointF(tmpcx, tmpcy))
                    End If
                End If
            Next
        Next

    End Sub

    ' Add next horisontal or vertical segment to the line.  This function is recursive.
    Private Sub AddLineSegment(ByVal LineMode As Integer)
        ' LineMode 1 - horisontal; 2 - diagonal; 3 - vertical; 4 - end of the line; 5 - skip this point


        Select Case LineMode
            Case 1
                Backgnd(tmpX, tmpY) = Backgnd(tmpX, tmpY) Or CByte(1)

                ' Values -1 and 3 with Level 0 give (-1 - 0) / (-1 - 3) = 0.25, so the point is
                ' tmpX + 0.25.
                tmpcx = tmpX + (mDataArray(tmpX, tmpY) - mLevel) / (mDataArray(tmpX, tmpY) - mDataArray(tmpX + 1, tmpY))
                tmpcy = tmpY
                tmpY = tmpY + CInt(tmpDirection_ = Direction.Up)

            Case 2

                tmpcx = tmpX + (mDataArray(tmpX, tmpY) - mLevel) / (mDataArray(tmpX, tmpY) - mDataArray(tmpX + 1, tmpY))
                tmpcy = tmpY
                tmpY = tmpY + CInt(tmpDirection_ = Direction.Up)

            Case 3

                Backgnd(tmpX, tmpY) = Backgnd(tmpX, tmpY) Or CByte(2)

                tmpcx = tmpX
                ' Same interpolation along the second index; the crossing test again keeps the
                ' denominator nonzero.
                tmpcy = tmpY + (mDataArray(tmpX, tmpY) - mLevel) / (mDataArray(tmpX, tmpY) - mDataArray(tmpX, tmpY + 1))
                tmpX = tmpX + CInt(tmpDirection_ = Direction.Left)

        End Select

        If tmpNewLine Then
            mCoordList.Add(New PointF(-99, -99))
            mCoordList.Add(New PointF(tmpcx, tmpcy))
            tmpNewLine = False
        Else
            mCoordList.Add(New PointF(tmpcx, tmpcy))
        End If

        If tmpX < 0 Or tmpY < 0 Or tmpX = mDataArray.GetUpperBound(0) Or tmpY = mDataArray.GetUpperBound(1) Then Exit Sub

        ' In this tracer the edge at row tmpY is guarded only by direction and mark, so it can be
        ' taken in the first row of cells as well.
        If Not (tmpDirection_ = Direction.Down Or (Backgnd(tmpX, tmpY) And CByte(1)) <> 0) Then
            If mLevel < mDataArray(tmpX, tmpY) Xor mLevel < mDataArray(tmpX + 1, tmpY) Then
                tmpDirection_ = Direction.Up
                AddLineSegment(1)
                If tmpX < 0 Or tmpY < 0 Or tmpX >= mDataArray.GetUpperBound(0) Or tmpY >= mDataArray.GetUpperBound(1) Then Exit Sub
            End If
        End If

        If Not (tmpDirection_ = Direction.Right Or (Backgnd(tmpX, tmpY) And CByte(2)) <> 0) Then
            If mLevel < mDataArray(tmpX, tmpY) Xor mLevel < mDataArray(tmpX, tmpY + 1) Then
                tmpDirection_ = Direction.Left
                AddLineSegment(3)
                If tmpX < 0 Or tmpY < 0 Or tmpX >= mDataArray.GetUpperBound(0) Or tmpY >= mDataArray.GetUpperBound(1) Then Exit Sub
            End If
        End If

        If Not (tmpDirection_ = Direction.Up Or (Backgnd(tmpX, tmpY + 1) And CByte(1)) <> 0) Then
            If mLevel < mDataArray(tmpX, tmpY + 1) Xor mLevel < mDataArray(tmpX + 1, tmpY + 1) Then
                tmpDirection_ = Direction.Down
                tmpY = tmpY + 1
                AddLineSegment(1)
                If tmpX < 0 Or tmpY < 0 Or tmpX >= mDataArray.GetUpperBound(0) Or tmpY >= mDataArray.GetUpperBound(1) Then Exit Sub
            End If
        End If

        ' As in the other tracer, this edge is not tried in the last row of cells.
        If Not (tmpDirection_ = Direction.Left Or (Backgnd(tmpX + 1, tmpY) And CByte(2)) <> 0) And tmpY < mDataArray.GetUpperBound(1) - 1 Then
            If mLevel < mDataArray(tmpX + 1, tmpY) Xor mLevel < mDataArray(tmpX + 1, tmpY + 1) Then
                tmpDirection_ = Direction.Right
                tmpX = tmpX + 1
                AddLineSegment(3)
                If tmpX < 0 Or tmpY < 0 Or tmpX >= mDataArray.GetUpperBound(0) Or tmpY >= mDataArray.GetUpperBound(1) Then Exit Sub
            End If
        End If
    End Sub

End Class

''' <summary>
''' Pairs a line with the pen used to draw it.
''' </summary>
Public Class ContourLineF

    Private mLine As LineF
    Private mPen As Pen

    ''' <summary>
    ''' Leaves Line and Pen as Nothing until they are set.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal Line As LineF, ByVal Pen As Pen)
        mLine = Line
        mPen = Pen
    End Sub

    Public Property Line() As LineF
        Get
            Return mLine
        End Get
        Set(ByVal value As LineF)
            mLine = value
        End Set
    End Property

    Public Property Pen() As Pen
        Get
            Return mPen
        End Get
        Set(ByVal value As Pen)
            mPen = value
        End Set
    End Property

    ''' <summary>
    ''' The copy refers to the same Pen instance, so disposing or changing the pen through either
    ''' object affects both.
    ''' </summary>
    Public Function Clone() As ContourLineF
        Return New ContourLineF(mLine, mPen)
    End Function

End Class
