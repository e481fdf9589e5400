' Fills this measurement with one of several fixed spectral tables instead of data supplied from
' outside, with one private generator per table. Each generator stamps mMeasurementDateTime with
' the current local time, sets mExposureTime to 100, and builds an 81-entry Single array. It then
' passes that array, with the bounds 380 and 780, to ConvertSingleSPDtoPointF and finally calls
' CalculateCIEColor. Every generator writes the same instance fields, so whichever one runs last
' decides what the object holds. In every table the largest entry is exactly 1 and no entry
' exceeds it, so the tables are relative shapes, not absolute powers.
Partial Public Class SpectrometerMeasurement
    Inherits Object

#Region "Private Members"

#End Region ' End of the private local members


#Region "Private Methods"

    ''' <summary>
    ''' Loads the table whose largest entry is at index 11. It also has a lesser spike at index 5
    ''' and a second high region around index 33 and indices 39 to 40. The time stamp and exposure
    ''' are assigned before the array is converted, so both are already set when CalculateCIEColor
    ''' is reached.
    ''' </summary>
    Private Sub GenerateCIEF3()

        'get the current time for the measurement date and time
        mMeasurementDateTime = Now

        'create the spectral power distribution
        mExposureTime = CSng(100)            'ms

        ' An upper bound of 80 gives 81 elements, 0 through 80. If the points are laid out evenly
        ' from 380 to 780, each index is (780 - 380) / 80 = 5 apart, so index 11 lands on 435 and
        ' index 80 on 780. Every element is assigned below, so none keeps the zero a new Single
        ' array starts with.
        Dim SPD_Values(80) As Single
        ' The first entries climb steadily, from about 0.026 here to about 0.045 at index 3,
        ' before the jumps at indices 4 and 5.
        SPD_Values(0) = 0.025745682
        SPD_Values(1) = 0.032025117
        SPD_Values(2) = 0.03956044
        SPD_Values(3) = 0.04521193
        SPD_Values(4) = 0.08069074
        ' A narrow spike: index 5 is about 0.45, while its neighbours at indices 4 and 6 are only
        ' about 0.08.
        SPD_Values(5) = 0.45086342
        SPD_Values(6) = 0.08477237
        SPD_Values(7) = 0.07692308
        SPD_Values(8) = 0.08571429
        SPD_Values(9) = 0.09419152
        SPD_Values(10) = 0.10298273
        ' This entry is exactly 1 and sets the scale for the whole table; every other entry is a
        ' fraction of it, such as the roughly 0.45 at index 5.
        SPD_Values(11) = 1
        SPD_Values(12) = 0.29733124
        SPD_Values(13) = 0.12621664
        SPD_Values(14) = 0.13343799
        SPD_Values(15) = 0.13940345
        SPD_Values(16) = 0.14411303
        SPD_Values(17) = 0.14819466
        SPD_Values(18) = 0.15070644
        SPD_Values(19) = 0.15259026
        SPD_Values(20) = 0.15290424
        SPD_Values(21) = 0.15227629
        SPD_Values(22) = 0.15321821
        SPD_Values(23) = 0.14976452
        SPD_Values(24) = 0.1466248
        ' Indices 25 and 26 hold the same value. Repeats are kept as given, because nothing here
        ' needs entries to be distinct or to rise and fall smoothly.
        SPD_Values(25) = 0.14505495
        SPD_Values(26) = 0.14505495
        SPD_Values(27) = 0.14850864
        SPD_Values(28) = 0.1566719
        SPD_Values(29) = 0.17205651
        SPD_Values(30) = 0.19623233
        SPD_Values(31) = 0.23045526
        SPD_Values(32) = 0.2756672
        ' A second peak of about 0.75 rises sharply out of a baseline near 0.28 at index 32.
        SPD_Values(33) = 0.7478807
        SPD_Values(34) = 0.5067504
        SPD_Values(35) = 0.45808476
        SPD_Values(36) = 0.522135
        SPD_Values(37) = 0.58053374
        SPD_Values(38) = 0.62637365
        SPD_Values(39) = 0.7255887
        SPD_Values(40) = 0.77519625
        SPD_Values(41) = 0.6722135
        SPD_Values(42) = 0.6546311
        SPD_Values(43) = 0.62574565
        SPD_Values(44) = 0.5861852
        SPD_Values(45) = 0.54065937
        SPD_Values(46) = 0.4913658
        SPD_Values(47) = 0.4408163
        SPD_Values(48) = 0.39089483
        SPD_Values(49) = 0.34379905
        SPD_Values(50) = 0.2985871
        SPD_Values(51) = 0.25965464
        SPD_Values(52) = 0.22323391
        SPD_Values(53) = 0.1912088
        SPD_Values(54) = 0.16389325
        SPD_Values(55) = 0.13971743
        SPD_Values(56) = 0.11930926
        SPD_Values(57) = 0.10141287
        SPD_Values(58) = 0.08634223
        SPD_Values(59) = 0.07315542
        SPD_Values(60) = 0.062480375
        SPD_Values(61) = 0.053375196
        SPD_Values(62) = 0.04866562
        SPD_Values(63) = 0.039874412
        SPD_Values(64) = 0.03422292
        SPD_Values(65) = 0.030141287
        SPD_Values(66) = 0.026059655
        SPD_Values(67) = 0.022291994
        SPD_Values(68) = 0.019466247
        SPD_Values(69) = 0.016954474
        SPD_Values(70) = 0.015384615
        SPD_Values(71) = 0.0144427
        SPD_Values(72) = 0.0135007845
        SPD_Values(73) = 0.012244898
        SPD_Values(74) = 0.012244898
        SPD_Values(75) = 0.010989011
        SPD_Values(76) = 0.011930926
        SPD_Values(77) = 0.012244898
        SPD_Values(78) = 0.010361068
        SPD_Values(79) = 0.008791209
        ' The table ends at about 0.0066, its smallest value. This last index is the one that
        ' pairs with the 780 bound passed below.
        SPD_Values(80) = 0.0065934067

        ' The 380 and 780 arguments describe the first and last entries. If the array length
        ' changes without matching bounds, evenly laid-out points would change their step: for
        ' example, 101 entries over the same span would be 4 apart instead of 5.
        ConvertSingleSPDtoPointF(SPD_Values, CSng(380), CSng(780))

        'Calculate and fill the values for the color space class
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' Runs the same sequence as the previous generator, but with a table that also peaks at
    ''' exactly 1 at index 11. Its spike at index 5 is about 0.46, it has a peak of about 0.68 at
    ''' index 33, and a smaller hump near 0.48 at index 40. Its middle entries sit roughly twice as
    ''' high as the first table's: index 20 is about 0.309 here against about 0.153 there.
    ''' </summary>
    Private Sub GenerateCIEF5()

        'get the current time for the measurement date and time
        mMeasurementDateTime = Now

        'create the spectral power distribution
        mExposureTime = CSng(100)            'ms

        ' Uses the same 81-entry layout as every other generator in this class. Because the
        ' conversion also receives the same 380 and 780 bounds, index n refers to the same
        ' position in every table.
        Dim SPD_Values(80) As Single
        SPD_Values(0) = 0.045878313
        SPD_Values(1) = 0.057654563
        SPD_Values(2) = 0.07163886
        SPD_Values(3) = 0.08464181
        SPD_Values(4) = 0.12512267
        ' The same narrow spike at index 5 appears here too, at about 0.46 of the peak.
        SPD_Values(5) = 0.46393523
        SPD_Values(6) = 0.14720315
        SPD_Values(7) = 0.14990187
        SPD_Values(8) = 0.16805692
        SPD_Values(9) = 0.18596664
        SPD_Values(10) = 0.20387635
        ' This is the table's maximum, exactly 1; the next highest entry is about 0.68 at index
        ' 33.
        SPD_Values(11) = 1
        SPD_Values(12) = 0.39401373
        SPD_Values(13) = 0.2531894
        SPD_Values(14) = 0.26766437
        SPD_Values(15) = 0.27968597
        SPD_Values(16) = 0.29023552
        SPD_Values(17) = 0.29857704
        SPD_Values(18) = 0.3042198
        SPD_Values(19) = 0.30765456
        SPD_Values(20) = 0.30863592
        SPD_Values(21) = 0.3071639
        SPD_Values(22) = 0.3059372
        SPD_Values(23) = 0.29931304
        SPD_Values(24) = 0.29170755
        SPD_Values(25) = 0.28483808
        SPD_Values(26) = 0.2779686
        SPD_Values(27) = 0.2723258
        SPD_Values(28) = 0.26889107
        SPD_Values(29) = 0.2691364
        SPD_Values(30) = 0.27379784
        SPD_Values(31) = 0.2831207
        SPD_Values(32) = 0.29735035
        ' Like the first table, this secondary peak stands well above the roughly 0.30 at index 32
        ' and the roughly 0.43 at index 34.
        SPD_Values(33) = 0.68155056
        SPD_Values(34) = 0.43498528
        SPD_Values(35) = 0.3550049
        SPD_Values(36) = 0.3729146
        SPD_Values(37) = 0.38689893
        SPD_Values(38) = 0.3949951
        SPD_Values(39) = 0.4548577
        ' The local hump near indices 39 to 40 reaches about 0.48 here. After it the values fall
        ' steadily toward the end of the table.
        SPD_Values(40) = 0.4784102
        SPD_Values(41) = 0.37757605
        SPD_Values(42) = 0.35917565
        SPD_Values(43) = 0.3366045
        SPD_Values(44) = 0.31133464
        SPD_Values(45) = 0.28385672
        SPD_Values(46) = 0.2563788
        SPD_Values(47) = 0.22939156
        SPD_Values(48) = 0.20338567
        SPD_Values(49) = 0.17958783
        SPD_Values(50) = 0.15726203
        SPD_Values(51) = 0.13812561
        SPD_Values(52) = 0.1202159
        SPD_Values(53) = 0.10451423
        SPD_Values(54) = 0.09126595
        SPD_Values(55) = 0.07973503
        SPD_Values(56) = 0.06943081
        SPD_Values(57) = 0.061089303
        SPD_Values(58) = 0.053729147
        SPD_Values(59) = 0.047350343
        SPD_Values(60) = 0.041952893
        SPD_Values(61) = 0.037291463
        SPD_Values(62) = 0.036310107
        SPD_Values(63) = 0.03091266
        SPD_Values(64) = 0.027723258
        SPD_Values(65) = 0.02576055
        SPD_Values(66) = 0.023552502
        SPD_Values(67) = 0.020853778
        SPD_Values(68) = 0.019136408
        SPD_Values(69) = 0.017664377
        SPD_Values(70) = 0.016683023
        SPD_Values(71) = 0.016437683
        SPD_Values(72) = 0.015947007
        SPD_Values(73) = 0.0149656525
        SPD_Values(74) = 0.015210991
        SPD_Values(75) = 0.014474976
        SPD_Values(76) = 0.015210991
        SPD_Values(77) = 0.015701668
        SPD_Values(78) = 0.013493621
        SPD_Values(79) = 0.0115309125
        ' At about 0.0098 this final entry is the smallest value in this table. The start of the
        ' table, at about 0.046, is several times larger.
        SPD_Values(80) = 0.0098135425

        ' Conversion comes before CalculateCIEColor in every generator. Keeping that order means
        ' the colour step is called only after the new table has been handed over.
        ConvertSingleSPDtoPointF(SPD_Values, CSng(380), CSng(780))

        'Calculate and fill the values for the color space class
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' Loads a table that also peaks at exactly 1 at index 11. It has about 0.77 at index 33 and
    ''' about 0.71 at index 40. Its middle values sit between the first two tables': index 20 is
    ''' about 0.202, compared with about 0.153 and 0.309.
    ''' </summary>
    Private Sub GenerateCIEF6()

        'get the current time for the measurement date and time
        mMeasurementDateTime = Now

        'create the spectral power distribution
        mExposureTime = CSng(100)            'ms

        ' Same 81-entry layout and the same 380 to 780 span as the other tables, so an index has
        ' one meaning across all of them.
        Dim SPD_Values(80) As Single
        ' This first value reappears unchanged at index 63. Indices 21 and 22 are also equal,
        ' which confirms that repeats need no special handling.
        SPD_Values(0) = 0.032198712
        SPD_Values(1) = 0.040171728
        SPD_Values(2) = 0.049984667
        SPD_Values(3) = 0.058264337
        SPD_Values(4) = 0.09536952
        SPD_Values(5) = 0.4538485
        SPD_Values(6) = 0.10518246
        SPD_Values(7) = 0.101195954
        SPD_Values(8) = 0.11284882
        SPD_Values(9) = 0.12480834
        SPD_Values(10) = 0.13646121
        ' The maximum of exactly 1 sits at index 11, as in the tables loaded by the two generators
        ' above.
        SPD_Values(11) = 1
        SPD_Values(12) = 0.32934684
        SPD_Values(13) = 0.16804661
        SPD_Values(14) = 0.17724624
        SPD_Values(15) = 0.1849126
        SPD_Values(16) = 0.191659
        SPD_Values(17) = 0.19656546
        SPD_Values(18) = 0.19993867
        SPD_Values(19) = 0.20177859
        SPD_Values(20) = 0.20208526
        SPD_Values(21) = 0.20116529
        SPD_Values(22) = 0.20116529
        SPD_Values(23) = 0.19687213
        SPD_Values(24) = 0.19257896
        SPD_Values(25) = 0.19012573
        SPD_Values(26) = 0.18981907
        SPD_Values(27) = 0.19319227
        SPD_Values(28) = 0.20239191
        SPD_Values(29) = 0.21833794
        SPD_Values(30) = 0.24348359
        SPD_Values(31) = 0.27813554
        SPD_Values(32) = 0.32168046
        ' The secondary peak is about 0.77 here, the highest second peak among the tables that
        ' reach their maximum at index 11.
        SPD_Values(33) = 0.7733824
        SPD_Values(34) = 0.53541857
        SPD_Values(35) = 0.47930083
        SPD_Values(36) = 0.5280589
        SPD_Values(37) = 0.5682306
        SPD_Values(38) = 0.5958295
        SPD_Values(39) = 0.6737197
        SPD_Values(40) = 0.70561177
        SPD_Values(41) = 0.5952162
        SPD_Values(42) = 0.56915057
        SPD_Values(43) = 0.53419197
        SPD_Values(44) = 0.49340692
        SPD_Values(45) = 0.44894204
        SPD_Values(46) = 0.40325055
        SPD_Values(47) = 0.35817233
        SPD_Values(48) = 0.31432077
        SPD_Values(49) = 0.2744557
        SPD_Values(50) = 0.23735051
        SPD_Values(51) = 0.2051518
        SPD_Values(52) = 0.17509966
        SPD_Values(53) = 0.14934069
        SPD_Values(54) = 0.12756823
        SPD_Values(55) = 0.10886231
        SPD_Values(56) = 0.09260963
        SPD_Values(57) = 0.07881018
        SPD_Values(58) = 0.06746397
        SPD_Values(59) = 0.057344373
        SPD_Values(60) = 0.049064703
        SPD_Values(61) = 0.042011652
        SPD_Values(62) = 0.039558418
        SPD_Values(63) = 0.032198712
        SPD_Values(64) = 0.02790555
        SPD_Values(65) = 0.024839006
        SPD_Values(66) = 0.021772463
        SPD_Values(67) = 0.018705918
        SPD_Values(68) = 0.016559338
        SPD_Values(69) = 0.014719411
        SPD_Values(70) = 0.013492794
        SPD_Values(71) = 0.013186139
        SPD_Values(72) = 0.012266176
        SPD_Values(73) = 0.011346213
        SPD_Values(74) = 0.011652867
        SPD_Values(75) = 0.010732904
        SPD_Values(76) = 0.011959522
        SPD_Values(77) = 0.012572831
        SPD_Values(78) = 0.010119596
        SPD_Values(79) = 0.007973014
        ' The final entry, about 0.0064, is the smallest value in this table.
        SPD_Values(80) = 0.0064397426

        ' Receives the finished array. Nothing in this method reads the array afterwards, so its
        ' contents matter only through this call.
        ConvertSingleSPDtoPointF(SPD_Values, CSng(380), CSng(780))

        'Calculate and fill the values for the color space class
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' Loads a table that peaks at exactly 1 at index 11 with about 0.67 at index 33. Unlike the
    ''' earlier tables, it holds a broad plateau of roughly 0.22 to 0.32 from index 13 through index
    ''' 56, and its tail stays comparatively high. For example, index 80 is about 0.018, roughly
    ''' three times the 0.0064 that ends the previous table.
    ''' </summary>
    Private Sub GenerateCIEF7()

        'get the current time for the measurement date and time
        mMeasurementDateTime = Now

        'create the spectral power distribution
        mExposureTime = CSng(100)            'ms

        ' Keeps the same 81 slots as the other generators, so the conversion call below pairs
        ' index 0 with 380 and index 80 with 780.
        Dim SPD_Values(80) As Single
        SPD_Values(0) = 0.057997283
        SPD_Values(1) = 0.0720435
        SPD_Values(2) = 0.08699592
        SPD_Values(3) = 0.102628
        SPD_Values(4) = 0.1393294
        ' The spike at index 5, about 0.44, is slightly lower than in the earlier tables.
        SPD_Values(5) = 0.438831
        SPD_Values(6) = 0.16696873
        SPD_Values(7) = 0.15971908
        SPD_Values(8) = 0.1746715
        SPD_Values(9) = 0.19053014
        SPD_Values(10) = 0.20729497
        SPD_Values(11) = 1
        SPD_Values(12) = 0.3969189
        SPD_Values(13) = 0.25713637
        SPD_Values(14) = 0.27186227
        SPD_Values(15) = 0.28500226
        SPD_Values(16) = 0.29632986
        SPD_Values(17) = 0.30471227
        SPD_Values(18) = 0.31060264
        SPD_Values(19) = 0.31445402
        SPD_Values(20) = 0.31603986
        SPD_Values(21) = 0.31558678
        SPD_Values(22) = 0.3130947
        SPD_Values(23) = 0.30901676
        SPD_Values(24) = 0.30425918
        SPD_Values(25) = 0.30018124
        SPD_Values(26) = 0.29632986
        SPD_Values(27) = 0.2929316
        SPD_Values(28) = 0.28953332
        SPD_Values(29) = 0.28545538
        SPD_Values(30) = 0.28183055
        SPD_Values(31) = 0.27933848
        SPD_Values(32) = 0.2777526
        SPD_Values(33) = 0.66878116
        SPD_Values(34) = 0.38627097
        ' After the secondary peak the values drop back to about 0.28, the same level the plateau
        ' had before it. This gives the table its flat middle.
        SPD_Values(35) = 0.28183055
        SPD_Values(36) = 0.28500226
        SPD_Values(37) = 0.288174
        SPD_Values(38) = 0.29066607
        SPD_Values(39) = 0.3502492
        SPD_Values(40) = 0.3794744
        SPD_Values(41) = 0.29066607
        SPD_Values(42) = 0.28704125
        SPD_Values(43) = 0.28205708
        SPD_Values(44) = 0.27616674
        SPD_Values(45) = 0.2693702
        SPD_Values(46) = 0.2628002
        SPD_Values(47) = 0.25713637
        SPD_Values(48) = 0.25192568
        SPD_Values(49) = 0.24807431
        SPD_Values(50) = 0.24376982
        SPD_Values(51) = 0.23606706
        SPD_Values(52) = 0.22904395
        SPD_Values(53) = 0.22745809
        SPD_Values(54) = 0.22700499
        SPD_Values(55) = 0.22904395
        SPD_Values(56) = 0.2236067
        ' The plateau ends here: values fall from about 0.22 at index 56 to about 0.20 and keep
        ' falling toward the end.
        SPD_Values(57) = 0.19596738
        SPD_Values(58) = 0.16470322
        SPD_Values(59) = 0.14589942
        SPD_Values(60) = 0.13207975
        SPD_Values(61) = 0.12256457
        SPD_Values(62) = 0.114182144
        SPD_Values(63) = 0.10353421
        SPD_Values(64) = 0.093339376
        SPD_Values(65) = 0.08541006
        SPD_Values(66) = 0.07838695
        SPD_Values(67) = 0.06977798
        SPD_Values(68) = 0.061848663
        SPD_Values(69) = 0.055958316
        SPD_Values(70) = 0.05097417
        SPD_Values(71) = 0.046669688
        SPD_Values(72) = 0.043044858
        SPD_Values(73) = 0.03964658
        SPD_Values(74) = 0.036701404
        SPD_Values(75) = 0.03488899
        SPD_Values(76) = 0.032850023
        SPD_Values(77) = 0.029904848
        SPD_Values(78) = 0.02650657
        SPD_Values(79) = 0.022428636
        ' Ends at about 0.018, the smallest value in this table.
        SPD_Values(80) = 0.018350702

        ConvertSingleSPDtoPointF(SPD_Values, CSng(380), CSng(780))

        'Calculate and fill the values for the color space class
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' Loads a table that peaks at exactly 1 at index 11 with about 0.85 at index 33. Its middle
    ''' climbs instead of sagging: from about 0.225 at index 13 to about 0.425 at index 54, before
    ''' falling after index 56. The last entry is about 0.039.
    ''' </summary>
    Private Sub GenerateCIEF8()

        'get the current time for the measurement date and time
        mMeasurementDateTime = Now

        'create the spectral power distribution
        mExposureTime = CSng(100)            'ms

        ' Same 81-element shape as the other generators; the assignments below fill all of indices
        ' 0 through 80.
        Dim SPD_Values(80) As Single
        SPD_Values(0) = 0.03548387
        SPD_Values(1) = 0.04398827
        SPD_Values(2) = 0.05307918
        SPD_Values(3) = 0.062463343
        SPD_Values(4) = 0.09296188
        SPD_Values(5) = 0.3835777
        SPD_Values(6) = 0.11231671
        SPD_Values(7) = 0.10117302
        SPD_Values(8) = 0.11319648
        SPD_Values(9) = 0.12961876
        SPD_Values(10) = 0.14926687
        SPD_Values(11) = 1
        SPD_Values(12) = 0.36422288
        SPD_Values(13) = 0.22521994
        SPD_Values(14) = 0.2521994
        SPD_Values(15) = 0.27741936
        SPD_Values(16) = 0.30029327
        SPD_Values(17) = 0.31788856
        SPD_Values(18) = 0.33225808
        SPD_Values(19) = 0.34340176
        SPD_Values(20) = 0.35131964
        SPD_Values(21) = 0.35689148
        SPD_Values(22) = 0.36011732
        SPD_Values(23) = 0.36129034
        SPD_Values(24) = 0.3621701
        SPD_Values(25) = 0.3648094
        SPD_Values(26) = 0.3680352
        SPD_Values(27) = 0.3718475
        SPD_Values(28) = 0.3744868
        SPD_Values(29) = 0.37302053
        SPD_Values(30) = 0.36950147
        SPD_Values(31) = 0.36451614
        SPD_Values(32) = 0.35835776
        ' The secondary peak here, about 0.85, is the second largest value in the table.
        SPD_Values(33) = 0.8492669
        SPD_Values(34) = 0.4841642
        SPD_Values(35) = 0.3457478
        SPD_Values(36) = 0.34486803
        SPD_Values(37) = 0.3451613
        SPD_Values(38) = 0.34721407
        SPD_Values(39) = 0.42844576
        SPD_Values(40) = 0.472434
        SPD_Values(41) = 0.36187685
        SPD_Values(42) = 0.3674487
        SPD_Values(43) = 0.37302053
        SPD_Values(44) = 0.37888563
        SPD_Values(45) = 0.38475072
        SPD_Values(46) = 0.39120236
        SPD_Values(47) = 0.39912024
        SPD_Values(48) = 0.40674487
        SPD_Values(49) = 0.41260996
        SPD_Values(50) = 0.41642228
        SPD_Values(51) = 0.41524926
        SPD_Values(52) = 0.4143695
        SPD_Values(53) = 0.42052785
        ' The climbing middle region tops out here at about 0.425. From the next index the values
        ' decline toward the end.
        SPD_Values(54) = 0.42521995
        SPD_Values(55) = 0.42404693
        SPD_Values(56) = 0.41055718
        SPD_Values(57) = 0.36891496
        SPD_Values(58) = 0.32228738
        SPD_Values(59) = 0.2926686
        SPD_Values(60) = 0.27038124
        SPD_Values(61) = 0.25278592
        SPD_Values(62) = 0.23665689
        SPD_Values(63) = 0.21671554
        SPD_Values(64) = 0.1967742
        SPD_Values(65) = 0.18064517
        SPD_Values(66) = 0.16510265
        SPD_Values(67) = 0.14750732
        SPD_Values(68) = 0.13079178
        SPD_Values(69) = 0.11788856
        SPD_Values(70) = 0.10733138
        SPD_Values(71) = 0.09853373
        SPD_Values(72) = 0.09061584
        SPD_Values(73) = 0.083577715
        SPD_Values(74) = 0.07771261
        SPD_Values(75) = 0.073607035
        SPD_Values(76) = 0.06950147
        SPD_Values(77) = 0.06304985
        SPD_Values(78) = 0.05542522
        SPD_Values(79) = 0.047214076
        ' The final entry, about 0.039, is higher than the endings of the earlier tables except
        ' for index 0's 0.035, which is the table's smallest value.
        SPD_Values(80) = 0.038709678

        ConvertSingleSPDtoPointF(SPD_Values, CSng(380), CSng(780))

        'Calculate and fill the values for the color space class
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' Loads a table that also peaks at exactly 1 at index 11 with about 0.85 at index 33. It has a
    ''' raised region near 0.45 through indices 41 to 56, topping out at about 0.475 at index 55.
    ''' After that it falls steeply, from about 0.405 at index 57 to about 0.28 by index 59.
    ''' </summary>
    Private Sub GenerateCIEF9()

        'get the current time for the measurement date and time
        mMeasurementDateTime = Now

        'create the spectral power distribution
        mExposureTime = CSng(100)            'ms

        ' Again 81 entries, matching the 380 and 780 bounds handed to the conversion call.
        Dim SPD_Values(80) As Single
        SPD_Values(0) = 0.027590435
        SPD_Values(1) = 0.034334764
        SPD_Values(2) = 0.041692212
        SPD_Values(3) = 0.049049664
        SPD_Values(4) = 0.07939914
        SPD_Values(5) = 0.3923973
        SPD_Values(6) = 0.09350092
        SPD_Values(7) = 0.07847946
        SPD_Values(8) = 0.08767627
        SPD_Values(9) = 0.10116493
        SPD_Values(10) = 0.11710607
        SPD_Values(11) = 1
        SPD_Values(12) = 0.33016554
        SPD_Values(13) = 0.17903127
        SPD_Values(14) = 0.20141017
        SPD_Values(15) = 0.22225629
        SPD_Values(16) = 0.24095647
        SPD_Values(17) = 0.25597793
        SPD_Values(18) = 0.26824033
        SPD_Values(19) = 0.27774373
        SPD_Values(20) = 0.28540772
        SPD_Values(21) = 0.29061925
        SPD_Values(22) = 0.29460454
        SPD_Values(23) = 0.29675046
        SPD_Values(24) = 0.29858983
        SPD_Values(25) = 0.30288166
        SPD_Values(26) = 0.30778664
        SPD_Values(27) = 0.31453097
        SPD_Values(28) = 0.3212753
        SPD_Values(29) = 0.3258737
        SPD_Values(30) = 0.3304721
        SPD_Values(31) = 0.3359902
        SPD_Values(32) = 0.34273452
        SPD_Values(33) = 0.84947884
        SPD_Values(34) = 0.49938688
        SPD_Values(35) = 0.37645617
        SPD_Values(36) = 0.39055794
        SPD_Values(37) = 0.40496626
        SPD_Values(38) = 0.41845495
        SPD_Values(39) = 0.5079706
        SPD_Values(40) = 0.55610055
        SPD_Values(41) = 0.44604537
        SPD_Values(42) = 0.44911098
        SPD_Values(43) = 0.44941753
        SPD_Values(44) = 0.44788474
        SPD_Values(45) = 0.44451258
        SPD_Values(46) = 0.4411404
        SPD_Values(47) = 0.44144696
        SPD_Values(48) = 0.44359288
        SPD_Values(49) = 0.4481913
        SPD_Values(50) = 0.4512569
        SPD_Values(51) = 0.44604537
        SPD_Values(52) = 0.44144696
        SPD_Values(53) = 0.44696504
        SPD_Values(54) = 0.45616186
        ' The maximum of the late raised region, about 0.475, just before the steep drop that
        ' starts two entries later.
        SPD_Values(55) = 0.47547516
        SPD_Values(56) = 0.47424892
        SPD_Values(57) = 0.40465972
        SPD_Values(58) = 0.32403433
        SPD_Values(59) = 0.28142244
        SPD_Values(60) = 0.2529123
        SPD_Values(61) = 0.23206621
        SPD_Values(62) = 0.21551196
        SPD_Values(63) = 0.19466585
        SPD_Values(64) = 0.17535254
        SPD_Values(65) = 0.16094421
        SPD_Values(66) = 0.14714898
        SPD_Values(67) = 0.13151442
        SPD_Values(68) = 0.11649295
        SPD_Values(69) = 0.105150215
        SPD_Values(70) = 0.09564684
        SPD_Values(71) = 0.08767627
        SPD_Values(72) = 0.08093195
        SPD_Values(73) = 0.074494176
        SPD_Values(74) = 0.06928265
        SPD_Values(75) = 0.06560393
        SPD_Values(76) = 0.0619252
        SPD_Values(77) = 0.05610055
        SPD_Values(78) = 0.049356222
        SPD_Values(79) = 0.042305335
        ' This last entry and index 1 hold the same value, about 0.034. Index 0, at about 0.028,
        ' is the smallest value in the table.
        SPD_Values(80) = 0.034334764

        ConvertSingleSPDtoPointF(SPD_Values, CSng(380), CSng(780))

        'Calculate and fill the values for the color space class
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' Loads a table whose maximum of exactly 1 is at index 33 rather than index 11; index 11
    ''' reaches only about 0.467. It also has strong entries of about 0.599 at index 46 and about
    ''' 0.469 at index 47. Between these, many entries are near zero, so code elsewhere cannot
    ''' assume the peak is always at index 11.
    ''' </summary>
    Private Sub GenerateCIEF10()

        'get the current time for the measurement date and time
        mMeasurementDateTime = Now

        'create the spectral power distribution
        mExposureTime = CSng(100)            'ms

        ' Same 81-entry layout as every other generator.
        Dim SPD_Values(80) As Single
        ' Unlike the earlier tables, the first four entries fall, from about 0.015 down to about
        ' 0.0077 at index 3, before the values rise at index 4.
        SPD_Values(0) = 0.015063102
        SPD_Values(1) = 0.010856289
        SPD_Values(2) = 0.008413625
        SPD_Values(3) = 0.0077351066
        SPD_Values(4) = 0.020084137
        SPD_Values(5) = 0.16501561
        SPD_Values(6) = 0.028769169
        SPD_Values(7) = 0.036639977
        SPD_Values(8) = 0.050753154
        SPD_Values(9) = 0.069751665
        SPD_Values(10) = 0.09159995
        SPD_Values(11) = 0.46668476
        SPD_Values(12) = 0.20165558
        SPD_Values(13) = 0.14113177
        SPD_Values(14) = 0.1460171
        SPD_Values(15) = 0.14479576
        SPD_Values(16) = 0.13719636
        SPD_Values(17) = 0.12579726
        SPD_Values(18) = 0.112498306
        SPD_Values(19) = 0.098927945
        SPD_Values(20) = 0.107341565
        SPD_Values(21) = 0.22581083
        SPD_Values(22) = 0.22703215
        SPD_Values(23) = 0.14167458
        SPD_Values(24) = 0.08060795
        SPD_Values(25) = 0.04532501
        SPD_Values(26) = 0.03189035
        SPD_Values(27) = 0.025512282
        SPD_Values(28) = 0.021576876
        SPD_Values(29) = 0.019948432
        SPD_Values(30) = 0.024426652
        SPD_Values(31) = 0.07748677
        SPD_Values(32) = 0.5561134
        ' The maximum of exactly 1 sits here, flanked by about 0.556 at index 32 and about 0.456
        ' at index 34.
        SPD_Values(33) = 1
        SPD_Values(34) = 0.45609987
        SPD_Values(35) = 0.11181979
        SPD_Values(36) = 0.045867823
        SPD_Values(37) = 0.033518795
        SPD_Values(38) = 0.029040575
        SPD_Values(39) = 0.06595196
        SPD_Values(40) = 0.15538065
        SPD_Values(41) = 0.20070566
        SPD_Values(42) = 0.16501561
        SPD_Values(43) = 0.12172615
        SPD_Values(44) = 0.08847876
        SPD_Values(45) = 0.11276971
        ' The strongest late entry, about 0.599, rises out of about 0.11 at index 45. The value is
        ' separate from the maximum and does not rescale the table.
        SPD_Values(46) = 0.59872437
        SPD_Values(47) = 0.468856
        SPD_Values(48) = 0.16406567
        SPD_Values(49) = 0.1648799
        SPD_Values(50) = 0.14276022
        SPD_Values(51) = 0.060116705
        SPD_Values(52) = 0.026462207
        SPD_Values(53) = 0.029719094
        SPD_Values(54) = 0.043289457
        SPD_Values(55) = 0.037589904
        SPD_Values(56) = 0.03107613
        SPD_Values(57) = 0.027140725
        SPD_Values(58) = 0.020626951
        SPD_Values(59) = 0.018319989
        SPD_Values(60) = 0.019948432
        SPD_Values(61) = 0.02429095
        SPD_Values(62) = 0.02361243
        SPD_Values(63) = 0.01384177
        SPD_Values(64) = 0.015470213
        SPD_Values(65) = 0.0450536
        SPD_Values(66) = 0.060930926
        SPD_Values(67) = 0.027819242
        SPD_Values(68) = 0.0066494774
        SPD_Values(69) = 0.003256887
        SPD_Values(70) = 0.002849776
        SPD_Values(71) = 0.002849776
        SPD_Values(72) = 0.003256887
        SPD_Values(73) = 0.003256887
        SPD_Values(74) = 0.002849776
        SPD_Values(75) = 0.0023069617
        SPD_Values(76) = 0.002849776
        SPD_Values(77) = 0.0029854798
        SPD_Values(78) = 0.0023069617
        SPD_Values(79) = 0.0016284435
        ' About 0.0012, the smallest value in this table. Every entry from index 69 onward is
        ' below 0.004.
        SPD_Values(80) = 0.0012213326

        ConvertSingleSPDtoPointF(SPD_Values, CSng(380), CSng(780))

        'Calculate and fill the values for the color space class
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' Loads a table shaped like the previous one: maximum of exactly 1 at index 33, about 0.466 at
    ''' index 11, and a strong late entry of about 0.759 at index 46. The low entries are generally
    ''' lower than the previous table's, for example about 0.0051 at index 3 against about 0.0077.
    ''' </summary>
    Private Sub GenerateCIEF11()

        'get the current time for the measurement date and time
        mMeasurementDateTime = Now

        'create the spectral power distribution
        mExposureTime = CSng(100)            'ms

        ' The array bound and the conversion bounds are the same as in every other generator here.
        Dim SPD_Values(80) As Single
        SPD_Values(0) = 0.012493135
        SPD_Values(1) = 0.008649094
        SPD_Values(2) = 0.0063152113
        SPD_Values(3) = 0.0050796266
        SPD_Values(4) = 0.017710049
        SPD_Values(5) = 0.17408018
        SPD_Values(6) = 0.021828666
        SPD_Values(7) = 0.02457441
        SPD_Values(8) = 0.03377265
        SPD_Values(9) = 0.04571664
        SPD_Values(10) = 0.061641954
        SPD_Values(11) = 0.46595278
        SPD_Values(12) = 0.16652937
        SPD_Values(13) = 0.09541461
        SPD_Values(14) = 0.0987095
        SPD_Values(15) = 0.09774849
        SPD_Values(16) = 0.092257
        SPD_Values(17) = 0.08415706
        SPD_Values(18) = 0.074958816
        SPD_Values(19) = 0.06576057
        SPD_Values(20) = 0.07770456
        SPD_Values(21) = 0.19618341
        SPD_Values(22) = 0.20538166
        SPD_Values(23) = 0.12314662
        SPD_Values(24) = 0.06479956
        SPD_Values(25) = 0.03198792
        SPD_Values(26) = 0.02018122
        SPD_Values(27) = 0.015101593
        SPD_Values(28) = 0.012218561
        SPD_Values(29) = 0.011394838
        SPD_Values(30) = 0.01619989
        SPD_Values(31) = 0.06727073
        SPD_Values(32) = 0.54352003
        ' The maximum of exactly 1 sits at index 33, as in the previous table.
        SPD_Values(33) = 1
        SPD_Values(34) = 0.4476936
        SPD_Values(35) = 0.103239976
        SPD_Values(36) = 0.03885228
        SPD_Values(37) = 0.026908292
        SPD_Values(38) = 0.022926964
        SPD_Values(39) = 0.060818233
        SPD_Values(40) = 0.15485996
        SPD_Values(41) = 0.20263591
        SPD_Values(42) = 0.17476662
        SPD_Values(43) = 0.13371773
        SPD_Values(44) = 0.10063152
        SPD_Values(45) = 0.13344316
        ' About 0.759, higher than the previous table's 0.599 at the same index, but still below
        ' the maximum.
        SPD_Values(46) = 0.7587864
        SPD_Values(47) = 0.5845689
        SPD_Values(48) = 0.18094453
        SPD_Values(49) = 0.18066996
        SPD_Values(50) = 0.16831411
        SPD_Values(51) = 0.070153765
        SPD_Values(52) = 0.028418452
        SPD_Values(53) = 0.032125205
        SPD_Values(54) = 0.04914882
        SPD_Values(55) = 0.04132345
        SPD_Values(56) = 0.034047227
        SPD_Values(57) = 0.029379461
        SPD_Values(58) = 0.02114223
        SPD_Values(59) = 0.018259197
        SPD_Values(60) = 0.020043932
        SPD_Values(61) = 0.026633717
        SPD_Values(62) = 0.02745744
        SPD_Values(63) = 0.016474465
        SPD_Values(64) = 0.018533772
        SPD_Values(65) = 0.056287754
        SPD_Values(66) = 0.07660626
        SPD_Values(67) = 0.034459088
        SPD_Values(68) = 0.007825371
        SPD_Values(69) = 0.0037067544
        SPD_Values(70) = 0.0031576056
        SPD_Values(71) = 0.0028830313
        SPD_Values(72) = 0.0032948928
        SPD_Values(73) = 0.0032948928
        SPD_Values(74) = 0.002745744
        SPD_Values(75) = 0.0032948928
        SPD_Values(76) = 0.0043931906
        SPD_Values(77) = 0.0035694672
        SPD_Values(78) = 0.0021965953
        SPD_Values(79) = 0.0016474464
        ' About 0.0012, among the smallest values in this table. The near-zero tail from index 69
        ' onward follows the same pattern as the previous table.
        SPD_Values(80) = 0.0012355848

        ConvertSingleSPDtoPointF(SPD_Values, CSng(380), CSng(780))

        'Calculate and fill the values for the color space class
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' Loads a table whose maximum of exactly 1 is at index 46. Index 33 is close behind at about
    ''' 0.954, and index 11 is about 0.424. Of the nine tables, it is the only one whose maximum is
    ''' at neither index 11 nor index 33.
    ''' </summary>
    Private Sub GenerateCIEF12()

        'get the current time for the measurement date and time
        mMeasurementDateTime = Now

        'create the spectral power distribution
        mExposureTime = CSng(100)            'ms

        ' Same 81 entries as every other generator. Index 46 is the maximum here, which under an
        ' even layout corresponds to 380 + 46 * 5 = 610.
        Dim SPD_Values(80) As Single
        SPD_Values(0) = 0.014008463
        SPD_Values(1) = 0.009338976
        SPD_Values(2) = 0.006566467
        SPD_Values(3) = 0.0048154094
        SPD_Values(4) = 0.017364658
        SPD_Values(5) = 0.18211003
        SPD_Values(6) = 0.016343208
        SPD_Values(7) = 0.01371662
        SPD_Values(8) = 0.015759522
        SPD_Values(9) = 0.019991245
        SPD_Values(10) = 0.025974026
        SPD_Values(11) = 0.42390195
        SPD_Values(12) = 0.11527798
        SPD_Values(13) = 0.038669195
        SPD_Values(14) = 0.039544724
        SPD_Values(15) = 0.038669195
        SPD_Values(16) = 0.03633445
        SPD_Values(17) = 0.033999708
        SPD_Values(18) = 0.030643513
        SPD_Values(19) = 0.027871005
        SPD_Values(20) = 0.04392237
        SPD_Values(21) = 0.15803298
        SPD_Values(22) = 0.17335473
        SPD_Values(23) = 0.10039399
        SPD_Values(24) = 0.05005107
        SPD_Values(25) = 0.021742303
        SPD_Values(26) = 0.013424777
        SPD_Values(27) = 0.010360426
        SPD_Values(28) = 0.00875529
        SPD_Values(29) = 0.009193054
        SPD_Values(30) = 0.016051365
        SPD_Values(31) = 0.066540204
        SPD_Values(32) = 0.50196993
        ' At about 0.954 this is just short of the maximum. Because of this, anything reading the
        ' table's peak must look beyond index 33.
        SPD_Values(33) = 0.95432657
        SPD_Values(34) = 0.43017656
        SPD_Values(35) = 0.10447979
        SPD_Values(36) = 0.04494382
        SPD_Values(37) = 0.03604261
        SPD_Values(38) = 0.03312418
        SPD_Values(39) = 0.07427404
        SPD_Values(40) = 0.1745221
        SPD_Values(41) = 0.22355174
        SPD_Values(42) = 0.20822997
        SPD_Values(43) = 0.17306289
        SPD_Values(44) = 0.13541515
        SPD_Values(45) = 0.17962936
        ' The maximum of exactly 1, which sets the scale for this table alone.
        SPD_Values(46) = 1
        SPD_Values(47) = 0.77367574
        SPD_Values(48) = 0.21406683
        SPD_Values(49) = 0.20983511
        SPD_Values(50) = 0.21465051
        SPD_Values(51) = 0.09426528
        SPD_Values(52) = 0.037501823
        SPD_Values(53) = 0.04012841
        SPD_Values(54) = 0.060995184
        SPD_Values(55) = 0.050196994
        SPD_Values(56) = 0.04100394
        SPD_Values(57) = 0.035313003
        SPD_Values(58) = 0.023931125
        SPD_Values(59) = 0.019845324
        SPD_Values(60) = 0.021742303
        SPD_Values(61) = 0.0312272
        SPD_Values(62) = 0.03414563
        SPD_Values(63) = 0.020720853
        SPD_Values(64) = 0.02349336
        SPD_Values(65) = 0.073544435
        SPD_Values(66) = 0.1018532
        SPD_Values(67) = 0.046548955
        SPD_Values(68) = 0.010360426
        SPD_Values(69) = 0.004377645
        SPD_Values(70) = 0.0037939588
        SPD_Values(71) = 0.0033561944
        SPD_Values(72) = 0.004085802
        SPD_Values(73) = 0.004085802
        SPD_Values(74) = 0.0030643514
        SPD_Values(75) = 0.0024806655
        SPD_Values(76) = 0.0030643514
        SPD_Values(77) = 0.0027725084
        SPD_Values(78) = 0.0021888225
        SPD_Values(79) = 0.001459215
        ' About 0.00073, the smallest value in any of the tables loaded by these generators.
        SPD_Values(80) = 0.0007296075

        ' This call and the CalculateCIEColor call after it follow the same order as in every
        ' other generator, so results reflect this table and the time stamp and exposure set
        ' above.
        ConvertSingleSPDtoPointF(SPD_Values, CSng(380), CSng(780))

        'Calculate and fill the values for the color space class
        CalculateCIEColor()

    End Sub

#End Region ' End of the private methods

End Class
