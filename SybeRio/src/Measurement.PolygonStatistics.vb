Imports SybeRioCS

Partial Public Class Measurement
    Inherits MeasurementBase

#Region "Class-level fields"

    ' Private class member to hold property value
    ' Project files store raw data in short format in order to save storage space for larger arrays of data.
    ' mTrisScaleFactor is the factor by which to scale the short values so they represent the actual measured triStimulus.
    'The X and Z triStimulus values
    'The Y (luminance) triStimulus array

#End Region

    ''' <summary>
    ''' Returns the region's color from pixels at or above Threshold times each channel's maximum in
    ''' Region. The kept values are summed and divided by the region size derived from AreaM2.
    ''' Region is in pixel coordinates with the first vertex repeated at the end.
    ''' </summary>
    Friend Overrides Function GetCharacterColorInPolygon(Region() As Point, Threshold As Single, AreaM2 As Single) As CIEColor
        'over the overall bounding rectangle, search for any scan line segment that falls within the irregular region
        Dim SXArray() As Integer
        Dim SXType() As Integer

        'lumens and counts in threshold area

        'Filtered returns want to know the total lumens or Grey level in the ROI
        'Unfiltered returns want to know the peak pixel in the ROI
        'Variables do not have filtered or unfiltered
        'So, I assume that the  peak of the threshold values represents the peak values inside the ROI.  In this way, I filter the areas of the ROI having a value higher than threshold
        Dim TotXLum As Long = 0
        Dim TotYLum As Long = 0
        Dim TotZLum As Long = 0

        Dim TotX As Integer
        Dim TotY As Integer
        Dim TotZ As Integer

        'Set values to 0 before proceeding
        TotX = 0
        TotY = 0
        TotZ = 0

        Dim iScanCol As Integer
        Dim iSXCount As Integer
        Dim iSXRemaining As Integer
        Dim iLastVertex As Integer
        Dim ThresholdX As Short
        Dim ThresholdY As Short
        Dim ThresholdZ As Short
        'temporary variables
        Dim ICountCross As Integer
        Dim MinX As Integer
        Dim MaxX As Integer
        Dim MinY As Integer
        Dim MaxY As Integer
        Dim iVertex As Integer
        Dim Point1 As Point
        Dim Point2 As Point
        Dim SXMin As Integer
        Dim SXMax As Integer
        Dim FromX As Integer
        Dim TempX As Integer
        Dim TempType As Integer
        Dim MinValue As Short
        Dim MaxValueY As Short = 0
        Dim MaxValueX As Short = 0
        Dim MaxValueZ As Short = 0
        Dim iP As Integer

        ' Region must repeat its first vertex at the end. Edges are formed only between
        ' consecutive entries, and the bounding-box loop skips the last entry. For a triangle A,
        ' B, C pass A, B, C, A, which gives iLastVertex 3 and three edges.
        iLastVertex = Region.GetUpperBound(0)
        ReDim SXArray(iLastVertex + 1)
        ReDim SXType(iLastVertex + 1)

        ThresholdX = 0
        ThresholdY = 0
        ThresholdZ = 0

        'Find the maximum and minimum pixel value in the region
        'Use the maximum to find a threshold for the image region caractheristic based on an image caracteristic region.
        MaxValueY = FriendFunctions.GetMaxValueInPolygon(mTrisY, Region, MinValue)
        ' The cutoff is a fraction of the largest raw Y inside the region: with a maximum of 1000
        ' and Threshold 0.5, pixels of 500 and above are kept. CShort rounds to the nearest
        ' integer, and the product must stay within the Short range or CShort throws
        ' OverflowException.
        ThresholdY = CShort(MaxValueY * Threshold)
        ' The X and Z arrays are read only for TriStimulus content. Otherwise their cutoffs and
        ' sums stay 0 and the returned X and Z are 0.
        If mContent = MeasurementContentType.TriStimulus Then
            MaxValueX = FriendFunctions.GetMaxValueInPolygon(mTrisX, Region, MinValue)
            ThresholdX = CShort(MaxValueX * Threshold)
            MaxValueZ = FriendFunctions.GetMaxValueInPolygon(mTrisZ, Region, MinValue)
            ThresholdZ = CShort(MaxValueZ * Threshold)
        End If

        'Find the bounding rectangle for the closed region
        MinX = Integer.MaxValue
        MaxX = Integer.MinValue
        MinY = Integer.MaxValue
        MaxY = Integer.MinValue

        Dim i As Integer
        For i = 0 To Region.GetUpperBound(0) - 1
            If Region(i).X > MaxX Then
                MaxX = Region(i).X
            End If

            If Region(i).X < MinX Then
                MinX = Region(i).X
            End If

            If Region(i).Y > MaxY Then
                MaxY = Region(i).Y
            End If

            If Region(i).Y < MinY Then
                MinY = Region(i).Y
            End If
        Next i

        'Ensure that the bounding rectangle is valid for this array
        MinX = Math.Max(MinX, 0)
        MinX = Math.Min(MinX, mTrisY.GetUpperBound(0))
        MaxX = Math.Max(MaxX, 0)
        MaxX = Math.Min(MaxX, mTrisY.GetUpperBound(0))
        MinY = Math.Max(MinY, 0)
        MinY = Math.Min(MinY, mTrisY.GetUpperBound(1))
        MaxY = Math.Max(MaxY, 0)
        MaxY = Math.Min(MaxY, mTrisY.GetUpperBound(1))


        'Scan from top of bounding rectangle to bottom finding all segments that fall within region
        For iScanCol = MinY To MaxY
            iSXCount = 0

            'Find all intersections for this pixel row with the image characteristic to delineate
            For iVertex = 0 To iLastVertex - 1
                Point1 = Region(iVertex)
                Point2 = Region(iVertex + 1)


                ' A result of 0 means this edge misses the row and adds nothing. -1 is handled as
                ' an edge lying along the row, and any other result takes FromX as the crossing
                ' column.
                ICountCross = FriendFunctions.IntersectScanLine(iScanCol, Point1, Point2, FromX)

                If ICountCross <> 0 Then
                    If ICountCross = -1 Then   'The line segment 1 to 2 is collinear to the scanline so add both vertices
                        iSXCount = iSXCount + 1
                        SXArray(iSXCount) = Point1.X
                        SXType(iSXCount) = -1
                        ' Each edge normally adds one entry; a collinear edge adds two, so the
                        ' arrays grow by one here. Entries start at index 1 and index 0 is never
                        ' used, so the initial size holds one entry per edge plus one spare.
                        ReDim Preserve SXArray(SXArray.GetUpperBound(0) + 1)
                        ReDim Preserve SXType(SXType.GetUpperBound(0) + 1)

                        iSXCount = iSXCount + 1
                        SXArray(iSXCount) = Point2.X
                        SXType(iSXCount) = -1


                        'Don't take any point if Scanline didn't exist inside this profile side
                    Else
                        'Special condition when scanline intersects with the ends of the side.
                        iSXCount = iSXCount + 1
                        SXArray(iSXCount) = FromX

                        ' Type codes: 1 marks a hit on an edge end whose other end has the smaller
                        ' Y, 2 one whose other end has the larger Y, 0 a crossing strictly between
                        ' the ends, and -1 an end of an edge lying along this row. A vertex shared
                        ' by two edges gives two entries at one X. Types summing to 3 mean the
                        ' outline passes through that vertex; 2 or 4 mean both edges leave the
                        ' same way and the vertex is a tip.
                        If iScanCol = Point1.Y Then
                            If Point1.Y > Point2.Y Then     'If the scanline crosses the bottom vertex the count it for 1
                                SXType(iSXCount) = 1
                            Else
                                SXType(iSXCount) = 2   'The scanline is crossing the top vertex so count for 2
                            End If
                        ElseIf iScanCol = Point2.Y Then    'If the scanline crosses the bottom vertex the count it for 1
                            If Point2.Y > Point1.Y Then
                                SXType(iSXCount) = 1
                            Else
                                SXType(iSXCount) = 2      'The scanline is crossing the top vertex so count for 2
                            End If
                        Else
                            SXType(iSXCount) = 0
                        End If
                    End If
                End If
            Next

            'Sort these intersections in ascending order (by increasing X)
            Dim Y As Integer
            Dim J As Integer
            ' Insertion sort over entries 1 to iSXCount, moving each type along with its X.
            ' Testing with <= keeps entries of equal X in the order their edges were visited.
            For Y = 2 To iSXCount
                TempX = SXArray(Y)
                TempType = SXType(Y)      'Try Second array number.
                J = Y - 1

                Do While J > 0
                    If SXArray(J) <= TempX Then
                        Exit Do
                    End If

                    SXArray(J + 1) = SXArray(J)
                    SXType(J + 1) = SXType(J)   'Try Second array number.
                    J = J - 1
                Loop

                SXArray(J + 1) = TempX
                SXType(J + 1) = TempType  'Try Second array number.

            Next

            'Now traverse the sorted intersections so as to generate horizontal line segments 
            'that fall well within the polygon (i.e., not shared with the polygon). These line
            'segments are interspersed with line segments that fall outside the polygon. The line
            'segments bounded by a shared point are inside the polygon.
            ' Start with the first pair of intersections...assume that the edges cross and don't share
            ' just do the +4 thing. Once you get +1 (ente o sale), you know that it is technically countable, but just need 
            ' to decide whether or not to count it. Just make right one if need to.  Use +3 test on remainder
            Y = 1
            SXMax = -1
            iSXRemaining = iSXCount

            Do While Y < iSXCount
                Select Case iSXRemaining
                    Case 2
                        'If there are only 2 points, then the scanline is going through collinear contiguous sides.  Therefore it is a segment with no endpoints shared with other segments
                        SXMin = SXArray(Y)
                        SXMax = SXArray(Y + 1)
                    ' Three entries form one span from the first to the third; together with the
                    ' +2 below, all three are consumed.
                    Case 3
                        'If there are 3 spoints then the scanline is contiguous to 2 sides
                        SXMin = SXArray(Y)
                        SXMax = SXArray(Y + 2)
                        Y = Y + 1
                    Case 4
                        'With 4 Points in the scanline intersection array, the scanline can only be going through a shared point or a sharped side
                        SXMin = SXArray(Y)
                        SXMax = SXArray(Y + 1)
                        ' With exactly four entries left, this test decides between one span and
                        ' two. Exactly one of two things must hold. Either the first pair
                        ' collapses to one X as a pass-through vertex (types summing to 3) or a
                        ' collinear end, or the second entry shares its X with the third. If so,
                        ' all four entries merge into one span from the first to the fourth.
                        ' Otherwise the first pair is a span and the last two are handled as Case
                        ' 2 on the next pass.
                        If ((SXMin = SXMax) And (((SXType(Y) + SXType(Y + 1) = 3) Or (SXType(Y) = -1) Or (SXType(Y + 1) = -1))) Xor (SXMax = SXArray(Y + 2))) Then
                            Y = Y + 2
                            SXMax = SXArray(Y + 1)
                        End If
                    Case Else
                        'Determine if we have a condition where we have shared sides or shared vertices
                        SXMin = SXArray(Y)
                        SXMax = SXArray(Y + 1)

                        ' Two entries at one X whose types sum to 3 come from a single vertex with
                        ' one edge toward smaller Y and one toward larger Y. The boundary is
                        ' crossed once there, so one copy is dropped and the span runs to the next
                        ' entry.
                        If (SXMin = SXMax) And ((SXType(Y) + SXType(Y + 1)) = 3) Then
                            'We have 1 common segment that shares two vertices packed into 1 side.  Therefore not an intersection and just skip for the next
                            Y = Y + 1
                            SXMax = SXArray(Y + 1)
                        ElseIf (SXMin = SXMax) And ((SXType(Y) = -1) Or (SXType(Y + 1) = -1)) Then
                            'We now have a situation where we have a shared vertex, however the line also makes a turn before coming back in the polygon
                            'this is a complicated case because sometimes there can be a share point with a conidition where it actually becomes a looped back sides making it a contour and nor a measurable boundary
                            'In this case we need to identify these conditions

                            'However, if the polygon makes a hard turn in the inside of the polygon, either left, right or center in the Inside part of the polygon
                            'then this becomes a common pixel towards all the sides serve and Epsilon can't make the difference
                            'Therefore, this condition can't be explored and it has to be dropped from the table.
                            Dim iValue As Integer = 0  'Let's note that only seeding point can determine if at that point.
                            ' For a duplicate X involving a collinear end, iValue keeps the pair's
                            ' non-collinear type, or 0 if both are -1. Y then moves on until the
                            ' following entry is a collinear end, which becomes SXMax. One more
                            ' entry is absorbed if it shares that X and has type iValue.
                            If SXType(Y) <> -1 Then
                                iValue = SXType(Y)
                            End If
                            If SXType(Y + 1) <> -1 Then
                                iValue = SXType(Y + 1)
                            End If
                            Y = Y + 1
                            'If nothing was found we should try different basis

                            While SXType(Y + 1) <> -1

                                Y = Y + 1

                            End While

                            'Let's try different basis
                            SXMax = SXArray(Y + 1)


                            If (SXMax = SXArray(Y + 2)) And (SXType(Y + 2) = iValue) Then
                                Y = Y + 1
                                SXMax = SXArray(Y + 1)
                            End If
                        End If

                        'Alright if the nex intersection has no shared points then there is no adjacency with the image characteristic
                        If SXMax = SXArray(Y + 2) Then
                            'Check if not all segments are pointed to the same side
                            If SXType(Y + 1) + SXType(Y + 2) = 3 Then
                                'This indicates that we have shared sides, and therefore we don't have an intersection or have to count it
                                Y += 1
                                SXMax = SXArray(Y + 1)

                            End If
                        End If

                        If SXMax = SXArray(Y + 2) Then
                            If SXType(Y + 1) + SXType(Y + 2) <> 3 Then
                                'Now we have a condition where the segment passes by the middle then one we choose which was the min to add to our lumens calculation
                                'We choose -1 to avoid making a double addition to the lumens calculation
                                SXMax -= 1
                            End If
                        End If
                End Select


                ' Spans lying wholly left of column 0 or right of the last column are skipped. The
                ' rest are clamped so that SXMax never exceeds UpperBound(0).
                If SXMin <= mTrisY.GetUpperBound(0) And SXMax >= 0 Then
                    If SXMin < 0 Then
                        SXMin = 0
                    End If

                    If SXMax > mTrisY.GetUpperBound(0) Then
                        SXMax = mTrisY.GetUpperBound(0)
                    End If

                    'Now for each segment found, if within the area of the polygon, loop through pixels along the segment while acumulating lumens and counts in all levels
                    For iP = SXMin To SXMax
                        ' A pixel equal to the cutoff counts. Each channel is tested against its
                        ' own cutoff, so TotX, TotY and TotZ can differ.
                        If mTrisY(iP, iScanCol) >= ThresholdY Then
                            TotYLum += mTrisY(iP, iScanCol)
                            TotY += 1
                        End If
                        If mContent = MeasurementContentType.TriStimulus Then
                            If mTrisX(iP, iScanCol) >= ThresholdX Then
                                TotXLum += mTrisX(iP, iScanCol)
                                TotX += 1
                            End If
                            If mTrisZ(iP, iScanCol) >= ThresholdZ Then
                                TotZLum += mTrisZ(iP, iScanCol)
                                TotZ += 1
                            End If
                        End If
                    Next
                End If

                ' Advance past the current pair; branches that moved Y above have already consumed
                ' their extra entries.
                Y = Y + 2
                iSXRemaining = iSXCount - Y + 1
            Loop
        Next

        'I did not multiply the AreaM2 with Threshold because the AreaM2 can be adjusted only by the function if is static area or dynamic.
        'As a Plus the measurement in size may be filtered according to the AGCThreadSholdValue
        Dim Divisor As Single = AreaM2 / (mScaleFactorCol * mScaleFactorRow)

        Dim XValue As Single = 0.0F
        Dim YValue As Single = 0.0F
        Dim ZValue As Single = 0.0F

        ' A zero or negative divisor falls back to the mean of the pixels that passed; a channel
        ' with no such pixel stays 0.
        If Divisor > 0.0F Then
            XValue = CSng(TotXLum / Divisor)
            YValue = CSng(TotYLum / Divisor)
            ZValue = CSng(TotZLum / Divisor)
        Else
            'If Area = 0 it means it is either a line or a point
            If TotX > 0 Then
                XValue = CSng(TotXLum / TotX)
            End If
            If TotY > 0 Then
                YValue = CSng(TotYLum / TotY)
            End If
            If TotZ > 0 Then
                ZValue = CSng(TotZLum / TotZ)
            End If

        End If

        ' The result is the raw value times mTrisScaleFactor times the photometric factor: a raw
        ' 100 with mTrisScaleFactor 0.01 and a factor of 2 gives 2.
        Dim PhotometricConversionFactor As Single

        'Apply the PhysicsConversionFactor
        PhotometricConversionFactor = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)

        'Depending on mPhotometricUnit call the proper function to convert to physics units
        Return New CIEColor(XValue * mTrisScaleFactor * PhotometricConversionFactor, YValue * mTrisScaleFactor * PhotometricConversionFactor, ZValue * mTrisScaleFactor * PhotometricConversionFactor)
    End Function

    ''' <summary>
    ''' Reports the largest and smallest Lv of VDSize centered on each pixel of Region.
    ''' ThresholdValue 0 disables thresholding whatever ThresholdType is.
    ''' </summary>
    Friend Overrides Sub GetMaxMinInPolygon(Region() As Point, VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ThresholdValue As Single = 0)
        'over the overall bounding rectangle, search for any scan line segment that falls within the irregular region
        Dim SXArray() As Integer
        Dim SXType() As Integer
        Dim Point1 As Point
        Dim Point2 As Point
        Dim i As Integer
        Dim iSXCount As Integer
        Dim iSXRemaining As Integer
        Dim iLastVertex As Integer
        Dim ICountCross As Integer
        Dim MinX As Integer
        Dim MaxX As Integer
        Dim MinY As Integer
        Dim MaxY As Integer
        Dim iVertex As Integer
        Dim SXMin As Integer
        Dim SXMax As Integer
        Dim FromX As Integer
        Dim TempX As Integer
        Dim TempType As Integer
        Dim iScanCol As Integer
        Dim iP As Integer
        Dim VDSize1 As ROICircle
        Dim ThresholdValue1 As Single
        Dim MinimumLv As Single
        Dim MaximumLv As Single
        Dim MaxLvVal As Single
        Dim VDColor As CIEColor
        Dim MaxLv As Single
        Dim DummyMinLv As Single
        Dim flagSkipAddition As Boolean

        iLastVertex = Region.GetUpperBound(0)
        ReDim SXArray(iLastVertex + 1)
        ReDim SXType(iLastVertex + 1)

        'First make a copy of VDSize
        VDSize1 = CType(VDSize.Clone(True), ROICircle)

        'Protect against illegal arguments
        If ThresholdType = ROIThresholdTypeEnum.PercentOfMax And ThresholdValue > 0 Then
            'First find the max value.  Cannot call GetMaxMinInRegion because we have already set the regioin in VDSize
            'Need to convert the threshold value into the same units as the measurement returns.  Simplest (and least accurate) method is to 
            'just increment the elements of the roi by one and call GetMaxMinInPolygon.  Then set the threshold to be a percent of that.
            GetMaxMinInPolygon(Region, VDSize, MaximumLv, MinimumLv, ROIThresholdTypeEnum.None, 0)
            ' The recursive call passes ROIThresholdTypeEnum.None, so it recurses only once and
            ' returns the unthresholded maximum. MaxLvVal is that maximum times ThresholdValue: a
            ' maximum of 200 and ThresholdValue 0.25 give 50. For any other type MaxLvVal stays 0.
            MaxLvVal = ThresholdValue * MaximumLv
        End If

        ' Centers are then given as a pixel column and row.
        VDSize1.LocationDistanceScale = DistanceScaleType.Pixels

        ' MinValue starts at Single.MaxValue so the first pixel replaces it. MaxValue starts at 0,
        ' so it never reports below 0.
        MaxValue = 0
        MinValue = Single.MaxValue

        'Find the bounding rectangle for the closed region
        MinX = Integer.MaxValue
        MaxX = Integer.MinValue
        MinY = Integer.MaxValue
        MaxY = Integer.MinValue

        For i = 0 To Region.GetUpperBound(0) - 1
            If Region(i).X > MaxX Then
                MaxX = Region(i).X
            End If

            If Region(i).X < MinX Then
                MinX = Region(i).X
            End If

            If Region(i).Y > MaxY Then
                MaxY = Region(i).Y
            End If

            If Region(i).Y < MinY Then
                MinY = Region(i).Y
            End If
        Next i

        'Ensure that the bounding rectangle is valid for this array
        MinX = Math.Max(MinX, 0)
        MinX = Math.Min(MinX, mTrisY.GetUpperBound(0))
        MaxX = Math.Max(MaxX, 0)
        MaxX = Math.Min(MaxX, mTrisY.GetUpperBound(0))
        MinY = Math.Max(MinY, 0)
        MinY = Math.Min(MinY, mTrisY.GetUpperBound(1))
        MaxY = Math.Max(MaxY, 0)
        MaxY = Math.Min(MaxY, mTrisY.GetUpperBound(1))

        'Scan from top of bounding rectangle to bottom finding all segments that fall within region
        For iScanCol = MinY To MaxY
            ' The row scan and span pairing here match GetCharacterColorInPolygon. A change to the
            ' pairing rules must be made in all three methods, or they will measure different
            ' pixels for the same Region.
            iSXCount = 0
            'Find all intersections for this pixel row with the image characteristic
            For iVertex = 0 To iLastVertex - 1
                Point1 = Region(iVertex)
                Point2 = Region(iVertex + 1)
                ICountCross = FriendFunctions.IntersectScanLine(iScanCol, Point1, Point2, FromX)
                If Not (ICountCross = 0) Then
                    If ICountCross = -1 Then   'The line segment 1 to 2 is collinear to the scanline so add both vertices
                        iSXCount += 1
                        SXArray(iSXCount) = Point1.X
                        SXType(iSXCount) = -1
                        ReDim Preserve SXArray(SXArray.GetUpperBound(0) + 1)
                        ReDim Preserve SXType(SXType.GetUpperBound(0) + 1)
                        iSXCount += 1
                        SXArray(iSXCount) = Point2.X
                        SXType(iSXCount) = -1
                    Else
                        'Don't take any point if Scanline didn't exist inside this profile side
                        'Special condition when scanline intersects with the ends of the side.
                        iSXCount += 1
                        SXArray(iSXCount) = FromX

                        If iScanCol = Point1.Y Then
                            If Point1.Y > Point2.Y Then     'If the scanline crosses the bottom vertex the count it for 1
                                SXType(iSXCount) = 1
                            Else
                                SXType(iSXCount) = 2
                            End If
                        ElseIf iScanCol = Point2.Y Then    'If the scanline crosses the bottom vertex the count it for 1
                            If Point2.Y > Point1.Y Then
                                SXType(iSXCount) = 1
                            Else
                                SXType(iSXCount) = 2      'The scanline is crossing the top vertex so count for 2
                            End If
                        Else
                            SXType(iSXCount) = 0
                        End If

                    End If
                End If
            Next

            'Sort these intersections in ascending order (by increasing X)
            Dim Y As Integer
            Dim J As Integer
            For Y = 2 To iSXCount
                TempX = SXArray(Y)
                TempType = SXType(Y)
                J = Y - 1

                Do While J > 0
                    If SXArray(J) <= TempX Then
                        Exit Do
                    End If

                    SXArray(J + 1) = SXArray(J)
                    SXType(J + 1) = SXType(J)
                    J = J - 1
                Loop

                SXArray(J + 1) = TempX
                SXType(J + 1) = TempType
            Next

            'Now traverse the sorted intersections so as to generate horizontal line segments
            'that fall well within the polygon (i.e., not shared with the polygon). These line
            'segments are interspersed with line segments that fall outside the polygon. The line
            'segments bounded by a shared point are inside the polygon.
            ' Start with the first pair of intersections...assume that the edges cross and don't share
            ' just do the +4 thing. Once you get +1 (ente o sale), you know that it is technically countable, but just need 
            ' to decide whether or not to count it. Just make right one if need to.  Use +3 test on remainder
            Y = 1
            SXMax = -1
            iSXRemaining = iSXCount

            Do While Y < iSXCount
                Select Case iSXRemaining
                    Case 2
                        'If there are only 2 points, then the scanline is going through collinear contiguous sides.  Therefore it is a segment with no endpoints shared with other segments
                        SXMin = SXArray(Y)
                        SXMax = SXArray(Y + 1)
                    Case 3
                        'If there are 3 spoints then the scanline is contiguous to 2 sides
                        SXMin = SXArray(Y)
                        SXMax = SXArray(Y + 2)
                        Y = Y + 1
                    Case 4
                        'With 4 Points in the scanline intersection array, the scanline can only be going through a shared point or a sharped side
                        SXMin = SXArray(Y)
                        SXMax = SXArray(Y + 1)
                        If ((SXMin = SXMax) And (((SXType(Y) + SXType(Y + 1) = 3) Or (SXType(Y) = -1) Or (SXType(Y + 1) = -1))) Xor (SXMax = SXArray(Y + 2))) Then
                            Y = Y + 2
                            SXMax = SXArray(Y + 1)
                        End If
                    Case Else

                        'Determine if we have a condition where we have shared sides or shared vertices
                        SXMin = SXArray(Y)
                        SXMax = SXArray(Y + 1)
                        If (SXMin = SXMax) And ((SXType(Y) + SXType(Y + 1)) = 3) Then
                            'We have 1 common segment that shares two vertices packed into 1 side.  Therefore not an intersection and just skip for the next
                            Y = Y + 1
                            SXMax = SXArray(Y + 1)
                        ElseIf (SXMin = SXMax) And ((SXType(Y) = -1) Or (SXType(Y + 1) = -1)) Then

                            'We now have a situation where we have a shared vertex, however the line also makes a turn before coming back in the polygon
                            'this is a complicated case because sometimes there can be a share point with a conidition where it actually becomes a looped back sides making it a contour and nor a measurable boundary
                            'In this case we need to identify these conditions

                            'However, if the polygon makes a hard turn in the inside of the polygon, either left, right or center in the Inside part of the polygon
                            'then this becomes a common pixel towards all the sides serve and Epsilon can't make the difference
                            'Therefore, this condition can't be explored and it has to be dropped from the table.
                            Dim iValue As Integer = 0  'Let's note that only seeding point can determine if at that point.
                            If SXType(Y) <> -1 Then
                                iValue = SXType(Y)
                            End If
                            If SXType(Y + 1) <> -1 Then
                                iValue = SXType(Y + 1)
                            End If
                            Y = Y + 1
                            'If nothing was found we should try different basis

                            While SXType(Y + 1) <> -1
                                Y = Y + 1
                            End While

                            'Let's try different basis
                            SXMax = SXArray(Y + 1)
                            If (SXMax = SXArray(Y + 2)) And (SXType(Y + 2) = iValue) Then
                                Y = Y + 1
                                SXMax = SXArray(Y + 1)
                            End If
                        End If

                        'Alright if the nex intersection has no shared points then there is no adjacency with the image characteristic
                        If SXMax = SXArray(Y + 2) Then

                            'Check if not all segments are pointed to the same side
                            If SXType(Y + 1) + SXType(Y + 2) = 3 Then
                                'This indicates that we have shared sides, and therefore we don't have an intersection or have to count it
                                Y += 1
                                SXMax = SXArray(Y + 1)

                            End If
                        End If

                        If SXMax = SXArray(Y + 2) Then
                            If SXType(Y + 1) + SXType(Y + 2) <> 3 Then
                                'Now we have a condition where the segment passes by the middle then one we choose which was the min to add to our lumens calculation
                                'We choose -1 to avoid making a double addition to the lumens calculation
                                SXMax -= 1
                            End If
                        End If
                End Select

                'Now for each segment found, if within the area of the polygon, loop through pixels along the segment while looking in all levels
                If SXMin <= mTrisY.GetUpperBound(0) And SXMax >= 0 Then
                    If SXMin < 0 Then
                        SXMin = 0
                    End If

                    If SXMax > mTrisY.GetUpperBound(0) Then
                        SXMax = mTrisY.GetUpperBound(0)
                    End If

                    For iP = SXMin To SXMax
                        flagSkipAddition = False
                        'We are going to use a temporary ROIOverdrawScaleSize that does comprise only one pixel.
                        'assume VDScaleColumns and Rows are the same for all orientations and sides
                        VDSize1.Center(Me) = New PointF(CSng(iP), CSng(iScanCol))
                        VDColor = Nothing

                        If ThresholdValue = 0 Then
                            VDColor = VDSize1.GetColor(Me)
                        Else
                            Select Case ThresholdType
                                Case ROIThresholdTypeEnum.None
                                    VDColor = VDSize1.GetColor(Me)
                                Case ROIThresholdTypeEnum.Absolute
                                    If ThresholdValue = 0 Then
                                        VDColor = VDSize1.GetThresholdedColor(Me, 0, False)   'This is required if it is being thresholded to 0
                                    Else
                                        ' Absolute: a pixel whose maximum at this center is below
                                        ' ThresholdValue is left out. Otherwise the threshold goes
                                        ' to GetThresholdedColor as a fraction of that maximum,
                                        ' e.g. ThresholdValue 50 with MaxLv 200 gives 0.25.
                                        VDSize1.GetMaxMinInRegion(Me, New ROICircle(DistanceScaleType.Pixels, 0), MaxLv, DummyMinLv, ROIThresholdTypeEnum.None, 0)
                                        If MaxLv < ThresholdValue Then
                                            flagSkipAddition = True
                                        Else
                                            If MaxLv = 0 Then
                                                ThresholdValue1 = 0
                                            Else
                                                ThresholdValue1 = ThresholdValue / MaxLv
                                            End If
                                            VDColor = VDSize1.GetThresholdedColor(Me, ThresholdValue1, False)
                                        End If
                                    End If
                                Case ROIThresholdTypeEnum.PercentOfMax
                                    'Threshold along the perimeter of this pixel of the max for the region
                                    VDSize1.GetMaxMinInRegion(Me, New ROICircle(DistanceScaleType.Pixels, 0), MaxLv, DummyMinLv, ROIThresholdTypeEnum.None, 0)
                                    ' PercentOfMax: pixels whose maximum is below MaxLvVal are
                                    ' left out; the rest pass MaxLvVal / MaxLv to
                                    ' GetThresholdedColor as the fraction.
                                    If MaxLv < MaxLvVal Then
                                        flagSkipAddition = True
                                    Else
                                        ThresholdValue1 = MaxLvVal / MaxLv
                                        VDColor = VDSize1.GetThresholdedColor(Me, ThresholdValue1, False)
                                    End If
                                Case Else
                                    VDColor = VDSize1.GetColor(Me)
                            End Select
                        End If

                        ' Skipped pixels change neither output.
                        If Not flagSkipAddition Then
                            If VDColor.Lv > MaxValue Then
                                MaxValue = VDColor.Lv
                            End If
                            If VDColor.Lv < MinValue Then
                                MinValue = VDColor.Lv
                            End If
                        End If
                    Next
                End If

                Y = Y + 2
                iSXRemaining = iSXCount - Y + 1
            Loop
        Next

        ' If no pixel lowered MinValue it takes MaxValue, so a region with no contributing pixel
        ' reads 0 for both.
        If MinValue = Single.MaxValue Then
            MinValue = MaxValue
        End If

    End Sub

    ''' <summary>
    ''' Computes the sample standard deviation of Lv with VDSize centered on each pixel of Region.
    ''' VDValuesList is replaced by a new list holding every value used, in scan order.
    ''' </summary>
    Friend Overrides Sub GetStdDevInPolygon(Region() As Point, VDSize As ROICircle, ByRef StdDevValue As Single, ByRef VDValuesList As Generic.List(Of Single), Optional ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ThresholdValue As Single = 0)
        'over the overall bounding rectangle, search for any scan line segment that falls within the irregular region
        Dim SXArray() As Integer
        Dim SXType() As Integer
        Dim Point1 As Point
        Dim Point2 As Point
        Dim i As Integer
        Dim iSXCount As Integer
        Dim iSXRemaining As Integer
        Dim iLastVertex As Integer
        Dim ICountCross As Integer
        Dim MinX As Integer
        Dim MaxX As Integer
        Dim MinY As Integer
        Dim MaxY As Integer
        Dim iVertex As Integer
        Dim SXMin As Integer
        Dim SXMax As Integer
        Dim FromX As Integer
        Dim TempX As Integer
        Dim TempType As Integer
        Dim iScanCol As Integer
        Dim iP As Integer
        Dim VDSize1 As ROICircle
        Dim MaximumLv As Single
        Dim MinValue As Short
        Dim VDColor As CIEColor

        iLastVertex = Region.GetUpperBound(0)
        ReDim SXArray(iLastVertex + 1)
        ReDim SXType(iLastVertex + 1)

        'First make a copy of VDSize
        VDSize1 = CType(VDSize.Clone(True), ROICircle)

        'Protect against illegal arguments
        If ThresholdType = ROIThresholdTypeEnum.PercentOfMax Then
            ' For PercentOfMax the maximum comes from raw mTrisY values and is scaled by
            ' TrisScaleFactor where it is used. For other types MaximumLv stays 0.
            MaximumLv = FriendFunctions.GetMaxValueInPolygon(mTrisY, Region, MinValue)
        End If

        VDSize1.LocationDistanceScale = DistanceScaleType.Pixels

        Dim Count As Integer = 0
        Dim Mean As Double = 0.0
        Dim M2 As Double = 0.0
        Dim Delta As Double = 0.0
        VDValuesList = New Generic.List(Of Single)

        'Find the bounding rectangle for the closed region
        MinX = Integer.MaxValue
        MaxX = Integer.MinValue
        MinY = Integer.MaxValue
        MaxY = Integer.MinValue

        For i = 0 To Region.GetUpperBound(0) - 1
            If Region(i).X > MaxX Then
                MaxX = Region(i).X
            End If

            If Region(i).X < MinX Then
                MinX = Region(i).X
            End If

            If Region(i).Y > MaxY Then
                MaxY = Region(i).Y
            End If

            If Region(i).Y < MinY Then
                MinY = Region(i).Y
            End If
        Next i

        'Ensure that the bounding rectangle is valid for this array
        MinX = Math.Max(MinX, 0)
        MinX = Math.Min(MinX, mTrisY.GetUpperBound(0))
        MaxX = Math.Max(MaxX, 0)
        MaxX = Math.Min(MaxX, mTrisY.GetUpperBound(0))
        MinY = Math.Max(MinY, 0)
        MinY = Math.Min(MinY, mTrisY.GetUpperBound(1))
        MaxY = Math.Max(MaxY, 0)
        MaxY = Math.Min(MaxY, mTrisY.GetUpperBound(1))

        'Scan from top of bounding rectangle to bottom finding all segments that fall within region
        For iScanCol = MinY To MaxY
            iSXCount = 0

            'Find all intersections for this pixel row with the image characteristic
            For iVertex = 0 To iLastVertex - 1
                Point1 = Region(iVertex)
                Point2 = Region(iVertex + 1)
                ICountCross = FriendFunctions.IntersectScanLine(iScanCol, Point1, Point2, FromX)
                If Not (ICountCross = 0) Then
                    If ICountCross = -1 Then   'The line segment 1 to 2 is collinear to the scanline so add both vertices
                        iSXCount += 1
                        SXArray(iSXCount) = Point1.X
                        SXType(iSXCount) = -1
                        ReDim Preserve SXArray(SXArray.GetUpperBound(0) + 1)
                        ReDim Preserve SXType(SXType.GetUpperBound(0) + 1)
                        iSXCount += 1
                        SXArray(iSXCount) = Point2.X
                        SXType(iSXCount) = -1
                    Else
                        'Don't take any point if Scanline didn't exist inside this profile side
                        'Special condition when scanline intersects with the ends of the side.
                        iSXCount += 1
                        SXArray(iSXCount) = FromX

                        If iScanCol = Point1.Y Then
                            If Point1.Y > Point2.Y Then     'If the scanline crosses the bottom vertex the count it for 1
                                SXType(iSXCount) = 1
                            Else
                                SXType(iSXCount) = 2
                            End If
                        ElseIf iScanCol = Point2.Y Then    'If the scanline crosses the bottom vertex the count it for 1
                            If Point2.Y > Point1.Y Then
                                SXType(iSXCount) = 1
                            Else
                                SXType(iSXCount) = 2      'The scanline is crossing the top vertex so count for 2
                            End If
                        Else
                            SXType(iSXCount) = 0
                        End If

                    End If
                End If
            Next

            'Sort these intersections in ascending order (by increasing X)
            Dim Y As Integer
            Dim J As Integer
            For Y = 2 To iSXCount
                TempX = SXArray(Y)
                TempType = SXType(Y)
                J = Y - 1

                Do While J > 0
                    If SXArray(J) <= TempX Then
                        Exit Do
                    End If

                    SXArray(J + 1) = SXArray(J)
                    SXType(J + 1) = SXType(J)
                    J = J - 1
                Loop

                SXArray(J + 1) = TempX
                SXType(J + 1) = TempType
            Next

            'Now traverse the sorted intersections so as to generate horizontal line segments
            'that fall well within the polygon (i.e., not shared with the polygon). These line
            'segments are interspersed with line segments that fall outside the polygon. The line
            'segments bounded by a shared point are inside the polygon.
            ' Start with the first pair of intersections...assume that the edges cross and don't share
            ' just do the +4 thing. Once you get +1 (ente o sale), you know that it is technically countable, but just need 
            ' to decide whether or not to count it. Just make right one if need to.  Use +3 test on remainder
            Y = 1
            SXMax = -1
            iSXRemaining = iSXCount

            Do While Y < iSXCount
                Select Case iSXRemaining
                    Case 2
                        'If there are only 2 points, then the scanline is going through collinear contiguous sides.  Therefore it is a segment with no endpoints shared with other segments
                        SXMin = SXArray(Y)
                        SXMax = SXArray(Y + 1)
                    Case 3
                        'If there are 3 spoints then the scanline is contiguous to 2 sides
                        SXMin = SXArray(Y)
                        SXMax = SXArray(Y + 2)
                        Y = Y + 1
                    Case 4
                        'With 4 Points in the scanline intersection array, the scanline can only be going through a shared point or a sharped side
                        SXMin = SXArray(Y)
                        SXMax = SXArray(Y + 1)
                        If ((SXMin = SXMax) And (((SXType(Y) + SXType(Y + 1) = 3) Or (SXType(Y) = -1) Or (SXType(Y + 1) = -1))) Xor (SXMax = SXArray(Y + 2))) Then
                            Y = Y + 2
                            SXMax = SXArray(Y + 1)
                        End If
                    Case Else

                        'Determine if we have a condition where we have shared sides or shared vertices
                        SXMin = SXArray(Y)
                        SXMax = SXArray(Y + 1)
                        If (SXMin = SXMax) And ((SXType(Y) + SXType(Y + 1)) = 3) Then
                            'We have 1 common segment that shares two vertices packed into 1 side.  Therefore not an intersection and just skip for the next
                            Y = Y + 1
                            SXMax = SXArray(Y + 1)
                        ElseIf (SXMin = SXMax) And ((SXType(Y) = -1) Or (SXType(Y + 1) = -1)) Then

                            'We now have a situation where we have a shared vertex, however the line also makes a turn before coming back in the polygon
                            'this is a complicated case because sometimes there can be a share point with a conidition where it actually becomes a looped back sides making it a contour and nor a measurable boundary
                            'In this case we need to identify these conditions

                            'However, if the polygon makes a hard turn in the inside of the polygon, either left, right or center in the Inside part of the polygon
                            'then this becomes a common pixel towards all the sides serve and Epsilon can't make the difference
                            'Therefore, this condition can't be explored and it has to be dropped from the table.
                            Dim iValue As Integer = 0  'Let's note that only seeding point can determine if at that point.
                            If SXType(Y) <> -1 Then
                                iValue = SXType(Y)
                            End If
                            If SXType(Y + 1) <> -1 Then
                                iValue = SXType(Y + 1)
                            End If
                            Y = Y + 1
                            'If nothing was found we should try different basis

                            While SXType(Y + 1) <> -1
                                Y = Y + 1
                            End While

                            'Let's try different basis
                            SXMax = SXArray(Y + 1)
                            If (SXMax = SXArray(Y + 2)) And (SXType(Y + 2) = iValue) Then
                                Y = Y + 1
                                SXMax = SXArray(Y + 1)
                            End If
                        End If

                        'Alright if the nex intersection has no shared points then there is no adjacency with the image characteristic
                        If SXMax = SXArray(Y + 2) Then

                            'Check if not all segments are pointed to the same side
                            If SXType(Y + 1) + SXType(Y + 2) = 3 Then
                                'This indicates that we have shared sides, and therefore we don't have an intersection or have to count it
                                Y += 1
                                SXMax = SXArray(Y + 1)

                            End If
                        End If

                        If SXMax = SXArray(Y + 2) Then
                            If SXType(Y + 1) + SXType(Y + 2) <> 3 Then
                                'Now we have a condition where the segment passes by the middle then one we choose which was the min to add to our lumens calculation
                                'We choose -1 to avoid making a double addition to the lumens calculation
                                SXMax -= 1
                            End If
                        End If
                End Select

                'Now for each segment found, if within the area of the polygon, loop through pixels along the segment while looking in all levels
                If SXMin <= mTrisY.GetUpperBound(0) And SXMax >= 0 Then
                    If SXMin < 0 Then
                        SXMin = 0
                    End If
                    If SXMax > mTrisY.GetUpperBound(0) Then
                        SXMax = mTrisY.GetUpperBound(0)
                    End If
                    ' Each pixel reuses VDSize1 by moving its center; the Pixels scale set above
                    ' lets the center be given as column and row.
                    For iP = SXMin To SXMax
                        'We are going to use a temporary ROIOverdrawScaleSize that does comprise only one pixel.
                        'assume VDScaleColumns and Rows are the same for all orientations and sides
                        VDSize1.Center(Me) = New PointF(CSng(iP), CSng(iScanCol))

                        'Now get the color at this center
                        Select Case ThresholdType
                            Case ROIThresholdTypeEnum.None
                                VDColor = VDSize1.GetColor(Me)
                            Case ROIThresholdTypeEnum.Absolute
                                If ThresholdValue = 0 Then
                                    VDColor = VDSize1.GetThresholdedColor(Me, 0, False)  'This is required if it is being thresholded to 0
                                Else
                                    VDColor = VDSize1.GetThresholdedColor(Me, ThresholdValue, True)
                                End If
                            Case ROIThresholdTypeEnum.PercentOfMax
                                ' The cutoff is the raw mTrisY maximum times TrisScaleFactor times
                                ' ThresholdValue. A raw maximum of 4000 with factor 0.01 and
                                ' ThresholdValue 0.5 gives 20.
                                VDColor = VDSize1.GetThresholdedColor(Me, MaximumLv * TrisScaleFactor * ThresholdValue, True)
                            Case Else
                                VDColor = VDSize1.GetColor(Me)
                        End Select

                        'To perform stdDev on luminance values greater than 0 when 
                        'threadholding is enabled
                        If VDColor.Lv = 0 AndAlso ThresholdType <> ROIThresholdTypeEnum.None AndAlso ThresholdValue <> 0 Then
                            ' With thresholding active, a zero Lv is kept out of both the
                            ' statistic and the list, including pixels that are zero in the data
                            ' itself.
                            Continue For
                        End If

                        ' Welford's running update: Mean and M2 change with each value, without
                        ' keeping a sum of squares. Values 2, 4 and 6 give Mean 4 and M2 8, so the
                        ' deviation is sqrt(8 / 2) = 2.
                        Count += 1
                        Delta = VDColor.Lv - Mean
                        Mean += Delta / Count
                        M2 += Delta * (VDColor.Lv - Mean)
                        VDValuesList.Add(VDColor.Lv)
                    Next
                End If

                Y = Y + 2
                iSXRemaining = iSXCount - Y + 1
            Loop
        Next

        ' Fewer than two values give 0 instead of a division by zero; dividing by Count - 1 makes
        ' this the sample deviation.
        If Count <= 1 Then
            StdDevValue = 0
        Else
            StdDevValue = CSng(Math.Sqrt(M2 / (Count - 1)))
        End If

    End Sub

    ''' <summary>
    ''' This function returns the average color reading for the whole image
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetAverageColor() As CIEColor
        Dim XVal As Single = 0
        Dim YVal As Single = 0
        Dim ZVal As Single = 0

        'now calculate the color average using the average lumen and X,Y,Z values
        Dim CalcRect As Rectangle
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer

        Left = 0
        Right = mTrisY.GetUpperBound(0)
        Top = 0
        Bottom = mTrisY.GetUpperBound(1)

        'Calculate the rect that is within the image but also within the ROI
        CalcRect = New Rectangle(Left, Top, Right - Left, Bottom - Top)

        'Get the avg lumen value from the bound luminance png for the region that is also within the specified ROI
        YVal = UnSafe.GetBlockAvg(mTrisY, CalcRect, False)
        ' X and Z stay 0 unless mContent is TriStimulus.
        If mContent = MeasurementContentType.TriStimulus Then
            XVal = UnSafe.GetBlockAvg(mTrisX, CalcRect, False)
            ZVal = UnSafe.GetBlockAvg(mTrisZ, CalcRect, False)
        End If


        Dim PhotometricConversionFactor As Single

        'Apply the PhysicsConversionFactor
        PhotometricConversionFactor = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)

        'Depending on mPhotometricUnit call the proper function to convert to physics units
        Return New CIEColor(XVal * mTrisScaleFactor * PhotometricConversionFactor, YVal * mTrisScaleFactor * PhotometricConversionFactor, ZVal * mTrisScaleFactor * PhotometricConversionFactor)

    End Function

    ''' <summary>
    ''' Rotates each channel by RotationAngleDeg around CenterOfRotation and stores the resulting
    ''' center.
    ''' </summary>
    Public Overrides Sub Rotate(RotationAngleDeg As Single, CenterOfRotation As Point)
        Dim PUnSafe As New PointF(CenterOfRotation.X, CenterOfRotation.Y)

        'Rotate all luminance arrays
        mTrisY = ImageProcessUnSafe.RotateImage(mTrisY, RotationAngleDeg, PUnSafe)
        If mContent = MeasurementContentType.TriStimulus Then
            ' PUnSafe is rebuilt from CenterOfRotation before each call, so each channel turns
            ' about the same point whatever the previous call left in it.
            PUnSafe = New PointF(CenterOfRotation.X, CenterOfRotation.Y)
            mTrisX = ImageProcessUnSafe.RotateImage(mTrisX, RotationAngleDeg, PUnSafe)
            PUnSafe = New PointF(CenterOfRotation.X, CenterOfRotation.Y)
            mTrisZ = ImageProcessUnSafe.RotateImage(mTrisZ, RotationAngleDeg, PUnSafe)
        End If
        ' The stored center is taken from PUnSafe after the last rotation call.
        mCenterCol = CInt(PUnSafe.X)
        mCenterRow = CInt(PUnSafe.Y)

    End Sub

    Public Overrides Sub Crop(Rect As Rectangle)
        FriendFunctions.CropArrayShort(mTrisY, Rect)
        If mContent = MeasurementContentType.TriStimulus Then
            FriendFunctions.CropArrayShort(mTrisX, Rect)
            FriendFunctions.CropArrayShort(mTrisZ, Rect)
        End If
        ' The center moves by the crop origin: a center at (100, 80) with Rect at (30, 20) becomes
        ' (70, 60). It can go negative if it lies left of or above Rect.
        mCenterCol -= Rect.X
        mCenterRow -= Rect.Y
    End Sub

    ''' <summary>
    ''' Searches one channel block by block (raw counts, before TrisScaleFactor); an empty SearchArea searches the whole image.
    ''' </summary>
    Public Overrides Sub FindMinMax(ByVal TristimlusIndex As TristimlusType, ByVal IntegrationBlockSize As Size, ByVal SearchArea As Rectangle,
                                    ByRef MaxValue As Single, ByRef MaxLocation As Point, ByRef MinValue As Single, ByRef MinLocation As Point)
        ImageProcess.FindMinMaxInRegion(Me, TristimlusIndex, IntegrationBlockSize, SearchArea, MinValue, MaxValue, MinLocation, MaxLocation)
    End Sub
    ''' <summary>
    ''' This function crops a roi from the measurement
    ''' </summary>
    ''' <param name="Rect"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CropOut(Rect As Rectangle) As Measurement
        ' Meas starts from the base members of Me; only its arrays and center are set here, and
        ' none of Me's fields are reassigned.
        Dim Meas As Measurement = CloneBase()
        CloneBaseMembers(Meas, Me)

        'First make sure the global array exists
        If Not (mTrisY Is Nothing) Then
            ' Without mTrisY, no arrays are assigned to Meas.
            Meas.mTrisY = FriendFunctions.CropOutArrayShort(mTrisY, Rect)
            If mContent = MeasurementContentType.TriStimulus Then
                Meas.mTrisX = FriendFunctions.CropOutArrayShort(mTrisX, Rect)
                Meas.mTrisZ = FriendFunctions.CropOutArrayShort(mTrisZ, Rect)
            End If
        End If

        ' The center shifts by the crop origin even when no arrays were cropped.
        Meas.mCenterCol = mCenterCol - Rect.X
        Meas.mCenterRow = mCenterRow - Rect.Y

        Return Meas
    End Function

End Class
