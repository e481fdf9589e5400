' Computes statistics of a measurement's Y plane over a rectangle or a polygon, and of its X and Z
' planes too when the content is tristimulus. Every result is scaled by mTrisScaleFactor and by
' the photometric factor from UOM.GetPhotometricConversionFactor. The rectangle standard deviation
' leaves the pixel work to SybeRioCS.UnSafe and only turns the caller's threshold into a raw Short
' and rescales the answers. The polygon members share one scan-line fill: for each image row they
' collect the X positions where polygon edges meet the row, sort them, pair them into inclusive
' spans and accumulate the pixels inside. GetColorInPolygon1 feeds GetColorInPolygon and
' GetPixelSumInPolygon, and GetABSColorInPolygon1 feeds GetABSPixelSumInPolygon.
Imports System.Math
Imports SybeRio.GlobalCommon

Partial Public Class Measurement
    Inherits MeasurementBase

#Region " Summed Pixel Values"
#End Region

#Region " Standard Deviation "

    ''' <summary>
    ''' Returns the standard deviation of raw Y values inside Region through StdDevValue, in output
    ''' units. VDValuesList receives the per-pixel values that SybeRioCS.UnSafe put in PixelList,
    ''' scaled the same way. ThresholdValue is read as an output-unit value for RawValue and as a
    ''' fraction of the rectangle's raw maximum for PercentOfMax. For None it is ignored. A
    ''' ThresholdType outside the three cases leaves StdDevValue as the caller passed it.
    ''' </summary>
    Friend Overrides Sub GetStdDevInRectangle(ByVal Region As Rectangle, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, _
                                              ByRef VDValuesList As List(Of Single), _
                                              Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0.0!)
        Dim PixelList As New List(Of Single)
        Dim PReturn As Single
        Dim SReturn As Single
        Dim MReturn As Single
        Dim Threshold As Short
        ' Raw counts become output units by multiplying by mTrisScaleFactor and this factor, and
        ' raw thresholds come from dividing by both. The same product is applied to StdDevValue
        ' and to every list value so that they stay comparable.
        Dim UOMConversion As Single = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)

        Select Case ThresholdType
            Case ROIThresholdTypeEnum.None
                PReturn = SybeRioCS.UnSafe.GetStdDevInRectangle(mTrisY, Region, VDSize(Me), PixelList)
                StdDevValue = PReturn * mTrisScaleFactor * UOMConversion
            Case ROIThresholdTypeEnum.RawValue
                ' If either factor is zero, dividing would give an infinite quotient, so the raw
                ' threshold falls back to 0.
                If mTrisScaleFactor = 0.0! Or UOMConversion = 0.0! Then
                    Threshold = 0
                Else
                    ' Example: ThresholdValue 50 with scale 0.01 and factor 1 gives a raw
                    ' threshold of 5000. CShort rounds to the nearest whole value and throws
                    ' OverflowException outside -32768..32767.
                    Threshold = CShort(ThresholdValue / mTrisScaleFactor / UOMConversion)
                End If
                SReturn = SybeRioCS.UnSafe.GetStdDevInRectangle(mTrisY, Region, VDSize(Me), PixelList, Threshold)
                StdDevValue = SReturn * mTrisScaleFactor * UOMConversion
            Case ROIThresholdTypeEnum.PercentOfMax
                Dim MaxValue As Short
                Dim ValueNum As Short
                ' The threshold is the raw maximum in the rectangle times ThresholdValue, so
                ' ThresholdValue is a fraction. For example, a maximum of 3000 and 0.8 give 2400.
                ' ValueNum is filled by GetMaxValue but not used here.
                MaxValue = SybeRioCS.UnSafe.GetMaxValue(mTrisY, Region, ValueNum)
                Threshold = CShort(MaxValue * ThresholdValue)
                MReturn = SybeRioCS.UnSafe.GetStdDevInRectangle(mTrisY, Region, VDSize(Me), PixelList, Threshold)
                StdDevValue = MReturn * mTrisScaleFactor * UOMConversion
        End Select
        ' VDValuesList is replaced only when some pixel values came back. Otherwise whatever list
        ' the caller passed in is left untouched.
        If Not PixelList Is Nothing AndAlso PixelList.Count > 0 Then
            VDValuesList = New List(Of Single)
            For Each P As Single In PixelList
                VDValuesList.Add(P * mTrisScaleFactor * UOMConversion)
            Next
        End If
    End Sub

#End Region

#Region " Pixel Sum within Polygon "

    ''' <summary>
    ''' Orders points by descending X: the larger X compares first (-1), and equal X gives 0.
    ''' </summary>
    Private Function ComparePointListbyXLocation(x As Point, y As Point) As Integer
        If x.X > y.X Then
            Return -1
        ElseIf x.X = y.X Then
            Return 0
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Orders points by descending Y, in the same way as the X comparer above.
    ''' </summary>
    Private Function ComparePointListbyYLocation(x As Point, y As Point) As Integer
        If x.Y > y.Y Then
            Return -1
        ElseIf x.Y = y.Y Then
            Return 0
        Else
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Returns a sum rather than a mean: the mean color, already in output units, is multiplied
    ''' back by the number of pixels the scan visited. PixelCount is passed through from
    ''' GetColorInPolygon1 unchanged.
    ''' </summary>
    Friend Overrides Function GetPixelSumInPolygon(Region() As Point, ByRef PixelCount As Integer) As CIEColor
        Dim MeanColor As CIEColor
        MeanColor = GetColorInPolygon1(Region, PixelCount)
        Return MeanColor * PixelCount

    End Function

    ''' <summary>
    ''' Does the same as GetPixelSumInPolygon, but the mean is built from absolute raw values, so
    ''' negative pixels add their magnitude instead of cancelling positive ones.
    ''' </summary>
    Friend Overrides Function GetABSPixelSumInPolygon(Region() As Point, ByRef PixelCount As Integer) As CIEColor
        Dim MeanColor As CIEColor
        MeanColor = GetABSColorInPolygon1(Region, PixelCount)
        Return MeanColor * PixelCount
    End Function

    ''' <summary>
    ''' Returns the mean color only. The visited-pixel count is computed and then dropped.
    ''' </summary>
    Friend Overrides Function GetColorInPolygon(Region() As Point) As CIEColor
        Dim Count As Integer
        Count = 0
        Return GetColorInPolygon1(Region, Count)
    End Function

    ''' <summary>
    ''' Scan-line fill that returns the mean color of the pixels inside the polygon, in output
    ''' units, and the number of pixels visited through PixelCount. Region is read as a chain of
    ''' points in which edge k runs from Region(k) to Region(k+1). With no edges, nothing crosses
    ''' any row, so the result is a zero color with PixelCount 0.
    ''' </summary>
    Private Function GetColorInPolygon1(Region() As Point, ByRef PixelCount As Integer) As CIEColor
        Dim EdgeIndex As Integer
        Dim RawX As Integer
        Dim i As Integer
        Dim Code As Integer
        Dim EndPt1 As Point
        Dim EndPt2 As Point
        Dim SLCount As Integer
        Dim iy As Integer
        Dim TopY As Integer
        Dim BottomY As Integer
        Dim LeftX As Integer
        Dim RightX As Integer
        Dim UBound As Integer
        Dim SpanValues() As Integer
        Dim PixelIndex() As Integer
        Dim Range As Integer
        Dim tlx As Integer
        Dim brx As Integer
        Dim Sum As Long = 0
        Dim XSum As Long = 0
        Dim ZSum As Long = 0

        Dim MeanColor As CIEColor

        Dim AvgX As Single
        Dim AvgY As Single
        Dim AvgZ As Single

        PixelCount = 0

        ' Intersections are stored from index 1 upward, and index 0 is never used. There is one
        ' entry per crossing edge, and the extra slot at UBound + 1 keeps the look-ahead reads of
        ' SpanValues(EdgeIndex + 2) inside the array.
        UBound = (Region.GetUpperBound(0))
        ReDim SpanValues(UBound + 1)
        ReDim PixelIndex(UBound + 1)

        AvgY = 0
        AvgX = 0
        AvgZ = 0

        'Find the Bounding rect.
        LeftX = Int32.MaxValue
        RightX = Int32.MinValue
        TopY = Int32.MaxValue
        BottomY = Int32.MinValue

        ' Only consecutive pairs form edges, so there is no closing edge from the last point back
        ' to the first. The last point is also left out of the bounding box, so a closed outline
        ' needs its first point repeated at the end.
        For EdgeIndex = 0 To Region.GetUpperBound(0) - 1
            If Region(EdgeIndex).X > RightX Then RightX = Region(EdgeIndex).X
            If Region(EdgeIndex).X < LeftX Then LeftX = Region(EdgeIndex).X
            If Region(EdgeIndex).Y > BottomY Then BottomY = Region(EdgeIndex).Y
            If Region(EdgeIndex).Y < TopY Then TopY = Region(EdgeIndex).Y
        Next EdgeIndex

        'Now restrict the bounding rect to points which are on the screen

        'First set to 0 if negative
        LeftX = Math.Max(LeftX, 0)
        ' Dimension 0 of mTrisY is the column (X) index and dimension 1 is the row (Y) index, as
        ' in mTrisY(ix, iy). Only TopY and BottomY go on to limit the scan, by bounding the rows
        ' visited.
        LeftX = Math.Min(LeftX, (mTrisY.GetUpperBound(0)))
        RightX = Math.Max(RightX, 0)
        RightX = Math.Min(RightX, (mTrisY.GetUpperBound(0)))
        TopY = Math.Max(TopY, 0)
        TopY = Math.Min(TopY, mTrisY.GetUpperBound(1))
        BottomY = Math.Max(BottomY, 0)
        BottomY = Math.Min(BottomY, mTrisY.GetUpperBound(1))


        For iy = TopY To BottomY
            SLCount = 0
            For EdgeIndex = 0 To Region.GetUpperBound(0) - 1
                EndPt1 = Region(EdgeIndex)
                EndPt2 = Region(EdgeIndex + 1)
                ' Code 0 means the edge misses this row, and -1 is the case marked end-tangent.
                ' Any other code means the edge meets the row at RawX.
                Code = FriendFunctions.IntersectScanLine(iy, EndPt1, EndPt2, RawX)
                If Code <> 0 Then
                    ' An end-tangent edge contributes both endpoint X values, each tagged -1, so
                    ' it takes two slots. The arrays grow by one element to keep the spare
                    ' look-ahead slot, and that growth carries over to later rows.
                    If Code = -1 Then  'ENDTANGENT
                        SLCount = SLCount + 1
                        SpanValues(SLCount) = EndPt1.X
                        PixelIndex(SLCount) = -1
                        ReDim Preserve SpanValues(SpanValues.GetUpperBound(0) + 1)
                        ReDim Preserve PixelIndex(PixelIndex.GetUpperBound(0) + 1)
                        SLCount = SLCount + 1
                        SpanValues(SLCount) = EndPt2.X
                        PixelIndex(SLCount) = -1
                    Else
                        SLCount = SLCount + 1

                        SpanValues(SLCount) = RawX
                        ' Tag 1 means the row passes through the vertex at the edge's larger-Y
                        ' end, and tag 2 means it passes through the edge's smaller-Y end. Tag 0
                        ' means the row crosses the edge between its ends. Two entries at the same
                        ' X whose tags sum to 3 lie on opposite sides of the row, so the outline
                        ' crosses there once. Sums of 2 or 4 mean both edges lie on the same side.
                        If iy = EndPt1.Y Then
                            If EndPt1.Y > EndPt2.Y Then
                                PixelIndex(SLCount) = 1
                            Else
                                PixelIndex(SLCount) = 2
                            End If
                        ElseIf iy = EndPt2.Y Then
                            If EndPt2.Y > EndPt1.Y Then
                                PixelIndex(SLCount) = 1
                            Else
                                PixelIndex(SLCount) = 2
                            End If
                        Else
                            PixelIndex(SLCount) = 0
                        End If
                    End If
                End If
            Next EdgeIndex

            ' Insertion sort of entries 1..SLCount by ascending X, with each tag moved together
            ' with its X and Range used as the holding slot for the tag. Because of the <= test,
            ' equal X values keep their collection order. When the inner loop runs out, i ends at
            ' 0, so the value lands at index 1.
            For EdgeIndex = 2 To SLCount
                tlx = SpanValues(EdgeIndex)
                Range = PixelIndex(EdgeIndex)
                For i = EdgeIndex - 1 To 1 Step -1
                    If SpanValues(i) <= tlx Then Exit For
                    SpanValues(i + 1) = SpanValues(i)
                    PixelIndex(i + 1) = PixelIndex(i)
                Next i
                SpanValues(i + 1) = tlx
                PixelIndex(i + 1) = Range
            Next EdgeIndex


            ' Pairs the sorted crossings into inclusive pixel spans [tlx, brx] from left to right.
            ' Range always holds the number of entries not yet consumed, and the loop stops once
            ' fewer than two remain.
            EdgeIndex = 1
            brx = -1
            Range = SLCount
            Do While EdgeIndex < SLCount
                ' With exactly two entries left, they bound one span, for example 10 and 30 give
                ' pixels 10..30.
                If Range = 2 Then
                    tlx = SpanValues(EdgeIndex)
                    brx = SpanValues(EdgeIndex + 1)
                ElseIf Range = 3 Then
                    tlx = SpanValues(EdgeIndex)
                    brx = SpanValues(EdgeIndex + 2)
                    EdgeIndex = EdgeIndex + 1
                ElseIf Range = 4 Then
                    tlx = SpanValues(EdgeIndex)
                    brx = SpanValues(EdgeIndex + 1)
                    If ((tlx = brx) And ((PixelIndex(EdgeIndex) + PixelIndex(EdgeIndex + 1)) = 3 Or (PixelIndex(EdgeIndex) = -1) Or (PixelIndex(EdgeIndex + 1) = -1))) Xor (brx = SpanValues(EdgeIndex + 2)) Then
                        EdgeIndex = EdgeIndex + 2
                        brx = SpanValues(EdgeIndex + 1)
                    End If
                Else
                    ' Five or more entries left: the first two start a span, and the checks below
                    ' widen or shrink it at shared vertices.
                    tlx = SpanValues(EdgeIndex)
                    brx = SpanValues(EdgeIndex + 1)
                    ' Both edges of a vertex where the outline crosses once report the same X. One
                    ' entry is dropped so that the span runs on to the next crossing.
                    If tlx = brx And (PixelIndex(EdgeIndex) + PixelIndex(EdgeIndex + 1) = 3) Then
                        EdgeIndex = EdgeIndex + 1
                        brx = SpanValues(EdgeIndex + 1)
                    ElseIf tlx = brx And (PixelIndex(EdgeIndex) = -1 Or PixelIndex(EdgeIndex + 1) = -1) Then
                        ' A tangent marker at the span's start. Track keeps the tag of the
                        ' non-marker entry, and it stays 0 when both entries are markers.
                        Dim Track As Integer = Nothing
                        If PixelIndex(EdgeIndex) <> -1 Then
                            Track = PixelIndex(EdgeIndex)
                        End If
                        If PixelIndex(EdgeIndex + 1) <> -1 Then
                            Track = PixelIndex(EdgeIndex + 1)
                        End If
                        EdgeIndex = EdgeIndex + 1
                        ' Steps forward until the following entry is a -1 marker, so that brx
                        ' becomes the X where the tangent run closes.
                        Do While PixelIndex(EdgeIndex + 1) <> -1
                            EdgeIndex = EdgeIndex + 1
                        Loop
                        brx = SpanValues(EdgeIndex + 1)
                        ' Absorbs one more entry at that same X when it carries the tag recorded
                        ' in Track.
                        If brx = SpanValues(EdgeIndex + 2) And PixelIndex(EdgeIndex + 2) = Track Then
                            EdgeIndex = EdgeIndex + 1
                            brx = SpanValues(EdgeIndex + 1)
                        End If

                    End If
                    ' If the span's right end is a vertex where the outline crosses once, both of
                    ' its entries are consumed, so the span ends there.
                    If brx = SpanValues(EdgeIndex + 2) Then
                        If PixelIndex(EdgeIndex + 1) + PixelIndex(EdgeIndex + 2) = 3 Then
                            EdgeIndex = EdgeIndex + 1
                            brx = SpanValues(EdgeIndex + 1)
                        End If
                    End If
                    ' Two separate crossings share brx's X. Stepping brx back by one leaves that
                    ' pixel to the next span. For example, entries 10, 20, 20 tagged 0 give 10..19
                    ' here, and the next span starts at 20.
                    If brx = SpanValues(EdgeIndex + 2) Then
                        If PixelIndex(EdgeIndex + 1) + PixelIndex(EdgeIndex + 2) <> 3 Then
                            brx = brx - 1
                        End If
                    End If
                End If
                ' Spans lying wholly left or right of the image are skipped, and the rest are
                ' clipped to valid columns. Both ends are inclusive, so each pixel adds 1 to
                ' PixelCount. The sums are kept in Long so that large regions do not overflow.
                If tlx <= (mTrisY.GetUpperBound(0)) And brx >= 0 Then
                    'restrict pixels to bounding rect
                    If tlx < 0 Then tlx = 0
                    If brx > (mTrisY.GetUpperBound(0)) Then brx = (mTrisY.GetUpperBound(0))
                    For ix = tlx To brx
                        Sum += mTrisY(ix, iy)
                        PixelCount += 1
                        ' X and Z are summed only for tristimulus content. For other content AvgX
                        ' and AvgZ stay 0.
                        If mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
                            XSum += mTrisX(ix, iy)
                            ZSum += mTrisZ(ix, iy)
                        End If
                    Next ix
                End If
                ' Moves past the two entries that bounded this span and recounts the entries left.
                EdgeIndex = EdgeIndex + 2
                Range = SLCount - EdgeIndex + 1
            Loop
        Next iy


        ' When no pixel was visited, the division is skipped and all three means stay 0. VB's /
        ' operator gives a floating-point quotient, so the means keep their fractions.
        If PixelCount <> 0 Then
            AvgX = XSum / PixelCount
            AvgY = Sum / PixelCount
            AvgZ = ZSum / PixelCount
        End If


        Dim UOMConversionFactor As Single = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)
        ' Converts the raw means to output units with the same factors that the rectangle
        ' statistics use.
        MeanColor = New CIEColor(AvgX * mTrisScaleFactor * UOMConversionFactor, AvgY * mTrisScaleFactor * UOMConversionFactor, AvgZ * mTrisScaleFactor * UOMConversionFactor)
        Return MeanColor

    End Function


    ''' <summary>
    ''' Same scan-line fill as GetColorInPolygon1, with identical span rules, except that each raw
    ''' pixel value is taken as its magnitude before summing. It returns the mean magnitude in
    ''' output units and the visited-pixel count.
    ''' </summary>
    Private Function GetABSColorInPolygon1(Region() As Point, ByRef PixelCount As Integer) As CIEColor
        Dim EdgeIndex As Integer
        Dim RawX As Integer
        Dim i As Integer
        Dim Code As Integer
        Dim EndPt1 As Point
        Dim EndPt2 As Point
        Dim SLCount As Integer
        Dim iy As Integer
        Dim TopY As Integer
        Dim BottomY As Integer
        Dim LeftX As Integer
        Dim RightX As Integer
        Dim UBound As Integer
        Dim SpanValues() As Integer
        Dim PixelIndex() As Integer
        Dim Range As Integer
        Dim tlx As Integer
        Dim brx As Integer
        Dim Sum As Long = 0
        Dim XSum As Long = 0
        Dim ZSum As Long = 0

        Dim MeanColor As CIEColor


        Dim AvgX As Single
        Dim AvgY As Single
        Dim AvgZ As Single

        PixelCount = 0

        UBound = (Region.GetUpperBound(0))
        ReDim SpanValues(UBound + 1)
        ReDim PixelIndex(UBound + 1)

        AvgY = 0.0
        AvgX = 0.0
        AvgZ = 0.0

        'Find the Bounding rect.
        LeftX = Int32.MaxValue
        RightX = Int32.MinValue
        TopY = Int32.MaxValue
        BottomY = Int32.MinValue

        For EdgeIndex = 0 To Region.GetUpperBound(0) - 1
            If Region(EdgeIndex).X > RightX Then RightX = Region(EdgeIndex).X
            If Region(EdgeIndex).X < LeftX Then LeftX = Region(EdgeIndex).X
            If Region(EdgeIndex).Y > BottomY Then BottomY = Region(EdgeIndex).Y
            If Region(EdgeIndex).Y < TopY Then TopY = Region(EdgeIndex).Y
        Next EdgeIndex

        'Now restrict the bounding rect to points which are on the screen

        'First set to 0 if negative
        LeftX = Math.Max(LeftX, 0)
        LeftX = Math.Min(LeftX, (mTrisY.GetUpperBound(0)))
        RightX = Math.Max(RightX, 0)
        RightX = Math.Min(RightX, (mTrisY.GetUpperBound(0)))
        TopY = Math.Max(TopY, 0)
        TopY = Math.Min(TopY, mTrisY.GetUpperBound(1))
        BottomY = Math.Max(BottomY, 0)
        BottomY = Math.Min(BottomY, mTrisY.GetUpperBound(1))


        For iy = TopY To BottomY
            SLCount = 0
            For EdgeIndex = 0 To Region.GetUpperBound(0) - 1
                EndPt1 = Region(EdgeIndex)
                EndPt2 = Region(EdgeIndex + 1)
                Code = FriendFunctions.IntersectScanLine(iy, EndPt1, EndPt2, RawX)
                If Code <> 0 Then
                    If Code = -1 Then  'ENDTANGENT
                        SLCount = SLCount + 1
                        SpanValues(SLCount) = EndPt1.X
                        PixelIndex(SLCount) = -1
                        ReDim Preserve SpanValues(SpanValues.GetUpperBound(0) + 1)
                        ReDim Preserve PixelIndex(PixelIndex.GetUpperBound(0) + 1)
                        SLCount = SLCount + 1
                        SpanValues(SLCount) = EndPt2.X
                        PixelIndex(SLCount) = -1
                    Else
                        SLCount = SLCount + 1

                        SpanValues(SLCount) = RawX
                        If iy = EndPt1.Y Then
                            If EndPt1.Y > EndPt2.Y Then
                                PixelIndex(SLCount) = 1
                            Else
                                PixelIndex(SLCount) = 2
                            End If
                        ElseIf iy = EndPt2.Y Then
                            If EndPt2.Y > EndPt1.Y Then
                                PixelIndex(SLCount) = 1
                            Else
                                PixelIndex(SLCount) = 2
                            End If
                        Else
                            PixelIndex(SLCount) = 0
                        End If
                    End If
                End If
            Next EdgeIndex

            For EdgeIndex = 2 To SLCount
                tlx = SpanValues(EdgeIndex)
                Range = PixelIndex(EdgeIndex)
                For i = EdgeIndex - 1 To 1 Step -1
                    If SpanValues(i) <= tlx Then Exit For
                    SpanValues(i + 1) = SpanValues(i)
                    PixelIndex(i + 1) = PixelIndex(i)
                Next i
                SpanValues(i + 1) = tlx
                PixelIndex(i + 1) = Range
            Next EdgeIndex


            EdgeIndex = 1
            brx = -1
            Range = SLCount
            Do While EdgeIndex < SLCount
                If Range = 2 Then
                    tlx = SpanValues(EdgeIndex)
                    brx = SpanValues(EdgeIndex + 1)
                ElseIf Range = 3 Then
                    tlx = SpanValues(EdgeIndex)
                    brx = SpanValues(EdgeIndex + 2)
                    EdgeIndex = EdgeIndex + 1
                ElseIf Range = 4 Then
                    tlx = SpanValues(EdgeIndex)
                    brx = SpanValues(EdgeIndex + 1)
                    If ((tlx = brx) And ((PixelIndex(EdgeIndex) + PixelIndex(EdgeIndex + 1)) = 3 Or (PixelIndex(EdgeIndex) = -1) Or (PixelIndex(EdgeIndex + 1) = -1))) Xor (brx = SpanValues(EdgeIndex + 2)) Then
                        EdgeIndex = EdgeIndex + 2
                        brx = SpanValues(EdgeIndex + 1)
                    End If
                Else
                    tlx = SpanValues(EdgeIndex)
                    brx = SpanValues(EdgeIndex + 1)
                    If tlx = brx And (PixelIndex(EdgeIndex) + PixelIndex(EdgeIndex + 1) = 3) Then
                        EdgeIndex = EdgeIndex + 1
                        brx = SpanValues(EdgeIndex + 1)
                    ElseIf tlx = brx And (PixelIndex(EdgeIndex) = -1 Or PixelIndex(EdgeIndex + 1) = -1) Then
                        Dim Track As Integer = Nothing
                        If PixelIndex(EdgeIndex) <> -1 Then
                            Track = PixelIndex(EdgeIndex)
                        End If
                        If PixelIndex(EdgeIndex + 1) <> -1 Then
                            Track = PixelIndex(EdgeIndex + 1)
                        End If
                        EdgeIndex = EdgeIndex + 1
                        Do While PixelIndex(EdgeIndex + 1) <> -1
                            EdgeIndex = EdgeIndex + 1
                        Loop
                        brx = SpanValues(EdgeIndex + 1)
                        If brx = SpanValues(EdgeIndex + 2) And PixelIndex(EdgeIndex + 2) = Track Then
                            EdgeIndex = EdgeIndex + 1
                            brx = SpanValues(EdgeIndex + 1)
                        End If

                    End If
                    If brx = SpanValues(EdgeIndex + 2) Then
                        If PixelIndex(EdgeIndex + 1) + PixelIndex(EdgeIndex + 2) = 3 Then
                            EdgeIndex = EdgeIndex + 1
                            brx = SpanValues(EdgeIndex + 1)
                        End If
                    End If
                    If brx = SpanValues(EdgeIndex + 2) Then
                        If PixelIndex(EdgeIndex + 1) + PixelIndex(EdgeIndex + 2) <> 3 Then
                            brx = brx - 1
                        End If
                    End If
                End If
                If tlx <= (mTrisY.GetUpperBound(0)) And brx >= 0 Then
                    'restrict pixels to bounding rect
                    If tlx < 0 Then tlx = 0
                    If brx > (mTrisY.GetUpperBound(0)) Then brx = (mTrisY.GetUpperBound(0))
                    For ix = tlx To brx
                        ' For example, raw values -40 and 40 give a mean of 40 here, where
                        ' GetColorInPolygon1 gives 0.
                        Sum += Math.Abs(mTrisY(ix, iy))
                        PixelCount += 1
                        If mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
                            XSum += Math.Abs(mTrisX(ix, iy))
                            ZSum += Math.Abs(mTrisZ(ix, iy))
                        End If
                    Next ix
                End If
                EdgeIndex = EdgeIndex + 2
                Range = SLCount - EdgeIndex + 1
            Loop
        Next iy


        If PixelCount <> 0 Then
            AvgX = XSum / PixelCount
            AvgY = Sum / PixelCount
            AvgZ = ZSum / PixelCount
        End If

        Dim UOMConversionFactor As Single = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)
        MeanColor = New CIEColor(AvgX * mTrisScaleFactor * UOMConversionFactor, AvgY * mTrisScaleFactor * UOMConversionFactor, AvgZ * mTrisScaleFactor * UOMConversionFactor)
        Return MeanColor

    End Function


    ''' <summary>
    ''' Returns the mean color in output units over only those pixels inside the polygon whose raw Y
    ''' reaches a cutoff. Absolute selects how Threshold is read: as an output-unit value, or as a
    ''' fraction of the polygon's raw Y maximum. The span pairing is the same as in
    ''' GetColorInPolygon1, and the number of qualifying pixels is not returned.
    ''' </summary>
    Friend Overrides Function GetThresholdedColorInPolygon(Region() As Point, Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

        Dim EdgeIndex As Integer
        Dim RawX As Integer
        Dim i As Integer
        Dim Code As Integer
        Dim EndPt1 As Point
        Dim EndPt2 As Point
        Dim SLCount As Integer
        Dim iy As Integer
        Dim TopY As Integer
        Dim BottomY As Integer
        Dim LeftX As Integer
        Dim RightX As Integer
        Dim UBound As Integer
        Dim SpanValues() As Integer
        Dim PixelIndex() As Integer
        Dim Range As Integer
        Dim tlx As Integer
        Dim brx As Integer
        Dim XSum As Long = 0
        Dim YSum As Long = 0
        Dim ZSum As Long = 0
        Dim ThresholdHit As Integer
        Dim MeanColor As CIEColor
        Dim ValueNum As Short

        Dim AvgX As Single
        Dim AvgY As Single
        Dim AvgZ As Single

        Dim ActualThreshold As Short

        ThresholdHit = 0

        UBound = (Region.GetUpperBound(0))
        ReDim SpanValues(UBound + 1)
        ReDim PixelIndex(UBound + 1)

        AvgY = 0.0
        AvgX = 0.0
        AvgZ = 0.0

        Dim UOMConversion As Single = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)

        If Absolute Then
            ' Converts the output-unit threshold to raw counts. For example, 50 with scale 0.01
            ' and factor 1 gives 5000. CShort throws OverflowException when the quotient falls
            ' outside the Short range.
            ActualThreshold = CShort(Threshold / (mTrisScaleFactor * UOMConversion))
        Else
            Dim MaxValueT As Short
            MaxValueT = 0
            ' In fraction mode the cutoff is the raw Y maximum inside the polygon times Threshold.
            ' For example, a maximum of 4000 and 0.25 give 1000.
            MaxValueT = FriendFunctions.GetMaxValueInPolygon(mTrisY, Region, ValueNum)
            ActualThreshold = CShort(MaxValueT * Threshold)
        End If

        'Find the Bounding rect.
        LeftX = Int32.MaxValue
        RightX = Int32.MinValue
        TopY = Int32.MaxValue
        BottomY = Int32.MinValue

        For EdgeIndex = 0 To Region.GetUpperBound(0) - 1
            If Region(EdgeIndex).X > RightX Then RightX = Region(EdgeIndex).X
            If Region(EdgeIndex).X < LeftX Then LeftX = Region(EdgeIndex).X
            If Region(EdgeIndex).Y > BottomY Then BottomY = Region(EdgeIndex).Y
            If Region(EdgeIndex).Y < TopY Then TopY = Region(EdgeIndex).Y
        Next EdgeIndex

        'Now restrict the bounding rect to points which are on the screen

        'First set to 0 if negative
        LeftX = Math.Max(LeftX, 0)
        LeftX = Math.Min(LeftX, (mTrisY.GetUpperBound(0)))
        RightX = Math.Max(RightX, 0)
        RightX = Math.Min(RightX, (mTrisY.GetUpperBound(0)))
        TopY = Math.Max(TopY, 0)
        TopY = Math.Min(TopY, mTrisY.GetUpperBound(1))
        BottomY = Math.Max(BottomY, 0)
        BottomY = Math.Min(BottomY, mTrisY.GetUpperBound(1))


        For iy = TopY To BottomY
            SLCount = 0
            For EdgeIndex = 0 To Region.GetUpperBound(0) - 1
                EndPt1 = Region(EdgeIndex)
                EndPt2 = Region(EdgeIndex + 1)
                Code = FriendFunctions.IntersectScanLine(iy, EndPt1, EndPt2, RawX)
                If Code <> 0 Then
                    If Code = -1 Then  'ENDTANGENT
                        SLCount = SLCount + 1
                        SpanValues(SLCount) = EndPt1.X
                        PixelIndex(SLCount) = -1
                        ReDim Preserve SpanValues(SpanValues.GetUpperBound(0) + 1)
                        ReDim Preserve PixelIndex(PixelIndex.GetUpperBound(0) + 1)
                        SLCount = SLCount + 1
                        SpanValues(SLCount) = EndPt2.X
                        PixelIndex(SLCount) = -1
                    Else
                        SLCount = SLCount + 1

                        SpanValues(SLCount) = RawX
                        If iy = EndPt1.Y Then
                            If EndPt1.Y > EndPt2.Y Then
                                PixelIndex(SLCount) = 1
                            Else
                                PixelIndex(SLCount) = 2
                            End If
                        ElseIf iy = EndPt2.Y Then
                            If EndPt2.Y > EndPt1.Y Then
                                PixelIndex(SLCount) = 1
                            Else
                                PixelIndex(SLCount) = 2
                            End If
                        Else
                            PixelIndex(SLCount) = 0
                        End If
                    End If
                End If
            Next EdgeIndex

            For EdgeIndex = 2 To SLCount
                tlx = SpanValues(EdgeIndex)
                Range = PixelIndex(EdgeIndex)
                For i = EdgeIndex - 1 To 1 Step -1
                    If SpanValues(i) <= tlx Then Exit For
                    SpanValues(i + 1) = SpanValues(i)
                    PixelIndex(i + 1) = PixelIndex(i)
                Next i
                SpanValues(i + 1) = tlx
                PixelIndex(i + 1) = Range
            Next EdgeIndex


            EdgeIndex = 1
            brx = -1
            Range = SLCount
            Do While EdgeIndex < SLCount
                If Range = 2 Then
                    tlx = SpanValues(EdgeIndex)
                    brx = SpanValues(EdgeIndex + 1)
                ElseIf Range = 3 Then
                    tlx = SpanValues(EdgeIndex)
                    brx = SpanValues(EdgeIndex + 2)
                    EdgeIndex = EdgeIndex + 1
                ElseIf Range = 4 Then
                    tlx = SpanValues(EdgeIndex)
                    brx = SpanValues(EdgeIndex + 1)
                    If ((tlx = brx) And ((PixelIndex(EdgeIndex) + PixelIndex(EdgeIndex + 1)) = 3 Or (PixelIndex(EdgeIndex) = -1) Or (PixelIndex(EdgeIndex + 1) = -1))) Xor (brx = SpanValues(EdgeIndex + 2)) Then
                        EdgeIndex = EdgeIndex + 2
                        brx = SpanValues(EdgeIndex + 1)
                    End If
                Else
                    tlx = SpanValues(EdgeIndex)
                    brx = SpanValues(EdgeIndex + 1)
                    If tlx = brx And (PixelIndex(EdgeIndex) + PixelIndex(EdgeIndex + 1) = 3) Then
                        EdgeIndex = EdgeIndex + 1
                        brx = SpanValues(EdgeIndex + 1)
                    ElseIf tlx = brx And (PixelIndex(EdgeIndex) = -1 Or PixelIndex(EdgeIndex + 1) = -1) Then
                        Dim Track As Integer = Nothing
                        If PixelIndex(EdgeIndex) <> -1 Then
                            Track = PixelIndex(EdgeIndex)
                        End If
                        If PixelIndex(EdgeIndex + 1) <> -1 Then
                            Track = PixelIndex(EdgeIndex + 1)
                        End If
                        EdgeIndex = EdgeIndex + 1
                        Do While PixelIndex(EdgeIndex + 1) <> -1
                            EdgeIndex = EdgeIndex + 1
                        Loop
                        brx = SpanValues(EdgeIndex + 1)
                        If brx = SpanValues(EdgeIndex + 2) And PixelIndex(EdgeIndex + 2) = Track Then
                            EdgeIndex = EdgeIndex + 1
                            brx = SpanValues(EdgeIndex + 1)
                        End If

                    End If
                    If brx = SpanValues(EdgeIndex + 2) Then
                        If PixelIndex(EdgeIndex + 1) + PixelIndex(EdgeIndex + 2) = 3 Then
                            EdgeIndex = EdgeIndex + 1
                            brx = SpanValues(EdgeIndex + 1)
                        End If
                    End If
                    If brx = SpanValues(EdgeIndex + 2) Then
                        If PixelIndex(EdgeIndex + 1) + PixelIndex(EdgeIndex + 2) <> 3 Then
                            brx = brx - 1
                        End If
                    End If
                End If
                If tlx <= (mTrisY.GetUpperBound(0)) And brx >= 0 Then
                    'restrict pixels to bounding rect
                    If tlx < 0 Then tlx = 0
                    If brx > (mTrisY.GetUpperBound(0)) Then brx = (mTrisY.GetUpperBound(0))
                    For ix = tlx To brx
                        ' Only raw Y is tested. X and Z are taken from the same pixel whenever its
                        ' Y qualifies, even if those planes hold lower values.
                        If (mTrisY(ix, iy) >= ActualThreshold) Then
                            YSum += mTrisY(ix, iy)
                            ThresholdHit = ThresholdHit + 1
                            If mContent = MeasurementBase.MeasurementContentType.TriStimulus Then
                                XSum += mTrisX(ix, iy)
                                ZSum += mTrisZ(ix, iy)
                            End If
                        End If
                    Next ix
                End If
                EdgeIndex = EdgeIndex + 2
                Range = SLCount - EdgeIndex + 1
            Loop
        Next iy


        ' The means are taken over qualifying pixels only. When none qualifies, the result is a
        ' zero color.
        If ThresholdHit <> 0 Then
            AvgX = XSum / ThresholdHit
            AvgY = YSum / ThresholdHit
            AvgZ = ZSum / ThresholdHit
        End If

        MeanColor = New CIEColor(AvgX * mTrisScaleFactor * UOMConversion, AvgY * mTrisScaleFactor * UOMConversion, AvgZ * mTrisScaleFactor * UOMConversion)
        Return MeanColor

    End Function


#End Region


End Class
