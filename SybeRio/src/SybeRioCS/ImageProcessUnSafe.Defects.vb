Imports System.Drawing

Namespace Global.SybeRioCS

    Partial Public Class ImageProcessUnSafe

#Region " Segmentation and defect lists "

        ''' <summary>
        ''' Labels the clusters of non-zero pixels inside Rect: two pixels belong to the same cluster
        ''' when a chain of non-zero pixels joins them with steps of at most ClustSize pixels in
        ''' column and row (ClustSize 1 joins the eight neighbours). The result holds 1 to
        ''' NbrDefects on the clusters, in the order they are met row by row, and 0 elsewhere.
        ''' </summary>
        Public Shared Function SegmentImage(ByVal ImgArr As Single(,), ByVal ClustSize As Integer, ByRef NbrDefects As Integer, ByVal Rect As Rectangle) As Short(,)
            NbrDefects = 0
            If ImgArr Is Nothing Then Return Nothing
            Dim Labels As Integer(,) = LabelClusters(ImgArr, ClustSize, Rect, Function(v) v <> 0, NbrDefects)
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Short
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    Result(x, y) = ClampShort(Labels(x, y))
                Next
            Next
            Return Result
        End Function

        Public Shared Function SegmentImage(ByVal ImgArr As Short(,), ByVal ClustSize As Integer, ByRef NbrDefects As Integer, ByVal Rect As Rectangle) As Short(,)
            Return SegmentImage(ToSingle(ImgArr), ClustSize, NbrDefects, Rect)
        End Function

        ''' <summary>
        ''' One Defect per label of a label image (see SegmentImage) with at least MinSize pixels,
        ''' in label order, each tagged with TristimType.
        ''' </summary>
        Public Shared Function GetDefectList(ByVal LabelArr As Short(,), ByVal MinSize As Integer, ByVal TristimType As TristimType) As List(Of Defect)
            Dim Result As New List(Of Defect)
            If LabelArr Is Nothing Then Return Result
            Dim Pixels As New Dictionary(Of Integer, List(Of Point))
            Dim Order As New List(Of Integer)
            For y As Integer = 0 To LabelArr.GetUpperBound(1)
                For x As Integer = 0 To LabelArr.GetUpperBound(0)
                    Dim Label As Integer = LabelArr(x, y)
                    If Label = 0 Then Continue For
                    If Not Pixels.ContainsKey(Label) Then
                        Pixels(Label) = New List(Of Point)
                        Order.Add(Label)
                    End If
                    Pixels(Label).Add(New Point(x, y))
                Next
            Next
            Order.Sort()
            For Each Label As Integer In Order
                If Pixels(Label).Count < MinSize Then Continue For
                Dim Values As New List(Of Single)
                For Each p As Point In Pixels(Label)
                    Values.Add(Label)
                Next
                Result.Add(MakeDefect(Pixels(Label), Values, TristimType))
            Next
            Return Result
        End Function

        ''' <summary>
        ''' The clusters of non-zero pixels inside Rect (see SegmentImage) with at least MinSize
        ''' pixels, as Defects tagged with TristimType. With MaxDefectCount above 0 only that many
        ''' are kept, those of largest |Value|, still in the order found. NbrDefects returns the
        ''' number of defects in the list.
        ''' </summary>
        Public Shared Function GetDefectList(ByVal ImgArr As Single(,), ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal TristimType As TristimType, ByRef NbrDefects As Integer, ByVal Rect As Rectangle, ByVal MaxDefectCount As Integer) As List(Of Defect)
            Dim Result As List(Of Defect) = FindClusters(ImgArr, ClustSize, MinSize, TristimType, Rect, Function(v) v <> 0)
            Result = Strongest(Result, MaxDefectCount)
            NbrDefects = Result.Count
            Return Result
        End Function

        Public Shared Function GetDefectList(ByVal ImgArr As Single(,), ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal TristimType As TristimType, ByRef NbrDefects As Integer, ByVal Rect As Rectangle) As List(Of Defect)
            Return GetDefectList(ImgArr, ClustSize, MinSize, TristimType, NbrDefects, Rect, 0)
        End Function

        Public Shared Function GetDefectList(ByVal ImgArr As Short(,), ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal TristimType As TristimType, ByRef NbrDefects As Integer, ByVal Rect As Rectangle, ByVal MaxDefectCount As Integer) As List(Of Defect)
            Return GetDefectList(ToSingle(ImgArr), ClustSize, MinSize, TristimType, NbrDefects, Rect, MaxDefectCount)
        End Function

        Public Shared Function GetDefectList(ByVal ImgArr As Short(,), ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal TristimType As TristimType, ByRef NbrDefects As Integer, ByVal Rect As Rectangle) As List(Of Defect)
            Return GetDefectList(ToSingle(ImgArr), ClustSize, MinSize, TristimType, NbrDefects, Rect, 0)
        End Function

        ''' <summary>
        ''' Dots in a signed contrast image: bright (positive) and dark (negative) pixels are
        ''' clustered separately, so a bright and a dark dot side by side stay two defects. Dark dots
        ''' need MinDarkSize pixels, bright dots MinBrightSize. Bright dots come first. MaxDefectCount
        ''' and NbrDefects are as in GetDefectList; ObjImg returns the label image of the list (see
        ''' GetObjectImage).
        ''' </summary>
        Public Shared Function GetDotDefectList(ByVal ImgArr As Single(,), ByVal ClustSize As Integer, ByVal MinDarkSize As Integer, ByVal MinBrightSize As Integer, ByVal TristimType As TristimType, ByRef NbrDefects As Integer, ByVal Rect As Rectangle, ByVal MaxDefectCount As Integer, ByRef ObjImg As Short(,)) As List(Of Defect)
            Dim Result As List(Of Defect) = FindClusters(ImgArr, ClustSize, MinBrightSize, TristimType, Rect, Function(v) v > 0)
            Result.AddRange(FindClusters(ImgArr, ClustSize, MinDarkSize, TristimType, Rect, Function(v) v < 0))
            Result = Strongest(Result, MaxDefectCount)
            NbrDefects = Result.Count
            If ImgArr IsNot Nothing Then ObjImg = GetObjectImage(Result, ImgArr.GetUpperBound(0) + 1, ImgArr.GetUpperBound(1) + 1)
            Return Result
        End Function

        Public Shared Function GetDotDefectList(ByVal ImgArr As Single(,), ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal TristimType As TristimType, ByRef NbrDefects As Integer, ByVal Rect As Rectangle, ByVal MaxDefectCount As Integer, ByRef ObjImg As Short(,)) As List(Of Defect)
            Return GetDotDefectList(ImgArr, ClustSize, MinSize, MinSize, TristimType, NbrDefects, Rect, MaxDefectCount, ObjImg)
        End Function

        Public Shared Function GetDotDefectList(ByVal ImgArr As Single(,), ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal TristimType As TristimType, ByRef NbrDefects As Integer, ByVal Rect As Rectangle) As List(Of Defect)
            Dim ObjImg As Short(,) = Nothing
            Return GetDotDefectList(ImgArr, ClustSize, MinSize, MinSize, TristimType, NbrDefects, Rect, 0, ObjImg)
        End Function

        ''' <summary>
        ''' Groups the positive cells of a Hough accumulator into maxima: clusters as in
        ''' GetDefectList with at least MinSize cells, strongest first, at most MaxDefectCount when
        ''' that is above 0. Each Defect's Centroid is the vote-weighted position of its maximum.
        ''' </summary>
        Public Shared Function GroupHoughSpaceMaxima(ByVal ImgArr As Single(,), ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal TristimType As TristimType, ByRef NbrDefects As Integer, ByVal MaxDefectCount As Integer) As List(Of Defect)
            Dim Result As List(Of Defect) = FindClusters(ImgArr, ClustSize, MinSize, TristimType, Nothing, Function(v) v > 0)
            Result.Sort(Function(a, b) Math.Abs(b.Value).CompareTo(Math.Abs(a.Value)))
            If MaxDefectCount > 0 And Result.Count > MaxDefectCount Then Result.RemoveRange(MaxDefectCount, Result.Count - MaxDefectCount)
            NbrDefects = Result.Count
            Return Result
        End Function

        ''' <summary>
        ''' The 8-connected groups of pixels above Threshold, as Defects in the order met row by
        ''' row. With MaxDefectCount above 0 only that many are kept (see GetDefectList).
        ''' </summary>
        Public Shared Function GetBrightNeighborDefectList(ByVal ImgArr As Short(,), ByVal Threshold As Short, ByVal TristimType As TristimType, ByVal MaxDefectCount As Integer) As List(Of Defect)
            Dim t As Single = Threshold
            Return Strongest(FindClusters(ToSingle(ImgArr), 1, 1, TristimType, Nothing, Function(v) v > t), MaxDefectCount)
        End Function

        Public Shared Function GetBrightNeighborDefectList(ByVal ImgArr As Short(,), ByVal Threshold As Short, ByVal TristimType As TristimType) As List(Of Defect)
            Return GetBrightNeighborDefectList(ImgArr, Threshold, TristimType, 0)
        End Function

        ''' <summary>The 8-connected groups of pixels below Threshold, as Defects.</summary>
        Public Shared Function GetDarkNeighborDefectList(ByVal ImgArr As Short(,), ByVal Threshold As Short, ByVal TristimType As TristimType) As List(Of Defect)
            Dim t As Single = Threshold
            Return FindClusters(ToSingle(ImgArr), 1, 1, TristimType, Nothing, Function(v) v < t)
        End Function

        Private Shared Function FindClusters(ByVal ImgArr As Single(,), ByVal ClustSize As Integer, ByVal MinSize As Integer, ByVal TristimType As TristimType, ByVal Rect As Rectangle, ByVal Selected As Func(Of Single, Boolean)) As List(Of Defect)
            Dim Result As New List(Of Defect)
            If ImgArr Is Nothing Then Return Result
            Dim Count As Integer
            Dim Labels As Integer(,) = LabelClusters(ImgArr, ClustSize, Rect, Selected, Count)
            Dim Pixels(Count) As List(Of Point)
            Dim Values(Count) As List(Of Single)
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    Dim Label As Integer = Labels(x, y)
                    If Label = 0 Then Continue For
                    If Pixels(Label) Is Nothing Then
                        Pixels(Label) = New List(Of Point)
                        Values(Label) = New List(Of Single)
                    End If
                    Pixels(Label).Add(New Point(x, y))
                    Values(Label).Add(ImgArr(x, y))
                Next
            Next
            For Label As Integer = 1 To Count
                If Pixels(Label).Count >= MinSize Then Result.Add(MakeDefect(Pixels(Label), Values(Label), TristimType))
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Labels (1, 2, ...) the clusters of selected pixels inside Rect, numbered in the order
        ''' their first pixel is met row by row.
        ''' </summary>
        Private Shared Function LabelClusters(ByVal ImgArr As Single(,), ByVal ClustSize As Integer, ByVal Rect As Rectangle, ByVal Selected As Func(Of Single, Boolean), ByRef Count As Integer) As Integer(,)
            Dim W As Integer = ImgArr.GetUpperBound(0) + 1
            Dim H As Integer = ImgArr.GetUpperBound(1) + 1
            Dim Labels(W - 1, H - 1) As Integer
            Dim L, T, R, B As Integer
            GetBounds(Rect, W, H, L, T, R, B)
            Dim Reach As Integer = Math.Max(1, ClustSize)
            Dim Queue As New Queue(Of Point)
            Count = 0
            For y As Integer = T To B
                For x As Integer = L To R
                    If Labels(x, y) <> 0 OrElse Not Selected(ImgArr(x, y)) Then Continue For
                    Count += 1
                    Labels(x, y) = Count
                    Queue.Enqueue(New Point(x, y))
                    While Queue.Count > 0
                        Dim p As Point = Queue.Dequeue()
                        For yy As Integer = Math.Max(T, p.Y - Reach) To Math.Min(B, p.Y + Reach)
                            For xx As Integer = Math.Max(L, p.X - Reach) To Math.Min(R, p.X + Reach)
                                If Labels(xx, yy) = 0 AndAlso Selected(ImgArr(xx, yy)) Then
                                    Labels(xx, yy) = Count
                                    Queue.Enqueue(New Point(xx, yy))
                                End If
                            Next
                        Next
                    End While
                Next
            Next
            Return Labels
        End Function

        Private Shared Function MakeDefect(ByVal Pixels As List(Of Point), ByVal Values As List(Of Single), ByVal TristimType As TristimType) As Defect
            Dim d As New Defect
            d.TristimulusType = TristimType
            d.SetPixels(Pixels, Values)
            Return d
        End Function

        Private Shared Function Strongest(ByVal Defects As List(Of Defect), ByVal MaxDefectCount As Integer) As List(Of Defect)
            If MaxDefectCount <= 0 OrElse Defects.Count <= MaxDefectCount Then Return Defects
            Dim Ranked As New List(Of Defect)(Defects)
            Ranked.Sort(Function(a, b) Math.Abs(b.Value).CompareTo(Math.Abs(a.Value)))
            Dim Keep As New HashSet(Of Defect)(Ranked.GetRange(0, MaxDefectCount))
            Return Defects.FindAll(Function(d) Keep.Contains(d))
        End Function

#End Region

#Region " Pixel defects "

        ''' <summary>
        ''' Local contrast of every pixel in Rect, in percent: 100 · (v - m) / m, where m is the mean
        ''' of its DetectorSize window (the pixel included, the window cut at the image edge), its
        ''' median with AverageFilter.Median or PixelDefectMode.MarkBrighterThanMedian, or the mean
        ''' of all of Rect with AverageFilter.None. Pixels below EdgeValue take no part and score 0;
        ''' with IgnoreNearEdge so do pixels whose window does not lie wholly inside Rect. A pixel is
        ''' a defect when its contrast is below -DarkThreshold (dark) or above BrightThreshold
        ''' (bright); with Inclusive the limits themselves count. Mode chooses which kinds are kept:
        ''' ReplaceZero keeps the dark ones. The defect array holds the contrast of the defects and
        ''' 0 elsewhere; Contrast returns the contrast of every pixel.
        ''' </summary>
        Private Shared Function PixelDefects(ByVal ImgArr As Single(,), ByVal Mode As PixelDefectMode, ByVal AvgFilter As AverageFilter, ByVal DarkThreshold As Single, ByVal BrightThreshold As Single, ByVal Inclusive As Boolean, ByVal DetectorSize As Size, ByVal Rect As Rectangle, ByVal EdgeValue As Single, ByVal IgnoreNearEdge As Boolean, ByVal UseParallel As Boolean, ByRef Contrast As Single(,), ByRef NbrDark As Integer, ByRef NbrBright As Integer) As Single(,)
            Dim W As Integer = ImgArr.GetUpperBound(0) + 1
            Dim H As Integer = ImgArr.GetUpperBound(1) + 1
            Dim L, T, R, B As Integer
            GetBounds(Rect, W, H, L, T, R, B)
            Dim UseMedian As Boolean = AvgFilter = AverageFilter.Median Or Mode = PixelDefectMode.MarkBrighterThanMedian
            Dim Stats As New LocalStats(ImgArr, CSng(EdgeValue - 0.5))
            Dim GlobalMean As Double = 0
            If AvgFilter = AverageFilter.None And Not UseMedian Then
                Dim Sum As Double = 0, n As Integer = 0
                For y As Integer = T To B
                    For x As Integer = L To R
                        If ImgArr(x, y) >= EdgeValue Then Sum += ImgArr(x, y) : n += 1
                    Next
                Next
                If n > 0 Then GlobalMean = Sum / n
            End If
            Dim Dark As Double = -Math.Abs(DarkThreshold)
            Dim Bright As Double = BrightThreshold
            Dim WantDark As Boolean = Mode = PixelDefectMode.DarkDefect Or Mode = PixelDefectMode.BothDefects Or Mode = PixelDefectMode.ReplaceZero
            Dim WantBright As Boolean = Mode = PixelDefectMode.BrightDefect Or Mode = PixelDefectMode.BothDefects Or Mode = PixelDefectMode.MarkBrighterThanMedian
            Dim Defects(W - 1, H - 1) As Single
            Dim Con(W - 1, H - 1) As Single
            Dim DarkCount As Integer = 0, BrightCount As Integer = 0
            Dim Lock As New Object
            Dim DoRow As Action(Of Integer) =
                Sub(y As Integer)
                    Dim Values As New List(Of Single)
                    Dim nd As Integer = 0, nb As Integer = 0
                    For x As Integer = L To R
                        Dim v As Single = ImgArr(x, y)
                        If v < EdgeValue Then Continue For
                        Dim x0, x1, y0, y1 As Integer
                        WindowBounds(x, y, DetectorSize, W, H, x0, x1, y0, y1)
                        If IgnoreNearEdge Then
                            Dim bw As Integer = Math.Max(1, DetectorSize.Width)
                            Dim bh As Integer = Math.Max(1, DetectorSize.Height)
                            If x - bw \ 2 < L Or x + bw - bw \ 2 - 1 > R Or y - bh \ 2 < T Or y + bh - bh \ 2 - 1 > B Then Continue For
                        End If
                        Dim m As Double
                        If UseMedian Then
                            Values.Clear()
                            For yy As Integer = y0 To y1
                                For xx As Integer = x0 To x1
                                    If ImgArr(xx, yy) >= EdgeValue Then Values.Add(ImgArr(xx, yy))
                                Next
                            Next
                            m = Median(Values)
                        ElseIf AvgFilter = AverageFilter.None Then
                            m = GlobalMean
                        Else
                            Dim n As Long, s As Double, s2 As Double
                            Stats.Window(x, y, DetectorSize, n, s, s2)
                            m = s / n
                        End If
                        If m = 0 Then Continue For
                        Dim c As Double = 100 * (v - m) / m
                        Con(x, y) = CSng(c)
                        Dim IsDark As Boolean = If(Inclusive, c <= Dark, c < Dark)
                        Dim IsBright As Boolean = If(Inclusive, c >= Bright, c > Bright)
                        If (IsDark And WantDark) Or (IsBright And WantBright) Then
                            Defects(x, y) = CSng(c)
                            If c < 0 Then nd += 1 Else nb += 1
                        End If
                    Next
                    SyncLock Lock
                        DarkCount += nd
                        BrightCount += nb
                    End SyncLock
                End Sub
            If UseParallel Then
                Threading.Tasks.Parallel.For(T, B + 1, DoRow)
            Else
                For y As Integer = T To B
                    DoRow(y)
                Next
            End If
            Contrast = Con
            NbrDark = DarkCount
            NbrBright = BrightCount
            Return Defects
        End Function

        ''' <summary>
        ''' Pixel defects in percent of local contrast (see PixelDefects); a pixel is a defect when
        ''' its contrast passes ±Threshold. EdgeValue and IgnoreDefectsNearEdge as there.
        ''' </summary>
        Public Shared Function FindPixelDefects(ByVal ImgArr As Short(,), ByVal Mode As PixelDefectMode, ByVal AvgFilter As AverageFilter, ByVal Threshold As Single, ByVal BlockSize As Size, ByVal Rect As Rectangle, ByVal EdgeValue As Integer, ByVal IgnoreDefectsNearEdge As Boolean) As Single(,)
            Dim NbrDark, NbrBright As Integer
            Return FindPixelDefectMap(ImgArr, Mode, AvgFilter, Threshold, BlockSize, Rect, EdgeValue, IgnoreDefectsNearEdge, NbrDark, NbrBright)
        End Function

        ''' <summary>
        ''' As the overload without counts, as a Short map (contrast rounded, at least ±1 on every
        ''' defect), counting the dark and bright defects.
        ''' </summary>
        Public Shared Function FindPixelDefects(ByVal ImgArr As Short(,), ByVal Mode As PixelDefectMode, ByVal AvgFilter As AverageFilter, ByVal Threshold As Single, ByVal BlockSize As Size, ByVal Rect As Rectangle, ByVal EdgeValue As Integer, ByVal IgnoreDefectsNearEdge As Boolean, ByRef NbrDark As Integer, ByRef NbrBright As Integer) As Short(,)
            Dim Map As Single(,) = FindPixelDefectMap(ImgArr, Mode, AvgFilter, Threshold, BlockSize, Rect, EdgeValue, IgnoreDefectsNearEdge, NbrDark, NbrBright)
            If Map Is Nothing Then Return Nothing
            Dim Result(Map.GetUpperBound(0), Map.GetUpperBound(1)) As Short
            For y As Integer = 0 To Map.GetUpperBound(1)
                For x As Integer = 0 To Map.GetUpperBound(0)
                    Dim v As Single = Map(x, y)
                    If v > 0 Then
                        Result(x, y) = Math.Max(1S, ClampShort(v))
                    ElseIf v < 0 Then
                        Result(x, y) = Math.Min(-1S, ClampShort(v))
                    End If
                Next
            Next
            Return Result
        End Function

        Private Shared Function FindPixelDefectMap(ByVal ImgArr As Short(,), ByVal Mode As PixelDefectMode, ByVal AvgFilter As AverageFilter, ByVal Threshold As Single, ByVal BlockSize As Size, ByVal Rect As Rectangle, ByVal EdgeValue As Integer, ByVal IgnoreDefectsNearEdge As Boolean, ByRef NbrDark As Integer, ByRef NbrBright As Integer) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Contrast As Single(,) = Nothing
            Return PixelDefects(ToSingle(ImgArr), Mode, AvgFilter, Threshold, Threshold, False, BlockSize, Rect, EdgeValue, IgnoreDefectsNearEdge, False, Contrast, NbrDark, NbrBright)
        End Function

        ''' <summary>Pixel defects against the mean of the DetectorSize window (see PixelDefects).</summary>
        Public Shared Function FindPixelDefects(ByVal ImgArr As Short(,), ByVal Mode As PixelDefectMode, ByVal Threshold As Single, ByVal DetectorSize As Size, ByVal Rect As Rectangle) As Single(,)
            Dim Contrast As Single(,) = Nothing
            Return FindPixelDefects(ImgArr, Mode, Threshold, DetectorSize, Rect, Contrast)
        End Function

        ''' <summary>As FindPixelDefects; Contrast returns the local contrast of every pixel.</summary>
        Public Shared Function FindPixelDefects(ByVal ImgArr As Short(,), ByVal Mode As PixelDefectMode, ByVal Threshold As Single, ByVal DetectorSize As Size, ByVal Rect As Rectangle, ByRef Contrast As Single(,)) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim NbrDark, NbrBright As Integer
            Return PixelDefects(ToSingle(ImgArr), Mode, AverageFilter.Sum, Threshold, Threshold, False, DetectorSize, Rect, Single.MinValue, False, False, Contrast, NbrDark, NbrBright)
        End Function

        ''' <summary>
        ''' Pixel defects with separate limits: dark at or below -|DarkThreshold| percent, bright at
        ''' or above BrightThreshold percent. LocalContrastData returns the contrast of every pixel.
        ''' </summary>
        Public Shared Function FindPixelDefects(ByVal ImgArr As Short(,), ByVal Mode As PixelDefectMode, ByVal DarkThreshold As Single, ByVal BrightThreshold As Single, ByVal DetectorSize As Size, ByVal Rect As Rectangle, ByRef LocalContrastData As Single(,)) As Single(,)
            Return FindPixelDefectsFast(ImgArr, Mode, DarkThreshold, BrightThreshold, DetectorSize, Rect, False, True, LocalContrastData)
        End Function

        ''' <summary>
        ''' The dual-limit FindPixelDefects, rows run in parallel with UseParallel; LocalContrastData
        ''' is filled only with BuildLocalContrastImage.
        ''' </summary>
        Public Shared Function FindPixelDefectsFast(ByVal ImgArr As Short(,), ByVal Mode As PixelDefectMode, ByVal DarkThreshold As Single, ByVal BrightThreshold As Single, ByVal DetectorSize As Size, ByVal Rect As Rectangle, ByVal UseParallel As Boolean, ByVal BuildLocalContrastImage As Boolean, ByRef LocalContrastData As Single(,)) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim NbrDark, NbrBright As Integer
            Dim Contrast As Single(,) = Nothing
            Dim Result As Single(,) = PixelDefects(ToSingle(ImgArr), Mode, AverageFilter.Sum, DarkThreshold, BrightThreshold, True, DetectorSize, Rect, Single.MinValue, False, UseParallel, Contrast, NbrDark, NbrBright)
            If BuildLocalContrastImage Then LocalContrastData = Contrast
            Return Result
        End Function

        ''' <summary>
        ''' Finds the pixel defects of Img1 (see PixelDefects, window FilterSize, whole image) and
        ''' replaces them, in place, in Img1 and in Img2 and Img3 when given: each by the mean (or
        ''' median) of the other pixels of its window in the same image, or by 0 in ReplaceZero mode.
        ''' Returns the defect positions.
        ''' </summary>
        Public Shared Function RemovePixelDefects(ByVal Img1 As Single(,), ByVal Img2 As Single(,), ByVal Img3 As Single(,), ByVal Mode As PixelDefectMode, ByVal AvgFilter As AverageFilter, ByVal Threshold As Single, ByVal FilterSize As Size) As List(Of Point)
            Dim NbrDark, NbrBright As Integer
            Dim Contrast As Single(,) = Nothing
            If Img1 Is Nothing Then Return New List(Of Point)
            Dim Map As Single(,) = PixelDefects(Img1, Mode, AvgFilter, Threshold, Threshold, False, FilterSize, Nothing, Single.MinValue, False, False, Contrast, NbrDark, NbrBright)
            Dim Found As New List(Of Point)
            For y As Integer = 0 To Map.GetUpperBound(1)
                For x As Integer = 0 To Map.GetUpperBound(0)
                    If Map(x, y) <> 0 Then Found.Add(New Point(x, y))
                Next
            Next
            For Each Img As Single(,) In New List(Of Single(,)) From {Img1, Img2, Img3}
                If Img IsNot Nothing Then ReplacePixels(Img, Map, Found, Mode, AvgFilter, FilterSize, Single.MinValue)
            Next
            Return Found
        End Function

        ''' <summary>
        ''' Finds the pixel defects of Img1 (see PixelDefects) and writes corrected copies of Img1,
        ''' Img2 and Img3 to Out1, Out2 and Out3. An output already holding an array (from an earlier
        ''' call for another channel) is corrected further in place, so successive calls add up.
        ''' NbrDark and NbrBright count the defects found in Img1.
        ''' </summary>
        Public Shared Function RemovePixelDefects(ByVal Img1 As Short(,), ByVal Img2 As Short(,), ByVal Img3 As Short(,), ByVal Mode As PixelDefectMode, ByVal AvgFilter As AverageFilter, ByVal Threshold As Single, ByVal BlockSize As Size, ByVal Rect As Rectangle, ByVal EdgeValue As Integer, ByVal IgnoreDefectsNearEdge As Boolean, ByRef NbrDark As Integer, ByRef NbrBright As Integer, ByRef Out1 As Short(,), ByRef Out2 As Short(,), ByRef Out3 As Short(,)) As List(Of Point)
            NbrDark = 0 : NbrBright = 0
            Dim Found As New List(Of Point)
            If Img1 Is Nothing Then Return Found
            Dim Contrast As Single(,) = Nothing
            Dim Map As Single(,) = PixelDefects(ToSingle(Img1), Mode, AvgFilter, Threshold, Threshold, False, BlockSize, Rect, EdgeValue, IgnoreDefectsNearEdge, False, Contrast, NbrDark, NbrBright)
            For y As Integer = 0 To Map.GetUpperBound(1)
                For x As Integer = 0 To Map.GetUpperBound(0)
                    If Map(x, y) <> 0 Then Found.Add(New Point(x, y))
                Next
            Next
            Out1 = CorrectCopy(Img1, Out1, Map, Found, Mode, AvgFilter, BlockSize, EdgeValue)
            Out2 = CorrectCopy(Img2, Out2, Map, Found, Mode, AvgFilter, BlockSize, EdgeValue)
            Out3 = CorrectCopy(Img3, Out3, Map, Found, Mode, AvgFilter, BlockSize, EdgeValue)
            Return Found
        End Function

        Private Shared Function CorrectCopy(ByVal Img As Short(,), ByVal Existing As Short(,), ByVal Map As Single(,), ByVal Found As List(Of Point), ByVal Mode As PixelDefectMode, ByVal AvgFilter As AverageFilter, ByVal BlockSize As Size, ByVal EdgeValue As Integer) As Short(,)
            If Img Is Nothing Then Return Existing
            Dim Work As Single(,) = ToSingle(If(Existing, Img))
            ReplacePixels(Work, Map, Found, Mode, AvgFilter, BlockSize, EdgeValue)
            Return ToShort(Work)
        End Function

        ''' <summary>
        ''' Replaces the pixels at Found in Img by the mean (median with AverageFilter.Median) of
        ''' the pixels of their window that are no defect and not below EdgeValue, or by 0 in
        ''' ReplaceZero mode. A pixel with no such neighbour keeps its value.
        ''' </summary>
        Private Shared Sub ReplacePixels(ByVal Img As Single(,), ByVal Map As Single(,), ByVal Found As List(Of Point), ByVal Mode As PixelDefectMode, ByVal AvgFilter As AverageFilter, ByVal WindowSize As Size, ByVal EdgeValue As Single)
            Dim W As Integer = Img.GetUpperBound(0) + 1
            Dim H As Integer = Img.GetUpperBound(1) + 1
            Dim NewValues(Found.Count - 1) As Single
            Dim Values As New List(Of Single)
            For i As Integer = 0 To Found.Count - 1
                Dim p As Point = Found(i)
                NewValues(i) = Img(p.X, p.Y)
                If Mode = PixelDefectMode.ReplaceZero Then
                    NewValues(i) = 0
                    Continue For
                End If
                Dim x0, x1, y0, y1 As Integer
                WindowBounds(p.X, p.Y, WindowSize, W, H, x0, x1, y0, y1)
                Values.Clear()
                For yy As Integer = y0 To y1
                    For xx As Integer = x0 To x1
                        If Map(xx, yy) = 0 AndAlso Img(xx, yy) >= EdgeValue Then Values.Add(Img(xx, yy))
                    Next
                Next
                If Values.Count = 0 Then Continue For
                If AvgFilter = AverageFilter.Median Then
                    NewValues(i) = Median(Values)
                Else
                    Dim Sum As Double = 0
                    For Each v As Single In Values
                        Sum += v
                    Next
                    NewValues(i) = CSng(Sum / Values.Count)
                End If
            Next
            For i As Integer = 0 To Found.Count - 1
                Img(Found(i).X, Found(i).Y) = NewValues(i)
            Next
        End Sub

#End Region

    End Class

End Namespace
