''' <summary>
''' Shared lookup for the three colour-matching curves from 380 to 780 nm. The table has one row per
''' whole nanometre. It is built once, on the first call to XBar, YBar or ZBar. Values between rows
''' come from a straight line through the two neighbouring rows. Outside the range every function
''' returns 0.
''' </summary>
Public Class CIE1931
    ''' <summary>
    ''' One table row. Row i describes wavelength 380 + i nm. Each slope equals the next row's value
    ''' minus this row's value. The straight segment from this row therefore lands exactly on the
    ''' next row, and the interpolated curve has no jumps at whole nanometres. Example from the 380
    ''' nm row: XBar 0.001368 plus mXBar 0.00013405 gives 0.00150205, the XBar of the 381 nm row.
    ''' </summary>
    Private Structure CIEStruct
        ''' <summary>
        ''' Must equal 380 plus the row's array index. The lookup finds the row by index but
        ''' measures the fractional offset from this field. A mismatch would shift every
        ''' interpolated value in that segment.
        ''' </summary>
        Dim WaveLength As Integer
        ''' <summary>
        ''' XBar, YBar and ZBar are the curve values at exactly WaveLength nm. They are stored as
        ''' Single, so only about seven significant digits of each literal survive.
        ''' </summary>
        Dim XBar As Single
        ''' <summary>
        ''' Y has only one hump. mYBar is positive in every row up to 554 nm and negative in every
        ''' row from 555 nm on. Stepping from row to row, Y therefore only climbs before the 555 nm
        ''' row and only falls after it. X and Z have no such single change of sign across the whole
        ''' table.
        ''' </summary>
        Dim YBar As Single
        ''' <summary>
        ''' The 131 rows from 650 through 780 nm hold a Z of exactly 0. These are the only zero
        ''' values in any of the three value columns, since X and Y stay above 0 in every row. Below
        ''' 650 nm, Z climbs on every segment up to 446 nm and falls on every segment from there to
        ''' 650 nm.
        ''' </summary>
        Dim ZBar As Single
        ''' <summary>
        ''' Units are curve value per nanometre, because rows sit 1 nm apart. The offset that
        ''' multiplies the slope is therefore a plain fraction of a nanometre, from 0 up to just
        ''' under 1.
        ''' </summary>
        Dim mXBar As Single 'Slope of X between this point and the next;  Used to interpolate values between points
        ''' <summary>
        ''' mYBar ranges from about 0.02128 per nm, in the 513 nm row, down to about -0.01284 per
        ''' nm, in the 599 nm row. An interpolated Y therefore never moves by more than about 0.0213
        ''' across one nanometre. Its sign changes only once, between the 554 and 555 nm rows.
        ''' </summary>
        Dim mYBar As Single      'Slope of Y between this point and the next;  Used to interpolate values between points
        ''' <summary>
        ''' mZBar is positive from 380 through 445 nm, negative from 446 through 649 nm, and 0 from
        ''' 650 nm to the end. Because it is 0 in those later rows, the interpolation branch of ZBar
        ''' adds nothing there and returns the row's 0 unchanged.
        ''' </summary>
        Dim mZBar As Single      'Slope of Z between this point and the next;  Used to interpolate values between points
    End Structure
    ''' <summary>
    ''' Nothing until the first lookup. After InitializeTempArray it has 401 rows: index 0 for 380
    ''' nm through index 400 for 780 nm. Only InitializeTempArray writes to it.
    ''' </summary>
    Private Shared CIEVals As CIEStruct()   'Array holding raw CIE-1931 data

    ''' <summary>
    ''' Returns the X curve value for a wavelength in nanometres. Whole-nanometre inputs return the
    ''' stored value, and fractional ones interpolate from the row below. Inputs below 380 or above
    ''' 780 return 0, so the curve drops straight to 0 at the edges instead of tapering: 380 gives
    ''' 0.001368 but 379.9 gives 0. Results are not limited to 1, since X passes 1 between roughly
    ''' 588 and 610 nm and reaches about 1.063 at 599 nm.
    ''' </summary>
    Public Shared Function XBar(ByVal Wavelength As Single) As Single
        ' Builds the table on the first call of any of the three functions. Later calls find it
        ' filled and go straight to the lookup.
        If CIEVals Is Nothing Then InitializeTempArray()
        ' Both ends are inclusive, so 380 and 780 themselves are looked up. This check has to come
        ' before the index is computed. Otherwise a value below 380 would give a negative index
        ' and one above 780 an index past 400.
        If Wavelength < 380 Or Wavelength > 780 Then Return 0
        ' Floor picks the row at or below the input, giving 0 to 400 for inputs in range. Example:
        ' 532.8 - 380 = 152.8, floor 152, the 532 nm row. Any input below 780 lands on row 399 or
        ' lower, so only an input of exactly 780 reaches row 400.
        Dim Idx As Integer = CInt(Math.Floor(Wavelength - 380))
        ' Idx is widened to Single for the comparison, and the two are equal only when the input
        ' is a whole number of nanometres. At a whole number the interpolation branch would give
        ' the same result, since the offset is 0. This branch only skips the multiply and add.
        If Idx = Wavelength - 380 Then      'Make sure we're using a whole number...
            ' The range check has already ruled out everything else, so Idx here is between 0 and
            ' 400 and the read stays inside the 401-row table. An input of 599 returns 1.0629096,
            ' the largest X. An input of 780 returns 0.00004151 from row 400.
            Return CIEVals(Idx).XBar
        Else
            ' Straight line from this row toward the next: the slope times the offset past the
            ' row's wavelength, plus the row's value. Example for 380.5 nm: 0.00013405 * 0.5 +
            ' 0.001368 = 0.001435025. The result always lies between the values of the two
            ' neighbouring rows.
            Return CIEVals(Idx).mXBar * (Wavelength - CIEVals(Idx).WaveLength) + CIEVals(Idx).XBar
        End If
    End Function
    ''' <summary>
    ''' Returns the Y curve value, with the same range, edge and interpolation rules as XBar. The
    ''' largest Y in the table is 1, at 555 nm, and the smallest in range is 0.00001499, at 780 nm.
    ''' Since interpolation stays between neighbouring rows, results lie within 0 to 1.
    ''' </summary>
    Public Shared Function YBar(ByVal Wavelength As Single) As Single
        ' Shares the one table with XBar and ZBar. Whichever of the three is called first builds
        ' it for all three, and the other two then skip this call. YBar keeps no state of its own
        ' besides that shared table.
        If CIEVals Is Nothing Then InitializeTempArray()
        ' Same inclusive bounds as XBar. YBar(780) returns the stored 0.00001499 while YBar(780.5)
        ' returns 0, a step of 0.00001499 at the upper edge. At the lower edge the step is from
        ' 0.000039 at 380 nm to 0 just below it.
        If Wavelength < 380 Or Wavelength > 780 Then Return 0
        ' For 555.5 nm: 555.5 - 380 = 175.5, floor 175, the 555 nm row used in the example below.
        ' For 554.9 nm the index is 174, so that input uses the 554 nm row and its positive slope.
        ' Inputs from 555 up to 556 use the 555 nm row and its negative slope.
        Dim Idx As Integer = CInt(Math.Floor(Wavelength - 380))
        ' At exactly 555 this branch returns the stored 1, the peak of the Y column. At exactly
        ' 500 it returns 0.323, and at 600 it returns 0.631.
        If Idx = Wavelength - 380 Then      'Make sure we're using a whole number...
            Return CIEVals(Idx).YBar
        Else
            ' Example for 555.5 nm: -0.00014329 * 0.5 + 1 = 0.999928355.
            Return CIEVals(Idx).mYBar * (Wavelength - CIEVals(Idx).WaveLength) + CIEVals(Idx).YBar
        End If
    End Function
    ''' <summary>
    ''' Returns the Z curve value, with the same rules as XBar. Z is 0 with zero slope from 650 nm
    ''' up, so every input from 650 to 780 returns exactly 0. Results go above 1 roughly between 425
    ''' and 475 nm. The largest table value is about 1.783, at 446 nm.
    ''' </summary>
    Public Shared Function ZBar(ByVal Wavelength As Single) As Single
        ' Same lazy build as XBar and YBar. When ZBar is the first of the three to be called, this
        ' call also fills the X and Y columns.
        If CIEVals Is Nothing Then InitializeTempArray()
        ' Inputs from 650 to 780 pass this check and still return 0, because the rows they reach
        ' hold a Z and an mZBar of 0. Only inputs outside 380 to 780 are cut off here. Inside the
        ' range, the zeros come from the table itself.
        If Wavelength < 380 Or Wavelength > 780 Then Return 0
        ' For 445.25 nm: 65.25, floor 65, the 445 nm row used in the example below. For 649.5 nm
        ' the index is 269, the last row with a non-zero Z. The result there is 0.000001333 -
        ' 0.000001333 * 0.5 = 0.0000006665.
        Dim Idx As Integer = CInt(Math.Floor(Wavelength - 380))
        ' At exactly 446 this returns 1.7829682, the largest Z in the table. At 425 it returns
        ' 1.0390501, and at 650 it returns 0 from the first all-zero Z row.
        If Idx = Wavelength - 380 Then      'Make sure we're using a whole number...
            Return CIEVals(Idx).ZBar
        Else
            ' Example for 445.25 nm: 0.000368118 * 0.25 + 1.7826 = 1.7826920295.
            Return CIEVals(Idx).mZBar * (Wavelength - CIEVals(Idx).WaveLength) + CIEVals(Idx).ZBar
        End If
    End Function

    ''' <summary>
    ''' Fills all 401 rows; every block sets all seven fields. Each row's slopes are tied to the
    ''' values of the next row. Changing a value at one wavelength therefore means recomputing that
    ''' row's own slope and the slope of the row before it.
    ''' </summary>
    Private Shared Sub InitializeTempArray()
        ' The upper bound is 780 - 380 = 400. VB array bounds are inclusive, so this gives 401
        ' elements, one per whole nanometre. Any earlier contents are discarded.
        ReDim CIEVals(780 - 380)

        ' Each block sets i explicitly, so the blocks' order in the code does not matter. What
        ' matters is that i equals WaveLength - 380 in every block, because the lookup relies on
        ' it.
        Dim i As Integer = 0  'Wavelength = 380nm
        ' Inside With, .XBar, .YBar and .ZBar bind to the structure fields, not to the shared
        ' functions of the same name.
        With CIEVals(i)
            ' Y and Z follow the same rule as X in this row. 0.000039 + 0.000003826 = 0.000042826,
            ' and 0.006450001 + 0.000633215 = 0.007083216. These are the Y and Z stored for 381
            ' nm, so every segment leaving row 0 ends on row 1.
            .WaveLength = 380
            .XBar = 0.001368
            .mXBar = 0.00013405
            .YBar = 0.000039
            .mYBar = 0.000003826
            .ZBar = 0.006450001
            .mZBar = 0.000633215
        End With
        ' The 381 nm slopes land on the 382 nm row. For X, 0.00150205 + 0.000140278 = 0.001642328.
        ' For Y, 0.000042826 + 0.000004089 = 0.000046915. For Z, 0.007083216 + 0.000662272 =
        ' 0.007745488. Each sum is the value stored one row further on.
        i = 1   'Wavelength = 381nm
        With CIEVals(i)
            .WaveLength = 381
            .XBar = 0.00150205
            .mXBar = 0.000140278
            .YBar = 0.000042826
            .mYBar = 0.000004089
            .ZBar = 0.007083216
            .mZBar = 0.000662272
        End With
        ' Interpolation examples from this row. YBar(382.5) = 0.000046915 + 0.000004675 * 0.5 =
        ' 0.0000492525. ZBar(382.5) = 0.007745488 + 0.000755664 * 0.5 = 0.00812332. Both lie
        ' between the 382 and 383 nm values, as every interpolated result does.
        i = 2   'Wavelength = 382nm
        With CIEVals(i)
            .WaveLength = 382
            .XBar = 0.001642328
            .mXBar = 0.000160054
            .YBar = 0.000046915
            .mYBar = 0.000004675
            .ZBar = 0.007745488
            .mZBar = 0.000755664
        End With
        i = 3   'Wavelength = 383nm
        With CIEVals(i)
            .WaveLength = 383
            .XBar = 0.001802382
            .mXBar = 0.000193375
            .YBar = 0.00005159
            .mYBar = 0.000005586
            .ZBar = 0.008501152
            .mZBar = 0.000913392
        End With
        ' All three slopes of the 384 nm row land exactly on the 385 nm row. For X, 0.001995757 +
        ' 0.000240243 = 0.002236. For Y, 0.000057176 + 0.000006824 = 0.000064. For Z, 0.009414544
        ' + 0.001135446 = 0.01054999.
        i = 4   'Wavelength = 384nm
        With CIEVals(i)
            .WaveLength = 384
            .XBar = 0.001995757
            .mXBar = 0.000240243
            .YBar = 0.000057176
            .mYBar = 0.000006824
            .ZBar = 0.009414544
            .mZBar = 0.001135446
        End With
        ' Example with a fraction other than one half. XBar(385.2): the offset is 0.2, so 0.002236
        ' + 0.000299385 * 0.2 = 0.002236 + 0.000059877 = 0.002295877.
        i = 5   'Wavelength = 385nm
        With CIEVals(i)
            .WaveLength = 385
            .XBar = 0.002236
            .mXBar = 0.000299385
            .YBar = 0.000064
            .mYBar = 0.000008344
            .ZBar = 0.01054999
            .mZBar = 0.00141581
        End With
        ' Z is the largest of the three curves at these short wavelengths. At 386 nm, Z is
        ' 0.0119658, X is 0.002535385 and Y is 0.000072344. From 380 nm, Z has nearly doubled,
        ' while Y has not yet reached 0.0001.
        i = 6   'Wavelength = 386nm
        With CIEVals(i)
            .WaveLength = 386
            .XBar = 0.002535385
            .mXBar = 0.000357218
            .YBar = 0.000072344
            .mYBar = 0.000009868
            .ZBar = 0.0119658
            .mZBar = 0.00169007
        End With
        i = 7   'Wavelength = 387nm
        With CIEVals(i)
            .WaveLength = 387
            .XBar = 0.002892603
            .mXBar = 0.000408226
            .YBar = 0.000082212
            .mYBar = 0.000011296
            .ZBar = 0.01365587
            .mZBar = 0.00193218
        End With
        ' XBar(388.75) = 0.003300829 + 0.000452407 * 0.75 = 0.003300829 + 0.00033930525 =
        ' 0.00364013425. An offset of 0.75 comes from 388.75 - 388, the row's own WaveLength, not
        ' from the array index.
        i = 8   'Wavelength = 388nm
        With CIEVals(i)
            .WaveLength = 388
            .XBar = 0.003300829
            .mXBar = 0.000452407
            .YBar = 0.000093508
            .mYBar = 0.000012628
            .ZBar = 0.01558805
            .mZBar = 0.0021421
        End With
        ' The 389 nm slopes meet the 390 nm values exactly. For X, 0.003753236 + 0.000489764 =
        ' 0.004243. For Y, 0.000106136 + 0.000013864 = 0.00012. For Z, 0.01773015 + 0.00231986 =
        ' 0.02005001.
        i = 9   'Wavelength = 389nm
        With CIEVals(i)
            .WaveLength = 389
            .XBar = 0.003753236
            .mXBar = 0.000489764
            .YBar = 0.000106136
            .mYBar = 0.000013864
            .ZBar = 0.01773015
            .mZBar = 0.00231986
        End With
        i = 10   'Wavelength = 390nm
        With CIEVals(i)
            .WaveLength = 390
            .XBar = 0.004243
            .mXBar = 0.000519389
            .YBar = 0.00012
            .mYBar = 0.000014984
            .ZBar = 0.02005001
            .mZBar = 0.002461349
        End With
        ' ZBar(391.5) = 0.02251136 + 0.002691521 * 0.5 = 0.02251136 + 0.0013457605 = 0.0238571205.
        i = 11   'Wavelength = 391nm
        With CIEVals(i)
            .WaveLength = 391
            .XBar = 0.004762389
            .mXBar = 0.000567659
            .YBar = 0.000134984
            .mYBar = 0.000016508
            .ZBar = 0.02251136
            .mZBar = 0.002691521
        End With
        i = 12   'Wavelength = 392nm
        With CIEVals(i)
            .WaveLength = 392
            .XBar = 0.005330048
            .mXBar = 0.000648664
            .YBar = 0.000151492
            .mYBar = 0.000018716
            .ZBar = 0.02520288
            .mZBar = 0.00307684
        End With
        i = 13   'Wavelength = 393nm
        With CIEVals(i)
            .WaveLength = 393
            .XBar = 0.005978712
            .mXBar = 0.000762405
            .YBar = 0.000170208
            .mYBar = 0.000021608
            .ZBar = 0.02827972
            .mZBar = 0.003617318
        End With
        ' X and Y land exactly on the 395 nm row: 0.006741117 + 0.000908883 = 0.00765 and
        ' 0.000191816 + 0.000025184 = 0.000217. For Z, 0.03189704 + 0.004312963 = 0.036210003,
        ' which differs from the stored 0.03621 by only 0.000000003.
        i = 14   'Wavelength = 394nm
        With CIEVals(i)
            .WaveLength = 394
            .XBar = 0.006741117
            .mXBar = 0.000908883
            .YBar = 0.000191816
            .mYBar = 0.000025184
            .ZBar = 0.03189704
            .mZBar = 0.004312963
        End With
        ' X has grown more than fivefold since 380 nm, from 0.001368 to 0.00765, and Y more than
        ' fivefold, from 0.000039 to 0.000217. Z is still about 4.7 times X in this row.
        i = 15   'Wavelength = 395nm
        With CIEVals(i)
            .WaveLength = 395
            .XBar = 0.00765
            .mXBar = 0.001101373
            .YBar = 0.000217
            .mYBar = 0.000029907
            .ZBar = 0.03621
            .mZBar = 0.005227711
        End With
        i = 16   'Wavelength = 396nm
        With CIEVals(i)
            .WaveLength = 396
            .XBar = 0.008751373
            .mXBar = 0.001277507
            .YBar = 0.000246907
            .mYBar = 0.000034333
            .ZBar = 0.04143771
            .mZBar = 0.006066009
        End With
        i = 17   'Wavelength = 397nm
        With CIEVals(i)
            .WaveLength = 397
            .XBar = 0.01002888
            .mXBar = 0.00139282
            .YBar = 0.00028124
            .mYBar = 0.00003728
            .ZBar = 0.04750372
            .mZBar = 0.00661616
        End With
        ' All three slopes shrink a little over the next rows before growing again from 401 nm.
        ' mXBar goes 0.00144731, 0.00144099, 0.001394431. mYBar goes 0.000038747, 0.000038733,
        ' 0.000037715. mZBar goes 0.006878149, 0.006851979, 0.006636314. The curves still rise on
        ' each of these segments, only more slowly.
        i = 18   'Wavelength = 398nm
        With CIEVals(i)
            .WaveLength = 398
            .XBar = 0.0114217
            .mXBar = 0.00144731
            .YBar = 0.00031852
            .mYBar = 0.000038747
            .ZBar = 0.05411988
            .mZBar = 0.006878149
        End With
        ' The 399 nm slopes meet the 400 nm row exactly for X and Y: 0.01286901 + 0.00144099 =
        ' 0.01431, and 0.000357267 + 0.000038733 = 0.000396. For Z, 0.06099803 + 0.006851979 =
        ' 0.067850009, a hair below the stored 0.06785001.
        i = 19   'Wavelength = 399nm
        With CIEVals(i)
            .WaveLength = 399
            .XBar = 0.01286901
            .mXBar = 0.00144099
            .YBar = 0.000357267
            .mYBar = 0.000038733
            .ZBar = 0.06099803
            .mZBar = 0.006851979
        End With
        ' XBar(400.5) = 0.01431 + 0.001394431 * 0.5 = 0.01431 + 0.0006972155 = 0.0150072155. The
        ' result lies between the 400 nm value 0.01431 and the 401 nm value 0.01570443.
        i = 20   'Wavelength = 400nm
        With CIEVals(i)
            .WaveLength = 400
            .XBar = 0.01431
            .mXBar = 0.001394431
            .YBar = 0.000396
            .mYBar = 0.000037715
            .ZBar = 0.06785001
            .mZBar = 0.006636314
        End With
        i = 21   'Wavelength = 401nm
        With CIEVals(i)
            .WaveLength = 401
            .XBar = 0.01570443
            .mXBar = 0.001443009
            .YBar = 0.000433715
            .mYBar = 0.000039309
            .ZBar = 0.07448632
            .mZBar = 0.006875239
        End With
        i = 22   'Wavelength = 402nm
        With CIEVals(i)
            .WaveLength = 402
            .XBar = 0.01714744
            .mXBar = 0.001633781
            .YBar = 0.000473024
            .mYBar = 0.000044852
            .ZBar = 0.08136156
            .mZBar = 0.007792078
        End With
        i = 23   'Wavelength = 403nm
        With CIEVals(i)
            .WaveLength = 403
            .XBar = 0.01878122
            .mXBar = 0.001966789
            .YBar = 0.000517876
            .mYBar = 0.000054343
            .ZBar = 0.08915364
            .mZBar = 0.009386837
        End With
        ' Y lands exactly on the 405 nm row: 0.000572219 + 0.000067781 = 0.00064. X gives
        ' 0.02074801 + 0.002441989 = 0.023189999, one billionth below the stored 0.02319. Z gives
        ' 0.09854048 + 0.011659526 = 0.110200006, against the stored 0.1102.
        i = 24   'Wavelength = 404nm
        With CIEVals(i)
            .WaveLength = 404
            .XBar = 0.02074801
            .mXBar = 0.002441989
            .YBar = 0.000572219
            .mYBar = 0.000067781
            .ZBar = 0.09854048
            .mZBar = 0.011659526
        End With
        ' YBar(405.4) = 0.00064 + 0.00008456 * 0.4 = 0.00064 + 0.000033824 = 0.000673824, which
        ' lies between the 405 and 406 nm values of Y.
        i = 25   'Wavelength = 405nm
        With CIEVals(i)
            .WaveLength = 405
            .XBar = 0.02319
            .mXBar = 0.003017361
            .YBar = 0.00064
            .mYBar = 0.00008456
            .ZBar = 0.1102
            .mZBar = 0.014413297
        End With
        i = 26   'Wavelength = 406nm
        With CIEVals(i)
            .WaveLength = 406
            .XBar = 0.02620736
            .mXBar = 0.00357512
            .YBar = 0.00072456
            .mYBar = 0.00010094
            .ZBar = 0.1246133
            .mZBar = 0.017088398
        End With
        i = 27   'Wavelength = 407nm
        With CIEVals(i)
            .WaveLength = 407
            .XBar = 0.02978248
            .mXBar = 0.004098439
            .YBar = 0.0008255
            .mYBar = 0.00011566
            .ZBar = 0.1417017
            .mZBar = 0.019601807
        End With
        i = 28   'Wavelength = 408nm
        With CIEVals(i)
            .WaveLength = 408
            .XBar = 0.03388092
            .mXBar = 0.004587323
            .YBar = 0.00094116
            .mYBar = 0.00012872
            .ZBar = 0.1613035
            .mZBar = 0.0219533
        End With
        ' Y lands exactly on the 410 nm row: 0.00106988 + 0.00014012 = 0.00121. X gives 0.03846824
        ' + 0.005041759 = 0.043509999, against 0.04351. Z gives 0.1832568 + 0.02414319 =
        ' 0.20739999, against 0.2074.
        i = 29   'Wavelength = 409nm
        With CIEVals(i)
            .WaveLength = 409
            .XBar = 0.03846824
            .mXBar = 0.005041759
            .YBar = 0.00106988
            .mYBar = 0.00014012
            .ZBar = 0.1832568
            .mZBar = 0.02414319
        End With
        ' ZBar(410.5) = 0.2074 + 0.0262921 * 0.5 = 0.2074 + 0.01314605 = 0.22054605. Z is now more
        ' than four times X and more than 170 times Y.
        i = 30   'Wavelength = 410nm
        With CIEVals(i)
            .WaveLength = 410
            .XBar = 0.04351
            .mXBar = 0.005485598
            .YBar = 0.00121
            .mYBar = 0.000152091
            .ZBar = 0.2074
            .mZBar = 0.0262921
        End With
        i = 31   'Wavelength = 411nm
        With CIEVals(i)
            .WaveLength = 411
            .XBar = 0.0489956
            .mXBar = 0.006027002
            .YBar = 0.001362091
            .mYBar = 0.000168661
            .ZBar = 0.2336921
            .mZBar = 0.028919294
        End With
        i = 32   'Wavelength = 412nm
        With CIEVals(i)
            .WaveLength = 412
            .XBar = 0.0550226
            .mXBar = 0.006696198
            .YBar = 0.001530752
            .mYBar = 0.000189616
            .ZBar = 0.2626114
            .mZBar = 0.032163203
        End With
        i = 33   'Wavelength = 413nm
        With CIEVals(i)
            .WaveLength = 413
            .XBar = 0.0617188
            .mXBar = 0.007493198
            .YBar = 0.001720368
            .mYBar = 0.000214955
            .ZBar = 0.2947746
            .mZBar = 0.036023915
        End With
        ' Y lands exactly on the 415 nm row: 0.001935323 + 0.000244677 = 0.00218. X gives 0.069212
        ' + 0.008418001 = 0.077630001, and Z gives 0.3307985 + 0.040501505 = 0.371300005. These
        ' sit against the stored 0.07763 and 0.3713.
        i = 34   'Wavelength = 414nm
        With CIEVals(i)
            .WaveLength = 414
            .XBar = 0.069212
            .mXBar = 0.008418001
            .YBar = 0.001935323
            .mYBar = 0.000244677
            .ZBar = 0.3307985
            .mZBar = 0.040501505
        End With
        i = 35   'Wavelength = 415nm
        With CIEVals(i)
            .WaveLength = 415
            .XBar = 0.07763
            .mXBar = 0.009328112
            .YBar = 0.00218
            .mYBar = 0.0002748
            .ZBar = 0.3713
            .mZBar = 0.04490909
        End With
        ' Y: 0.0024548 + 0.0003092 = 0.002764 exactly, the 417 nm value. X: 0.08695811 +
        ' 0.010218613 = 0.097176723, which Single stores as the 0.09717672 of the next row.
        i = 36   'Wavelength = 416nm
        With CIEVals(i)
            .WaveLength = 416
            .XBar = 0.08695811
            .mXBar = 0.010218613
            .YBar = 0.0024548
            .mYBar = 0.0003092
            .ZBar = 0.4162091
            .mZBar = 0.049255103
        End With
        i = 37   'Wavelength = 417nm
        With CIEVals(i)
            .WaveLength = 417
            .XBar = 0.09717672
            .mXBar = 0.011229575
            .YBar = 0.002764
            .mYBar = 0.0003538
            .ZBar = 0.4654642
            .mZBar = 0.0542306
        End With
        i = 38   'Wavelength = 418nm
        With CIEVals(i)
            .WaveLength = 418
            .XBar = 0.1084063
            .mXBar = 0.012360901
            .YBar = 0.0031178
            .mYBar = 0.0004086
            .ZBar = 0.5196948
            .mZBar = 0.059835494
        End With
        ' Y lands exactly on the 420 nm value: 0.0035264 + 0.0004736 = 0.004. X gives 0.1207672 +
        ' 0.013612799 = 0.134379999, against 0.13438. Z gives 0.5795303 + 0.06606972 = 0.64560002,
        ' against 0.6456.
        i = 39   'Wavelength = 419nm
        With CIEVals(i)
            .WaveLength = 419
            .XBar = 0.1207672
            .mXBar = 0.013612799
            .YBar = 0.0035264
            .mYBar = 0.0004736
            .ZBar = 0.5795303
            .mZBar = 0.06606972
        End With
        i = 40   'Wavelength = 420nm
        With CIEVals(i)
            .WaveLength = 420
            .XBar = 0.13438
            .mXBar = 0.0149782
            .YBar = 0.004
            .mYBar = 0.00054624
            .ZBar = 0.6456
            .mZBar = 0.072883785
        End With
        i = 41   'Wavelength = 421nm
        With CIEVals(i)
            .WaveLength = 421
            .XBar = 0.1493582
            .mXBar = 0.016037509
            .YBar = 0.00454624
            .mYBar = 0.00061308
            .ZBar = 0.7184838
            .mZBar = 0.07822949
        End With
        i = 42   'Wavelength = 422nm
        With CIEVals(i)
            .WaveLength = 422
            .XBar = 0.1653957
            .mXBar = 0.016587391
            .YBar = 0.00515932
            .mYBar = 0.00066996
            .ZBar = 0.7967133
            .mZBar = 0.08113259
        End With
        ' This row holds the steepest rise of Z in the table, 0.081593096 per nm; the slope grows
        ' up to here and shrinks after it. ZBar(423.5) = 0.8778459 + 0.040796548 = 0.918642448.
        i = 43   'Wavelength = 423nm
        With CIEVals(i)
            .WaveLength = 423
            .XBar = 0.1819831
            .mXBar = 0.016627908
            .YBar = 0.00582928
            .mYBar = 0.00071688
            .ZBar = 0.8778459
            .mZBar = 0.081593096
        End With
        ' Landing on 425 nm: 0.00654616 + 0.00075384 = 0.0073 for Y, and 0.959439 + 0.07961112 =
        ' 1.03905012 for Z. ZBar(424.5) = 0.959439 + 0.03980556 = 0.99924456 is still below 1, so
        ' an interpolated Z first passes 1 just above 424.5 nm.
        i = 44   'Wavelength = 424nm
        With CIEVals(i)
            .WaveLength = 424
            .XBar = 0.198611
            .mXBar = 0.016158998
            .YBar = 0.00654616
            .mYBar = 0.00075384
            .ZBar = 0.959439
            .mZBar = 0.07961112
        End With
        ' First row with Z above 1. Z stays above 1 through the 475 nm row, so callers cannot
        ' assume these values lie within 0 to 1.
        i = 45   'Wavelength = 425nm
        With CIEVals(i)
            .WaveLength = 425
            .XBar = 0.21477
            .mXBar = 0.015416801
            .YBar = 0.0073
            .mYBar = 0.000786507
            .ZBar = 1.0390501
            .mZBar = 0.07631719
        End With
        i = 46   'Wavelength = 426nm
        With CIEVals(i)
            .WaveLength = 426
            .XBar = 0.2301868
            .mXBar = 0.014692888
            .YBar = 0.008086507
            .mYBar = 0.000822213
            .ZBar = 1.1153673
            .mZBar = 0.07312977
        End With
        i = 47   'Wavelength = 427nm
        With CIEVals(i)
            .WaveLength = 427
            .XBar = 0.2448797
            .mXBar = 0.013897598
            .YBar = 0.00890872
            .mYBar = 0.00085896
            .ZBar = 1.1884971
            .mZBar = 0.06962621
        End With
        i = 48   'Wavelength = 428nm
        With CIEVals(i)
            .WaveLength = 428
            .XBar = 0.2587773
            .mXBar = 0.013030618
            .YBar = 0.00976768
            .mYBar = 0.00089675
            .ZBar = 1.2581233
            .mZBar = 0.06580627
        End With
        ' Y lands exactly on 430 nm: 0.01066443 + 0.00093557 = 0.0116. X gives 0.2718079 +
        ' 0.012092084 = 0.283899984, against 0.2839. Z gives 1.3239295 + 0.061670423 =
        ' 1.385599923, against 1.3856.
        i = 49   'Wavelength = 429nm
        With CIEVals(i)
            .WaveLength = 429
            .XBar = 0.2718079
            .mXBar = 0.012092084
            .YBar = 0.01066443
            .mYBar = 0.00093557
            .ZBar = 1.3239295
            .mZBar = 0.061670423
        End With
        i = 50   'Wavelength = 430nm
        With CIEVals(i)
            .WaveLength = 430
            .XBar = 0.2839
            .mXBar = 0.011043817
            .YBar = 0.0116
            .mYBar = 0.00097317
            .ZBar = 1.3856
            .mZBar = 0.057035208
        End With
        i = 51   'Wavelength = 431nm
        With CIEVals(i)
            .WaveLength = 431
            .XBar = 0.2949438
            .mXBar = 0.009952694
            .YBar = 0.01257317
            .mYBar = 0.00100955
            .ZBar = 1.4426352
            .mZBar = 0.05216837
        End With
        i = 52   'Wavelength = 432nm
        With CIEVals(i)
            .WaveLength = 432
            .XBar = 0.3048965
            .mXBar = 0.008890807
            .YBar = 0.01358272
            .mYBar = 0.00104696
            .ZBar = 1.4948035
            .mZBar = 0.047386765
        End With
        i = 53   'Wavelength = 433nm
        With CIEVals(i)
            .WaveLength = 433
            .XBar = 0.3137873
            .mXBar = 0.007858098
            .YBar = 0.01462968
            .mYBar = 0.001085411
            .ZBar = 1.5421903
            .mZBar = 0.042690396
        End With
        ' Landing on 435 nm: X 0.3216454 + 0.006854594 = 0.328499994, Y 0.01571509 + 0.001124909 =
        ' 0.016839999, and Z 1.5848807 + 0.03807926 = 1.62295996. Each is within a few billionths
        ' of the stored 0.3285, 0.01684 and 1.62296.
        i = 54   'Wavelength = 434nm
        With CIEVals(i)
            .WaveLength = 434
            .XBar = 0.3216454
            .mXBar = 0.006854594
            .YBar = 0.01571509
            .mYBar = 0.001124909
            .ZBar = 1.5848807
            .mZBar = 0.03807926
        End With
        i = 55   'Wavelength = 435nm
        With CIEVals(i)
            .WaveLength = 435
            .XBar = 0.3285
            .mXBar = 0.005851298
            .YBar = 0.01684
            .mYBar = 0.00116736
            .ZBar = 1.62296
            .mZBar = 0.03344488
        End With
        i = 56   'Wavelength = 436nm
        With CIEVals(i)
            .WaveLength = 436
            .XBar = 0.3343513
            .mXBar = 0.004858792
            .YBar = 0.01800736
            .mYBar = 0.001207119
            .ZBar = 1.6564049
            .mZBar = 0.028891087
        End With
        i = 57   'Wavelength = 437nm
        With CIEVals(i)
            .WaveLength = 437
            .XBar = 0.3392101
            .mXBar = 0.003911197
            .YBar = 0.01921448
            .mYBar = 0.001239442
            .ZBar = 1.6852959
            .mZBar = 0.024578571
        End With
        i = 58   'Wavelength = 438nm
        With CIEVals(i)
            .WaveLength = 438
            .XBar = 0.3431213
            .mXBar = 0.003008306
            .YBar = 0.02045392
            .mYBar = 0.001264318
            .ZBar = 1.7098745
            .mZBar = 0.020507574
        End With
        i = 59   'Wavelength = 439nm
        With CIEVals(i)
            .WaveLength = 439
            .XBar = 0.3461296
            .mXBar = 0.002150417
            .YBar = 0.02171824
            .mYBar = 0.001281761
            .ZBar = 1.7303821
            .mZBar = 0.016677856
        End With
        ' mXBar is small here because X is nearing the top of its short-wave hump. XBar(440.5) =
        ' 0.34828 + 0.001319885 * 0.5 = 0.34828 + 0.0006599425 = 0.3489399425. A 440 nm input
        ' itself returns the stored 0.34828 through the whole-number branch.
        i = 60   'Wavelength = 440nm
        With CIEVals(i)
            .WaveLength = 440
            .XBar = 0.34828
            .mXBar = 0.001319885
            .YBar = 0.023
            .mYBar = 0.001294609
            .ZBar = 1.74706
            .mZBar = 0.012984634
        End With
        ' Slope check: 0.3495999 + 0.000547498 = 0.350147398, which is the XBar stored for 442 nm
        ' to within Single precision.
        i = 61   'Wavelength = 441nm
        With CIEVals(i)
            .WaveLength = 441
            .XBar = 0.3495999
            .mXBar = 0.000547498
            .YBar = 0.02429461
            .mYBar = 0.001315631
            .ZBar = 1.7600446
            .mZBar = 0.009578705
        End With
        ' First negative mXBar. The short-wave hump of X tops out at this row, at 0.3501474, and
        ' falls from here to the minimum at 504 nm.
        i = 62   'Wavelength = 442nm
        With CIEVals(i)
            .WaveLength = 442
            .XBar = 0.3501474
            .mXBar = -0.000134408
            .YBar = 0.02561024
            .mYBar = 0.00134833
            .ZBar = 1.7696233
            .mZBar = 0.006640434
        End With
        ' X is already falling here while Z still rises. XBar(443.5) = 0.350013 - 0.000725985 *
        ' 0.5 = 0.350013 - 0.0003629925 = 0.3496500075. A negative slope needs no special case:
        ' the same formula subtracts.
        i = 63   'Wavelength = 443nm
        With CIEVals(i)
            .WaveLength = 443
            .XBar = 0.350013
            .mXBar = -0.000725985
            .YBar = 0.02695857
            .mYBar = 0.001392679
            .ZBar = 1.7762637
            .mZBar = 0.004169702
        End With
        ' Landing on 445 nm: X 0.349287 - 0.001226991 = 0.348060009, and Y 0.02835125 +
        ' 0.001448751 = 0.029800001. Single stores these as the 0.34806 and 0.0298 of the next
        ' row.
        i = 64   'Wavelength = 444nm
        With CIEVals(i)
            .WaveLength = 444
            .XBar = 0.349287
            .mXBar = -0.001226991
            .YBar = 0.02835125
            .mYBar = 0.001448751
            .ZBar = 1.7804334
            .mZBar = 0.002166629
        End With
        ' mZBar is still slightly positive here: 1.7826 + 0.000368118 = 1.782968118, the 446 nm
        ' value.
        i = 65   'Wavelength = 445nm
        With CIEVals(i)
            .WaveLength = 445
            .XBar = 0.34806
            .mXBar = -0.001686722
            .YBar = 0.0298
            .mYBar = 0.00151083
            .ZBar = 1.7826
            .mZBar = 0.000368118
        End With
        ' First negative mZBar, so 446 nm holds the largest Z in the table, 1.7829682.
        i = 66   'Wavelength = 446nm
        With CIEVals(i)
            .WaveLength = 446
            .XBar = 0.3463733
            .mXBar = -0.002110899
            .YBar = 0.03131083
            .mYBar = 0.001572851
            .ZBar = 1.7829682
            .mZBar = -0.001268386
        End With
        ' Z has started down from its 446 nm maximum. ZBar(447.5) = 1.7816998 - 0.002501607 * 0.5
        ' = 1.7816998 - 0.0012508035 = 1.7804489965.
        i = 67   'Wavelength = 447nm
        With CIEVals(i)
            .WaveLength = 447
            .XBar = 0.3442624
            .mXBar = -0.002453595
            .YBar = 0.03288368
            .mYBar = 0.001637441
            .ZBar = 1.7816998
            .mZBar = -0.002501607
        End With
        i = 68   'Wavelength = 448nm
        With CIEVals(i)
            .WaveLength = 448
            .XBar = 0.3418088
            .mXBar = -0.002714694
            .YBar = 0.03452112
            .mYBar = 0.001704588
            .ZBar = 1.7791982
            .mZBar = -0.003331065
        End With
        ' Landing on 450 nm: X 0.3390941 - 0.002894103 = 0.336199997, Y 0.03622571 + 0.001774289 =
        ' 0.037999999, and Z 1.7758671 - 0.00375712 = 1.77210998. These match the stored 0.3362,
        ' 0.038 and 1.77211 to within a few billionths.
        i = 69   'Wavelength = 449nm
        With CIEVals(i)
            .WaveLength = 449
            .XBar = 0.3390941
            .mXBar = -0.002894103
            .YBar = 0.03622571
            .mYBar = 0.001774289
            .ZBar = 1.7758671
            .mZBar = -0.00375712
        End With
        i = 70   'Wavelength = 450nm
        With CIEVals(i)
            .WaveLength = 450
            .XBar = 0.3362
            .mXBar = -0.003002286
            .YBar = 0.038
            .mYBar = 0.001846671
            .ZBar = 1.77211
            .mZBar = -0.003851056
        End With
        i = 71   'Wavelength = 451nm
        With CIEVals(i)
            .WaveLength = 451
            .XBar = 0.3331977
            .mXBar = -0.003156602
            .YBar = 0.03984667
            .mYBar = 0.00192133
            .ZBar = 1.7682589
            .mZBar = -0.004219889
        End With
        i = 72   'Wavelength = 452nm
        With CIEVals(i)
            .WaveLength = 452
            .XBar = 0.3300411
            .mXBar = -0.003405422
            .YBar = 0.041768
            .mYBar = 0.001997999
            .ZBar = 1.764039
            .mZBar = -0.005095244
        End With
        i = 73   'Wavelength = 453nm
        With CIEVals(i)
            .WaveLength = 453
            .XBar = 0.3266357
            .mXBar = -0.003748894
            .YBar = 0.043766
            .mYBar = 0.002076671
            .ZBar = 1.7589438
            .mZBar = -0.006477475
        End With
        ' Y lands exactly on 455 nm: 0.04584267 + 0.00215733 = 0.048. X gives 0.3228868 -
        ' 0.004186809 = 0.318699991, and Z gives 1.7524663 - 0.008366346 = 1.744099954. The stored
        ' values are 0.3187 and 1.7441.
        i = 74   'Wavelength = 454nm
        With CIEVals(i)
            .WaveLength = 454
            .XBar = 0.3228868
            .mXBar = -0.004186809
            .YBar = 0.04584267
            .mYBar = 0.00215733
            .ZBar = 1.7524663
            .mZBar = -0.008366346
        End With
        ' YBar(455.5) = 0.048 + 0.002243679 * 0.5 = 0.048 + 0.0011218395 = 0.0491218395. In this
        ' row X is falling and Y rising, so the two functions move in opposite directions for the
        ' same input.
        i = 75   'Wavelength = 455nm
        With CIEVals(i)
            .WaveLength = 455
            .XBar = 0.3187
            .mXBar = -0.004674882
            .YBar = 0.048
            .mYBar = 0.002243679
            .ZBar = 1.7441
            .mZBar = -0.010540486
        End With
        i = 76   'Wavelength = 456nm
        With CIEVals(i)
            .WaveLength = 456
            .XBar = 0.3140251
            .mXBar = -0.005141109
            .YBar = 0.05024368
            .mYBar = 0.002329361
            .ZBar = 1.7335595
            .mZBar = -0.012701392
        End With
        i = 77   'Wavelength = 457nm
        With CIEVals(i)
            .WaveLength = 457
            .XBar = 0.308884
            .mXBar = -0.005593598
            .YBar = 0.05257304
            .mYBar = 0.002407521
            .ZBar = 1.7208581
            .mZBar = -0.014921188
        End With
        i = 78   'Wavelength = 458nm
        With CIEVals(i)
            .WaveLength = 458
            .XBar = 0.3032904
            .mXBar = -0.006032497
            .YBar = 0.05498056
            .mYBar = 0.00247816
            .ZBar = 1.7059369
            .mZBar = -0.017199755
        End With
        ' Landing on 460 nm: X 0.2972579 - 0.006457895 = 0.290800005, Y 0.05745872 + 0.002541278 =
        ' 0.059999998, and Z 1.6887372 - 0.01953721 = 1.66919999. The stored values are 0.2908,
        ' 0.06 and 1.6692.
        i = 79   'Wavelength = 459nm
        With CIEVals(i)
            .WaveLength = 459
            .XBar = 0.2972579
            .mXBar = -0.006457895
            .YBar = 0.05745872
            .mYBar = 0.002541278
            .ZBar = 1.6887372
            .mZBar = -0.01953721
        End With
        i = 80   'Wavelength = 460nm
        With CIEVals(i)
            .WaveLength = 460
            .XBar = 0.2908
            .mXBar = -0.006829917
            .YBar = 0.06
            .mYBar = 0.00260197
            .ZBar = 1.6692
            .mZBar = -0.021671295
        End With
        i = 81   'Wavelength = 461nm
        With CIEVals(i)
            .WaveLength = 461
            .XBar = 0.2839701
            .mXBar = -0.0072487
            .YBar = 0.06260197
            .mYBar = 0.002675548
            .ZBar = 1.6475286
            .mZBar = -0.02411592
        End With
        i = 82   'Wavelength = 462nm
        With CIEVals(i)
            .WaveLength = 462
            .XBar = 0.2767214
            .mXBar = -0.007803589
            .YBar = 0.06527752
            .mYBar = 0.00276456
            .ZBar = 1.6234127
            .mZBar = -0.02739048
        End With
        i = 83   'Wavelength = 463nm
        With CIEVals(i)
            .WaveLength = 463
            .XBar = 0.2689178
            .mXBar = -0.008495092
            .YBar = 0.06804208
            .mYBar = 0.00286901
            .ZBar = 1.5960222
            .mZBar = -0.03149426
        End With
        ' Landing on 465 nm: X 0.2604227 - 0.009322703 = 0.251099997, Y 0.07091109 + 0.002988912 =
        ' 0.073900002, and Z 1.564528 - 0.036427975 = 1.528100025.
        i = 84   'Wavelength = 464nm
        With CIEVals(i)
            .WaveLength = 464
            .XBar = 0.2604227
            .mXBar = -0.009322703
            .YBar = 0.07091109
            .mYBar = 0.002988912
            .ZBar = 1.564528
            .mZBar = -0.036427975
        End With
        i = 85   'Wavelength = 465nm
        With CIEVals(i)
            .WaveLength = 465
            .XBar = 0.2511
            .mXBar = -0.010252506
            .YBar = 0.0739
            .mYBar = 0.003116004
            .ZBar = 1.5281
            .mZBar = -0.04198861
        End With
        i = 86   'Wavelength = 466nm
        With CIEVals(i)
            .WaveLength = 466
            .XBar = 0.2408475
            .mXBar = -0.010996297
            .YBar = 0.077016
            .mYBar = 0.003250398
            .ZBar = 1.4861114
            .mZBar = -0.04658985
        End With
        i = 87   'Wavelength = 467nm
        With CIEVals(i)
            .WaveLength = 467
            .XBar = 0.2298512
            .mXBar = -0.011444002
            .YBar = 0.0802664
            .mYBar = 0.0034004
            .ZBar = 1.4395216
            .mZBar = -0.04964161
        End With
        ' This row holds the steepest fall of Z in the table, -0.051143765 per nm. ZBar(468.5) =
        ' 1.38988 - 0.0255718825 = 1.3643081175.
        i = 88   'Wavelength = 468nm
        With CIEVals(i)
            .WaveLength = 468
            .XBar = 0.2184072
            .mXBar = -0.011595696
            .YBar = 0.0836668
            .mYBar = 0.003565997
            .ZBar = 1.38988
            .mZBar = -0.051143765
        End With
        ' Z lands exactly on 470 nm: 1.3387362 - 0.0510962 = 1.28764. X gives 0.2068115 -
        ' 0.011451498 = 0.195360002, against 0.19536.
        i = 89   'Wavelength = 469nm
        With CIEVals(i)
            .WaveLength = 469
            .XBar = 0.2068115
            .mXBar = -0.011451498
            .YBar = 0.0872328
            .mYBar = 0.003747203
            .ZBar = 1.3387362
            .mZBar = -0.0510962
        End With
        i = 90   'Wavelength = 470nm
        With CIEVals(i)
            .WaveLength = 470
            .XBar = 0.19536
            .mXBar = -0.011146411
            .YBar = 0.09098
            .mYBar = 0.00393755
            .ZBar = 1.28764
            .mZBar = -0.05021763
        End With
        i = 91   'Wavelength = 471nm
        With CIEVals(i)
            .WaveLength = 471
            .XBar = 0.1842136
            .mXBar = -0.010886297
            .YBar = 0.09491755
            .mYBar = 0.004128292
            .ZBar = 1.2374223
            .mZBar = -0.049598098
        End With
        i = 92   'Wavelength = 472nm
        With CIEVals(i)
            .WaveLength = 472
            .XBar = 0.1733273
            .mXBar = -0.010639191
            .YBar = 0.09904584
            .mYBar = 0.00432156
            .ZBar = 1.1878242
            .mZBar = -0.049063206
        End With
        i = 93   'Wavelength = 473nm
        With CIEVals(i)
            .WaveLength = 473
            .XBar = 0.1626881
            .mXBar = -0.01040481
            .YBar = 0.1033674
            .mYBar = 0.004517198
            .ZBar = 1.138761
            .mZBar = -0.04861307
        End With
        i = 94   'Wavelength = 474nm
        With CIEVals(i)
            .WaveLength = 474
            .XBar = 0.1522833
            .mXBar = -0.01018329
            .YBar = 0.1078846
            .mYBar = 0.004715398
            .ZBar = 1.090148
            .mZBar = -0.048247933
        End With
        ' ZBar(475.8) = 1.0419 - 0.04770243 * 0.8 = 1.003738056, while ZBar(475.9) = 1.0419 -
        ' 0.042932187 = 0.998967813. An interpolated Z therefore drops below 1 between 475.8 and
        ' 475.9 nm.
        i = 95   'Wavelength = 475nm
        With CIEVals(i)
            .WaveLength = 475
            .XBar = 0.1421
            .mXBar = -0.009921401
            .YBar = 0.1126
            .mYBar = 0.004932001
            .ZBar = 1.0419
            .mZBar = -0.04770243
        End With
        i = 96   'Wavelength = 476nm
        With CIEVals(i)
            .WaveLength = 476
            .XBar = 0.1321786
            .mXBar = -0.009609007
            .YBar = 0.117532
            .mYBar = 0.005142398
            .ZBar = 0.9941976
            .mZBar = -0.046850324
        End With
        ' Y now exceeds X. At 476 nm, X is 0.1321786 and Y is 0.117532. At 477 nm, X is 0.1225696
        ' and Y is 0.1226744, so the two curves cross between these rows.
        i = 97   'Wavelength = 477nm
        With CIEVals(i)
            .WaveLength = 477
            .XBar = 0.1225696
            .mXBar = -0.009294398
            .YBar = 0.1226744
            .mYBar = 0.005318396
            .ZBar = 0.9473473
            .mZBar = -0.045894206
        End With
        i = 98   'Wavelength = 478nm
        With CIEVals(i)
            .WaveLength = 478
            .XBar = 0.1132752
            .mXBar = -0.008977301
            .YBar = 0.1279928
            .mYBar = 0.005460009
            .ZBar = 0.9014531
            .mZBar = -0.04483378
        End With
        ' Landing on 480 nm: X 0.1042979 - 0.008657895 = 0.095640005, Y 0.1334528 + 0.005567193 =
        ' 0.139019993, and Z 0.8566193 - 0.043669224 = 0.812950076. The stored values are 0.09564,
        ' 0.13902 and 0.8129501.
        i = 99   'Wavelength = 479nm
        With CIEVals(i)
            .WaveLength = 479
            .XBar = 0.1042979
            .mXBar = -0.008657895
            .YBar = 0.1334528
            .mYBar = 0.005567193
            .ZBar = 0.8566193
            .mZBar = -0.043669224
        End With
        i = 100   'Wavelength = 480nm
        With CIEVals(i)
            .WaveLength = 480
            .XBar = 0.09564
            .mXBar = -0.008340456
            .YBar = 0.13902
            .mYBar = 0.005656406
            .ZBar = 0.8129501
            .mZBar = -0.042432785
        End With
        i = 101   'Wavelength = 481nm
        With CIEVals(i)
            .WaveLength = 481
            .XBar = 0.08729955
            .mXBar = -0.007991508
            .YBar = 0.1446764
            .mYBar = 0.005792901
            .ZBar = 0.7705173
            .mZBar = -0.041072488
        End With
        i = 102   'Wavelength = 482nm
        With CIEVals(i)
            .WaveLength = 482
            .XBar = 0.07930804
            .mXBar = -0.007590279
            .YBar = 0.1504693
            .mYBar = 0.005992592
            .ZBar = 0.7294448
            .mZBar = -0.03953123
        End With
        i = 103   'Wavelength = 483nm
        With CIEVals(i)
            .WaveLength = 483
            .XBar = 0.07171776
            .mXBar = -0.007136769
            .YBar = 0.1564619
            .mYBar = 0.006255805
            .ZBar = 0.6899136
            .mZBar = -0.037808657
        End With
        i = 104   'Wavelength = 484nm
        With CIEVals(i)
            .WaveLength = 484
            .XBar = 0.06458099
            .mXBar = -0.006630983
            .YBar = 0.1627177
            .mYBar = 0.006582305
            .ZBar = 0.6521049
            .mZBar = -0.035904944
        End With
        ' XBar(485.5) = 0.05795001 - 0.0060879 * 0.5 = 0.05795001 - 0.00304395 = 0.05490606.
        i = 105   'Wavelength = 485nm
        With CIEVals(i)
            .WaveLength = 485
            .XBar = 0.05795001
            .mXBar = -0.0060879
            .YBar = 0.1693
            .mYBar = 0.006943092
            .ZBar = 0.6162
            .mZBar = -0.033871353
        End With
        i = 106   'Wavelength = 486nm
        With CIEVals(i)
            .WaveLength = 486
            .XBar = 0.05186211
            .mXBar = -0.005580589
            .YBar = 0.1762431
            .mYBar = 0.007315009
            .ZBar = 0.5823286
            .mZBar = -0.031912446
        End With
        i = 107   'Wavelength = 487nm
        With CIEVals(i)
            .WaveLength = 487
            .XBar = 0.04628152
            .mXBar = -0.005130641
            .YBar = 0.1835581
            .mYBar = 0.00771539
            .ZBar = 0.5504162
            .mZBar = -0.03007859
        End With
        i = 108   'Wavelength = 488nm
        With CIEVals(i)
            .WaveLength = 488
            .XBar = 0.04115088
            .mXBar = -0.004738048
            .YBar = 0.1912735
            .mYBar = 0.008144497
            .ZBar = 0.5203376
            .mZBar = -0.028370291
        End With
        ' Landing on 490 nm: X 0.03641283 - 0.004402831 = 0.032009999, Y 0.199418 + 0.008602009 =
        ' 0.208020009, and Z 0.4919673 - 0.026787281 = 0.465180019. These sit against the stored
        ' 0.03201, 0.20802 and 0.46518.
        i = 109   'Wavelength = 489nm
        With CIEVals(i)
            .WaveLength = 489
            .XBar = 0.03641283
            .mXBar = -0.004402831
            .YBar = 0.199418
            .mYBar = 0.008602009
            .ZBar = 0.4919673
            .mZBar = -0.026787281
        End With
        i = 110   'Wavelength = 490nm
        With CIEVals(i)
            .WaveLength = 490
            .XBar = 0.03201
            .mXBar = -0.004092799
            .YBar = 0.20802
            .mYBar = 0.0090999
            .ZBar = 0.46518
            .mZBar = -0.025255412
        End With
        i = 111   'Wavelength = 491nm
        With CIEVals(i)
            .WaveLength = 491
            .XBar = 0.0279172
            .mXBar = -0.003772801
            .YBar = 0.2171199
            .mYBar = 0.009614602
            .ZBar = 0.4399246
            .mZBar = -0.023741007
        End With
        i = 112   'Wavelength = 492nm
        With CIEVals(i)
            .WaveLength = 492
            .XBar = 0.0241444
            .mXBar = -0.003457399
            .YBar = 0.2267345
            .mYBar = 0.010122597
            .ZBar = 0.4161836
            .mZBar = -0.022301406
        End With
        i = 113   'Wavelength = 493nm
        With CIEVals(i)
            .WaveLength = 493
            .XBar = 0.020687
            .mXBar = -0.0031466
            .YBar = 0.2368571
            .mYBar = 0.010624096
            .ZBar = 0.3938822
            .mZBar = -0.02093628
        End With
        ' Y and Z land exactly on 495 nm: 0.2474812 + 0.0111188 = 0.2586, and 0.3729459 -
        ' 0.0196459 = 0.3533. X gives 0.0175404 - 0.002840401 = 0.014699999, against 0.0147.
        i = 114   'Wavelength = 494nm
        With CIEVals(i)
            .WaveLength = 494
            .XBar = 0.0175404
            .mXBar = -0.002840401
            .YBar = 0.2474812
            .mYBar = 0.0111188
            .ZBar = 0.3729459
            .mZBar = -0.0196459
        End With
        i = 115   'Wavelength = 495nm
        With CIEVals(i)
            .WaveLength = 495
            .XBar = 0.0147
            .mXBar = -0.00253821
            .YBar = 0.2586
            .mYBar = 0.011584907
            .ZBar = 0.3533
            .mZBar = -0.018442214
        End With
        i = 116   'Wavelength = 496nm
        With CIEVals(i)
            .WaveLength = 496
            .XBar = 0.01216179
            .mXBar = -0.00224183
            .YBar = 0.2701849
            .mYBar = 0.012108982
            .ZBar = 0.3348578
            .mZBar = -0.017305702
        End With
        i = 117   'Wavelength = 497nm
        With CIEVals(i)
            .WaveLength = 497
            .XBar = 0.00991996
            .mXBar = -0.00195272
            .YBar = 0.2822939
            .mYBar = 0.012756616
            .ZBar = 0.3175521
            .mZBar = -0.01621458
        End With
        i = 118   'Wavelength = 498nm
        With CIEVals(i)
            .WaveLength = 498
            .XBar = 0.00796724
            .mXBar = -0.001670894
            .YBar = 0.2950505
            .mYBar = 0.013527512
            .ZBar = 0.3013375
            .mZBar = -0.015168905
        End With
        ' Y passes Z between the 498 and 499 nm rows: 0.2950505 against 0.3013375, then 0.308578
        ' against 0.2861686. Landing on 500 nm: X 0.006296346 - 0.001396346 = 0.0049 and Y
        ' 0.308578 + 0.014422 = 0.323, both exact. Z gives 0.2861686 - 0.01416859 = 0.27200001.
        i = 119   'Wavelength = 499nm
        With CIEVals(i)
            .WaveLength = 499
            .XBar = 0.006296346
            .mXBar = -0.001396346
            .YBar = 0.308578
            .mYBar = 0.014422
            .ZBar = 0.2861686
            .mZBar = -0.01416859
        End With
        ' Slope check: 0.0049 - 0.001122827 = 0.003777173, the XBar of the 501 nm row.
        i = 120   'Wavelength = 500nm
        With CIEVals(i)
            .WaveLength = 500
            .XBar = 0.0049
            .mXBar = -0.001122827
            .YBar = 0.323
            .mYBar = 0.015402078
            .ZBar = 0.272
            .mZBar = -0.013182909
        End With
        i = 121   'Wavelength = 501nm
        With CIEVals(i)
            .WaveLength = 501
            .XBar = 0.003777173
            .mXBar = -0.000831853
            .YBar = 0.3384021
            .mYBar = 0.01628372
            .ZBar = 0.2588171
            .mZBar = -0.012333303
        End With
        ' XBar(502.5) = 0.00294532 - 0.00052044 * 0.5 = 0.00294532 - 0.00026022 = 0.0026851. Here
        ' X is near its smallest, while Y is already above 0.35.
        i = 122   'Wavelength = 502nm
        With CIEVals(i)
            .WaveLength = 502
            .XBar = 0.00294532
            .mXBar = -0.00052044
            .YBar = 0.3546858
            .mYBar = 0.017012775
            .ZBar = 0.2464838
            .mZBar = -0.011712
        End With
        ' Last negative mXBar. 0.00242488 - 0.000188587 = 0.002236293 lands on the 504 nm row, the
        ' smallest X between the two humps.
        i = 123   'Wavelength = 503nm
        With CIEVals(i)
            .WaveLength = 503
            .XBar = 0.00242488
            .mXBar = -0.000188587
            .YBar = 0.3716986
            .mYBar = 0.017588913
            .ZBar = 0.2347718
            .mZBar = -0.011318505
        End With
        ' mXBar turns positive from this row, and X climbs toward its long-wave peak.
        i = 124   'Wavelength = 504nm
        With CIEVals(i)
            .WaveLength = 504
            .XBar = 0.002236293
            .mXBar = 0.000163707
            .YBar = 0.3892875
            .mYBar = 0.018012494
            .ZBar = 0.2234533
            .mZBar = -0.011153295
        End With
        ' X is rising again here. XBar(505.5) = 0.0024 + 0.00052552 * 0.5 = 0.0024 + 0.00026276 =
        ' 0.00266276.
        i = 125   'Wavelength = 505nm
        With CIEVals(i)
            .WaveLength = 505
            .XBar = 0.0024
            .mXBar = 0.00052552
            .YBar = 0.4073
            .mYBar = 0.018329918
            .ZBar = 0.2123
            .mZBar = -0.01113081
        End With
        i = 126   'Wavelength = 506nm
        With CIEVals(i)
            .WaveLength = 506
            .XBar = 0.00292552
            .mXBar = 0.00091104
            .YBar = 0.4256299
            .mYBar = 0.018679678
            .ZBar = 0.2011692
            .mZBar = -0.011049599
        End With
        i = 127   'Wavelength = 507nm
        With CIEVals(i)
            .WaveLength = 507
            .XBar = 0.00383656
            .mXBar = 0.00133828
            .YBar = 0.4443096
            .mYBar = 0.019084811
            .ZBar = 0.1901196
            .mZBar = -0.010894194
        End With
        i = 128   'Wavelength = 508nm
        With CIEVals(i)
            .WaveLength = 508
            .XBar = 0.00517484
            .mXBar = 0.00180724
            .YBar = 0.4633944
            .mYBar = 0.019545108
            .ZBar = 0.1792254
            .mZBar = -0.010664597
        End With
        ' X lands exactly on 510 nm: 0.00698208 + 0.00231792 = 0.0093. Y gives 0.4829395 +
        ' 0.02006051 = 0.50300001, and Z gives 0.1685608 - 0.010360807 = 0.158199993. The stored
        ' values are 0.503 and 0.1582.
        i = 129   'Wavelength = 509nm
        With CIEVals(i)
            .WaveLength = 509
            .XBar = 0.00698208
            .mXBar = 0.00231792
            .YBar = 0.4829395
            .mYBar = 0.02006051
            .ZBar = 0.1685608
            .mZBar = -0.010360807
        End With
        i = 130   'Wavelength = 510nm
        With CIEVals(i)
            .WaveLength = 510
            .XBar = 0.0093
            .mXBar = 0.00284949
            .YBar = 0.503
            .mYBar = 0.020569265
            .ZBar = 0.1582
            .mZBar = -0.010061696
        End With
        i = 131   'Wavelength = 511nm
        With CIEVals(i)
            .WaveLength = 511
            .XBar = 0.01214949
            .mXBar = 0.00338639
            .YBar = 0.5235693
            .mYBar = 0.020942688
            .ZBar = 0.1481383
            .mZBar = -0.009762496
        End With
        i = 132   'Wavelength = 512nm
        With CIEVals(i)
            .WaveLength = 512
            .XBar = 0.01553588
            .mXBar = 0.00394164
            .YBar = 0.544512
            .mYBar = 0.021178007
            .ZBar = 0.1383758
            .mZBar = -0.009381607
        End With
        ' This row holds the steepest rise of Y in the table, 0.021275342 per nm. YBar(513.5) =
        ' 0.56569 + 0.010637671 = 0.576327671.
        i = 133   'Wavelength = 513nm
        With CIEVals(i)
            .WaveLength = 513
            .XBar = 0.01947752
            .mXBar = 0.004515249
            .YBar = 0.56569
            .mYBar = 0.021275342
            .ZBar = 0.1289942
            .mZBar = -0.008919098
        End With
        ' Landing on 515 nm: X 0.02399277 + 0.005107232 = 0.029100002, Y 0.5869653 + 0.021234691 =
        ' 0.608199991, and Z 0.1200751 - 0.008375101 = 0.111699999. The stored values are 0.0291,
        ' 0.6082 and 0.1117.
        i = 134   'Wavelength = 514nm
        With CIEVals(i)
            .WaveLength = 514
            .XBar = 0.02399277
            .mXBar = 0.005107232
            .YBar = 0.5869653
            .mYBar = 0.021234691
            .ZBar = 0.1200751
            .mZBar = -0.008375101
        End With
        i = 135   'Wavelength = 515nm
        With CIEVals(i)
            .WaveLength = 515
            .XBar = 0.0291
            .mXBar = 0.005714848
            .YBar = 0.6082
            .mYBar = 0.021145582
            .ZBar = 0.1117
            .mZBar = -0.007795199
        End With
        i = 136   'Wavelength = 516nm
        With CIEVals(i)
            .WaveLength = 516
            .XBar = 0.03481485
            .mXBar = 0.006305311
            .YBar = 0.6293456
            .mYBar = 0.020961225
            .ZBar = 0.1039048
            .mZBar = -0.007237316
        End With
        i = 137   'Wavelength = 517nm
        With CIEVals(i)
            .WaveLength = 517
            .XBar = 0.04112016
            .mXBar = 0.00686488
            .YBar = 0.6503068
            .mYBar = 0.02056837
            .ZBar = 0.09666748
            .mZBar = -0.006684765
        End With
        i = 138   'Wavelength = 518nm
        With CIEVals(i)
            .WaveLength = 518
            .XBar = 0.04798504
            .mXBar = 0.007393568
            .YBar = 0.6708752
            .mYBar = 0.019967198
            .ZBar = 0.08998272
            .mZBar = -0.006137408
        End With
        ' Landing on 520 nm: X 0.05537861 + 0.007891395 = 0.063270005, Y 0.6908424 + 0.019157588 =
        ' 0.709999988, and Z 0.08384531 - 0.005595319 = 0.078249991. These sit against the stored
        ' 0.06327, 0.71 and 0.07824999.
        i = 139   'Wavelength = 519nm
        With CIEVals(i)
            .WaveLength = 519
            .XBar = 0.05537861
            .mXBar = 0.007891395
            .YBar = 0.6908424
            .mYBar = 0.019157588
            .ZBar = 0.08384531
            .mZBar = -0.005595319
        End With
        i = 140   'Wavelength = 520nm
        With CIEVals(i)
            .WaveLength = 520
            .XBar = 0.06327
            .mXBar = 0.008365005
            .YBar = 0.71
            .mYBar = 0.018185198
            .ZBar = 0.07824999
            .mZBar = -0.005041003
        End With
        i = 141   'Wavelength = 521nm
        With CIEVals(i)
            .WaveLength = 521
            .XBar = 0.07163501
            .mXBar = 0.008827232
            .YBar = 0.7281852
            .mYBar = 0.017278433
            .ZBar = 0.07320899
            .mZBar = -0.004530825
        End With
        ' X passes Z between the 521 and 522 nm rows. At 521 nm, X is 0.07163501 and Z is
        ' 0.07320899. At 522 nm, X is 0.08046224 and Z is 0.06867816.
        i = 142   'Wavelength = 522nm
        With CIEVals(i)
            .WaveLength = 522
            .XBar = 0.08046224
            .mXBar = 0.009277723
            .YBar = 0.7454636
            .mYBar = 0.016505778
            .ZBar = 0.06867816
            .mZBar = -0.004110321
        End With
        i = 143   'Wavelength = 523nm
        With CIEVals(i)
            .WaveLength = 523
            .XBar = 0.08973996
            .mXBar = 0.009716489
            .YBar = 0.7619694
            .mYBar = 0.015867412
            .ZBar = 0.06456784
            .mZBar = -0.003779494
        End With
        ' Landing on 525 nm: X 0.09945645 + 0.010143548 = 0.109599998, Y 0.7778368 + 0.015363216 =
        ' 0.793200016, and Z 0.06078835 - 0.003538336 = 0.057250014. The stored values are 0.1096,
        ' 0.7932 and 0.05725001.
        i = 144   'Wavelength = 524nm
        With CIEVals(i)
            .WaveLength = 524
            .XBar = 0.09945645
            .mXBar = 0.010143548
            .YBar = 0.7778368
            .mYBar = 0.015363216
            .ZBar = 0.06078835
            .mZBar = -0.003538336
        End With
        i = 145   'Wavelength = 525nm
        With CIEVals(i)
            .WaveLength = 525
            .XBar = 0.1096
            .mXBar = 0.010567397
            .YBar = 0.7932
            .mYBar = 0.0149104
            .ZBar = 0.05725001
            .mZBar = -0.003345661
        End With
        i = 146   'Wavelength = 526nm
        With CIEVals(i)
            .WaveLength = 526
            .XBar = 0.1201674
            .mXBar = 0.010947101
            .YBar = 0.8081104
            .mYBar = 0.01438576
            .ZBar = 0.05390435
            .mZBar = -0.003157713
        End With
        i = 147   'Wavelength = 527nm
        With CIEVals(i)
            .WaveLength = 527
            .XBar = 0.1311145
            .mXBar = 0.011253401
            .YBar = 0.8224962
            .mYBar = 0.013810634
            .ZBar = 0.05074664
            .mZBar = -0.002993878
        End With
        i = 148   'Wavelength = 528nm
        With CIEVals(i)
            .WaveLength = 528
            .XBar = 0.1423679
            .mXBar = 0.011486307
            .YBar = 0.8363068
            .mYBar = 0.013184786
            .ZBar = 0.04775276
            .mZBar = -0.002854172
        End With
        ' Landing on 530 nm: X 0.1538542 + 0.011645794 = 0.165499994, Y 0.8494916 + 0.012508393 =
        ' 0.861999993, and Z 0.04489859 - 0.002738587 = 0.042160003. These sit against 0.1655,
        ' 0.862 and 0.04216.
        i = 149   'Wavelength = 529nm
        With CIEVals(i)
            .WaveLength = 529
            .XBar = 0.1538542
            .mXBar = 0.011645794
            .YBar = 0.8494916
            .mYBar = 0.012508393
            .ZBar = 0.04489859
            .mZBar = -0.002738587
        End With
        i = 150   'Wavelength = 530nm
        With CIEVals(i)
            .WaveLength = 530
            .XBar = 0.1655
            .mXBar = 0.011757106
            .YBar = 0.862
            .mYBar = 0.011810839
            .ZBar = 0.04216
            .mZBar = -0.00265272
        End With
        i = 151   'Wavelength = 531nm
        With CIEVals(i)
            .WaveLength = 531
            .XBar = 0.1772571
            .mXBar = 0.011882901
            .YBar = 0.8738108
            .mYBar = 0.011151552
            .ZBar = 0.03950728
            .mZBar = -0.002571642
        End With
        ' Completing the 532.8 nm example from XBar: XBar(532.8) = 0.18914 + 0.012029394 * 0.8 =
        ' 0.18914 + 0.0096235152 = 0.1987635152.
        i = 152   'Wavelength = 532nm
        With CIEVals(i)
            .WaveLength = 532
            .XBar = 0.18914
            .mXBar = 0.012029394
            .YBar = 0.8849624
            .mYBar = 0.010531247
            .ZBar = 0.03693564
            .mZBar = -0.002477277
        End With
        i = 153   'Wavelength = 533nm
        With CIEVals(i)
            .WaveLength = 533
            .XBar = 0.2011694
            .mXBar = 0.012196392
            .YBar = 0.8954936
            .mYBar = 0.009949565
            .ZBar = 0.03445836
            .mZBar = -0.002369643
        End With
        i = 154   'Wavelength = 534nm
        With CIEVals(i)
            .WaveLength = 534
            .XBar = 0.2133658
            .mXBar = 0.012384102
            .YBar = 0.9054432
            .mYBar = 0.009406924
            .ZBar = 0.03208872
            .mZBar = -0.002248719
        End With
        i = 155   'Wavelength = 535nm
        With CIEVals(i)
            .WaveLength = 535
            .XBar = 0.2257499
            .mXBar = 0.012571007
            .YBar = 0.9148501
            .mYBar = 0.008884668
            .ZBar = 0.02984
            .mZBar = -0.002128189
        End With
        i = 156   'Wavelength = 536nm
        With CIEVals(i)
            .WaveLength = 536
            .XBar = 0.2383209
            .mXBar = 0.012745902
            .YBar = 0.9237348
            .mYBar = 0.008357644
            .ZBar = 0.02771181
            .mZBar = -0.002017372
        End With
        i = 157   'Wavelength = 537nm
        With CIEVals(i)
            .WaveLength = 537
            .XBar = 0.2510668
            .mXBar = 0.012925386
            .YBar = 0.9320924
            .mYBar = 0.007830143
            .ZBar = 0.02569444
            .mZBar = -0.00190728
        End With
        i = 158   'Wavelength = 538nm
        With CIEVals(i)
            .WaveLength = 538
            .XBar = 0.2639922
            .mXBar = 0.013109506
            .YBar = 0.9399226
            .mYBar = 0.007302642
            .ZBar = 0.02378716
            .mZBar = -0.001797908
        End With
        ' Z lands exactly on 540 nm: 0.02198925 - 0.00168925 = 0.0203. X gives 0.2771017 +
        ' 0.013298302 = 0.290400002, and Y gives 0.9472252 + 0.006774783 = 0.953999983. The stored
        ' values are 0.2904 and 0.954.
        i = 159   'Wavelength = 539nm
        With CIEVals(i)
            .WaveLength = 539
            .XBar = 0.2771017
            .mXBar = 0.013298302
            .YBar = 0.9472252
            .mYBar = 0.006774783
            .ZBar = 0.02198925
            .mZBar = -0.00168925
        End With
        i = 160   'Wavelength = 540nm
        With CIEVals(i)
            .WaveLength = 540
            .XBar = 0.2904
            .mXBar = 0.013491214
            .YBar = 0.954
            .mYBar = 0.006256104
            .ZBar = 0.0203
            .mZBar = -0.00158195
        End With
        i = 161   'Wavelength = 541nm
        With CIEVals(i)
            .WaveLength = 541
            .XBar = 0.3038912
            .mXBar = 0.013681382
            .YBar = 0.9602561
            .mYBar = 0.005751311
            .ZBar = 0.01871805
            .mZBar = -0.001477691
        End With
        i = 162   'Wavelength = 542nm
        With CIEVals(i)
            .WaveLength = 542
            .XBar = 0.3175726
            .mXBar = 0.013865798
            .YBar = 0.9660074
            .mYBar = 0.005253196
            .ZBar = 0.01724036
            .mZBar = -0.00137672
        End With
        i = 163   'Wavelength = 543nm
        With CIEVals(i)
            .WaveLength = 543
            .XBar = 0.3314384
            .mXBar = 0.014044404
            .YBar = 0.9712606
            .mYBar = 0.004761875
            .ZBar = 0.01586364
            .mZBar = -0.00127903
        End With
        ' Z lands exactly on 545 nm: 0.01458461 - 0.00118461 = 0.0134. X gives 0.3454828 +
        ' 0.014217198 = 0.359699998, and Y gives 0.9760225 + 0.004277527 = 0.980300027. The stored
        ' values are 0.3597 and 0.9803.
        i = 164   'Wavelength = 544nm
        With CIEVals(i)
            .WaveLength = 544
            .XBar = 0.3454828
            .mXBar = 0.014217198
            .YBar = 0.9760225
            .mYBar = 0.004277527
            .ZBar = 0.01458461
            .mZBar = -0.00118461
        End With
        i = 165   'Wavelength = 545nm
        With CIEVals(i)
            .WaveLength = 545
            .XBar = 0.3597
            .mXBar = 0.014383912
            .YBar = 0.9803
            .mYBar = 0.003792405
            .ZBar = 0.0134
            .mZBar = -0.00109277
        End With
        i = 166   'Wavelength = 546nm
        With CIEVals(i)
            .WaveLength = 546
            .XBar = 0.3740839
            .mXBar = 0.014555693
            .YBar = 0.9840924
            .mYBar = 0.003388763
            .ZBar = 0.01230723
            .mZBar = -0.00100535
        End With
        i = 167   'Wavelength = 547nm
        With CIEVals(i)
            .WaveLength = 547
            .XBar = 0.3886396
            .mXBar = 0.014738798
            .YBar = 0.9874812
            .mYBar = 0.002831638
            .ZBar = 0.01130188
            .mZBar = -0.00092396
        End With
        i = 168   'Wavelength = 548nm
        With CIEVals(i)
            .WaveLength = 548
            .XBar = 0.4033784
            .mXBar = 0.01493311
            .YBar = 0.9903128
            .mYBar = 0.002498805
            .ZBar = 0.01037792
            .mZBar = -0.000848614
        End With
        ' Z lands exactly on 550 nm: 0.009529306 - 0.000779307 = 0.008749999. X gives 0.4183115 +
        ' 0.015138387 = 0.433449887, and Y gives 0.9928116 + 0.002138496 = 0.994950096. Single
        ' stores these as 0.4334499 and 0.9949501.
        i = 169   'Wavelength = 549nm
        With CIEVals(i)
            .WaveLength = 549
            .XBar = 0.4183115
            .mXBar = 0.015138387
            .YBar = 0.9928116
            .mYBar = 0.002138496
            .ZBar = 0.009529306
            .mZBar = -0.000779307
        End With
        i = 170   'Wavelength = 550nm
        With CIEVals(i)
            .WaveLength = 550
            .XBar = 0.4334499
            .mXBar = 0.015345395
            .YBar = 0.9949501
            .mYBar = 0.001760661
            .ZBar = 0.008749999
            .mZBar = -0.000714799
        End With
        i = 171   'Wavelength = 551nm
        With CIEVals(i)
            .WaveLength = 551
            .XBar = 0.4487953
            .mXBar = 0.015540719
            .YBar = 0.9967108
            .mYBar = 0.001387537
            .ZBar = 0.0080352
            .mZBar = -0.0006536
        End With
        i = 172   'Wavelength = 552nm
        With CIEVals(i)
            .WaveLength = 552
            .XBar = 0.464336
            .mXBar = 0.015727997
            .YBar = 0.9980983
            .mYBar = 0.001013696
            .ZBar = 0.0073816
            .mZBar = -0.0005962
        End With
        ' Y is close to its peak here, and its slope is small. YBar(553.5) = 0.999112 + 0.00063616
        ' * 0.5 = 0.999112 + 0.00031808 = 0.99943008.
        i = 173   'Wavelength = 553nm
        With CIEVals(i)
            .WaveLength = 553
            .XBar = 0.480064
            .mXBar = 0.015907288
            .YBar = 0.999112
            .mYBar = 0.00063616
            .ZBar = 0.0067854
            .mZBar = -0.0005426
        End With
        ' 0.9997482 + 0.00025183 = 1.00000003, which rounds to the 1 stored for 555 nm in Single.
        i = 174   'Wavelength = 554nm
        With CIEVals(i)
            .WaveLength = 554
            .XBar = 0.4959713
            .mXBar = 0.0160788
            .YBar = 0.9997482
            .mYBar = 0.00025183
            .ZBar = 0.0062428
            .mZBar = -0.000492801
        End With
        ' Largest Y in the table, exactly 1. mYBar is negative from here on, so YBar falls on both
        ' sides of 555 nm.
        i = 175   'Wavelength = 555nm
        With CIEVals(i)
            .WaveLength = 555
            .XBar = 0.5120501
            .mXBar = 0.016245782
            .YBar = 1
            .mYBar = -0.00014329
            .ZBar = 0.005749999
            .mZBar = -0.000446399
        End With
        ' Just past the peak, Y falls slowly. YBar(556.5) = 0.9998567 - 0.000552117 * 0.5 =
        ' 0.9998567 - 0.0002760585 = 0.9995806415.
        i = 176   'Wavelength = 556nm
        With CIEVals(i)
            .WaveLength = 556
            .XBar = 0.5282959
            .mXBar = 0.016395748
            .YBar = 0.9998567
            .mYBar = -0.000552117
            .ZBar = 0.0053036
            .mZBar = -0.0004038
        End With
        i = 177   'Wavelength = 557nm
        With CIEVals(i)
            .WaveLength = 557
            .XBar = 0.5446916
            .mXBar = 0.016517758
            .YBar = 0.9993046
            .mYBar = -0.000979066
            .ZBar = 0.0048998
            .mZBar = -0.0003656
        End With
        i = 178   'Wavelength = 558nm
        With CIEVals(i)
            .WaveLength = 558
            .XBar = 0.5612094
            .mXBar = 0.016612113
            .YBar = 0.9983255
            .mYBar = -0.001426816
            .ZBar = 0.0045342
            .mZBar = -0.0003318
        End With
        ' Z lands exactly on 560 nm: 0.0042024 - 0.0003024 = 0.0039. X gives 0.5778215 +
        ' 0.016678512 = 0.594500012, and Y gives 0.9968987 - 0.001898706 = 0.994999994. The stored
        ' values are 0.5945 and 0.995.
        i = 179   'Wavelength = 559nm
        With CIEVals(i)
            .WaveLength = 559
            .XBar = 0.5778215
            .mXBar = 0.016678512
            .YBar = 0.9968987
            .mYBar = -0.001898706
            .ZBar = 0.0042024
            .mZBar = -0.0003024
        End With
        i = 180   'Wavelength = 560nm
        With CIEVals(i)
            .WaveLength = 560
            .XBar = 0.5945
            .mXBar = 0.016720891
            .YBar = 0.995
            .mYBar = -0.002399504
            .ZBar = 0.0039
            .mZBar = -0.0002768
        End With
        i = 181   'Wavelength = 561nm
        With CIEVals(i)
            .WaveLength = 561
            .XBar = 0.6112209
            .mXBar = 0.016754925
            .YBar = 0.9926005
            .mYBar = -0.002857924
            .ZBar = 0.0036232
            .mZBar = -0.0002526
        End With
        i = 182   'Wavelength = 562nm
        With CIEVals(i)
            .WaveLength = 562
            .XBar = 0.6279758
            .mXBar = 0.01678437
            .YBar = 0.9897426
            .mYBar = -0.003298163
            .ZBar = 0.0033706
            .mZBar = -0.0002292
        End With
        i = 183   'Wavelength = 563nm
        With CIEVals(i)
            .WaveLength = 563
            .XBar = 0.6447602
            .mXBar = 0.016809523
            .YBar = 0.9864444
            .mYBar = -0.003720343
            .ZBar = 0.0031414
            .mZBar = -0.0002066
        End With
        i = 184   'Wavelength = 564nm
        With CIEVals(i)
            .WaveLength = 564
            .XBar = 0.6615697
            .mXBar = 0.016830266
            .YBar = 0.9827241
            .mYBar = -0.004124046
            .ZBar = 0.0029348
            .mZBar = -0.000184801
        End With
        ' This row holds the steepest rise of X in the table, 0.016839206 per nm. XBar(565.5) =
        ' 0.6784 + 0.008419603 = 0.686819603.
        i = 185   'Wavelength = 565nm
        With CIEVals(i)
            .WaveLength = 565
            .XBar = 0.6784
            .mXBar = 0.016839206
            .YBar = 0.9786
            .mYBar = -0.004516303
            .ZBar = 0.002749999
            .mZBar = -0.000164799
        End With
        i = 186   'Wavelength = 566nm
        With CIEVals(i)
            .WaveLength = 566
            .XBar = 0.6952392
            .mXBar = 0.016819417
            .YBar = 0.9740837
            .mYBar = -0.004912496
            .ZBar = 0.0025852
            .mZBar = -0.0001466
        End With
        i = 187   'Wavelength = 567nm
        With CIEVals(i)
            .WaveLength = 567
            .XBar = 0.7120586
            .mXBar = 0.016769767
            .YBar = 0.9691712
            .mYBar = -0.00531441
            .ZBar = 0.0024386
            .mZBar = -0.0001292
        End With
        i = 188   'Wavelength = 568nm
        With CIEVals(i)
            .WaveLength = 568
            .XBar = 0.7288284
            .mXBar = 0.016690433
            .YBar = 0.9638568
            .mYBar = -0.005721926
            .ZBar = 0.0023094
            .mZBar = -0.0001126
        End With
        ' Z lands exactly on 570 nm: 0.0021968 - 0.0000968 = 0.0021. X gives 0.7455188 +
        ' 0.016581178 = 0.762099978, and Y gives 0.9581349 - 0.006134868 = 0.952000032. The stored
        ' values are 0.7621 and 0.952.
        i = 189   'Wavelength = 569nm
        With CIEVals(i)
            .WaveLength = 569
            .XBar = 0.7455188
            .mXBar = 0.016581178
            .YBar = 0.9581349
            .mYBar = -0.006134868
            .ZBar = 0.0021968
            .mZBar = -0.0000968
        End With
        i = 190   'Wavelength = 570nm
        With CIEVals(i)
            .WaveLength = 570
            .XBar = 0.7621
            .mXBar = 0.016443193
            .YBar = 0.952
            .mYBar = -0.006549597
            .ZBar = 0.0021
            .mZBar = -0.000082267
        End With
        i = 191   'Wavelength = 571nm
        With CIEVals(i)
            .WaveLength = 571
            .XBar = 0.7785432
            .mXBar = 0.01628244
            .YBar = 0.9454504
            .mYBar = -0.006951213
            .ZBar = 0.002017733
            .mZBar = -0.000069533
        End With
        i = 192   'Wavelength = 572nm
        With CIEVals(i)
            .WaveLength = 572
            .XBar = 0.7948256
            .mXBar = 0.016100764
            .YBar = 0.9384992
            .mYBar = -0.007336437
            .ZBar = 0.0019482
            .mZBar = -0.0000584
        End With
        i = 193   'Wavelength = 573nm
        With CIEVals(i)
            .WaveLength = 573
            .XBar = 0.8109264
            .mXBar = 0.015898407
            .YBar = 0.9311628
            .mYBar = -0.007705152
            .ZBar = 0.0018898
            .mZBar = -0.000048867
        End With
        i = 194   'Wavelength = 574nm
        With CIEVals(i)
            .WaveLength = 574
            .XBar = 0.8268248
            .mXBar = 0.015675187
            .YBar = 0.9234576
            .mYBar = -0.008057595
            .ZBar = 0.001840933
            .mZBar = -0.000040933
        End With
        i = 195   'Wavelength = 575nm
        With CIEVals(i)
            .WaveLength = 575
            .XBar = 0.8425
            .mXBar = 0.015432537
            .YBar = 0.9154
            .mYBar = -0.008393645
            .ZBar = 0.0018
            .mZBar = -0.000033733
        End With
        i = 196   'Wavelength = 576nm
        With CIEVals(i)
            .WaveLength = 576
            .XBar = 0.8579325
            .mXBar = 0.015149117
            .YBar = 0.9070064
            .mYBar = -0.00872916
            .ZBar = 0.001766267
            .mZBar = -0.000028467
        End With
        i = 197   'Wavelength = 577nm
        With CIEVals(i)
            .WaveLength = 577
            .XBar = 0.8730816
            .mXBar = 0.014812767
            .YBar = 0.8982772
            .mYBar = -0.009072423
            .ZBar = 0.0017378
            .mZBar = -0.0000266
        End With
        i = 198   'Wavelength = 578nm
        With CIEVals(i)
            .WaveLength = 578
            .XBar = 0.8878944
            .mXBar = 0.014423728
            .YBar = 0.8892048
            .mYBar = -0.009423196
            .ZBar = 0.0017112
            .mZBar = -0.000028133
        End With
        ' X passes Y between the 578 and 579 nm rows: 0.8878944 against 0.8892048, then 0.9023181
        ' against 0.8797816. Landing on 580 nm: Z 0.001683067 - 0.000033066 = 0.001650001 exactly.
        ' X gives 0.916299979 and Y gives 0.870000001.
        i = 199   'Wavelength = 579nm
        With CIEVals(i)
            .WaveLength = 579
            .XBar = 0.9023181
            .mXBar = 0.013981879
            .YBar = 0.8797816
            .mYBar = -0.009781599
            .ZBar = 0.001683067
            .mZBar = -0.000033066
        End With
        i = 200   'Wavelength = 580nm
        With CIEVals(i)
            .WaveLength = 580
            .XBar = 0.9163
            .mXBar = 0.013499498
            .YBar = 0.87
            .mYBar = -0.010138691
            .ZBar = 0.001650001
            .mZBar = -0.000039868
        End With
        i = 201   'Wavelength = 581nm
        With CIEVals(i)
            .WaveLength = 581
            .XBar = 0.9297995
            .mXBar = 0.012998879
            .YBar = 0.8598613
            .mYBar = -0.010469317
            .ZBar = 0.001610133
            .mZBar = -0.000045733
        End With
        i = 202   'Wavelength = 582nm
        With CIEVals(i)
            .WaveLength = 582
            .XBar = 0.9427984
            .mXBar = 0.012479246
            .YBar = 0.849392
            .mYBar = -0.010770023
            .ZBar = 0.0015644
            .mZBar = -0.0000508
        End With
        i = 203   'Wavelength = 583nm
        With CIEVals(i)
            .WaveLength = 583
            .XBar = 0.9552776
            .mXBar = 0.0119403
            .YBar = 0.838622
            .mYBar = -0.011040688
            .ZBar = 0.0015136
            .mZBar = -0.000055067
        End With
        i = 204   'Wavelength = 584nm
        With CIEVals(i)
            .WaveLength = 584
            .XBar = 0.9672179
            .mXBar = 0.011382103
            .YBar = 0.8275813
            .mYBar = -0.011281311
            .ZBar = 0.001458533
            .mZBar = -0.000058533
        End With
        i = 205   'Wavelength = 585nm
        With CIEVals(i)
            .WaveLength = 585
            .XBar = 0.9786
            .mXBar = 0.01078558
            .YBar = 0.8163
            .mYBar = -0.011505246
            .ZBar = 0.0014
            .mZBar = -0.000063333
        End With
        i = 206   'Wavelength = 586nm
        With CIEVals(i)
            .WaveLength = 586
            .XBar = 0.9893856
            .mXBar = 0.010163188
            .YBar = 0.8047947
            .mYBar = -0.01171273
            .ZBar = 0.001336667
            .mZBar = -0.000066667
        End With
        ' XBar(587.5) = 0.9995488 + 0.009540438 * 0.5 = 1.004319019. Solving 0.9995488 +
        ' 0.009540438 * f = 1 gives f of about 0.047, so an interpolated X already passes 1 just
        ' past 587.04 nm, before the 588 nm row.
        i = 207   'Wavelength = 587nm
        With CIEVals(i)
            .WaveLength = 587
            .XBar = 0.9995488
            .mXBar = 0.009540438
            .YBar = 0.793082
            .mYBar = -0.011889994
            .ZBar = 0.00127
            .mZBar = -0.000065
        End With
        ' First row with X above 1. X stays above 1 through the 610 nm row.
        i = 208   'Wavelength = 588nm
        With CIEVals(i)
            .WaveLength = 588
            .XBar = 1.0090892
            .mXBar = 0.008917213
            .YBar = 0.781192
            .mYBar = -0.012037278
            .ZBar = 0.001205
            .mZBar = -0.000058333
        End With
        ' Z lands exactly on 590 nm: 0.001146667 - 0.000046667 = 0.0011. X gives 1.0180064 +
        ' 0.008293509 = 1.026299909, and Y gives 0.7691547 - 0.012154698 = 0.757000002. The stored
        ' values are 1.0263 and 0.757.
        i = 209   'Wavelength = 589nm
        With CIEVals(i)
            .WaveLength = 589
            .XBar = 1.0180064
            .mXBar = 0.008293509
            .YBar = 0.7691547
            .mYBar = -0.012154698
            .ZBar = 0.001146667
            .mZBar = -0.000046667
        End With
        i = 210   'Wavelength = 590nm
        With CIEVals(i)
            .WaveLength = 590
            .XBar = 1.0263
            .mXBar = 0.007682801
            .YBar = 0.757
            .mYBar = -0.012245953
            .ZBar = 0.0011
            .mZBar = -0.0000312
        End With
        i = 211   'Wavelength = 591nm
        With CIEVals(i)
            .WaveLength = 591
            .XBar = 1.0339828
            .mXBar = 0.007003188
            .YBar = 0.7447541
            .mYBar = -0.012331665
            .ZBar = 0.0010688
            .mZBar = -0.0000194
        End With
        i = 212   'Wavelength = 592nm
        With CIEVals(i)
            .WaveLength = 592
            .XBar = 1.040986
            .mXBar = 0.006202102
            .YBar = 0.7324224
            .mYBar = -0.012418806
            .ZBar = 0.0010494
            .mZBar = -0.0000138
        End With
        i = 213   'Wavelength = 593nm
        With CIEVals(i)
            .WaveLength = 593
            .XBar = 1.047188
            .mXBar = 0.005278706
            .YBar = 0.7200036
            .mYBar = -0.012507081
            .ZBar = 0.0010356
            .mZBar = -0.0000144
        End With
        i = 214   'Wavelength = 594nm
        With CIEVals(i)
            .WaveLength = 594
            .XBar = 1.0524668
            .mXBar = 0.004233241
            .YBar = 0.7074965
            .mYBar = -0.012596548
            .ZBar = 0.0010212
            .mZBar = -0.0000212
        End With
        ' ZBar(595.5) = 0.001 - 0.00003136 * 0.5 = 0.001 - 0.00001568 = 0.00098432. Z here is
        ' about a thousandth of X.
        i = 215   'Wavelength = 595nm
        With CIEVals(i)
            .WaveLength = 595
            .XBar = 1.0567
            .mXBar = 0.003094435
            .YBar = 0.6949
            .mYBar = -0.012680769
            .ZBar = 0.001
            .mZBar = -0.00003136
        End With
        i = 216   'Wavelength = 596nm
        With CIEVals(i)
            .WaveLength = 596
            .XBar = 1.0597944
            .mXBar = 0.002004743
            .YBar = 0.6822192
            .mYBar = -0.012747585
            .ZBar = 0.00096864
            .mZBar = -0.00003872
        End With
        i = 217   'Wavelength = 597nm
        With CIEVals(i)
            .WaveLength = 597
            .XBar = 1.0617992
            .mXBar = 0.001007676
            .YBar = 0.6694716
            .mYBar = -0.012797237
            .ZBar = 0.00092992
            .mZBar = -0.00004304
        End With
        ' This is the smallest mXBar in the rising stretch from 504 to 598 nm, so X levels off
        ' before its peak. 1.0628068 + 0.000102758 = 1.062909558, which Single stores as the
        ' 1.0629096 of the 599 nm row.
        i = 218   'Wavelength = 598nm
        With CIEVals(i)
            .WaveLength = 598
            .XBar = 1.0628068
            .mXBar = 0.000102758
            .YBar = 0.6566744
            .mYBar = -0.012829602
            .ZBar = 0.00088688
            .mZBar = -0.00004432
        End With
        ' Largest X in the table, and mXBar is negative from here. XBar(599.5) = 1.0629096 -
        ' 0.000709653 * 0.5 = 1.0625547735.
        i = 219   'Wavelength = 599nm
        With CIEVals(i)
            .WaveLength = 599
            .XBar = 1.0629096
            .mXBar = -0.000709653
            .YBar = 0.6438448
            ' This row holds the steepest fall of Y in the table, -0.012844801 per nm; the 600 nm
            ' row is almost equal at -0.012844503. YBar(599.5) = 0.6438448 - 0.0064224005 =
            ' 0.6374223995.
            .mYBar = -0.012844801
            .ZBar = 0.00084256
            .mZBar = -0.00004256
        End With
        ' YBar(600.5) = 0.631 - 0.012844503 * 0.5 = 0.631 - 0.0064222515 = 0.6245777485.
        i = 220   'Wavelength = 600nm
        With CIEVals(i)
            .WaveLength = 600
            .XBar = 1.0622
            .mXBar = -0.001464724
            .YBar = 0.631
            .mYBar = -0.012844503
            .ZBar = 0.0008
            .mZBar = -0.00003904
        End With
        i = 221   'Wavelength = 601nm
        With CIEVals(i)
            .WaveLength = 601
            .XBar = 1.0607352
            .mXBar = -0.00229168
            .YBar = 0.6181555
            .mYBar = -0.012841105
            .ZBar = 0.00076096
            .mZBar = -0.00003728
        End With
        i = 222   'Wavelength = 602nm
        With CIEVals(i)
            .WaveLength = 602
            .XBar = 1.0584435
            .mXBar = -0.003219127
            .YBar = 0.6053144
            .mYBar = -0.012838781
            .ZBar = 0.00072368
            .mZBar = -0.00003776
        End With
        i = 223   'Wavelength = 603nm
        With CIEVals(i)
            .WaveLength = 603
            .XBar = 1.0552244
            .mXBar = -0.004247666
            .YBar = 0.5924756
            .mYBar = -0.012837708
            .ZBar = 0.00068592
            .mZBar = -0.00004048
        End With
        i = 224   'Wavelength = 604nm
        With CIEVals(i)
            .WaveLength = 604
            .XBar = 1.0509768
            .mXBar = -0.005376696
            .YBar = 0.5796379
            .mYBar = -0.012837887
            .ZBar = 0.00064544
            .mZBar = -0.00004544
        End With
        i = 225   'Wavelength = 605nm
        With CIEVals(i)
            .WaveLength = 605
            .XBar = 1.0456
            .mXBar = -0.006563187
            .YBar = 0.5668
            .mYBar = -0.0128389
            .ZBar = 0.0006
            .mZBar = -0.000052133
        End With
        i = 226   'Wavelength = 606nm
        With CIEVals(i)
            .WaveLength = 606
            .XBar = 1.0390369
            .mXBar = -0.007676125
            .YBar = 0.5539611
            .mYBar = -0.01282388
            .ZBar = 0.000547867
            .mZBar = -0.000056267
        End With
        i = 227   'Wavelength = 607nm
        With CIEVals(i)
            .WaveLength = 607
            .XBar = 1.0313607
            .mXBar = -0.008694529
            .YBar = 0.5411372
            .mYBar = -0.012784421
            .ZBar = 0.0004916
            .mZBar = -0.0000562
        End With
        i = 228   'Wavelength = 608nm
        With CIEVals(i)
            .WaveLength = 608
            .XBar = 1.0226662
            .mXBar = -0.009618521
            .YBar = 0.5283528
            .mYBar = -0.012720525
            .ZBar = 0.0004354
            .mZBar = -0.000051933
        End With
        ' Z lands exactly on 610 nm: 0.000383467 - 0.000043467 = 0.00034. X gives 1.0130477 -
        ' 0.01044774 = 1.00259996, and Y gives 0.5156323 - 0.012632251 = 0.503000049. The stored
        ' values are 1.0026 and 0.503.
        i = 229   'Wavelength = 609nm
        With CIEVals(i)
            .WaveLength = 609
            .XBar = 1.0130477
            .mXBar = -0.01044774
            .YBar = 0.5156323
            .mYBar = -0.012632251
            .ZBar = 0.000383467
            .mZBar = -0.000043467
        End With
        ' XBar(610.2) = 1.0026 - 0.0022464872 = 1.0003535128, but XBar(610.25) = 1.0026 -
        ' 0.002808109 = 0.999791891. An interpolated X falls back below 1 between these two
        ' inputs, so no result above 1 comes from beyond about 610.23 nm.
        i = 230   'Wavelength = 610nm
        With CIEVals(i)
            .WaveLength = 610
            .XBar = 1.0026
            .mXBar = -0.011232436
            .YBar = 0.503
            .mYBar = -0.012531221
            .ZBar = 0.00034
            .mZBar = -0.000032747
        End With
        i = 231   'Wavelength = 611nm
        With CIEVals(i)
            .WaveLength = 611
            .XBar = 0.9913675
            .mXBar = -0.012036145
            .YBar = 0.4904688
            .mYBar = -0.012438387
            .ZBar = 0.000307253
            .mZBar = -0.000024093
        End With
        i = 232   'Wavelength = 612nm
        With CIEVals(i)
            .WaveLength = 612
            .XBar = 0.9793314
            .mXBar = -0.012839794
            .YBar = 0.4780304
            .mYBar = -0.012352824
            .ZBar = 0.00028316
            .mZBar = -0.00001772
        End With
        i = 233   'Wavelength = 613nm
        With CIEVals(i)
            .WaveLength = 613
            .XBar = 0.9664916
            .mXBar = -0.013643682
            .YBar = 0.4656776
            .mYBar = -0.012274384
            .ZBar = 0.00026544
            .mZBar = -0.000013627
        End With
        ' Z lands exactly on 615 nm: 0.000251813 - 0.000011813 = 0.00024. X gives 0.9528479 -
        ' 0.014447927 = 0.938399973, and Y gives 0.4534032 - 0.012203217 = 0.441199983. The stored
        ' values are 0.9384 and 0.4412.
        i = 234   'Wavelength = 614nm
        With CIEVals(i)
            .WaveLength = 614
            .XBar = 0.9528479
            .mXBar = -0.014447927
            .YBar = 0.4534032
            .mYBar = -0.012203217
            .ZBar = 0.000251813
            .mZBar = -0.000011813
        End With
        i = 235   'Wavelength = 615nm
        With CIEVals(i)
            .WaveLength = 615
            .XBar = 0.9384
            .mXBar = -0.01520598
            .YBar = 0.4412
            .mYBar = -0.012119979
            .ZBar = 0.00024
            .mZBar = -0.000010453
        End With
        i = 236   'Wavelength = 616nm
        With CIEVals(i)
            .WaveLength = 616
            .XBar = 0.923194
            .mXBar = -0.015949965
            .YBar = 0.42908
            .mYBar = -0.012044012
            .ZBar = 0.000229547
            .mZBar = -0.000008907
        End With
        i = 237   'Wavelength = 617nm
        With CIEVals(i)
            .WaveLength = 617
            .XBar = 0.907244
            .mXBar = -0.01674205
            .YBar = 0.417036
            .mYBar = -0.012003988
            .ZBar = 0.00022064
            .mZBar = -0.00000868
        End With
        i = 238   'Wavelength = 618nm
        With CIEVals(i)
            .WaveLength = 618
            .XBar = 0.890502
            .mXBar = -0.017582
            .YBar = 0.405032
            .mYBar = -0.011999995
            .ZBar = 0.00021196
            .mZBar = -0.000009773
        End With
        ' Z lands exactly on 620 nm: 0.000202187 - 0.000012187 = 0.00019. X gives 0.87292 -
        ' 0.018470049 = 0.854449951, and Y gives 0.393032 - 0.012032002 = 0.380999998. The stored
        ' values are 0.8544499 and 0.381.
        i = 239   'Wavelength = 619nm
        With CIEVals(i)
            .WaveLength = 619
            .XBar = 0.87292
            .mXBar = -0.018470049
            .YBar = 0.393032
            .mYBar = -0.012032002
            .ZBar = 0.000202187
            .mZBar = -0.000012187
        End With
        i = 240   'Wavelength = 620nm
        With CIEVals(i)
            .WaveLength = 620
            .XBar = 0.8544499
            .mXBar = -0.019365907
            .YBar = 0.381
            .mYBar = -0.012081623
            .ZBar = 0.00019
            .mZBar = -0.000015787
        End With
        i = 241   'Wavelength = 621nm
        With CIEVals(i)
            .WaveLength = 621
            .XBar = 0.835084
            .mXBar = -0.020138025
            .YBar = 0.3689184
            .mYBar = -0.01209119
            .ZBar = 0.000174213
            .mZBar = -0.000018573
        End With
        i = 242   'Wavelength = 622nm
        With CIEVals(i)
            .WaveLength = 622
            .XBar = 0.814946
            .mXBar = -0.02076
            .YBar = 0.3568272
            .mYBar = -0.01205039
            .ZBar = 0.00015564
            .mZBar = -0.00001968
        End With
        i = 243   'Wavelength = 623nm
        With CIEVals(i)
            .WaveLength = 623
            .XBar = 0.794186
            .mXBar = -0.021232009
            .YBar = 0.3447768
            .mYBar = -0.011959195
            .ZBar = 0.00013596
            .mZBar = -0.000019107
        End With
        i = 244   'Wavelength = 624nm
        With CIEVals(i)
            .WaveLength = 624
            .XBar = 0.772954
            .mXBar = -0.021553993
            .YBar = 0.3328176
            .mYBar = -0.011817604
            .ZBar = 0.000116853
            .mZBar = -0.000016853
        End With
        i = 245   'Wavelength = 625nm
        With CIEVals(i)
            .WaveLength = 625
            .XBar = 0.7514
            .mXBar = -0.021816373
            .YBar = 0.321
            .mYBar = -0.011661917
            .ZBar = 0.0001
            .mZBar = -0.000013867
        End With
        ' This row holds the steepest fall of X in the table, -0.02199483 per nm. XBar(626.5) =
        ' 0.7295836 - 0.010997415 = 0.718586185.
        i = 246   'Wavelength = 626nm
        With CIEVals(i)
            .WaveLength = 626
            .XBar = 0.7295836
            .mXBar = -0.02199483
            .YBar = 0.3093381
            .mYBar = -0.011487693
            .ZBar = 0.000086133
            .mZBar = -0.000011533
        End With
        i = 247   'Wavelength = 627nm
        With CIEVals(i)
            .WaveLength = 627
            .XBar = 0.7075888
            .mXBar = -0.021986604
            .YBar = 0.2978504
            .mYBar = -0.011256814
            .ZBar = 0.0000746
            .mZBar = -0.0000096
        End With
        i = 248   'Wavelength = 628nm
        With CIEVals(i)
            .WaveLength = 628
            .XBar = 0.6856022
            .mXBar = -0.021791816
            .YBar = 0.2865936
            .mYBar = -0.010969072
            .ZBar = 0.000065
            .mZBar = -0.000008067
        End With
        ' Z lands exactly on 630 nm: 0.000056933 - 0.000006933 = 0.00005. X gives 0.6638104 -
        ' 0.021410346 = 0.642400054, and Y gives 0.2756245 - 0.010624528 = 0.264999972. The stored
        ' values are 0.6424 and 0.265.
        i = 249   'Wavelength = 629nm
        With CIEVals(i)
            .WaveLength = 629
            .XBar = 0.6638104
            .mXBar = -0.021410346
            .YBar = 0.2756245
            .mYBar = -0.010624528
            .ZBar = 0.000056933
            .mZBar = -0.000006933
        End With
        i = 250   'Wavelength = 630nm
        With CIEVals(i)
            .WaveLength = 630
            .XBar = 0.6424
            .mXBar = -0.02088511
            .YBar = 0.265
            .mYBar = -0.0102368
            .ZBar = 0.00005
            .mZBar = -0.00000584
        End With
        i = 251   'Wavelength = 631nm
        With CIEVals(i)
            .WaveLength = 631
            .XBar = 0.6215149
            .mXBar = -0.02040112
            .YBar = 0.2547632
            .mYBar = -0.009873584
            .ZBar = 0.00004416
            .mZBar = -0.00000468
        End With
        i = 252   'Wavelength = 632nm
        With CIEVals(i)
            .WaveLength = 632
            .XBar = 0.6011138
            .mXBar = -0.020008624
            .YBar = 0.2448896
            .mYBar = -0.009555206
            .ZBar = 0.00003948
            .mZBar = -0.00000376
        End With
        i = 253   'Wavelength = 633nm
        With CIEVals(i)
            .WaveLength = 633
            .XBar = 0.5811052
            .mXBar = -0.019707501
            .YBar = 0.2353344
            .mYBar = -0.00928159
            .ZBar = 0.00003572
            .mZBar = -0.00000308
        End With
        i = 254   'Wavelength = 634nm
        With CIEVals(i)
            .WaveLength = 634
            .XBar = 0.5613977
            .mXBar = -0.019497693
            .YBar = 0.2260528
            .mYBar = -0.009052813
            .ZBar = 0.00003264
            .mZBar = -0.00000264
        End With
        i = 255   'Wavelength = 635nm
        With CIEVals(i)
            .WaveLength = 635
            .XBar = 0.5419
            .mXBar = -0.01930046
            .YBar = 0.217
            .mYBar = -0.008838386
            .ZBar = 0.00003
            .mZBar = -0.000002347
        End With
        i = 256   'Wavelength = 636nm
        With CIEVals(i)
            .WaveLength = 636
            .XBar = 0.5225995
            .mXBar = -0.019053102
            .YBar = 0.2081616
            .mYBar = -0.008612811
            .ZBar = 0.000027653
            .mZBar = -0.000002093
        End With
        i = 257   'Wavelength = 637nm
        With CIEVals(i)
            .WaveLength = 637
            .XBar = 0.5035464
            .mXBar = -0.018802822
            .YBar = 0.1995488
            .mYBar = -0.008393601
            .ZBar = 0.00002556
            .mZBar = -0.00000192
        End With
        i = 258   'Wavelength = 638nm
        With CIEVals(i)
            .WaveLength = 638
            .XBar = 0.4847436
            .mXBar = -0.01854968
            .YBar = 0.1911552
            .mYBar = -0.008180797
            .ZBar = 0.00002364
            .mZBar = -0.000001827
        End With
        ' Z lands exactly on 640 nm: 0.000021813 - 0.000001813 = 0.00002. X gives 0.4661939 -
        ' 0.018293917 = 0.447899983, and Y gives 0.1829744 - 0.007974401 = 0.174999999. The stored
        ' values are 0.4479 and 0.175.
        i = 259   'Wavelength = 639nm
        With CIEVals(i)
            .WaveLength = 639
            .XBar = 0.4661939
            .mXBar = -0.018293917
            .YBar = 0.1829744
            .mYBar = -0.007974401
            .ZBar = 0.000021813
            .mZBar = -0.000001813
        End With
        i = 260   'Wavelength = 640nm
        With CIEVals(i)
            .WaveLength = 640
            .XBar = 0.4479
            .mXBar = -0.01803869
            .YBar = 0.175
            .mYBar = -0.007776499
            .ZBar = 0.00002
            .mZBar = -0.000001867
        End With
        i = 261   'Wavelength = 641nm
        With CIEVals(i)
            .WaveLength = 641
            .XBar = 0.4298613
            .mXBar = -0.017763317
            .YBar = 0.1672235
            .mYBar = -0.007577091
            .ZBar = 0.000018133
            .mZBar = -0.000001933
        End With
        i = 262   'Wavelength = 642nm
        With CIEVals(i)
            .WaveLength = 642
            .XBar = 0.412098
            .mXBar = -0.017453998
            .YBar = 0.1596464
            .mYBar = -0.007368803
            .ZBar = 0.0000162
            .mZBar = -0.000002
        End With
        i = 263   'Wavelength = 643nm
        With CIEVals(i)
            .WaveLength = 643
            .XBar = 0.394644
            .mXBar = -0.017110705
            .YBar = 0.1522776
            .mYBar = -0.007151708
            .ZBar = 0.0000142
            .mZBar = -0.000002067
        End With
        i = 264   'Wavelength = 644nm
        With CIEVals(i)
            .WaveLength = 644
            .XBar = 0.3775333
            .mXBar = -0.016733289
            .YBar = 0.1451259
            .mYBar = -0.006925896
            .ZBar = 0.000012133
            .mZBar = -0.000002133
        End With
        ' ZBar(645.5) = 0.00001 - 0.000002267 * 0.5 = 0.00001 - 0.0000011335 = 0.0000088665. Z is
        ' now smaller than X by a factor of about 36,000.
        i = 265   'Wavelength = 645nm
        With CIEVals(i)
            .WaveLength = 645
            .XBar = 0.3608
            .mXBar = -0.016343713
            .YBar = 0.1382
            .mYBar = -0.006699696
            .ZBar = 0.00001
            .mZBar = -0.000002267
        End With
        i = 266   'Wavelength = 646nm
        With CIEVals(i)
            .WaveLength = 646
            .XBar = 0.3444563
            .mXBar = -0.015939474
            .YBar = 0.1315003
            .mYBar = -0.006475508
            .ZBar = 0.000007733
            .mZBar = -0.000002333
        End With
        i = 267   'Wavelength = 647nm
        With CIEVals(i)
            .WaveLength = 647
            .XBar = 0.3285168
            .mXBar = -0.015497625
            .YBar = 0.1250248
            .mYBar = -0.006245599
            .ZBar = 0.0000054
            .mZBar = -0.0000022
        End With
        ' ZBar(648.25) = 0.0000032 - 0.000001867 * 0.25 = 0.0000032 - 0.00000046675 =
        ' 0.00000273325.
        i = 268   'Wavelength = 648nm
        With CIEVals(i)
            .WaveLength = 648
            .XBar = 0.3130192
            .mXBar = -0.015018075
            .YBar = 0.1187792
            .mYBar = -0.0060101
            .ZBar = 0.0000032
            .mZBar = -0.000001867
        End With
        ' Last non-zero Z. The slope is minus the value, so the segment reaches exactly 0 at 650
        ' nm and joins the all-zero Z rows without a jump.
        i = 269   'Wavelength = 649nm
        With CIEVals(i)
            .WaveLength = 649
            .XBar = 0.2980011
            .mXBar = -0.014501125
            .YBar = 0.1127691
            .mYBar = -0.005769096
            .ZBar = 0.000001333
            .mZBar = -0.000001333
        End With
        ' Z and its slope are 0 from this row through 780 nm.
        i = 270   'Wavelength = 650nm
        With CIEVals(i)
            .WaveLength = 650
            .XBar = 0.2835
            .mXBar = -0.013955176
            .YBar = 0.107
            .mYBar = -0.005523801
            .ZBar = 0
            .mZBar = 0
        End With
        ' From here on only X and Y change from row to row. YBar(651.5) = 0.1014762 - 0.005287558
        ' * 0.5 = 0.1014762 - 0.002643779 = 0.098832421.
        i = 271   'Wavelength = 651nm
        With CIEVals(i)
            .WaveLength = 651
            .XBar = 0.2695448
            .mXBar = -0.013426423
            .YBar = 0.1014762
            .mYBar = -0.005287558
            .ZBar = 0
            .mZBar = 0
        End With
        i = 272   'Wavelength = 652nm
        With CIEVals(i)
            .WaveLength = 652
            .XBar = 0.2561184
            .mXBar = -0.012928784
            .YBar = 0.09618864
            .mYBar = -0.005065679
            .ZBar = 0
            .mZBar = 0
        End With
        i = 273   'Wavelength = 653nm
        With CIEVals(i)
            .WaveLength = 653
            .XBar = 0.2431896
            .mXBar = -0.012462407
            .YBar = 0.09112296
            .mYBar = -0.004858114
            .ZBar = 0
            .mZBar = 0
        End With
        ' Landing on 655 nm: X 0.2307272 - 0.012027189 = 0.218700011, and Y 0.08626485 -
        ' 0.004664846 = 0.081600004. Single stores these as the 0.2187 and 0.0816 of the next row.
        i = 274   'Wavelength = 654nm
        With CIEVals(i)
            .WaveLength = 654
            .XBar = 0.2307272
            .mXBar = -0.012027189
            .YBar = 0.08626485
            .mYBar = -0.004664846
            .ZBar = 0
            .mZBar = 0
        End With
        i = 275   'Wavelength = 655nm
        With CIEVals(i)
            .WaveLength = 655
            .XBar = 0.2187
            .mXBar = -0.011602909
            .YBar = 0.0816
            .mYBar = -0.004479364
            .ZBar = 0
            .mZBar = 0
        End With
        i = 276   'Wavelength = 656nm
        With CIEVals(i)
            .WaveLength = 656
            .XBar = 0.2070971
            .mXBar = -0.011173904
            .YBar = 0.07712064
            .mYBar = -0.004295118
            .ZBar = 0
            .mZBar = 0
        End With
        i = 277   'Wavelength = 657nm
        With CIEVals(i)
            .WaveLength = 657
            .XBar = 0.1959232
            .mXBar = -0.010752395
            .YBar = 0.07282552
            .mYBar = -0.00411544
            .ZBar = 0
            .mZBar = 0
        End With
        i = 278   'Wavelength = 658nm
        With CIEVals(i)
            .WaveLength = 658
            .XBar = 0.1851708
            .mXBar = -0.0103385
            .YBar = 0.06871008
            .mYBar = -0.003940321
            .ZBar = 0
            .mZBar = 0
        End With
        ' Landing on 660 nm: X 0.1748323 - 0.009932294 = 0.164900006, and Y 0.06476976 -
        ' 0.003769759 = 0.061000001. The stored values are 0.1649 and 0.061.
        i = 279   'Wavelength = 659nm
        With CIEVals(i)
            .WaveLength = 659
            .XBar = 0.1748323
            .mXBar = -0.009932294
            .YBar = 0.06476976
            .mYBar = -0.003769759
            .ZBar = 0
            .mZBar = 0
        End With
        i = 280   'Wavelength = 660nm
        With CIEVals(i)
            .WaveLength = 660
            .XBar = 0.1649
            .mXBar = -0.009533301
            .YBar = 0.061
            .mYBar = -0.00360379
            .ZBar = 0
            .mZBar = 0
        End With
        i = 281   'Wavelength = 661nm
        With CIEVals(i)
            .WaveLength = 661
            .XBar = 0.1553667
            .mXBar = -0.009136707
            .YBar = 0.05739621
            .mYBar = -0.00344117
            .ZBar = 0
            .mZBar = 0
        End With
        i = 282   'Wavelength = 662nm
        With CIEVals(i)
            .WaveLength = 662
            .XBar = 0.14623
            .mXBar = -0.008739993
            .YBar = 0.05395504
            .mYBar = -0.003281281
            .ZBar = 0
            .mZBar = 0
        End With
        i = 283   'Wavelength = 663nm
        With CIEVals(i)
            .WaveLength = 663
            .XBar = 0.13749
            .mXBar = -0.008343309
            .YBar = 0.05067376
            .mYBar = -0.00312411
            .ZBar = 0
            .mZBar = 0
        End With
        i = 284   'Wavelength = 664nm
        With CIEVals(i)
            .WaveLength = 664
            .XBar = 0.1291467
            .mXBar = -0.007946692
            .YBar = 0.04754965
            .mYBar = -0.002969649
            .ZBar = 0
            .mZBar = 0
        End With
        i = 285   'Wavelength = 665nm
        With CIEVals(i)
            .WaveLength = 665
            .XBar = 0.1212
            .mXBar = -0.007560306
            .YBar = 0.04458
            .mYBar = -0.002821281
            .ZBar = 0
            .mZBar = 0
        End With
        i = 286   'Wavelength = 666nm
        With CIEVals(i)
            .WaveLength = 666
            .XBar = 0.1136397
            .mXBar = -0.0071747
            .YBar = 0.04175872
            .mYBar = -0.00267376
            .ZBar = 0
            .mZBar = 0
        End With
        i = 287   'Wavelength = 667nm
        With CIEVals(i)
            .WaveLength = 667
            .XBar = 0.106465
            .mXBar = -0.00677456
            .YBar = 0.03908496
            .mYBar = -0.00252112
            .ZBar = 0
            .mZBar = 0
        End With
        i = 288   'Wavelength = 668nm
        With CIEVals(i)
            .WaveLength = 668
            .XBar = 0.09969044
            .mXBar = -0.00635983
            .YBar = 0.03656384
            .mYBar = -0.002363362
            .ZBar = 0
            .mZBar = 0
        End With
        ' X lands exactly on 670 nm: 0.09333061 - 0.00593061 = 0.0874. Y gives 0.03420048 -
        ' 0.002200476 = 0.032000004, against the stored 0.032.
        i = 289   'Wavelength = 669nm
        With CIEVals(i)
            .WaveLength = 669
            .XBar = 0.09333061
            .mXBar = -0.00593061
            .YBar = 0.03420048
            .mYBar = -0.002200476
            .ZBar = 0
            .mZBar = 0
        End With
        i = 290   'Wavelength = 670nm
        With CIEVals(i)
            .WaveLength = 670
            .XBar = 0.0874
            .mXBar = -0.005499035
            .YBar = 0.032
            .mYBar = -0.002037392
            .ZBar = 0
            .mZBar = 0
        End With
        i = 291   'Wavelength = 671nm
        With CIEVals(i)
            .WaveLength = 671
            .XBar = 0.08190096
            .mXBar = -0.005096682
            .YBar = 0.02996261
            .mYBar = -0.001885971
            .ZBar = 0
            .mZBar = 0
        End With
        i = 292   'Wavelength = 672nm
        With CIEVals(i)
            .WaveLength = 672
            .XBar = 0.07680428
            .mXBar = -0.004727162
            .YBar = 0.02807664
            .mYBar = -0.001747278
            .ZBar = 0
            .mZBar = 0
        End With
        i = 293   'Wavelength = 673nm
        With CIEVals(i)
            .WaveLength = 673
            .XBar = 0.07207712
            .mXBar = -0.004390478
            .YBar = 0.02632936
            .mYBar = -0.001621312
            .ZBar = 0
            .mZBar = 0
        End With
        i = 294   'Wavelength = 674nm
        With CIEVals(i)
            .WaveLength = 674
            .XBar = 0.06768664
            .mXBar = -0.004086636
            .YBar = 0.02470805
            .mYBar = -0.001508049
            .ZBar = 0
            .mZBar = 0
        End With
        ' XBar(675.5) = 0.0636 - 0.003793154 * 0.5 = 0.0636 - 0.001896577 = 0.061703423.
        i = 295   'Wavelength = 675nm
        With CIEVals(i)
            .WaveLength = 675
            .XBar = 0.0636
            .mXBar = -0.003793154
            .YBar = 0.0232
            .mYBar = -0.001399231
            .ZBar = 0
            .mZBar = 0
        End With
        i = 296   'Wavelength = 676nm
        With CIEVals(i)
            .WaveLength = 676
            .XBar = 0.05980685
            .mXBar = -0.003524691
            .YBar = 0.02180077
            .mYBar = -0.001299649
            .ZBar = 0
            .mZBar = 0
        End With
        i = 297   'Wavelength = 677nm
        With CIEVals(i)
            .WaveLength = 677
            .XBar = 0.05628216
            .mXBar = -0.00331112
            .YBar = 0.02050112
            .mYBar = -0.00122004
            .ZBar = 0
            .mZBar = 0
        End With
        i = 298   'Wavelength = 678nm
        With CIEVals(i)
            .WaveLength = 678
            .XBar = 0.05297104
            .mXBar = -0.00315243
            .YBar = 0.01928108
            .mYBar = -0.001160391
            .ZBar = 0
            .mZBar = 0
        End With
        ' X lands exactly on 680 nm: 0.04981861 - 0.00304861 = 0.04677. Y gives 0.01812069 -
        ' 0.001120688 = 0.017000002, against the stored 0.017.
        i = 299   'Wavelength = 679nm
        With CIEVals(i)
            .WaveLength = 679
            .XBar = 0.04981861
            .mXBar = -0.00304861
            .YBar = 0.01812069
            .mYBar = -0.001120688
            .ZBar = 0
            .mZBar = 0
        End With
        i = 300   'Wavelength = 680nm
        With CIEVals(i)
            .WaveLength = 680
            .XBar = 0.04677
            .mXBar = -0.002985951
            .YBar = 0.017
            .mYBar = -0.001096211
            .ZBar = 0
            .mZBar = 0
        End With
        i = 301   'Wavelength = 681nm
        With CIEVals(i)
            .WaveLength = 681
            .XBar = 0.04378405
            .mXBar = -0.002908688
            .YBar = 0.01590379
            .mYBar = -0.00106661
            .ZBar = 0
            .mZBar = 0
        End With
        i = 302   'Wavelength = 682nm
        With CIEVals(i)
            .WaveLength = 682
            .XBar = 0.04087536
            .mXBar = -0.002802722
            .YBar = 0.01483718
            .mYBar = -0.0010265
            .ZBar = 0
            .mZBar = 0
        End With
        i = 303   'Wavelength = 683nm
        With CIEVals(i)
            .WaveLength = 683
            .XBar = 0.03807264
            .mXBar = -0.002668027
            .YBar = 0.01381068
            .mYBar = -0.0009759
            .ZBar = 0
            .mZBar = 0
        End With
        i = 304   'Wavelength = 684nm
        With CIEVals(i)
            .WaveLength = 684
            .XBar = 0.03540461
            .mXBar = -0.002504609
            .YBar = 0.01283478
            .mYBar = -0.00091478
            .ZBar = 0
            .mZBar = 0
        End With
        i = 305   'Wavelength = 685nm
        With CIEVals(i)
            .WaveLength = 685
            .XBar = 0.0329
            .mXBar = -0.002335811
            .YBar = 0.01192
            .mYBar = -0.00085169
            .ZBar = 0
            .mZBar = 0
        End With
        i = 306   'Wavelength = 686nm
        With CIEVals(i)
            .WaveLength = 686
            .XBar = 0.03056419
            .mXBar = -0.002183631
            .YBar = 0.01106831
            .mYBar = -0.00079492
            .ZBar = 0
            .mZBar = 0
        End With
        i = 307   'Wavelength = 687nm
        With CIEVals(i)
            .WaveLength = 687
            .XBar = 0.02838056
            .mXBar = -0.002035721
            .YBar = 0.01027339
            .mYBar = -0.000740079
            .ZBar = 0
            .mZBar = 0
        End With
        i = 308   'Wavelength = 688nm
        With CIEVals(i)
            .WaveLength = 688
            .XBar = 0.02634484
            .mXBar = -0.001892089
            .YBar = 0.009533311
            .mYBar = -0.000687154
            .ZBar = 0
            .mZBar = 0
        End With
        ' Y lands exactly on 690 nm: 0.008846157 - 0.000636157 = 0.00821. X gives 0.02445275 -
        ' 0.001752749 = 0.022700001, against the stored 0.0227.
        i = 309   'Wavelength = 689nm
        With CIEVals(i)
            .WaveLength = 689
            .XBar = 0.02445275
            .mXBar = -0.001752749
            .YBar = 0.008846157
            .mYBar = -0.000636157
            .ZBar = 0
            .mZBar = 0
        End With
        i = 310   'Wavelength = 690nm
        With CIEVals(i)
            .WaveLength = 690
            .XBar = 0.0227
            .mXBar = -0.001615711
            .YBar = 0.00821
            .mYBar = -0.000586219
            .ZBar = 0
            .mZBar = 0
        End With
        i = 311   'Wavelength = 691nm
        With CIEVals(i)
            .WaveLength = 691
            .XBar = 0.02108429
            .mXBar = -0.001484411
            .YBar = 0.007623781
            .mYBar = -0.000538357
            .ZBar = 0
            .mZBar = 0
        End With
        i = 312   'Wavelength = 692nm
        With CIEVals(i)
            .WaveLength = 692
            .XBar = 0.01959988
            .mXBar = -0.001362558
            .YBar = 0.007085424
            .mYBar = -0.000493948
            .ZBar = 0
            .mZBar = 0
        End With
        i = 313   'Wavelength = 693nm
        With CIEVals(i)
            .WaveLength = 693
            .XBar = 0.01823732
            .mXBar = -0.001250152
            .YBar = 0.006591476
            .mYBar = -0.000452991
            .ZBar = 0
            .mZBar = 0
        End With
        i = 314   'Wavelength = 694nm
        With CIEVals(i)
            .WaveLength = 694
            .XBar = 0.01698717
            .mXBar = -0.001147169
            .YBar = 0.006138485
            .mYBar = -0.000415485
            .ZBar = 0
            .mZBar = 0
        End With
        i = 315   'Wavelength = 695nm
        With CIEVals(i)
            .WaveLength = 695
            .XBar = 0.01584
            .mXBar = -0.00104936
            .YBar = 0.005723
            .mYBar = -0.000379941
            .ZBar = 0
            .mZBar = 0
        End With
        i = 316   'Wavelength = 696nm
        With CIEVals(i)
            .WaveLength = 696
            .XBar = 0.01479064
            .mXBar = -0.00095932
            .YBar = 0.005343059
            .mYBar = -0.000347263
            .ZBar = 0
            .mZBar = 0
        End With
        i = 317   'Wavelength = 697nm
        With CIEVals(i)
            .WaveLength = 697
            .XBar = 0.01383132
            .mXBar = -0.00088264
            .YBar = 0.004995796
            .mYBar = -0.000319392
            .ZBar = 0
            .mZBar = 0
        End With
        i = 318   'Wavelength = 698nm
        With CIEVals(i)
            .WaveLength = 698
            .XBar = 0.01294868
            .mXBar = -0.00081948
            .YBar = 0.004676404
            .mYBar = -0.000296329
            .ZBar = 0
            .mZBar = 0
        End With
        ' Both curves land exactly on 700 nm: 0.0121292 - 0.00077004 = 0.01135916 for X, and
        ' 0.004380075 - 0.000278075 = 0.004102 for Y.
        i = 319   'Wavelength = 699nm
        With CIEVals(i)
            .WaveLength = 699
            .XBar = 0.0121292
            .mXBar = -0.00077004
            .YBar = 0.004380075
            .mYBar = -0.000278075
            .ZBar = 0
            .mZBar = 0
        End With
        i = 320   'Wavelength = 700nm
        With CIEVals(i)
            .WaveLength = 700
            .XBar = 0.01135916
            .mXBar = -0.00072981
            .YBar = 0.004102
            .mYBar = -0.000263547
            .ZBar = 0
            .mZBar = 0
        End With
        i = 321   'Wavelength = 701nm
        With CIEVals(i)
            .WaveLength = 701
            .XBar = 0.01062935
            .mXBar = -0.000690504
            .YBar = 0.003838453
            .mYBar = -0.000249354
            .ZBar = 0
            .mZBar = 0
        End With
        i = 322   'Wavelength = 702nm
        With CIEVals(i)
            .WaveLength = 702
            .XBar = 0.009938846
            .mXBar = -0.000650424
            .YBar = 0.003589099
            .mYBar = -0.00023488
            .ZBar = 0
            .mZBar = 0
        End With
        i = 323   'Wavelength = 703nm
        With CIEVals(i)
            .WaveLength = 703
            .XBar = 0.009288422
            .mXBar = -0.000609568
            .YBar = 0.003354219
            .mYBar = -0.000220126
            .ZBar = 0
            .mZBar = 0
        End With
        i = 324   'Wavelength = 704nm
        With CIEVals(i)
            .WaveLength = 704
            .XBar = 0.008678854
            .mXBar = -0.000567938
            .YBar = 0.003134093
            .mYBar = -0.000205093
            .ZBar = 0
            .mZBar = 0
        End With
        ' XBar(705.5) = 0.008110916 - 0.000528528 * 0.5 = 0.008110916 - 0.000264264 = 0.007846652.
        i = 325   'Wavelength = 705nm
        With CIEVals(i)
            .WaveLength = 705
            .XBar = 0.008110916
            .mXBar = -0.000528528
            .YBar = 0.002929
            .mYBar = -0.000190861
            .ZBar = 0
            .mZBar = 0
        End With
        i = 326   'Wavelength = 706nm
        With CIEVals(i)
            .WaveLength = 706
            .XBar = 0.007582388
            .mXBar = -0.000493642
            .YBar = 0.002738139
            .mYBar = -0.000178263
            .ZBar = 0
            .mZBar = 0
        End With
        i = 327   'Wavelength = 707nm
        With CIEVals(i)
            .WaveLength = 707
            .XBar = 0.007088746
            .mXBar = -0.000461433
            .YBar = 0.002559876
            .mYBar = -0.000166632
            .ZBar = 0
            .mZBar = 0
        End With
        i = 328   'Wavelength = 708nm
        With CIEVals(i)
            .WaveLength = 708
            .XBar = 0.006627313
            .mXBar = -0.000431905
            .YBar = 0.002393244
            .mYBar = -0.000155969
            .ZBar = 0
            .mZBar = 0
        End With
        ' Both curves land exactly on 710 nm: 0.006195408 - 0.000405062 = 0.005790346 for X, and
        ' 0.002237275 - 0.000146275 = 0.002091 for Y.
        i = 329   'Wavelength = 709nm
        With CIEVals(i)
            .WaveLength = 709
            .XBar = 0.006195408
            .mXBar = -0.000405062
            .YBar = 0.002237275
            .mYBar = -0.000146275
            .ZBar = 0
            .mZBar = 0
        End With
        i = 330   'Wavelength = 710nm
        With CIEVals(i)
            .WaveLength = 710
            .XBar = 0.005790346
            .mXBar = -0.00038052
            .YBar = 0.002091
            .mYBar = -0.000137413
            .ZBar = 0
            .mZBar = 0
        End With
        i = 331   'Wavelength = 711nm
        With CIEVals(i)
            .WaveLength = 711
            .XBar = 0.005409826
            .mXBar = -0.000357243
            .YBar = 0.001953587
            .mYBar = -0.000129007
            .ZBar = 0
            .mZBar = 0
        End With
        i = 332   'Wavelength = 712nm
        With CIEVals(i)
            .WaveLength = 712
            .XBar = 0.005052583
            .mXBar = -0.000335071
            .YBar = 0.00182458
            .mYBar = -0.000121
            .ZBar = 0
            .mZBar = 0
        End With
        i = 333   'Wavelength = 713nm
        With CIEVals(i)
            .WaveLength = 713
            .XBar = 0.004717512
            .mXBar = -0.000314005
            .YBar = 0.00170358
            .mYBar = -0.000113393
            .ZBar = 0
            .mZBar = 0
        End With
        i = 334   'Wavelength = 714nm
        With CIEVals(i)
            .WaveLength = 714
            .XBar = 0.004403507
            .mXBar = -0.00029405
            .YBar = 0.001590187
            .mYBar = -0.000106187
            .ZBar = 0
            .mZBar = 0
        End With
        i = 335   'Wavelength = 715nm
        With CIEVals(i)
            .WaveLength = 715
            .XBar = 0.004109457
            .mXBar = -0.000275544
            .YBar = 0.001484
            .mYBar = -0.000099504
            .ZBar = 0
            .mZBar = 0
        End With
        i = 336   'Wavelength = 716nm
        With CIEVals(i)
            .WaveLength = 716
            .XBar = 0.003833913
            .mXBar = -0.000258165
            .YBar = 0.001384496
            .mYBar = -0.000093228
            .ZBar = 0
            .mZBar = 0
        End With
        i = 337   'Wavelength = 717nm
        With CIEVals(i)
            .WaveLength = 717
            .XBar = 0.003575748
            .mXBar = -0.000241406
            .YBar = 0.001291268
            .mYBar = -0.000087176
            .ZBar = 0
            .mZBar = 0
        End With
        i = 338   'Wavelength = 718nm
        With CIEVals(i)
            .WaveLength = 718
            .XBar = 0.003334342
            .mXBar = -0.000225267
            .YBar = 0.001204092
            .mYBar = -0.000081348
            .ZBar = 0
            .mZBar = 0
        End With
        ' Both curves land exactly on 720 nm: 0.003109075 - 0.000209748 = 0.002899327 for X, and
        ' 0.001122744 - 0.000075744 = 0.001047 for Y.
        i = 339   'Wavelength = 719nm
        With CIEVals(i)
            .WaveLength = 719
            .XBar = 0.003109075
            .mXBar = -0.000209748
            .YBar = 0.001122744
            .mYBar = -0.000075744
            .ZBar = 0
            .mZBar = 0
        End With
        i = 340   'Wavelength = 720nm
        With CIEVals(i)
            .WaveLength = 720
            .XBar = 0.002899327
            .mXBar = -0.000194979
            .YBar = 0.001047
            .mYBar = -0.00007041
            .ZBar = 0
            .mZBar = 0
        End With
        i = 341   'Wavelength = 721nm
        With CIEVals(i)
            .WaveLength = 721
            .XBar = 0.002704348
            .mXBar = -0.000181328
            .YBar = 0.00097659
            .mYBar = -0.000065481
            .ZBar = 0
            .mZBar = 0
        End With
        i = 342   'Wavelength = 722nm
        With CIEVals(i)
            .WaveLength = 722
            .XBar = 0.00252302
            .mXBar = -0.000168852
            .YBar = 0.000911109
            .mYBar = -0.000060976
            .ZBar = 0
            .mZBar = 0
        End With
        i = 343   'Wavelength = 723nm
        With CIEVals(i)
            .WaveLength = 723
            .XBar = 0.002354168
            .mXBar = -0.000157552
            .YBar = 0.000850133
            .mYBar = -0.000056895
            .ZBar = 0
            .mZBar = 0
        End With
        i = 344   'Wavelength = 724nm
        With CIEVals(i)
            .WaveLength = 724
            .XBar = 0.002196616
            .mXBar = -0.000147426
            .YBar = 0.000793238
            .mYBar = -0.000053238
            .ZBar = 0
            .mZBar = 0
        End With
        ' YBar(725.5) = 0.00074 - 0.000049917 * 0.5 = 0.00074 - 0.0000249585 = 0.0007150415.
        i = 345   'Wavelength = 725nm
        With CIEVals(i)
            .WaveLength = 725
            .XBar = 0.00204919
            .mXBar = -0.00013823
            .YBar = 0.00074
            .mYBar = -0.000049917
            .ZBar = 0
            .mZBar = 0
        End With
        i = 346   'Wavelength = 726nm
        With CIEVals(i)
            .WaveLength = 726
            .XBar = 0.00191096
            .mXBar = -0.000129522
            .YBar = 0.000690083
            .mYBar = -0.000046773
            .ZBar = 0
            .mZBar = 0
        End With
        i = 347   'Wavelength = 727nm
        With CIEVals(i)
            .WaveLength = 727
            .XBar = 0.001781438
            .mXBar = -0.000121328
            .YBar = 0.00064331
            .mYBar = -0.000043814
            .ZBar = 0
            .mZBar = 0
        End With
        i = 348   'Wavelength = 728nm
        With CIEVals(i)
            .WaveLength = 728
            .XBar = 0.00166011
            .mXBar = -0.000113651
            .YBar = 0.000599496
            .mYBar = -0.000041041
            .ZBar = 0
            .mZBar = 0
        End With
        ' Both curves land exactly on 730 nm: 0.001546459 - 0.000106488 = 0.001439971 for X, and
        ' 0.000558455 - 0.000038455 = 0.00052 for Y.
        i = 349   'Wavelength = 729nm
        With CIEVals(i)
            .WaveLength = 729
            .XBar = 0.001546459
            .mXBar = -0.000106488
            .YBar = 0.000558455
            .mYBar = -0.000038455
            .ZBar = 0
            .mZBar = 0
        End With
        i = 350   'Wavelength = 730nm
        With CIEVals(i)
            .WaveLength = 730
            .XBar = 0.001439971
            .mXBar = -0.000099929
            .YBar = 0.00052
            .mYBar = -0.000036086
            .ZBar = 0
            .mZBar = 0
        End With
        i = 351   'Wavelength = 731nm
        With CIEVals(i)
            .WaveLength = 731
            .XBar = 0.001340042
            .mXBar = -0.000093767
            .YBar = 0.000483914
            .mYBar = -0.000033861
            .ZBar = 0
            .mZBar = 0
        End With
        i = 352   'Wavelength = 732nm
        With CIEVals(i)
            .WaveLength = 732
            .XBar = 0.001246275
            .mXBar = -0.000087804
            .YBar = 0.000450053
            .mYBar = -0.000031708
            .ZBar = 0
            .mZBar = 0
        End With
        i = 353   'Wavelength = 733nm
        With CIEVals(i)
            .WaveLength = 733
            .XBar = 0.001158471
            .mXBar = -0.000082041
            .YBar = 0.000418345
            .mYBar = -0.000029627
            .ZBar = 0
            .mZBar = 0
        End With
        i = 354   'Wavelength = 734nm
        With CIEVals(i)
            .WaveLength = 734
            .XBar = 0.00107643
            .mXBar = -0.000076481
            .YBar = 0.000388718
            .mYBar = -0.000027618
            .ZBar = 0
            .mZBar = 0
        End With
        i = 355   'Wavelength = 735nm
        With CIEVals(i)
            .WaveLength = 735
            .XBar = 0.000999949
            .mXBar = -0.000071213
            .YBar = 0.0003611
            .mYBar = -0.000025717
            .ZBar = 0
            .mZBar = 0
        End With
        i = 356   'Wavelength = 736nm
        With CIEVals(i)
            .WaveLength = 736
            .XBar = 0.000928736
            .mXBar = -0.000066303
            .YBar = 0.000335383
            .mYBar = -0.000023943
            .ZBar = 0
            .mZBar = 0
        End With
        i = 357   'Wavelength = 737nm
        With CIEVals(i)
            .WaveLength = 737
            .XBar = 0.000862433
            .mXBar = -0.000061683
            .YBar = 0.00031144
            .mYBar = -0.000022274
            .ZBar = 0
            .mZBar = 0
        End With
        i = 358   'Wavelength = 738nm
        With CIEVals(i)
            .WaveLength = 738
            .XBar = 0.00080075
            .mXBar = -0.000057354
            .YBar = 0.000289166
            .mYBar = -0.000020712
            .ZBar = 0
            .mZBar = 0
        End With
        ' Both curves land exactly on 740 nm: 0.000743396 - 0.000053317 = 0.000690079 for X, and
        ' 0.000268454 - 0.000019254 = 0.0002492 for Y.
        i = 359   'Wavelength = 739nm
        With CIEVals(i)
            .WaveLength = 739
            .XBar = 0.000743396
            .mXBar = -0.000053317
            .YBar = 0.000268454
            .mYBar = -0.000019254
            .ZBar = 0
            .mZBar = 0
        End With
        i = 360   'Wavelength = 740nm
        With CIEVals(i)
            .WaveLength = 740
            .XBar = 0.000690079
            .mXBar = -0.000049563
            .YBar = 0.0002492
            .mYBar = -0.000017898
            .ZBar = 0
            .mZBar = 0
        End With
        i = 361   'Wavelength = 741nm
        With CIEVals(i)
            .WaveLength = 741
            .XBar = 0.000640516
            .mXBar = -0.000046014
            .YBar = 0.000231302
            .mYBar = -0.000016616
            .ZBar = 0
            .mZBar = 0
        End With
        i = 362   'Wavelength = 742nm
        With CIEVals(i)
            .WaveLength = 742
            .XBar = 0.000594502
            .mXBar = -0.000042637
            .YBar = 0.000214686
            .mYBar = -0.000015398
            .ZBar = 0
            .mZBar = 0
        End With
        i = 363   'Wavelength = 743nm
        With CIEVals(i)
            .WaveLength = 743
            .XBar = 0.000551865
            .mXBar = -0.000039436
            .YBar = 0.000199288
            .mYBar = -0.000014241
            .ZBar = 0
            .mZBar = 0
        End With
        i = 364   'Wavelength = 744nm
        With CIEVals(i)
            .WaveLength = 744
            .XBar = 0.000512429
            .mXBar = -0.000036408
            .YBar = 0.000185047
            .mYBar = -0.000013147
            .ZBar = 0
            .mZBar = 0
        End With
        i = 365   'Wavelength = 745nm
        With CIEVals(i)
            .WaveLength = 745
            .XBar = 0.000476021
            .mXBar = -0.000033567
            .YBar = 0.0001719
            .mYBar = -0.000012122
            .ZBar = 0
            .mZBar = 0
        End With
        i = 366   'Wavelength = 746nm
        With CIEVals(i)
            .WaveLength = 746
            .XBar = 0.000442454
            .mXBar = -0.000030942
            .YBar = 0.000159778
            .mYBar = -0.000011174
            .ZBar = 0
            .mZBar = 0
        End With
        i = 367   'Wavelength = 747nm
        With CIEVals(i)
            .WaveLength = 747
            .XBar = 0.000411512
            .mXBar = -0.000028531
            .YBar = 0.000148604
            .mYBar = -0.000010302
            .ZBar = 0
            .mZBar = 0
        End With
        i = 368   'Wavelength = 748nm
        With CIEVals(i)
            .WaveLength = 748
            .XBar = 0.000382981
            .mXBar = -0.000026332
            .YBar = 0.000138302
            .mYBar = -0.00000951
            .ZBar = 0
            .mZBar = 0
        End With
        ' Both curves land exactly on 750 nm: 0.000356649 - 0.000024348 = 0.000332301 for X, and
        ' 0.000128792 - 0.000008792 = 0.00012 for Y.
        i = 369   'Wavelength = 749nm
        With CIEVals(i)
            .WaveLength = 749
            .XBar = 0.000356649
            .mXBar = -0.000024348
            .YBar = 0.000128792
            .mYBar = -0.000008792
            .ZBar = 0
            .mZBar = 0
        End With
        i = 370   'Wavelength = 750nm
        With CIEVals(i)
            .WaveLength = 750
            .XBar = 0.000332301
            .mXBar = -0.000022542
            .YBar = 0.00012
            .mYBar = -0.00000814
            .ZBar = 0
            .mZBar = 0
        End With
        i = 371   'Wavelength = 751nm
        With CIEVals(i)
            .WaveLength = 751
            .XBar = 0.000309759
            .mXBar = -0.000020872
            .YBar = 0.00011186
            .mYBar = -0.000007538
            .ZBar = 0
            .mZBar = 0
        End With
        i = 372   'Wavelength = 752nm
        With CIEVals(i)
            .WaveLength = 752
            .XBar = 0.000288887
            .mXBar = -0.000019348
            .YBar = 0.000104322
            .mYBar = -0.000006986
            .ZBar = 0
            .mZBar = 0
        End With
        i = 373   'Wavelength = 753nm
        With CIEVals(i)
            .WaveLength = 753
            .XBar = 0.000269539
            .mXBar = -0.000017971
            .YBar = 0.000097336
            .mYBar = -0.00000649
            .ZBar = 0
            .mZBar = 0
        End With
        i = 374   'Wavelength = 754nm
        With CIEVals(i)
            .WaveLength = 754
            .XBar = 0.000251568
            .mXBar = -0.000016742
            .YBar = 0.000090846
            .mYBar = -0.000006046
            .ZBar = 0
            .mZBar = 0
        End With
        i = 375   'Wavelength = 755nm
        With CIEVals(i)
            .WaveLength = 755
            .XBar = 0.000234826
            .mXBar = -0.000015655
            .YBar = 0.0000848
            .mYBar = -0.000005653
            .ZBar = 0
            .mZBar = 0
        End With
        i = 376   'Wavelength = 756nm
        With CIEVals(i)
            .WaveLength = 756
            .XBar = 0.000219171
            .mXBar = -0.000014645
            .YBar = 0.000079147
            .mYBar = -0.000005289
            .ZBar = 0
            .mZBar = 0
        End With
        i = 377   'Wavelength = 757nm
        With CIEVals(i)
            .WaveLength = 757
            .XBar = 0.000204526
            .mXBar = -0.000013686
            .YBar = 0.000073858
            .mYBar = -0.000004942
            .ZBar = 0
            .mZBar = 0
        End With
        i = 378   'Wavelength = 758nm
        With CIEVals(i)
            .WaveLength = 758
            .XBar = 0.00019084
            .mXBar = -0.000012775
            .YBar = 0.000068916
            .mYBar = -0.000004613
            .ZBar = 0
            .mZBar = 0
        End With
        ' Both curves land exactly on 760 nm: 0.000178065 - 0.000011915 = 0.00016615 for X, and
        ' 0.000064303 - 0.000004303 = 0.00006 for Y.
        i = 379   'Wavelength = 759nm
        With CIEVals(i)
            .WaveLength = 759
            .XBar = 0.000178065
            .mXBar = -0.000011915
            .YBar = 0.000064303
            .mYBar = -0.000004303
            .ZBar = 0
            .mZBar = 0
        End With
        i = 380   'Wavelength = 760nm
        With CIEVals(i)
            .WaveLength = 760
            .XBar = 0.00016615
            .mXBar = -0.000011126
            .YBar = 0.00006
            .mYBar = -0.000004018
            .ZBar = 0
            .mZBar = 0
        End With
        i = 381   'Wavelength = 761nm
        With CIEVals(i)
            .WaveLength = 761
            .XBar = 0.000155024
            .mXBar = -0.000010402
            .YBar = 0.000055982
            .mYBar = -0.000003756
            .ZBar = 0
            .mZBar = 0
        End With
        i = 382   'Wavelength = 762nm
        With CIEVals(i)
            .WaveLength = 762
            .XBar = 0.000144622
            .mXBar = -0.000009712
            .YBar = 0.000052226
            .mYBar = -0.000003508
            .ZBar = 0
            .mZBar = 0
        End With
        i = 383   'Wavelength = 763nm
        With CIEVals(i)
            .WaveLength = 763
            .XBar = 0.00013491
            .mXBar = -0.000009058
            .YBar = 0.000048718
            .mYBar = -0.000003271
            .ZBar = 0
            .mZBar = 0
        End With
        i = 384   'Wavelength = 764nm
        With CIEVals(i)
            .WaveLength = 764
            .XBar = 0.000125852
            .mXBar = -0.000008439
            .YBar = 0.000045447
            .mYBar = -0.000003047
            .ZBar = 0
            .mZBar = 0
        End With
        i = 385   'Wavelength = 765nm
        With CIEVals(i)
            .WaveLength = 765
            .XBar = 0.000117413
            .mXBar = -0.000007861
            .YBar = 0.0000424
            .mYBar = -0.000002839
            .ZBar = 0
            .mZBar = 0
        End With
        i = 386   'Wavelength = 766nm
        With CIEVals(i)
            .WaveLength = 766
            .XBar = 0.000109552
            .mXBar = -0.000007328
            .YBar = 0.000039561
            .mYBar = -0.000002646
            .ZBar = 0
            .mZBar = 0
        End With
        i = 387   'Wavelength = 767nm
        With CIEVals(i)
            .WaveLength = 767
            .XBar = 0.000102224
            .mXBar = -0.00000683
            .YBar = 0.000036915
            .mYBar = -0.000002466
            .ZBar = 0
            .mZBar = 0
        End With
        i = 388   'Wavelength = 768nm
        With CIEVals(i)
            .WaveLength = 768
            .XBar = 0.000095394
            .mXBar = -0.00000637
            .YBar = 0.000034449
            .mYBar = -0.000002301
            .ZBar = 0
            .mZBar = 0
        End With
        ' Both curves land exactly on 770 nm: 0.000089024 - 0.000005949 = 0.000083075 for X, and
        ' 0.000032148 - 0.000002148 = 0.00003 for Y.
        i = 389   'Wavelength = 769nm
        With CIEVals(i)
            .WaveLength = 769
            .XBar = 0.000089024
            .mXBar = -0.000005949
            .YBar = 0.000032148
            .mYBar = -0.000002148
            .ZBar = 0
            .mZBar = 0
        End With
        i = 390   'Wavelength = 770nm
        With CIEVals(i)
            .WaveLength = 770
            .XBar = 0.000083075
            .mXBar = -0.000005562
            .YBar = 0.00003
            .mYBar = -0.000002009
            .ZBar = 0
            .mZBar = 0
        End With
        i = 391   'Wavelength = 771nm
        With CIEVals(i)
            .WaveLength = 771
            .XBar = 0.000077513
            .mXBar = -0.0000052
            .YBar = 0.000027991
            .mYBar = -0.000001877
            .ZBar = 0
            .mZBar = 0
        End With
        i = 392   'Wavelength = 772nm
        With CIEVals(i)
            .WaveLength = 772
            .XBar = 0.000072313
            .mXBar = -0.000004855
            .YBar = 0.000026114
            .mYBar = -0.000001754
            .ZBar = 0
            .mZBar = 0
        End With
        i = 393   'Wavelength = 773nm
        With CIEVals(i)
            .WaveLength = 773
            .XBar = 0.000067458
            .mXBar = -0.00000453
            .YBar = 0.00002436
            .mYBar = -0.000001635
            .ZBar = 0
            .mZBar = 0
        End With
        i = 394   'Wavelength = 774nm
        With CIEVals(i)
            .WaveLength = 774
            .XBar = 0.000062928
            .mXBar = -0.000004221
            .YBar = 0.000022725
            .mYBar = -0.000001525
            .ZBar = 0
            .mZBar = 0
        End With
        ' XBar(775.5) = 0.000058707 - 0.000003937 * 0.5 = 0.000058707 - 0.0000019685 =
        ' 0.0000567385.
        i = 395   'Wavelength = 775nm
        With CIEVals(i)
            .WaveLength = 775
            .XBar = 0.000058707
            .mXBar = -0.000003937
            .YBar = 0.0000212
            .mYBar = -0.000001421
            .ZBar = 0
            .mZBar = 0
        End With
        i = 396   'Wavelength = 776nm
        With CIEVals(i)
            .WaveLength = 776
            .XBar = 0.00005477
            .mXBar = -0.000003671
            .YBar = 0.000019779
            .mYBar = -0.000001326
            .ZBar = 0
            .mZBar = 0
        End With
        i = 397   'Wavelength = 777nm
        With CIEVals(i)
            .WaveLength = 777
            .XBar = 0.000051099
            .mXBar = -0.000003422
            .YBar = 0.000018453
            .mYBar = -0.000001236
            .ZBar = 0
            .mZBar = 0
        End With
        ' Both curves land exactly on 779 nm: 0.000047677 - 0.000003191 = 0.000044486 for X, and
        ' 0.000017217 - 0.000001152 = 0.000016065 for Y.
        i = 398   'Wavelength = 778nm
        With CIEVals(i)
            .WaveLength = 778
            .XBar = 0.000047677
            .mXBar = -0.000003191
            .YBar = 0.000017217
            .mYBar = -0.000001152
            .ZBar = 0
            .mZBar = 0
        End With
        ' 0.000044486 - 0.000002976 = 0.00004151, the XBar stored for 780 nm.
        i = 399   'Wavelength = 779nm
        With CIEVals(i)
            .WaveLength = 779
            .XBar = 0.000044486
            .mXBar = -0.000002976
            ' Y lands exactly on the last row: 0.000016065 - 0.000001075 = 0.00001499. XBar(779.5)
            ' = 0.000044486 - 0.000002976 * 0.5 = 0.000042998, one of the last interpolated X
            ' values before the 780 nm edge.
            .YBar = 0.000016065
            .mYBar = -0.000001075
            .ZBar = 0
            .mZBar = 0
        End With
        ' The slopes here are minus the values, which would bring X and Y to 0 at 781 nm. Only an
        ' input of exactly 780 reads this row, and it takes the whole-number branch, so these
        ' slopes enter no result. Inputs above 780 return 0 before any row is read.
        i = 400   'Wavelength = 780nm
        With CIEVals(i)
            .WaveLength = 780
            .XBar = 0.00004151
            .mXBar = -0.00004151
            .YBar = 0.00001499
            .mYBar = -0.00001499
            .ZBar = 0
            .mZBar = 0
        End With
    End Sub
End Class
