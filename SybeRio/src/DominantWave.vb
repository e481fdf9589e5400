''' <summary>
''' Finds the dominant wavelength, in nanometres, of a chromaticity point (Cx, Cy). It draws a
''' straight line through the fixed point (1/3, 1/3) and the sample, then picks the table entry
''' lying closest to that line. A shared constructor sizes DomWavelengthArray to 330 rows and fills
''' it once, before ComputeDomWavelength can read it. The function splits the table at index 175:
''' samples with Cx below one third are matched against entries 0–175, and all others against
''' entries 175–329. The shared table is the only state, and every call reads it.
''' </summary>
Friend Class DominantWave

    '******************************************************
    '* Description: 	Comutes the dominant wavelength between 380 and 780 nm
    '* Inputs: 			Cx and Cy values. Note: use the input illuminant source National Institute of Standards and Technology (NIST).
    '*                  by computing the COlor Rendering Index.
    '* Returns:		    DomWavelength
    '* Error Name(s):   
    '* Date:			10/19/05
    '* Modification History: 11/05/15 Check for input illuminant (chromaticity point with Cx = Cy = 0.33) to avoid infinite slope.  
    '*                              TFS-1926 out of range DomWavelength test failures.
    '******************************************************
    Friend Shared Function ComputeDomWavelength(ByVal Cx As Single, ByVal Cy As Single) As Integer

        ' This is the fixed end of every line, held as Single. Every fitted line passes through
        ' this point. The early return below compares Cx against this exact Single value, not
        ' against the 0.33333 stored in the table.
        Dim IllumCx As Single = 1 / 3
        Dim IllumCy As Single = 1 / 3
        ' Slope and Intercept describe the line y = Slope × x + Intercept, which runs through the
        ' sample and through (1/3, 1/3). Every table entry is scored against this line.
        Dim Slope As Single
        Dim Intercept As Single
        Dim DominantWavelength As Integer
        ' These working arrays are sized to match the table by the ReDim below. Only the half that
        ' the chosen branch scans gets written; the other entries stay zero and are never read.
        Dim YValue() As Single
        Dim YError() As Single
        ' MinError starts at Single.MaxValue, so the first finite error always replaces it.
        ' MinCount holds the index of the best entry found so far and starts at 0.
        Dim MinError As Single
        Dim MinCount As Integer

        ' A sample whose Cx equals one third in Single precision lies on the vertical through the
        ' fixed point, and the slope below would divide by zero. The function therefore returns 0
        ' at once, whatever Cy is. A Cx that differs from one third by even a little passes this
        ' test and gives a very steep but finite slope.
        If (IllumCx = Cx) Then
            Return 0
        End If

        ' Example: the sample (0.2, 0.1) gives (0.33333 − 0.1) / (0.33333 − 0.2) = 0.23333 /
        ' 0.13333 ≈ 1.75. A sample with Cy equal to one third gives slope 0, a horizontal line. In
        ' that case every line height is one third and the error reduces to |table Cy − 1/3|.
        Slope = (IllumCy - Cy) / (IllumCx - Cx)
        ' The intercept is chosen so that the line passes through (1/3, 1/3). For the (0.2, 0.1)
        ' example it is 0.33333 − 1.75 × 0.33333 ≈ −0.25, so the line is y = 1.75x − 0.25.
        Intercept = IllumCy - Slope * IllumCx

        ' The upper bound 329 matches DomWavelengthArray, so both loops can index the table and
        ' these arrays with the same Index. The arrays are new on each call, so calls share no
        ' working state.
        ReDim YValue(329)
        ReDim YError(329)
        MinError = System.Single.MaxValue

        'recieves and '3 values that define a line, then computes the CIEx,y values for that line.
        If Cx < IllumCx Then
            ' Entries 0–175 are exactly the rows whose Cx is at most 0.33333, so this branch only
            ' considers points on the sample's side of the vertical through (1/3, 1/3). The
            ' table's row order enforces that split, not a Cx test, so changing the order or size
            ' of the table moves the split.
            For Index As Integer = 0 To 175
                ' This is the height of the fitted line at this table entry's Cx, to be compared
                ' with the entry's own Cy.
                YValue(Index) = Slope * DomWavelengthArray(Index).Cx + Intercept
                ' The error is the vertical gap between the table point and the line, not the
                ' perpendicular distance. For the (0.2, 0.1) example, entry 72 (452 nm, Cx
                ' 0.15436) gives a line height of 0.02013 against Cy 0.0197, an error of about
                ' 0.00043. Its neighbours 71 and 73 give about 0.0034 and 0.0025, so 452 is
                ' returned.
                YError(Index) = Math.Abs(DomWavelengthArray(Index).Cy - YValue(Index))
                ' Every index this loop produces meets this bound, so each scanned entry reaches
                ' the comparison.
                If Index <= 175 Then        'for the left side of the chart.
                    ' Strict less-than keeps the earliest index when two errors tie, because the
                    ' loop counts upward.
                    If YError(Index) < MinError Then
                        MinError = YError(Index)
                        MinCount = Index
                    End If
                End If
            Next
        Else
            ' This branch runs when Cx is above one third, since equality has already returned.
            ' Entries 175–329 all have Cx of at least 0.33333, and entry 175 belongs to both
            ' ranges. Example: the sample (0.5, 0.4) gives slope (0.33333 − 0.4) / (0.33333 − 0.5)
            ' = 0.4 and intercept 0.33333 − 0.4 × 0.33333 = 0.2, so the line is y = 0.4x + 0.2.
            For Index As Integer = 175 To 329
                YValue(Index) = Slope * DomWavelengthArray(Index).Cx + Intercept
                ' With the (0.5, 0.4) line, entry 210 (589 nm, Cx 0.56912) has a line height of
                ' 0.42765 against Cy 0.43024, an error of about 0.0026. Its neighbours 209 and 211
                ' give about 0.011 and 0.0059, so 589 is returned.
                YError(Index) = Math.Abs(DomWavelengthArray(Index).Cy - YValue(Index))
                ' Every index this loop produces meets this bound, so each scanned entry is
                ' compared.
                If Index >= 175 Then
                    ' Ties keep the lower index. This decides the flat tail of the table, where
                    ' entries 313–329 share one point: if that point wins, entry 313 and its 700
                    ' nm are returned.
                    If YError(Index) < MinError Then
                        MinError = YError(Index)
                        MinCount = Index
                    End If
                End If
            Next
        End If
        ' MinCount stays at its starting value of 0 only if no error fell below Single.MaxValue;
        ' entry 0's 380 nm is then returned, even from the right branch. If entry 175 wins, its
        ' stored wavelength of 0 is returned, the same value as the vertical-line case.
        DominantWavelength = DomWavelengthArray(MinCount).Wavelength

        ' The result is a whole number of nanometres taken straight from the chosen row, with no
        ' interpolation between neighbouring rows.
        Return DominantWavelength

    End Function

    '******************************************************
    '* Description:     Compuites the array used in getting the dominant wavelength
    '* Inputs:          none
    '* Returns:         none
    '* Error Name(s):   
    '* Date:            10/18/05
    '* Modification History: 10/19/05 - corrected values was too many digits for precision.
    '******************************************************
    Private Shared Sub InitializeTempArray()
        ' Int16 covers the indices 0–329. The array must already be sized to 330 elements; the
        ' shared constructor does that ReDim before calling this method.
        Dim Index As Int16 = 0
        ' Entries 0–174 run one nanometre apart, from 380 to 554 nm, with index = wavelength −
        ' 380. Cx falls with every row from here to entry 125, so this half of the table is not
        ' sorted by Cx. The search scores every row, so it does not need that order.
        Index = 0 : DomWavelengthArray(Index).Wavelength = 380 : DomWavelengthArray(Index).Cx = 0.1741 : DomWavelengthArray(Index).Cy = 0.005
        Index = 1 : DomWavelengthArray(Index).Wavelength = 381 : DomWavelengthArray(Index).Cx = 0.17408 : DomWavelengthArray(Index).Cy = 0.005
        Index = 2 : DomWavelengthArray(Index).Wavelength = 382 : DomWavelengthArray(Index).Cx = 0.17406 : DomWavelengthArray(Index).Cy = 0.005
        Index = 3 : DomWavelengthArray(Index).Wavelength = 383 : DomWavelengthArray(Index).Cx = 0.17404 : DomWavelengthArray(Index).Cy = 0.005
        Index = 4 : DomWavelengthArray(Index).Wavelength = 384 : DomWavelengthArray(Index).Cx = 0.17402 : DomWavelengthArray(Index).Cy = 0.005
        ' Rows at whole multiples of 5 nm anchor each group, and the four rows between two anchors
        ' change by equal steps. Here Cx moves by −0.00002 per row, from 0.1741 down to 0.174.
        Index = 5 : DomWavelengthArray(Index).Wavelength = 385 : DomWavelengthArray(Index).Cx = 0.174 : DomWavelengthArray(Index).Cy = 0.005
        ' Step sizes differ from group to group: from 386 to 390 nm, Cx moves by −0.00004 and Cy
        ' by −0.00002 per row.
        Index = 6 : DomWavelengthArray(Index).Wavelength = 386 : DomWavelengthArray(Index).Cx = 0.17396 : DomWavelengthArray(Index).Cy = 0.00498
        Index = 7 : DomWavelengthArray(Index).Wavelength = 387 : DomWavelengthArray(Index).Cx = 0.17392 : DomWavelengthArray(Index).Cy = 0.00496
        Index = 8 : DomWavelengthArray(Index).Wavelength = 388 : DomWavelengthArray(Index).Cx = 0.17388 : DomWavelengthArray(Index).Cy = 0.00494
        Index = 9 : DomWavelengthArray(Index).Wavelength = 389 : DomWavelengthArray(Index).Cx = 0.17384 : DomWavelengthArray(Index).Cy = 0.00492
        Index = 10 : DomWavelengthArray(Index).Wavelength = 390 : DomWavelengthArray(Index).Cx = 0.1738 : DomWavelengthArray(Index).Cy = 0.0049
        Index = 11 : DomWavelengthArray(Index).Wavelength = 391 : DomWavelengthArray(Index).Cx = 0.17376 : DomWavelengthArray(Index).Cy = 0.0049
        Index = 12 : DomWavelengthArray(Index).Wavelength = 392 : DomWavelengthArray(Index).Cx = 0.17372 : DomWavelengthArray(Index).Cy = 0.0049
        Index = 13 : DomWavelengthArray(Index).Wavelength = 393 : DomWavelengthArray(Index).Cx = 0.17368 : DomWavelengthArray(Index).Cy = 0.0049
        Index = 14 : DomWavelengthArray(Index).Wavelength = 394 : DomWavelengthArray(Index).Cx = 0.17364 : DomWavelengthArray(Index).Cy = 0.0049
        Index = 15 : DomWavelengthArray(Index).Wavelength = 395 : DomWavelengthArray(Index).Cx = 0.1736 : DomWavelengthArray(Index).Cy = 0.0049
        Index = 16 : DomWavelengthArray(Index).Wavelength = 396 : DomWavelengthArray(Index).Cx = 0.17354 : DomWavelengthArray(Index).Cy = 0.00488
        Index = 17 : DomWavelengthArray(Index).Wavelength = 397 : DomWavelengthArray(Index).Cx = 0.17348 : DomWavelengthArray(Index).Cy = 0.00486
        Index = 18 : DomWavelengthArray(Index).Wavelength = 398 : DomWavelengthArray(Index).Cx = 0.17342 : DomWavelengthArray(Index).Cy = 0.00484
        Index = 19 : DomWavelengthArray(Index).Wavelength = 399 : DomWavelengthArray(Index).Cx = 0.17336 : DomWavelengthArray(Index).Cy = 0.00482
        ' Cy reaches its lowest value, 0.0048, at 400 nm and keeps it through 415 nm (entries
        ' 20–35). For a horizontal line at that height, all these rows would score the same error
        ' and the lowest index would win.
        Index = 20 : DomWavelengthArray(Index).Wavelength = 400 : DomWavelengthArray(Index).Cx = 0.1733 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 21 : DomWavelengthArray(Index).Wavelength = 401 : DomWavelengthArray(Index).Cx = 0.17324 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 22 : DomWavelengthArray(Index).Wavelength = 402 : DomWavelengthArray(Index).Cx = 0.17318 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 23 : DomWavelengthArray(Index).Wavelength = 403 : DomWavelengthArray(Index).Cx = 0.17312 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 24 : DomWavelengthArray(Index).Wavelength = 404 : DomWavelengthArray(Index).Cx = 0.17306 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 25 : DomWavelengthArray(Index).Wavelength = 405 : DomWavelengthArray(Index).Cx = 0.173 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 26 : DomWavelengthArray(Index).Wavelength = 406 : DomWavelengthArray(Index).Cx = 0.17292 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 27 : DomWavelengthArray(Index).Wavelength = 407 : DomWavelengthArray(Index).Cx = 0.17284 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 28 : DomWavelengthArray(Index).Wavelength = 408 : DomWavelengthArray(Index).Cx = 0.17276 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 29 : DomWavelengthArray(Index).Wavelength = 409 : DomWavelengthArray(Index).Cx = 0.17268 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 30 : DomWavelengthArray(Index).Wavelength = 410 : DomWavelengthArray(Index).Cx = 0.1726 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 31 : DomWavelengthArray(Index).Wavelength = 411 : DomWavelengthArray(Index).Cx = 0.1725 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 32 : DomWavelengthArray(Index).Wavelength = 412 : DomWavelengthArray(Index).Cx = 0.1724 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 33 : DomWavelengthArray(Index).Wavelength = 413 : DomWavelengthArray(Index).Cx = 0.1723 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 34 : DomWavelengthArray(Index).Wavelength = 414 : DomWavelengthArray(Index).Cx = 0.1722 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 35 : DomWavelengthArray(Index).Wavelength = 415 : DomWavelengthArray(Index).Cx = 0.1721 : DomWavelengthArray(Index).Cy = 0.0048
        Index = 36 : DomWavelengthArray(Index).Wavelength = 416 : DomWavelengthArray(Index).Cx = 0.17196 : DomWavelengthArray(Index).Cy = 0.00486
        Index = 37 : DomWavelengthArray(Index).Wavelength = 417 : DomWavelengthArray(Index).Cx = 0.17182 : DomWavelengthArray(Index).Cy = 0.00492
        Index = 38 : DomWavelengthArray(Index).Wavelength = 418 : DomWavelengthArray(Index).Cx = 0.17168 : DomWavelengthArray(Index).Cy = 0.00498
        Index = 39 : DomWavelengthArray(Index).Wavelength = 419 : DomWavelengthArray(Index).Cx = 0.17154 : DomWavelengthArray(Index).Cy = 0.00504
        ' From 416 nm (entry 36) Cy rises with every row up to its peak at entry 140.
        Index = 40 : DomWavelengthArray(Index).Wavelength = 420 : DomWavelengthArray(Index).Cx = 0.1714 : DomWavelengthArray(Index).Cy = 0.0051
        Index = 41 : DomWavelengthArray(Index).Wavelength = 421 : DomWavelengthArray(Index).Cx = 0.17118 : DomWavelengthArray(Index).Cy = 0.00524
        Index = 42 : DomWavelengthArray(Index).Wavelength = 422 : DomWavelengthArray(Index).Cx = 0.17096 : DomWavelengthArray(Index).Cy = 0.00538
        Index = 43 : DomWavelengthArray(Index).Wavelength = 423 : DomWavelengthArray(Index).Cx = 0.17074 : DomWavelengthArray(Index).Cy = 0.00552
        Index = 44 : DomWavelengthArray(Index).Wavelength = 424 : DomWavelengthArray(Index).Cx = 0.17052 : DomWavelengthArray(Index).Cy = 0.00566
        Index = 45 : DomWavelengthArray(Index).Wavelength = 425 : DomWavelengthArray(Index).Cx = 0.1703 : DomWavelengthArray(Index).Cy = 0.0058
        Index = 46 : DomWavelengthArray(Index).Wavelength = 426 : DomWavelengthArray(Index).Cx = 0.17002 : DomWavelengthArray(Index).Cy = 0.00602
        Index = 47 : DomWavelengthArray(Index).Wavelength = 427 : DomWavelengthArray(Index).Cx = 0.16974 : DomWavelengthArray(Index).Cy = 0.00624
        Index = 48 : DomWavelengthArray(Index).Wavelength = 428 : DomWavelengthArray(Index).Cx = 0.16946 : DomWavelengthArray(Index).Cy = 0.00646
        Index = 49 : DomWavelengthArray(Index).Wavelength = 429 : DomWavelengthArray(Index).Cx = 0.16918 : DomWavelengthArray(Index).Cy = 0.00668
        ' Steps grow with wavelength. From 426 to 430 nm, Cx changes by −0.00028 per row, against
        ' −0.00002 at 380–385 nm, so rows lie closer together at the short end of the table.
        Index = 50 : DomWavelengthArray(Index).Wavelength = 430 : DomWavelengthArray(Index).Cx = 0.1689 : DomWavelengthArray(Index).Cy = 0.0069
        Index = 51 : DomWavelengthArray(Index).Wavelength = 431 : DomWavelengthArray(Index).Cx = 0.1685 : DomWavelengthArray(Index).Cy = 0.00724
        Index = 52 : DomWavelengthArray(Index).Wavelength = 432 : DomWavelengthArray(Index).Cx = 0.1681 : DomWavelengthArray(Index).Cy = 0.00758
        Index = 53 : DomWavelengthArray(Index).Wavelength = 433 : DomWavelengthArray(Index).Cx = 0.1677 : DomWavelengthArray(Index).Cy = 0.00792
        Index = 54 : DomWavelengthArray(Index).Wavelength = 434 : DomWavelengthArray(Index).Cx = 0.1673 : DomWavelengthArray(Index).Cy = 0.00826
        Index = 55 : DomWavelengthArray(Index).Wavelength = 435 : DomWavelengthArray(Index).Cx = 0.1669 : DomWavelengthArray(Index).Cy = 0.0086
        Index = 56 : DomWavelengthArray(Index).Wavelength = 436 : DomWavelengthArray(Index).Cx = 0.1664 : DomWavelengthArray(Index).Cy = 0.00906
        Index = 57 : DomWavelengthArray(Index).Wavelength = 437 : DomWavelengthArray(Index).Cx = 0.1659 : DomWavelengthArray(Index).Cy = 0.00952
        Index = 58 : DomWavelengthArray(Index).Wavelength = 438 : DomWavelengthArray(Index).Cx = 0.1654 : DomWavelengthArray(Index).Cy = 0.00998
        Index = 59 : DomWavelengthArray(Index).Wavelength = 439 : DomWavelengthArray(Index).Cx = 0.1649 : DomWavelengthArray(Index).Cy = 0.01044
        ' Each row sets its own Index and Wavelength by hand, so the index-to-wavelength relation
        ' is kept manually. A mistyped Index overwrites another row and leaves one element at its
        ' default: wavelength 0 at the point (0, 0).
        Index = 60 : DomWavelengthArray(Index).Wavelength = 440 : DomWavelengthArray(Index).Cx = 0.1644 : DomWavelengthArray(Index).Cy = 0.0109
        Index = 61 : DomWavelengthArray(Index).Wavelength = 441 : DomWavelengthArray(Index).Cx = 0.16374 : DomWavelengthArray(Index).Cy = 0.01148
        Index = 62 : DomWavelengthArray(Index).Wavelength = 442 : DomWavelengthArray(Index).Cx = 0.16308 : DomWavelengthArray(Index).Cy = 0.01206
        Index = 63 : DomWavelengthArray(Index).Wavelength = 443 : DomWavelengthArray(Index).Cx = 0.16242 : DomWavelengthArray(Index).Cy = 0.01264
        Index = 64 : DomWavelengthArray(Index).Wavelength = 444 : DomWavelengthArray(Index).Cx = 0.16176 : DomWavelengthArray(Index).Cy = 0.01322
        Index = 65 : DomWavelengthArray(Index).Wavelength = 445 : DomWavelengthArray(Index).Cx = 0.1611 : DomWavelengthArray(Index).Cy = 0.0138
        Index = 66 : DomWavelengthArray(Index).Wavelength = 446 : DomWavelengthArray(Index).Cx = 0.1602 : DomWavelengthArray(Index).Cy = 0.01458
        Index = 67 : DomWavelengthArray(Index).Wavelength = 447 : DomWavelengthArray(Index).Cx = 0.1593 : DomWavelengthArray(Index).Cy = 0.01536
        Index = 68 : DomWavelengthArray(Index).Wavelength = 448 : DomWavelengthArray(Index).Cx = 0.1584 : DomWavelengthArray(Index).Cy = 0.01614
        Index = 69 : DomWavelengthArray(Index).Wavelength = 449 : DomWavelengthArray(Index).Cx = 0.1575 : DomWavelengthArray(Index).Cy = 0.01692
        Index = 70 : DomWavelengthArray(Index).Wavelength = 450 : DomWavelengthArray(Index).Cx = 0.1566 : DomWavelengthArray(Index).Cy = 0.0177
        Index = 71 : DomWavelengthArray(Index).Wavelength = 451 : DomWavelengthArray(Index).Cx = 0.15548 : DomWavelengthArray(Index).Cy = 0.0187
        ' Entry 72 is the match found for the (0.2, 0.1) sample in the left loop.
        Index = 72 : DomWavelengthArray(Index).Wavelength = 452 : DomWavelengthArray(Index).Cx = 0.15436 : DomWavelengthArray(Index).Cy = 0.0197
        Index = 73 : DomWavelengthArray(Index).Wavelength = 453 : DomWavelengthArray(Index).Cx = 0.15324 : DomWavelengthArray(Index).Cy = 0.0207
        Index = 74 : DomWavelengthArray(Index).Wavelength = 454 : DomWavelengthArray(Index).Cx = 0.15212 : DomWavelengthArray(Index).Cy = 0.0217
        Index = 75 : DomWavelengthArray(Index).Wavelength = 455 : DomWavelengthArray(Index).Cx = 0.151 : DomWavelengthArray(Index).Cy = 0.0227
        Index = 76 : DomWavelengthArray(Index).Wavelength = 456 : DomWavelengthArray(Index).Cx = 0.1496 : DomWavelengthArray(Index).Cy = 0.0241
        Index = 77 : DomWavelengthArray(Index).Wavelength = 457 : DomWavelengthArray(Index).Cx = 0.1482 : DomWavelengthArray(Index).Cy = 0.0255
        Index = 78 : DomWavelengthArray(Index).Wavelength = 458 : DomWavelengthArray(Index).Cx = 0.1468 : DomWavelengthArray(Index).Cy = 0.0269
        Index = 79 : DomWavelengthArray(Index).Wavelength = 459 : DomWavelengthArray(Index).Cx = 0.1454 : DomWavelengthArray(Index).Cy = 0.0283
        Index = 80 : DomWavelengthArray(Index).Wavelength = 460 : DomWavelengthArray(Index).Cx = 0.144 : DomWavelengthArray(Index).Cy = 0.0297
        Index = 81 : DomWavelengthArray(Index).Wavelength = 461 : DomWavelengthArray(Index).Cx = 0.1423 : DomWavelengthArray(Index).Cy = 0.03174
        Index = 82 : DomWavelengthArray(Index).Wavelength = 462 : DomWavelengthArray(Index).Cx = 0.1406 : DomWavelengthArray(Index).Cy = 0.03378
        Index = 83 : DomWavelengthArray(Index).Wavelength = 463 : DomWavelengthArray(Index).Cx = 0.1389 : DomWavelengthArray(Index).Cy = 0.03582
        ' A line of slope 1.5 through (1/3, 1/3) is y = 1.5x − 0.16667. At entry 84 (Cx 0.1372)
        ' its height is 0.0391 against Cy 0.03786, an error of about 0.0012, lower than entries 83
        ' and 85 (about 0.0059 and 0.0033), so 464 nm is returned.
        Index = 84 : DomWavelengthArray(Index).Wavelength = 464 : DomWavelengthArray(Index).Cx = 0.1372 : DomWavelengthArray(Index).Cy = 0.03786
        Index = 85 : DomWavelengthArray(Index).Wavelength = 465 : DomWavelengthArray(Index).Cx = 0.1355 : DomWavelengthArray(Index).Cy = 0.0399
        Index = 86 : DomWavelengthArray(Index).Wavelength = 466 : DomWavelengthArray(Index).Cx = 0.13322 : DomWavelengthArray(Index).Cy = 0.04348
        Index = 87 : DomWavelengthArray(Index).Wavelength = 467 : DomWavelengthArray(Index).Cx = 0.13094 : DomWavelengthArray(Index).Cy = 0.04706
        Index = 88 : DomWavelengthArray(Index).Wavelength = 468 : DomWavelengthArray(Index).Cx = 0.12866 : DomWavelengthArray(Index).Cy = 0.05064
        Index = 89 : DomWavelengthArray(Index).Wavelength = 469 : DomWavelengthArray(Index).Cx = 0.12638 : DomWavelengthArray(Index).Cy = 0.05422
        Index = 90 : DomWavelengthArray(Index).Wavelength = 470 : DomWavelengthArray(Index).Cx = 0.1241 : DomWavelengthArray(Index).Cy = 0.0578
        Index = 91 : DomWavelengthArray(Index).Wavelength = 471 : DomWavelengthArray(Index).Cx = 0.1212 : DomWavelengthArray(Index).Cy = 0.0636
        Index = 92 : DomWavelengthArray(Index).Wavelength = 472 : DomWavelengthArray(Index).Cx = 0.1183 : DomWavelengthArray(Index).Cy = 0.0694
        Index = 93 : DomWavelengthArray(Index).Wavelength = 473 : DomWavelengthArray(Index).Cx = 0.1154 : DomWavelengthArray(Index).Cy = 0.0752
        Index = 94 : DomWavelengthArray(Index).Wavelength = 474 : DomWavelengthArray(Index).Cx = 0.1125 : DomWavelengthArray(Index).Cy = 0.081
        Index = 95 : DomWavelengthArray(Index).Wavelength = 475 : DomWavelengthArray(Index).Cx = 0.1096 : DomWavelengthArray(Index).Cy = 0.0868
        Index = 96 : DomWavelengthArray(Index).Wavelength = 476 : DomWavelengthArray(Index).Cx = 0.10594 : DomWavelengthArray(Index).Cy = 0.09598
        Index = 97 : DomWavelengthArray(Index).Wavelength = 477 : DomWavelengthArray(Index).Cx = 0.10228 : DomWavelengthArray(Index).Cy = 0.10516
        Index = 98 : DomWavelengthArray(Index).Wavelength = 478 : DomWavelengthArray(Index).Cx = 0.09862 : DomWavelengthArray(Index).Cy = 0.11434
        Index = 99 : DomWavelengthArray(Index).Wavelength = 479 : DomWavelengthArray(Index).Cx = 0.09496 : DomWavelengthArray(Index).Cy = 0.12352
        ' Between 480 and 500 nm, Cx drops by about 0.0045 per row and Cy climbs by up to 0.025.
        ' Neighbouring rows are therefore far apart, and a line passing between them goes to
        ' whichever row has the smaller vertical gap.
        Index = 100 : DomWavelengthArray(Index).Wavelength = 480 : DomWavelengthArray(Index).Cx = 0.0913 : DomWavelengthArray(Index).Cy = 0.1327
        Index = 101 : DomWavelengthArray(Index).Wavelength = 481 : DomWavelengthArray(Index).Cx = 0.08678 : DomWavelengthArray(Index).Cy = 0.1463
        Index = 102 : DomWavelengthArray(Index).Wavelength = 482 : DomWavelengthArray(Index).Cx = 0.08226 : DomWavelengthArray(Index).Cy = 0.1599
        Index = 103 : DomWavelengthArray(Index).Wavelength = 483 : DomWavelengthArray(Index).Cx = 0.07774 : DomWavelengthArray(Index).Cy = 0.1735
        Index = 104 : DomWavelengthArray(Index).Wavelength = 484 : DomWavelengthArray(Index).Cx = 0.07322 : DomWavelengthArray(Index).Cy = 0.1871
        Index = 105 : DomWavelengthArray(Index).Wavelength = 485 : DomWavelengthArray(Index).Cx = 0.0687 : DomWavelengthArray(Index).Cy = 0.2007
        Index = 106 : DomWavelengthArray(Index).Wavelength = 486 : DomWavelengthArray(Index).Cx = 0.06404 : DomWavelengthArray(Index).Cy = 0.21956
        Index = 107 : DomWavelengthArray(Index).Wavelength = 487 : DomWavelengthArray(Index).Cx = 0.05938 : DomWavelengthArray(Index).Cy = 0.23842
        Index = 108 : DomWavelengthArray(Index).Wavelength = 488 : DomWavelengthArray(Index).Cx = 0.05472 : DomWavelengthArray(Index).Cy = 0.25728
        Index = 109 : DomWavelengthArray(Index).Wavelength = 489 : DomWavelengthArray(Index).Cx = 0.05006 : DomWavelengthArray(Index).Cy = 0.27614
        ' Entries 100–125 cover the steep left edge, where Cx is below 0.1 and Cy climbs from 0.13
        ' to 0.65. Shallow lines from samples left of one third meet this stretch.
        Index = 110 : DomWavelengthArray(Index).Wavelength = 490 : DomWavelengthArray(Index).Cx = 0.0454 : DomWavelengthArray(Index).Cy = 0.295
        Index = 111 : DomWavelengthArray(Index).Wavelength = 491 : DomWavelengthArray(Index).Cx = 0.04102 : DomWavelengthArray(Index).Cy = 0.31854
        ' For a horizontal line (Cy = 1/3), the left loop picks entry 112 (Cy 0.34208, error about
        ' 0.0087) over entry 111 (about 0.0148), so 492 nm is returned.
        Index = 112 : DomWavelengthArray(Index).Wavelength = 492 : DomWavelengthArray(Index).Cx = 0.03664 : DomWavelengthArray(Index).Cy = 0.34208
        Index = 113 : DomWavelengthArray(Index).Wavelength = 493 : DomWavelengthArray(Index).Cx = 0.03226 : DomWavelengthArray(Index).Cy = 0.36562
        Index = 114 : DomWavelengthArray(Index).Wavelength = 494 : DomWavelengthArray(Index).Cx = 0.02788 : DomWavelengthArray(Index).Cy = 0.38916
        Index = 115 : DomWavelengthArray(Index).Wavelength = 495 : DomWavelengthArray(Index).Cx = 0.0235 : DomWavelengthArray(Index).Cy = 0.4127
        Index = 116 : DomWavelengthArray(Index).Wavelength = 496 : DomWavelengthArray(Index).Cx = 0.02044 : DomWavelengthArray(Index).Cy = 0.43784
        Index = 117 : DomWavelengthArray(Index).Wavelength = 497 : DomWavelengthArray(Index).Cx = 0.01738 : DomWavelengthArray(Index).Cy = 0.46298
        Index = 118 : DomWavelengthArray(Index).Wavelength = 498 : DomWavelengthArray(Index).Cx = 0.01432 : DomWavelengthArray(Index).Cy = 0.48812
        Index = 119 : DomWavelengthArray(Index).Wavelength = 499 : DomWavelengthArray(Index).Cx = 0.01126 : DomWavelengthArray(Index).Cy = 0.51326
        Index = 120 : DomWavelengthArray(Index).Wavelength = 500 : DomWavelengthArray(Index).Cx = 0.0082 : DomWavelengthArray(Index).Cy = 0.5384
        Index = 121 : DomWavelengthArray(Index).Wavelength = 501 : DomWavelengthArray(Index).Cx = 0.00734 : DomWavelengthArray(Index).Cy = 0.56168
        Index = 122 : DomWavelengthArray(Index).Wavelength = 502 : DomWavelengthArray(Index).Cx = 0.00648 : DomWavelengthArray(Index).Cy = 0.58496
        Index = 123 : DomWavelengthArray(Index).Wavelength = 503 : DomWavelengthArray(Index).Cx = 0.00562 : DomWavelengthArray(Index).Cy = 0.60824
        Index = 124 : DomWavelengthArray(Index).Wavelength = 504 : DomWavelengthArray(Index).Cx = 0.00476 : DomWavelengthArray(Index).Cy = 0.63152
        ' Entry 125 holds the smallest Cx in the table, 0.0039. From entry 126 to the end of the
        ' table, Cx never falls.
        Index = 125 : DomWavelengthArray(Index).Wavelength = 505 : DomWavelengthArray(Index).Cx = 0.0039 : DomWavelengthArray(Index).Cy = 0.6548
        Index = 126 : DomWavelengthArray(Index).Wavelength = 506 : DomWavelengthArray(Index).Cx = 0.0059 : DomWavelengthArray(Index).Cy = 0.67388
        Index = 127 : DomWavelengthArray(Index).Wavelength = 507 : DomWavelengthArray(Index).Cx = 0.0079 : DomWavelengthArray(Index).Cy = 0.69296
        Index = 128 : DomWavelengthArray(Index).Wavelength = 508 : DomWavelengthArray(Index).Cx = 0.0099 : DomWavelengthArray(Index).Cy = 0.71204
        Index = 129 : DomWavelengthArray(Index).Wavelength = 509 : DomWavelengthArray(Index).Cx = 0.0119 : DomWavelengthArray(Index).Cy = 0.73112
        Index = 130 : DomWavelengthArray(Index).Wavelength = 510 : DomWavelengthArray(Index).Cx = 0.0139 : DomWavelengthArray(Index).Cy = 0.7502
        Index = 131 : DomWavelengthArray(Index).Wavelength = 511 : DomWavelengthArray(Index).Cx = 0.0189 : DomWavelengthArray(Index).Cy = 0.76256
        Index = 132 : DomWavelengthArray(Index).Wavelength = 512 : DomWavelengthArray(Index).Cx = 0.0239 : DomWavelengthArray(Index).Cy = 0.77492
        Index = 133 : DomWavelengthArray(Index).Wavelength = 513 : DomWavelengthArray(Index).Cx = 0.0289 : DomWavelengthArray(Index).Cy = 0.78728
        Index = 134 : DomWavelengthArray(Index).Wavelength = 514 : DomWavelengthArray(Index).Cx = 0.0339 : DomWavelengthArray(Index).Cy = 0.79964
        Index = 135 : DomWavelengthArray(Index).Wavelength = 515 : DomWavelengthArray(Index).Cx = 0.0389 : DomWavelengthArray(Index).Cy = 0.812
        Index = 136 : DomWavelengthArray(Index).Wavelength = 516 : DomWavelengthArray(Index).Cx = 0.04598 : DomWavelengthArray(Index).Cy = 0.81636
        Index = 137 : DomWavelengthArray(Index).Wavelength = 517 : DomWavelengthArray(Index).Cx = 0.05306 : DomWavelengthArray(Index).Cy = 0.82072
        Index = 138 : DomWavelengthArray(Index).Wavelength = 518 : DomWavelengthArray(Index).Cx = 0.06014 : DomWavelengthArray(Index).Cy = 0.82508
        Index = 139 : DomWavelengthArray(Index).Wavelength = 519 : DomWavelengthArray(Index).Cx = 0.06722 : DomWavelengthArray(Index).Cy = 0.82944
        ' Entry 140 holds the largest Cy, 0.8338. Cy then falls with every row until it levels off
        ' at 0.2653 from entry 312 onward.
        Index = 140 : DomWavelengthArray(Index).Wavelength = 520 : DomWavelengthArray(Index).Cx = 0.0743 : DomWavelengthArray(Index).Cy = 0.8338
        Index = 141 : DomWavelengthArray(Index).Wavelength = 521 : DomWavelengthArray(Index).Cx = 0.08228 : DomWavelengthArray(Index).Cy = 0.83228
        Index = 142 : DomWavelengthArray(Index).Wavelength = 522 : DomWavelengthArray(Index).Cx = 0.09026 : DomWavelengthArray(Index).Cy = 0.83076
        Index = 143 : DomWavelengthArray(Index).Wavelength = 523 : DomWavelengthArray(Index).Cx = 0.09824 : DomWavelengthArray(Index).Cy = 0.82924
        Index = 144 : DomWavelengthArray(Index).Wavelength = 524 : DomWavelengthArray(Index).Cx = 0.10622 : DomWavelengthArray(Index).Cy = 0.82772
        Index = 145 : DomWavelengthArray(Index).Wavelength = 525 : DomWavelengthArray(Index).Cx = 0.1142 : DomWavelengthArray(Index).Cy = 0.8262
        Index = 146 : DomWavelengthArray(Index).Wavelength = 526 : DomWavelengthArray(Index).Cx = 0.1223 : DomWavelengthArray(Index).Cy = 0.82214
        Index = 147 : DomWavelengthArray(Index).Wavelength = 527 : DomWavelengthArray(Index).Cx = 0.1304 : DomWavelengthArray(Index).Cy = 0.81808
        Index = 148 : DomWavelengthArray(Index).Wavelength = 528 : DomWavelengthArray(Index).Cx = 0.1385 : DomWavelengthArray(Index).Cy = 0.81402
        Index = 149 : DomWavelengthArray(Index).Wavelength = 529 : DomWavelengthArray(Index).Cx = 0.1466 : DomWavelengthArray(Index).Cy = 0.80996
        ' Rows 140–155 are almost level, with Cy between 0.78 and 0.83. A steep line's height
        ' changes fast across them, so their errors differ sharply; a shallow line gives them
        ' close errors.
        Index = 150 : DomWavelengthArray(Index).Wavelength = 530 : DomWavelengthArray(Index).Cx = 0.1547 : DomWavelengthArray(Index).Cy = 0.8059
        Index = 151 : DomWavelengthArray(Index).Wavelength = 531 : DomWavelengthArray(Index).Cx = 0.16234 : DomWavelengthArray(Index).Cy = 0.80104
        Index = 152 : DomWavelengthArray(Index).Wavelength = 532 : DomWavelengthArray(Index).Cx = 0.16998 : DomWavelengthArray(Index).Cy = 0.79618
        Index = 153 : DomWavelengthArray(Index).Wavelength = 533 : DomWavelengthArray(Index).Cx = 0.17762 : DomWavelengthArray(Index).Cy = 0.79132
        Index = 154 : DomWavelengthArray(Index).Wavelength = 534 : DomWavelengthArray(Index).Cx = 0.18526 : DomWavelengthArray(Index).Cy = 0.78646
        Index = 155 : DomWavelengthArray(Index).Wavelength = 535 : DomWavelengthArray(Index).Cx = 0.1929 : DomWavelengthArray(Index).Cy = 0.7816
        Index = 156 : DomWavelengthArray(Index).Wavelength = 536 : DomWavelengthArray(Index).Cx = 0.20024 : DomWavelengthArray(Index).Cy = 0.77614
        Index = 157 : DomWavelengthArray(Index).Wavelength = 537 : DomWavelengthArray(Index).Cx = 0.20758 : DomWavelengthArray(Index).Cy = 0.77068
        Index = 158 : DomWavelengthArray(Index).Wavelength = 538 : DomWavelengthArray(Index).Cx = 0.21492 : DomWavelengthArray(Index).Cy = 0.76522
        Index = 159 : DomWavelengthArray(Index).Wavelength = 539 : DomWavelengthArray(Index).Cx = 0.22226 : DomWavelengthArray(Index).Cy = 0.75976
        Index = 160 : DomWavelengthArray(Index).Wavelength = 540 : DomWavelengthArray(Index).Cx = 0.2296 : DomWavelengthArray(Index).Cy = 0.7543
        Index = 161 : DomWavelengthArray(Index).Wavelength = 541 : DomWavelengthArray(Index).Cx = 0.23684 : DomWavelengthArray(Index).Cy = 0.7483
        Index = 162 : DomWavelengthArray(Index).Wavelength = 542 : DomWavelengthArray(Index).Cx = 0.24408 : DomWavelengthArray(Index).Cy = 0.7423
        Index = 163 : DomWavelengthArray(Index).Wavelength = 543 : DomWavelengthArray(Index).Cx = 0.25132 : DomWavelengthArray(Index).Cy = 0.7363
        Index = 164 : DomWavelengthArray(Index).Wavelength = 544 : DomWavelengthArray(Index).Cx = 0.25856 : DomWavelengthArray(Index).Cy = 0.7303
        Index = 165 : DomWavelengthArray(Index).Wavelength = 545 : DomWavelengthArray(Index).Cx = 0.2658 : DomWavelengthArray(Index).Cy = 0.7243
        Index = 166 : DomWavelengthArray(Index).Wavelength = 546 : DomWavelengthArray(Index).Cx = 0.27296 : DomWavelengthArray(Index).Cy = 0.71802
        Index = 167 : DomWavelengthArray(Index).Wavelength = 547 : DomWavelengthArray(Index).Cx = 0.28012 : DomWavelengthArray(Index).Cy = 0.71174
        ' Example of a steep line: the sample (0.3, 0.6) gives slope −8 and the line y = −8x + 3.
        ' At entry 168 (Cx 0.28728) its height is 0.70176 against Cy 0.70546, an error of about
        ' 0.0037. Entries 167 and 169 give about 0.047 and 0.055, so 548 nm is returned.
        Index = 168 : DomWavelengthArray(Index).Wavelength = 548 : DomWavelengthArray(Index).Cx = 0.28728 : DomWavelengthArray(Index).Cy = 0.70546
        Index = 169 : DomWavelengthArray(Index).Wavelength = 549 : DomWavelengthArray(Index).Cx = 0.29444 : DomWavelengthArray(Index).Cy = 0.69918
        Index = 170 : DomWavelengthArray(Index).Wavelength = 550 : DomWavelengthArray(Index).Cx = 0.3016 : DomWavelengthArray(Index).Cy = 0.6929
        Index = 171 : DomWavelengthArray(Index).Wavelength = 551 : DomWavelengthArray(Index).Cx = 0.30874 : DomWavelengthArray(Index).Cy = 0.6861
        Index = 172 : DomWavelengthArray(Index).Wavelength = 552 : DomWavelengthArray(Index).Cx = 0.31588 : DomWavelengthArray(Index).Cy = 0.6793
        Index = 173 : DomWavelengthArray(Index).Wavelength = 553 : DomWavelengthArray(Index).Cx = 0.32302 : DomWavelengthArray(Index).Cy = 0.6725
        ' Rows 171–174 step Cx by 0.00714, and one more step would give 0.3373, the Cx stored for
        ' 555 nm. The next row sits between them and interrupts that sequence.
        Index = 174 : DomWavelengthArray(Index).Wavelength = 554 : DomWavelengthArray(Index).Cx = 0.33016 : DomWavelengthArray(Index).Cy = 0.6657
        ' Entry 175 stores wavelength 0 at the point (0.33333, 0.663) and is the boundary row that
        ' both loops scan. Whenever it scores the smallest error, the function returns 0.
        Index = 175 : DomWavelengthArray(Index).Wavelength = 0 : DomWavelengthArray(Index).Cx = 0.33333 : DomWavelengthArray(Index).Cy = 0.663
        ' From this row through entry 311, index = wavelength − 379, one nanometre apart, from 555
        ' to 690 nm.
        Index = 176 : DomWavelengthArray(Index).Wavelength = 555 : DomWavelengthArray(Index).Cx = 0.3373 : DomWavelengthArray(Index).Cy = 0.6589
        Index = 177 : DomWavelengthArray(Index).Wavelength = 556 : DomWavelengthArray(Index).Cx = 0.34446 : DomWavelengthArray(Index).Cy = 0.65202
        Index = 178 : DomWavelengthArray(Index).Wavelength = 557 : DomWavelengthArray(Index).Cx = 0.35162 : DomWavelengthArray(Index).Cy = 0.64514
        Index = 179 : DomWavelengthArray(Index).Wavelength = 558 : DomWavelengthArray(Index).Cx = 0.35878 : DomWavelengthArray(Index).Cy = 0.63826
        Index = 180 : DomWavelengthArray(Index).Wavelength = 559 : DomWavelengthArray(Index).Cx = 0.36594 : DomWavelengthArray(Index).Cy = 0.63138
        Index = 181 : DomWavelengthArray(Index).Wavelength = 560 : DomWavelengthArray(Index).Cx = 0.3731 : DomWavelengthArray(Index).Cy = 0.6245
        Index = 182 : DomWavelengthArray(Index).Wavelength = 561 : DomWavelengthArray(Index).Cx = 0.38022 : DomWavelengthArray(Index).Cy = 0.61752
        Index = 183 : DomWavelengthArray(Index).Wavelength = 562 : DomWavelengthArray(Index).Cx = 0.38734 : DomWavelengthArray(Index).Cy = 0.61054
        Index = 184 : DomWavelengthArray(Index).Wavelength = 563 : DomWavelengthArray(Index).Cx = 0.39446 : DomWavelengthArray(Index).Cy = 0.60356
        Index = 185 : DomWavelengthArray(Index).Wavelength = 564 : DomWavelengthArray(Index).Cx = 0.40158 : DomWavelengthArray(Index).Cy = 0.59658
        Index = 186 : DomWavelengthArray(Index).Wavelength = 565 : DomWavelengthArray(Index).Cx = 0.4087 : DomWavelengthArray(Index).Cy = 0.5896
        Index = 187 : DomWavelengthArray(Index).Wavelength = 566 : DomWavelengthArray(Index).Cx = 0.41578 : DomWavelengthArray(Index).Cy = 0.58262
        Index = 188 : DomWavelengthArray(Index).Wavelength = 567 : DomWavelengthArray(Index).Cx = 0.42286 : DomWavelengthArray(Index).Cy = 0.57564
        Index = 189 : DomWavelengthArray(Index).Wavelength = 568 : DomWavelengthArray(Index).Cx = 0.42994 : DomWavelengthArray(Index).Cy = 0.56866
        Index = 190 : DomWavelengthArray(Index).Wavelength = 569 : DomWavelengthArray(Index).Cx = 0.43702 : DomWavelengthArray(Index).Cy = 0.56168
        ' In this part of the table Cx + Cy stays close to 1 (570 nm: 0.4441 + 0.5547 = 0.9988).
        ' The same holds at 600 nm (0.9995) and at 700 nm (1.0).
        Index = 191 : DomWavelengthArray(Index).Wavelength = 570 : DomWavelengthArray(Index).Cx = 0.4441 : DomWavelengthArray(Index).Cy = 0.5547
        Index = 192 : DomWavelengthArray(Index).Wavelength = 571 : DomWavelengthArray(Index).Cx = 0.45104 : DomWavelengthArray(Index).Cy = 0.5478
        Index = 193 : DomWavelengthArray(Index).Wavelength = 572 : DomWavelengthArray(Index).Cx = 0.45798 : DomWavelengthArray(Index).Cy = 0.5409
        Index = 194 : DomWavelengthArray(Index).Wavelength = 573 : DomWavelengthArray(Index).Cx = 0.46492 : DomWavelengthArray(Index).Cy = 0.534
        Index = 195 : DomWavelengthArray(Index).Wavelength = 574 : DomWavelengthArray(Index).Cx = 0.47186 : DomWavelengthArray(Index).Cy = 0.5271
        Index = 196 : DomWavelengthArray(Index).Wavelength = 575 : DomWavelengthArray(Index).Cx = 0.4788 : DomWavelengthArray(Index).Cy = 0.5202
        Index = 197 : DomWavelengthArray(Index).Wavelength = 576 : DomWavelengthArray(Index).Cx = 0.48554 : DomWavelengthArray(Index).Cy = 0.51348
        Index = 198 : DomWavelengthArray(Index).Wavelength = 577 : DomWavelengthArray(Index).Cx = 0.49228 : DomWavelengthArray(Index).Cy = 0.50676
        Index = 199 : DomWavelengthArray(Index).Wavelength = 578 : DomWavelengthArray(Index).Cx = 0.49902 : DomWavelengthArray(Index).Cy = 0.50004
        Index = 200 : DomWavelengthArray(Index).Wavelength = 579 : DomWavelengthArray(Index).Cx = 0.50576 : DomWavelengthArray(Index).Cy = 0.49332
        Index = 201 : DomWavelengthArray(Index).Wavelength = 580 : DomWavelengthArray(Index).Cx = 0.5125 : DomWavelengthArray(Index).Cy = 0.4866
        Index = 202 : DomWavelengthArray(Index).Wavelength = 581 : DomWavelengthArray(Index).Cx = 0.51896 : DomWavelengthArray(Index).Cy = 0.48016
        Index = 203 : DomWavelengthArray(Index).Wavelength = 582 : DomWavelengthArray(Index).Cx = 0.52542 : DomWavelengthArray(Index).Cy = 0.47372
        Index = 204 : DomWavelengthArray(Index).Wavelength = 583 : DomWavelengthArray(Index).Cx = 0.53188 : DomWavelengthArray(Index).Cy = 0.46728
        Index = 205 : DomWavelengthArray(Index).Wavelength = 584 : DomWavelengthArray(Index).Cx = 0.53834 : DomWavelengthArray(Index).Cy = 0.46084
        Index = 206 : DomWavelengthArray(Index).Wavelength = 585 : DomWavelengthArray(Index).Cx = 0.5448 : DomWavelengthArray(Index).Cy = 0.4544
        Index = 207 : DomWavelengthArray(Index).Wavelength = 586 : DomWavelengthArray(Index).Cx = 0.55088 : DomWavelengthArray(Index).Cy = 0.44836
        Index = 208 : DomWavelengthArray(Index).Wavelength = 587 : DomWavelengthArray(Index).Cx = 0.55696 : DomWavelengthArray(Index).Cy = 0.44232
        Index = 209 : DomWavelengthArray(Index).Wavelength = 588 : DomWavelengthArray(Index).Cx = 0.56304 : DomWavelengthArray(Index).Cy = 0.43628
        ' Entry 210 is the match found for the (0.5, 0.4) sample in the right loop.
        Index = 210 : DomWavelengthArray(Index).Wavelength = 589 : DomWavelengthArray(Index).Cx = 0.56912 : DomWavelengthArray(Index).Cy = 0.43024
        Index = 211 : DomWavelengthArray(Index).Wavelength = 590 : DomWavelengthArray(Index).Cx = 0.5752 : DomWavelengthArray(Index).Cy = 0.4242
        Index = 212 : DomWavelengthArray(Index).Wavelength = 591 : DomWavelengthArray(Index).Cx = 0.58074 : DomWavelengthArray(Index).Cy = 0.41866
        Index = 213 : DomWavelengthArray(Index).Wavelength = 592 : DomWavelengthArray(Index).Cx = 0.58628 : DomWavelengthArray(Index).Cy = 0.41312
        Index = 214 : DomWavelengthArray(Index).Wavelength = 593 : DomWavelengthArray(Index).Cx = 0.59182 : DomWavelengthArray(Index).Cy = 0.40758
        Index = 215 : DomWavelengthArray(Index).Wavelength = 594 : DomWavelengthArray(Index).Cx = 0.59736 : DomWavelengthArray(Index).Cy = 0.40204
        Index = 216 : DomWavelengthArray(Index).Wavelength = 595 : DomWavelengthArray(Index).Cx = 0.6029 : DomWavelengthArray(Index).Cy = 0.3965
        Index = 217 : DomWavelengthArray(Index).Wavelength = 596 : DomWavelengthArray(Index).Cx = 0.60772 : DomWavelengthArray(Index).Cy = 0.3917
        Index = 218 : DomWavelengthArray(Index).Wavelength = 597 : DomWavelengthArray(Index).Cx = 0.61254 : DomWavelengthArray(Index).Cy = 0.3869
        Index = 219 : DomWavelengthArray(Index).Wavelength = 598 : DomWavelengthArray(Index).Cx = 0.61736 : DomWavelengthArray(Index).Cy = 0.3821
        Index = 220 : DomWavelengthArray(Index).Wavelength = 599 : DomWavelengthArray(Index).Cx = 0.62218 : DomWavelengthArray(Index).Cy = 0.3773
        ' Steps shrink as wavelength rises. Cx moves by 0.00482 per row at 596–600 nm, by 0.00182
        ' at 621–625 nm and by 0.00008 at 686–690 nm.
        Index = 221 : DomWavelengthArray(Index).Wavelength = 600 : DomWavelengthArray(Index).Cx = 0.627 : DomWavelengthArray(Index).Cy = 0.3725
        Index = 222 : DomWavelengthArray(Index).Wavelength = 601 : DomWavelengthArray(Index).Cx = 0.63124 : DomWavelengthArray(Index).Cy = 0.36828
        Index = 223 : DomWavelengthArray(Index).Wavelength = 602 : DomWavelengthArray(Index).Cx = 0.63548 : DomWavelengthArray(Index).Cy = 0.36406
        Index = 224 : DomWavelengthArray(Index).Wavelength = 603 : DomWavelengthArray(Index).Cx = 0.63972 : DomWavelengthArray(Index).Cy = 0.35984
        Index = 225 : DomWavelengthArray(Index).Wavelength = 604 : DomWavelengthArray(Index).Cx = 0.64396 : DomWavelengthArray(Index).Cy = 0.35562
        Index = 226 : DomWavelengthArray(Index).Wavelength = 605 : DomWavelengthArray(Index).Cx = 0.6482 : DomWavelengthArray(Index).Cy = 0.3514
        Index = 227 : DomWavelengthArray(Index).Wavelength = 606 : DomWavelengthArray(Index).Cx = 0.65172 : DomWavelengthArray(Index).Cy = 0.34792
        Index = 228 : DomWavelengthArray(Index).Wavelength = 607 : DomWavelengthArray(Index).Cx = 0.65524 : DomWavelengthArray(Index).Cy = 0.34444
        Index = 229 : DomWavelengthArray(Index).Wavelength = 608 : DomWavelengthArray(Index).Cx = 0.65876 : DomWavelengthArray(Index).Cy = 0.34096
        Index = 230 : DomWavelengthArray(Index).Wavelength = 609 : DomWavelengthArray(Index).Cx = 0.66228 : DomWavelengthArray(Index).Cy = 0.33748
        ' For a horizontal line (Cy = 1/3), the right loop picks this row (Cy 0.334, error about
        ' 0.0007) over entries 230 and 232 (about 0.0041 and 0.0022), so 610 nm is returned.
        Index = 231 : DomWavelengthArray(Index).Wavelength = 610 : DomWavelengthArray(Index).Cx = 0.6658 : DomWavelengthArray(Index).Cy = 0.334
        Index = 232 : DomWavelengthArray(Index).Wavelength = 611 : DomWavelengthArray(Index).Cx = 0.66866 : DomWavelengthArray(Index).Cy = 0.33114
        Index = 233 : DomWavelengthArray(Index).Wavelength = 612 : DomWavelengthArray(Index).Cx = 0.67152 : DomWavelengthArray(Index).Cy = 0.32828
        Index = 234 : DomWavelengthArray(Index).Wavelength = 613 : DomWavelengthArray(Index).Cx = 0.67438 : DomWavelengthArray(Index).Cy = 0.32542
        Index = 235 : DomWavelengthArray(Index).Wavelength = 614 : DomWavelengthArray(Index).Cx = 0.67724 : DomWavelengthArray(Index).Cy = 0.32256
        Index = 236 : DomWavelengthArray(Index).Wavelength = 615 : DomWavelengthArray(Index).Cx = 0.6801 : DomWavelengthArray(Index).Cy = 0.3197
        Index = 237 : DomWavelengthArray(Index).Wavelength = 616 : DomWavelengthArray(Index).Cx = 0.68238 : DomWavelengthArray(Index).Cy = 0.31742
        Index = 238 : DomWavelengthArray(Index).Wavelength = 617 : DomWavelengthArray(Index).Cx = 0.68466 : DomWavelengthArray(Index).Cy = 0.31514
        Index = 239 : DomWavelengthArray(Index).Wavelength = 618 : DomWavelengthArray(Index).Cx = 0.68694 : DomWavelengthArray(Index).Cy = 0.31286
        Index = 240 : DomWavelengthArray(Index).Wavelength = 619 : DomWavelengthArray(Index).Cx = 0.68922 : DomWavelengthArray(Index).Cy = 0.31058
        Index = 241 : DomWavelengthArray(Index).Wavelength = 620 : DomWavelengthArray(Index).Cx = 0.6915 : DomWavelengthArray(Index).Cy = 0.3083
        Index = 242 : DomWavelengthArray(Index).Wavelength = 621 : DomWavelengthArray(Index).Cx = 0.69332 : DomWavelengthArray(Index).Cy = 0.3065
        Index = 243 : DomWavelengthArray(Index).Wavelength = 622 : DomWavelengthArray(Index).Cx = 0.69514 : DomWavelengthArray(Index).Cy = 0.3047
        Index = 244 : DomWavelengthArray(Index).Wavelength = 623 : DomWavelengthArray(Index).Cx = 0.69696 : DomWavelengthArray(Index).Cy = 0.3029
        Index = 245 : DomWavelengthArray(Index).Wavelength = 624 : DomWavelengthArray(Index).Cx = 0.69878 : DomWavelengthArray(Index).Cy = 0.3011
        Index = 246 : DomWavelengthArray(Index).Wavelength = 625 : DomWavelengthArray(Index).Cx = 0.7006 : DomWavelengthArray(Index).Cy = 0.2993
        Index = 247 : DomWavelengthArray(Index).Wavelength = 626 : DomWavelengthArray(Index).Cx = 0.70206 : DomWavelengthArray(Index).Cy = 0.29784
        Index = 248 : DomWavelengthArray(Index).Wavelength = 627 : DomWavelengthArray(Index).Cx = 0.70352 : DomWavelengthArray(Index).Cy = 0.29638
        Index = 249 : DomWavelengthArray(Index).Wavelength = 628 : DomWavelengthArray(Index).Cx = 0.70498 : DomWavelengthArray(Index).Cy = 0.29492
        Index = 250 : DomWavelengthArray(Index).Wavelength = 629 : DomWavelengthArray(Index).Cx = 0.70644 : DomWavelengthArray(Index).Cy = 0.29346
        Index = 251 : DomWavelengthArray(Index).Wavelength = 630 : DomWavelengthArray(Index).Cx = 0.7079 : DomWavelengthArray(Index).Cy = 0.292
        Index = 252 : DomWavelengthArray(Index).Wavelength = 631 : DomWavelengthArray(Index).Cx = 0.70912 : DomWavelengthArray(Index).Cy = 0.29078
        Index = 253 : DomWavelengthArray(Index).Wavelength = 632 : DomWavelengthArray(Index).Cx = 0.71034 : DomWavelengthArray(Index).Cy = 0.28956
        Index = 254 : DomWavelengthArray(Index).Wavelength = 633 : DomWavelengthArray(Index).Cx = 0.71156 : DomWavelengthArray(Index).Cy = 0.28834
        Index = 255 : DomWavelengthArray(Index).Wavelength = 634 : DomWavelengthArray(Index).Cx = 0.71278 : DomWavelengthArray(Index).Cy = 0.28712
        Index = 256 : DomWavelengthArray(Index).Wavelength = 635 : DomWavelengthArray(Index).Cx = 0.714 : DomWavelengthArray(Index).Cy = 0.2859
        Index = 257 : DomWavelengthArray(Index).Wavelength = 636 : DomWavelengthArray(Index).Cx = 0.715 : DomWavelengthArray(Index).Cy = 0.2849
        Index = 258 : DomWavelengthArray(Index).Wavelength = 637 : DomWavelengthArray(Index).Cx = 0.716 : DomWavelengthArray(Index).Cy = 0.2839
        Index = 259 : DomWavelengthArray(Index).Wavelength = 638 : DomWavelengthArray(Index).Cx = 0.717 : DomWavelengthArray(Index).Cy = 0.2829
        Index = 260 : DomWavelengthArray(Index).Wavelength = 639 : DomWavelengthArray(Index).Cx = 0.718 : DomWavelengthArray(Index).Cy = 0.2819
        ' Beyond about 640 nm, both coordinates change by less than 0.001 per row. Neighbouring
        ' rows therefore score nearly equal errors, and a small change in the sample can move the
        ' chosen row by several nanometres.
        Index = 261 : DomWavelengthArray(Index).Wavelength = 640 : DomWavelengthArray(Index).Cx = 0.719 : DomWavelengthArray(Index).Cy = 0.2809
        Index = 262 : DomWavelengthArray(Index).Wavelength = 641 : DomWavelengthArray(Index).Cx = 0.7198 : DomWavelengthArray(Index).Cy = 0.28012
        Index = 263 : DomWavelengthArray(Index).Wavelength = 642 : DomWavelengthArray(Index).Cx = 0.7206 : DomWavelengthArray(Index).Cy = 0.27934
        Index = 264 : DomWavelengthArray(Index).Wavelength = 643 : DomWavelengthArray(Index).Cx = 0.7214 : DomWavelengthArray(Index).Cy = 0.27856
        Index = 265 : DomWavelengthArray(Index).Wavelength = 644 : DomWavelengthArray(Index).Cx = 0.7222 : DomWavelengthArray(Index).Cy = 0.27778
        Index = 266 : DomWavelengthArray(Index).Wavelength = 645 : DomWavelengthArray(Index).Cx = 0.723 : DomWavelengthArray(Index).Cy = 0.277
        Index = 267 : DomWavelengthArray(Index).Wavelength = 646 : DomWavelengthArray(Index).Cx = 0.7236 : DomWavelengthArray(Index).Cy = 0.2764
        Index = 268 : DomWavelengthArray(Index).Wavelength = 647 : DomWavelengthArray(Index).Cx = 0.7242 : DomWavelengthArray(Index).Cy = 0.2758
        Index = 269 : DomWavelengthArray(Index).Wavelength = 648 : DomWavelengthArray(Index).Cx = 0.7248 : DomWavelengthArray(Index).Cy = 0.2752
        Index = 270 : DomWavelengthArray(Index).Wavelength = 649 : DomWavelengthArray(Index).Cx = 0.7254 : DomWavelengthArray(Index).Cy = 0.2746
        Index = 271 : DomWavelengthArray(Index).Wavelength = 650 : DomWavelengthArray(Index).Cx = 0.726 : DomWavelengthArray(Index).Cy = 0.274
        Index = 272 : DomWavelengthArray(Index).Wavelength = 651 : DomWavelengthArray(Index).Cx = 0.72646 : DomWavelengthArray(Index).Cy = 0.27354
        Index = 273 : DomWavelengthArray(Index).Wavelength = 652 : DomWavelengthArray(Index).Cx = 0.72692 : DomWavelengthArray(Index).Cy = 0.27308
        Index = 274 : DomWavelengthArray(Index).Wavelength = 653 : DomWavelengthArray(Index).Cx = 0.72738 : DomWavelengthArray(Index).Cy = 0.27262
        Index = 275 : DomWavelengthArray(Index).Wavelength = 654 : DomWavelengthArray(Index).Cx = 0.72784 : DomWavelengthArray(Index).Cy = 0.27216
        Index = 276 : DomWavelengthArray(Index).Wavelength = 655 : DomWavelengthArray(Index).Cx = 0.7283 : DomWavelengthArray(Index).Cy = 0.2717
        Index = 277 : DomWavelengthArray(Index).Wavelength = 656 : DomWavelengthArray(Index).Cx = 0.72864 : DomWavelengthArray(Index).Cy = 0.27136
        Index = 278 : DomWavelengthArray(Index).Wavelength = 657 : DomWavelengthArray(Index).Cx = 0.72898 : DomWavelengthArray(Index).Cy = 0.27102
        Index = 279 : DomWavelengthArray(Index).Wavelength = 658 : DomWavelengthArray(Index).Cx = 0.72932 : DomWavelengthArray(Index).Cy = 0.27068
        Index = 280 : DomWavelengthArray(Index).Wavelength = 659 : DomWavelengthArray(Index).Cx = 0.72966 : DomWavelengthArray(Index).Cy = 0.27034
        ' By 660 nm the rows differ by 0.00034 in each coordinate. The stored values here add to
        ' exactly 1 (0.73 + 0.27).
        Index = 281 : DomWavelengthArray(Index).Wavelength = 660 : DomWavelengthArray(Index).Cx = 0.73 : DomWavelengthArray(Index).Cy = 0.27
        Index = 282 : DomWavelengthArray(Index).Wavelength = 661 : DomWavelengthArray(Index).Cx = 0.73022 : DomWavelengthArray(Index).Cy = 0.26978
        Index = 283 : DomWavelengthArray(Index).Wavelength = 662 : DomWavelengthArray(Index).Cx = 0.73044 : DomWavelengthArray(Index).Cy = 0.26956
        Index = 284 : DomWavelengthArray(Index).Wavelength = 663 : DomWavelengthArray(Index).Cx = 0.73066 : DomWavelengthArray(Index).Cy = 0.26934
        Index = 285 : DomWavelengthArray(Index).Wavelength = 664 : DomWavelengthArray(Index).Cx = 0.73088 : DomWavelengthArray(Index).Cy = 0.26912
        Index = 286 : DomWavelengthArray(Index).Wavelength = 665 : DomWavelengthArray(Index).Cx = 0.7311 : DomWavelengthArray(Index).Cy = 0.2689
        Index = 287 : DomWavelengthArray(Index).Wavelength = 666 : DomWavelengthArray(Index).Cx = 0.73128 : DomWavelengthArray(Index).Cy = 0.26872
        Index = 288 : DomWavelengthArray(Index).Wavelength = 667 : DomWavelengthArray(Index).Cx = 0.73146 : DomWavelengthArray(Index).Cy = 0.26854
        Index = 289 : DomWavelengthArray(Index).Wavelength = 668 : DomWavelengthArray(Index).Cx = 0.73164 : DomWavelengthArray(Index).Cy = 0.26836
        Index = 290 : DomWavelengthArray(Index).Wavelength = 669 : DomWavelengthArray(Index).Cx = 0.73182 : DomWavelengthArray(Index).Cy = 0.26818
        Index = 291 : DomWavelengthArray(Index).Wavelength = 670 : DomWavelengthArray(Index).Cx = 0.732 : DomWavelengthArray(Index).Cy = 0.268
        Index = 292 : DomWavelengthArray(Index).Wavelength = 671 : DomWavelengthArray(Index).Cx = 0.73214 : DomWavelengthArray(Index).Cy = 0.26786
        Index = 293 : DomWavelengthArray(Index).Wavelength = 672 : DomWavelengthArray(Index).Cx = 0.73228 : DomWavelengthArray(Index).Cy = 0.26772
        Index = 294 : DomWavelengthArray(Index).Wavelength = 673 : DomWavelengthArray(Index).Cx = 0.73242 : DomWavelengthArray(Index).Cy = 0.26758
        Index = 295 : DomWavelengthArray(Index).Wavelength = 674 : DomWavelengthArray(Index).Cx = 0.73256 : DomWavelengthArray(Index).Cy = 0.26744
        Index = 296 : DomWavelengthArray(Index).Wavelength = 675 : DomWavelengthArray(Index).Cx = 0.7327 : DomWavelengthArray(Index).Cy = 0.2673
        Index = 297 : DomWavelengthArray(Index).Wavelength = 676 : DomWavelengthArray(Index).Cx = 0.73284 : DomWavelengthArray(Index).Cy = 0.26716
        Index = 298 : DomWavelengthArray(Index).Wavelength = 677 : DomWavelengthArray(Index).Cx = 0.73298 : DomWavelengthArray(Index).Cy = 0.26702
        Index = 299 : DomWavelengthArray(Index).Wavelength = 678 : DomWavelengthArray(Index).Cx = 0.73312 : DomWavelengthArray(Index).Cy = 0.26688
        Index = 300 : DomWavelengthArray(Index).Wavelength = 679 : DomWavelengthArray(Index).Cx = 0.73326 : DomWavelengthArray(Index).Cy = 0.26674
        Index = 301 : DomWavelengthArray(Index).Wavelength = 680 : DomWavelengthArray(Index).Cx = 0.7334 : DomWavelengthArray(Index).Cy = 0.2666
        Index = 302 : DomWavelengthArray(Index).Wavelength = 681 : DomWavelengthArray(Index).Cx = 0.73352 : DomWavelengthArray(Index).Cy = 0.2664
        Index = 303 : DomWavelengthArray(Index).Wavelength = 682 : DomWavelengthArray(Index).Cx = 0.73364 : DomWavelengthArray(Index).Cy = 0.2662
        Index = 304 : DomWavelengthArray(Index).Wavelength = 683 : DomWavelengthArray(Index).Cx = 0.73376 : DomWavelengthArray(Index).Cy = 0.266
        Index = 305 : DomWavelengthArray(Index).Wavelength = 684 : DomWavelengthArray(Index).Cx = 0.73388 : DomWavelengthArray(Index).Cy = 0.2658
        Index = 306 : DomWavelengthArray(Index).Wavelength = 685 : DomWavelengthArray(Index).Cx = 0.734 : DomWavelengthArray(Index).Cy = 0.2656
        Index = 307 : DomWavelengthArray(Index).Wavelength = 686 : DomWavelengthArray(Index).Cx = 0.73408 : DomWavelengthArray(Index).Cy = 0.26556
        Index = 308 : DomWavelengthArray(Index).Wavelength = 687 : DomWavelengthArray(Index).Cx = 0.73416 : DomWavelengthArray(Index).Cy = 0.26552
        Index = 309 : DomWavelengthArray(Index).Wavelength = 688 : DomWavelengthArray(Index).Cx = 0.73424 : DomWavelengthArray(Index).Cy = 0.26548
        Index = 310 : DomWavelengthArray(Index).Wavelength = 689 : DomWavelengthArray(Index).Cx = 0.73432 : DomWavelengthArray(Index).Cy = 0.26544
        Index = 311 : DomWavelengthArray(Index).Wavelength = 690 : DomWavelengthArray(Index).Cx = 0.7344 : DomWavelengthArray(Index).Cy = 0.2654
        ' From entry 312 the table steps 5 nm per row (695–780 nm), so no result falls between 691
        ' and 694 nm.
        Index = 312 : DomWavelengthArray(Index).Wavelength = 695 : DomWavelengthArray(Index).Cx = 0.7346 : DomWavelengthArray(Index).Cy = 0.2653
        ' Entries 313–329 all store the same point (0.7347, 0.2653), so they always score equal
        ' errors. The strict comparison keeps entry 313, so 705–780 nm are never returned.
        Index = 313 : DomWavelengthArray(Index).Wavelength = 700 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 314 : DomWavelengthArray(Index).Wavelength = 705 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 315 : DomWavelengthArray(Index).Wavelength = 710 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 316 : DomWavelengthArray(Index).Wavelength = 715 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 317 : DomWavelengthArray(Index).Wavelength = 720 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 318 : DomWavelengthArray(Index).Wavelength = 725 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 319 : DomWavelengthArray(Index).Wavelength = 730 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 320 : DomWavelengthArray(Index).Wavelength = 735 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 321 : DomWavelengthArray(Index).Wavelength = 740 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 322 : DomWavelengthArray(Index).Wavelength = 745 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 323 : DomWavelengthArray(Index).Wavelength = 750 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 324 : DomWavelengthArray(Index).Wavelength = 755 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 325 : DomWavelengthArray(Index).Wavelength = 760 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 326 : DomWavelengthArray(Index).Wavelength = 765 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 327 : DomWavelengthArray(Index).Wavelength = 770 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        Index = 328 : DomWavelengthArray(Index).Wavelength = 775 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
        ' Entry 329 is the highest index. The loop bound 329, the ReDim sizes in
        ' ComputeDomWavelength and the shared constructor's ReDim must all change together if rows
        ' are added or removed.
        Index = 329 : DomWavelengthArray(Index).Wavelength = 780 : DomWavelengthArray(Index).Cx = 0.7347 : DomWavelengthArray(Index).Cy = 0.2653
    End Sub

    ''' <summary>
    ''' One table row holds a wavelength in nanometres and its chromaticity pair. As a value type it
    ''' is stored inline in the array, so assigning DomWavelengthArray(Index).Cx writes straight
    ''' into the array element.
    ''' </summary>
    Friend Structure WavelengthTempArrayType
        ''' <summary>
        ''' ComputeDomWavelength returns this value unchanged; it is 0 in entry 175.
        ''' </summary>
        Dim Wavelength As Integer
        ''' <summary>
        ''' Cx is where the fitted line is evaluated. The row order by Cx also decides which half of
        ''' the table each branch scans.
        ''' </summary>
        Dim Cx As Single
        ''' <summary>
        ''' Cy is compared with the line's height at Cx; the absolute difference is the error being
        ''' minimised.
        ''' </summary>
        Dim Cy As Single
    End Structure

    ''' <summary>
    ''' The shared constructor runs once, before the first access to any shared member of the class,
    ''' so ComputeDomWavelength always sees a filled table. The ReDim must come before
    ''' InitializeTempArray, because the fill writes indices 0–329 directly and would fail on an
    ''' array that has not been sized.
    ''' </summary>
    Shared Sub New()
        ReDim DomWavelengthArray(329)
        InitializeTempArray()
    End Sub

    ''' <summary>
    ''' Every caller shares this field, and the whole assembly can reach it because it is Friend, so
    ''' any write into it changes results for every later call. It has no initializer; only the
    ''' shared constructor sizes and fills it.
    ''' </summary>
    Friend Shared DomWavelengthArray() As WavelengthTempArrayType

End Class
