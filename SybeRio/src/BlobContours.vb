' Turns defect pixel sets into outline segments. Each defect's pixels are mapped from physical
' coordinates to image cells, and all defects are passed together to
' ImageProcessUnSafe.GetObjectImage, which builds one Short array. The constructors do this
' mapping and array build once. ContourList and the default Item property then scan that array for
' unit-length cell edges between a cell at the defect's level and a cell that is not, and convert
' each segment back to physical units with the defect's pen. ContourLines2 applies the same edge
' test to a byte array, using a threshold instead of a level, and appends the segments to a list
' supplied by the caller.
Imports SybeRioCS
Public Class BlobContours
    'Gets the blob contours of the supplied ROIDefect
    '   ROIDefect is assummed to have pixel values relative to the upper left corner of
    '       the ROI's image matrix
    Private mDefectList As List(Of Defect)
    Private mMeasurement As Measurement
    ''' <summary>
    ''' Indexed (column, row) and sized from NbrCols and NbrRows; built once per instance and read
    ''' by every contour query.
    ''' </summary>
    Private Marray(,) As Short
    ''' <summary>
    ''' Replaced by a new list on every ContourList or Item read, so a list returned earlier is not
    ''' altered by later reads.
    ''' </summary>
    Private mContourList As New List(Of ContourLineF)
    Public Sub New(ByVal ROIDefect As ROIDefect, ByVal m As Measurement)
        mDefectList = New List(Of Defect)
        With ROIDefect
            Dim D As New Defect
            Dim ptImage As Point
            Dim ptPhysical As New System.Drawing.PointF
            For Each ptPhysical In .PixelList
                ptImage = New Point
                ' Physical to cell: column = CenterCol + X / ScaleFactorCol, row = CenterRow - Y /
                ' ScaleFactorRow, so physical Y grows upward while rows grow downward. For
                ' example, CenterCol 100, CenterRow 50, both scale factors 0.5 and physical (10,
                ' 10) give column 120, row 30. The Single result is rounded into the Integer Point
                ' fields.
                ptImage.X = m.CenterCol + ptPhysical.X / m.ScaleFactorCol
                ptImage.Y = m.CenterRow - ptPhysical.Y / m.ScaleFactorRow
                D.PixelList.Add(ptImage)
            Next
            D.BoundingBox = .BoundingBoxPixels(m)
            D.PenColor = .PenColor
            mDefectList.Add(D)
            mMeasurement = m
            Marray = ImageProcessUnSafe.GetObjectImage(mDefectList, m.NbrCols, m.NbrRows)
        End With
    End Sub
    ''' <summary>
    ''' Converts each ROIDefect as the single-defect constructor does, keeping list order, then
    ''' optionally writes each defect's contour back into its ROIDefect.
    ''' </summary>
    Public Sub New(ByVal ROIDefectList As List(Of ROIDefect), ByVal m As Measurement, Optional ByVal MakeContours As Boolean = False)
        mDefectList = New List(Of Defect)
        For Each ROIDefect As ROIDefect In ROIDefectList
            With ROIDefect
                Dim D As New Defect
                Dim ptImage As Point
                Dim ptPhysical As PointF
                For Each ptPhysical In .PixelList
                    ptImage = New Point
                    ptImage.X = m.CenterCol + ptPhysical.X / m.ScaleFactorCol
                    ptImage.Y = m.CenterRow - ptPhysical.Y / m.ScaleFactorRow
                    D.PixelList.Add(ptImage)
                Next
                D.BoundingBox = .BoundingBoxPixels(m)
                D.PenColor = .PenColor
                mDefectList.Add(D)
            End With
        Next
        mMeasurement = m
        Marray = ImageProcessUnSafe.GetObjectImage(mDefectList, m.NbrCols, m.NbrRows)
        ' Must follow the Marray assignment because Item reads the array. The counter i advances
        ' only for ROIDefect entries, matching the order in which Defects were appended to
        ' mDefectList, so Me(i) is the contour of that same entry.
        If MakeContours Then
            Dim i As Integer = 0
            For Each ROIDefectBase As DefectBase In ROIDefectList
                If TypeOf ROIDefectBase Is ROIDefect Then
                    CType(ROIDefectBase, ROIDefect).ContourList = Me(i)
                    i += 1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Skips entries that are not ROIDefect; a skipped entry gets no Defect and no level, so the
    ''' counter below counts ROIDefects only.
    ''' </summary>
    Public Sub New(ByVal DefectBaseList As List(Of DefectBase), ByVal m As Measurement, Optional ByVal MakeContours As Boolean = False)
        mDefectList = New List(Of Defect)
        For Each D As DefectBase In DefectBaseList
            If TypeOf D Is ROIDefect Then
                Dim ROIDefect As ROIDefect = CType(D, ROIDefect)
                With ROIDefect
                    Dim Defect As New Defect
                    Dim ptImage As Point
                    Dim ptPhysical As PointF
                    For Each ptPhysical In .PixelList
                        ptImage = New Point
                        ptImage.X = m.CenterCol + ptPhysical.X / m.ScaleFactorCol
                        ptImage.Y = m.CenterRow - ptPhysical.Y / m.ScaleFactorRow
                        Defect.PixelList.Add(ptImage)
                    Next
                    Defect.BoundingBox = .BoundingBoxPixels(m)
                    Defect.PenColor = .PenColor
                    mDefectList.Add(Defect)
                End With
            End If
        Next
        mMeasurement = m
        Marray = ImageProcessUnSafe.GetObjectImage(mDefectList, m.NbrCols, m.NbrRows)
        If MakeContours Then
            Dim i As Integer = 0
            For Each ROIDefectBase As DefectBase In DefectBaseList
                If TypeOf ROIDefectBase Is ROIDefect Then
                    CType(ROIDefectBase, ROIDefect).ContourList = Me(i)
                    i += 1
                End If
            Next
        End If
    End Sub

    Public Sub New(ByVal DefectList As List(Of Defect), ByVal m As Measurement)
        ' The caller's list is kept by reference, not copied; its Defects must already be in cell
        ' coordinates and carry their own pens.
        mDefectList = DefectList
        mMeasurement = m
        Marray = ImageProcessUnSafe.GetObjectImage(DefectList, m.NbrCols, m.NbrRows)
    End Sub
    ''' <summary>
    ''' Builds segments for every defect in list order and concatenates them into one list. Each
    ''' defect n is traced at level n + 1 inside its widened bounding box, and its endpoints are
    ''' converted back with PixelFToPhysical.
    ''' </summary>
    Public ReadOnly Property ContourList() As List(Of ContourLineF)
        Get
            mContourList = New List(Of ContourLineF)
            For n = 0 To mDefectList.Count - 1
                Dim ROIBBox As Rectangle = mDefectList(n).BoundingBox
                ' A bounding box equal to the default Rectangle means the whole array is scanned.
                If ROIBBox = Nothing Then
                    ROIBBox = New Rectangle(0, 0, Marray.GetUpperBound(0), Marray.GetUpperBound(1))
                Else
                    ' Widens the box by 2 cells on each side so the cells just outside the blob,
                    ' where the level changes, fall inside the scan; left and top are clamped at
                    ' 0, right and bottom at the array's upper bounds. For example, box (10, 5,
                    ' 20, 8) becomes (8, 3, 24, 12); with a column upper bound of 30, its Right of
                    ' 32 is cut back to Width 22, Right 30.
                    ROIBBox.X -= 2
                    ROIBBox.X = Math.Max(ROIBBox.X, 0)
                    ROIBBox.Y -= 2
                    ROIBBox.Y = Math.Max(ROIBBox.Y, 0)
                    ROIBBox.Width += 4
                    If ROIBBox.Right > Marray.GetUpperBound(0) Then
                        ROIBBox.Width = Marray.GetUpperBound(0) - ROIBBox.Left
                    End If
                    ROIBBox.Height += 4
                    If ROIBBox.Bottom > Marray.GetUpperBound(1) Then
                        ROIBBox.Height = Marray.GetUpperBound(1) - ROIBBox.Top
                    End If
                End If
                ' The level the nth defect's cells are compared against in GetContourLines.
                Dim Level As Short = n + 1
                Dim Lines As List(Of LineF) = GetContourLines(Level, ROIBBox)
                For Each Line As LineF In Lines
                    Dim CLF As New ContourLineF
                    ' Segment ends lie on half-cell coordinates; each end is mapped back into the
                    ' physical frame the defects came from.
                    CLF.Line = New LineF(mMeasurement.PixelFToPhysical(Line.BegPt), mMeasurement.PixelFToPhysical(Line.EndPt))
                    CLF.Pen = mDefectList(n).PenColor
                    mContourList.Add(CLF)
                Next
            Next
            Return mContourList
        End Get
    End Property
    ''' <summary>
    ''' Traces a single defect the same way one pass of ContourList does; Index must be a valid
    ''' position in the defect list.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As List(Of ContourLineF)
        Get
            mContourList = New List(Of ContourLineF)
            Dim ROIBBox As Rectangle = mDefectList(Index).BoundingBox
            If ROIBBox = Nothing Then
                ROIBBox = New Rectangle(0, 0, Marray.GetUpperBound(0), Marray.GetUpperBound(1))
            Else
                ROIBBox.X -= 2
                ROIBBox.X = Math.Max(ROIBBox.X, 0)
                ROIBBox.Y -= 2
                ROIBBox.Y = Math.Max(ROIBBox.Y, 0)
                ROIBBox.Width += 4
                If ROIBBox.Right > Marray.GetUpperBound(0) Then
                    ROIBBox.Width = Marray.GetUpperBound(0) - ROIBBox.Left
                End If
                ROIBBox.Height += 4
                If ROIBBox.Bottom > Marray.GetUpperBound(1) Then
                    ROIBBox.Height = Marray.GetUpperBound(1) - ROIBBox.Top
                End If
            End If
            ' Keeps the level representable as Short: indexes of 32767 and above all map to
            ' Short.MaxValue.
            Dim Level As Short = Math.Min(Index + 1, Short.MaxValue)
            Dim Lines As List(Of LineF) = GetContourLines(Level, ROIBBox)
            For Each Line As LineF In Lines
                Dim CLF As New ContourLineF
                CLF.Line = New LineF(mMeasurement.PixelFToPhysical(Line.BegPt), mMeasurement.PixelFToPhysical(Line.EndPt))
                CLF.Pen = mDefectList(Index).PenColor
                mContourList.Add(CLF)
            Next
            Return mContourList
        End Get
    End Property

    ''' <summary>
    ''' Scans the full array: the Rectangle's Right and Bottom equal the upper bounds, and the
    ''' inclusive loops reach them, e.g. 100 columns gives x from 0 to 99.
    ''' </summary>
    Private Function GetContourLines(ByVal Level As Short) As List(Of LineF)
        Dim Rect As New Rectangle(0, 0, Marray.GetUpperBound(0), Marray.GetUpperBound(1))
        Return GetContourLines(Level, Rect)
    End Function


    ''' <summary>
    ''' Emits one unit segment for each cell edge that separates a cell equal to Level from one that
    ''' is not; segments are neither joined nor ordered. Rect bounds are inclusive and must lie
    ''' inside the array.
    ''' </summary>
    Private Function GetContourLines(ByVal Level As Short, ByVal Rect As Rectangle) As List(Of LineF)
        Dim CoordList As New List(Of LineF)
        For y As Integer = Rect.Top To Rect.Bottom
            For x As Integer = Rect.Left To Rect.Right
                ' Vertical edge between columns x and x + 1, drawn at x + 0.5 from y - 0.5 to y +
                ' 0.5. The guard stops reads past the last column, so a level cell in that column
                ' gets no right-hand segment.
                If x < Marray.GetUpperBound(0) AndAlso ((Level = Marray(x, y)) Xor (Level = Marray(x + 1, y))) Then
                    CoordList.Add(New LineF(New PointF(x + 0.5F, y - 0.5F), New PointF(x + 0.5F, y + 0.5F)))
                End If
                ' Horizontal edge between rows y and y + 1, drawn at y + 0.5; the guard plays the
                ' same role for the last row.
                If y < Marray.GetUpperBound(1) AndAlso ((Level = Marray(x, y)) Xor (Level = Marray(x, y + 1))) Then
                    CoordList.Add(New LineF(New PointF(x - 0.5F, y + 0.5F), New PointF(x + 0.5F, y + 0.5F)))
                End If
            Next
        Next
        Return CoordList
    End Function
End Class
''' <summary>
''' Threshold contour on a byte array: set DataArray and Level first, then call GetContourPoints.
''' </summary>
Public Class ContourLines2
    Private mLevel As Single
    Property Level() As Single
        Get
            Return mLevel
        End Get
        Set(ByVal Value As Single)
            mLevel = Value
        End Set
    End Property
    Private mDataArray(,) As Byte
    Property DataArray() As Byte(,)
        Get
            Return mDataArray
        End Get
        Set(ByVal Value(,) As Byte)
            mDataArray = Value
        End Set
    End Property
    ''' <summary>
    ''' Appends, without clearing, a unit segment for each cell edge where exactly one of the two
    ''' cells is strictly above Level. For example, with Level 100, neighbours 100 and 101 give an
    ''' edge, while 101 and 200 do not. The list passed in is also kept in mCoordList.
    ''' </summary>
    Public Sub GetContourPoints(ByVal CoordList As List(Of LineF))
        ' Reallocated to the data array's shape on each call, all zero; a cell's edges are emitted
        ' only while its bit 0 is clear.
        ReDim ActArray(mDataArray.GetUpperBound(0), mDataArray.GetUpperBound(1))
        mCoordList = CoordList
        For Y As Integer = 0 To mDataArray.GetUpperBound(1)
            For X As Integer = 0 To mDataArray.GetUpperBound(0)
                If (ActArray(X, Y) And 1) = 0 Then
                    If X < mDataArray.GetUpperBound(0) AndAlso ((mLevel < mDataArray(X, Y)) Xor (mLevel < mDataArray(X + 1, Y))) Then
                        mCoordList.Add(New LineF(New PointF(X + 0.5F, Y - 0.5F), New PointF(X + 0.5F, Y + 0.5F)))
                    End If
                    If Y < mDataArray.GetUpperBound(1) AndAlso ((mLevel < mDataArray(X, Y)) Xor (mLevel < mDataArray(X, Y + 1))) Then
                        mCoordList.Add(New LineF(New PointF(X - 0.5F, Y + 0.5F), New PointF(X + 0.5F, Y + 0.5F)))
                    End If
                End If
            Next
        Next
    End Sub


    Private Enum Direction
        Down = 1
        Right = 2
        Up = 3
        Left = 4
    End Enum
    Private E As Boolean
    Private d As Direction
    Private X As Integer
    Private Y As Integer, cx As Single, cy As Single
    Private mCoordList As List(Of LineF)
    Private ActArray(,) As Byte

End Class
