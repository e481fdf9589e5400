' Builds fixed test spectra inside the measurement object instead of reading them from an
' instrument. Each generator stamps the measurement time with Now, sets the exposure time to 100,
' fills a local Single array of relative spectral power, and passes it with a start and end
' wavelength to ConvertSingleSPDtoPointF before calling CalculateCIEColor. In every table, the
' sample count minus one, times 5, equals end minus start, so the grid is 5 nm wherever samples
' are spread evenly. CalculateCIEColor takes no argument, so the converted spectrum can only reach
' it through the object's own state; that is why the conversion call always comes first. Each
' generator overwrites the time, exposure and spectral state left by any earlier one.
Partial Public Class SpectrometerMeasurement

#Region " Generate Test SPDs "


    ''' <summary>
    ''' Loads a measured four-peak LED spectrum of 63 samples. The largest values sit at indexes 13,
    ''' 28, 39 and 48, which at 5 nm steps from 385 nm fall at 450, 525, 580 and 625 nm. The values
    ''' are not scaled to a unit peak: the highest is about 1.96, so the table carries raw relative
    ''' heights.
    ''' </summary>
    Private Sub GenerateLED4_WithYellow()

        ' Now gives the local clock time, so the stamp records when this synthetic spectrum was
        ' generated.
        mMeasurementDateTime = Now
        ' Every generator in this region writes the same fixed exposure of 100, so switching
        ' between test spectra never leaves a different exposure behind.
        mExposureTime = 100

        'This data is with an Orange LED.  Data taken at 744-P, 4 LED powered on
        Dim tDataOutput(62) As Single
        ' The array was declared with upper bound 62, which in Visual Basic means 63 elements,
        ' indexes 0 to 62. Adding a sample needs the end wavelength raised by 5 nm to keep the
        ' same step.
        tDataOutput(0) = 4.623092E-06
        tDataOutput(1) = 2.2613858E-05
        tDataOutput(2) = 9.761813E-05
        tDataOutput(3) = 0.00037187766
        tDataOutput(4) = 0.0012502118
        tDataOutput(5) = 0.0037092105
        tDataOutput(6) = 0.009711723
        tDataOutput(7) = 0.022443037
        tDataOutput(8) = 0.045864563
        tDataOutput(9) = 0.08434798
        tDataOutput(10) = 0.15099928
        tDataOutput(11) = 0.29261133
        tDataOutput(12) = 0.5430707
        tDataOutput(13) = 0.73766124
        tDataOutput(14) = 0.64550817
        tDataOutput(15) = 0.38532242
        tDataOutput(16) = 0.20004316
        tDataOutput(17) = 0.11622805
        tDataOutput(18) = 0.07764595
        tDataOutput(19) = 0.0620623
        tDataOutput(20) = 0.065328725
        tDataOutput(21) = 0.08500698
        tDataOutput(22) = 0.11975202
        tDataOutput(23) = 0.17348546
        tDataOutput(24) = 0.2619074
        tDataOutput(25) = 0.411639
        tDataOutput(26) = 0.6318025
        tDataOutput(27) = 0.86613953
        tDataOutput(28) = 0.99616486
        tDataOutput(29) = 0.9382725
        tDataOutput(30) = 0.7325091
        tDataOutput(31) = 0.5005388
        tDataOutput(32) = 0.33345672
        tDataOutput(33) = 0.24924041
        tDataOutput(34) = 0.22958466
        tDataOutput(35) = 0.26084903
        tDataOutput(36) = 0.364699
        tDataOutput(37) = 0.6327524
        tDataOutput(38) = 1.0793282
        tDataOutput(39) = 1.3339291
        tDataOutput(40) = 1.072026
        tDataOutput(41) = 0.6230128
        tDataOutput(42) = 0.36429203
        tDataOutput(43) = 0.29008356
        tDataOutput(44) = 0.31679577
        tDataOutput(45) = 0.44750652
        tDataOutput(46) = 0.7977402
        tDataOutput(47) = 1.4502473
        tDataOutput(48) = 1.9611037
        tDataOutput(49) = 1.7125164
        tDataOutput(50) = 1.0169222
        tDataOutput(51) = 0.5173346
        tDataOutput(52) = 0.28163603
        tDataOutput(53) = 0.15706821
        tDataOutput(54) = 0.08050616
        tDataOutput(55) = 0.03661305
        tDataOutput(56) = 0.014700554
        tDataOutput(57) = 0.0052089817
        tDataOutput(58) = 0.0016288664
        tDataOutput(59) = 0.00044950168
        tDataOutput(60) = 0.0001094688
        tDataOutput(61) = 2.3526785E-05
        tDataOutput(62) = 4.4621893E-06

        'Start at 385nm, end at 695nm
        ConvertSingleSPDtoPointF(tDataOutput, 385, 695)
        ' Both tails fall to a few millionths at index 0 and index 62, so cutting the span at 385
        ' and 695 nm drops almost no power from the spectrum handed on.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' Loads a simulated narrow-peak plus broad-hump shape on 81 samples from 380 to 780 nm. It is
    ''' normalised to exactly 1 at index 17, which is 380 + 17 times 5 = 465 nm. A lower hump peaks
    ''' near 0.437 at index 36 (560 nm), and its tail still holds about 0.007 at 780 nm, so the
    ''' spectrum is cut off rather than decayed to zero at the red end.
    ''' </summary>
    Private Sub GeneratePh_LED_YAG()

        mMeasurementDateTime = Now
        mExposureTime = 100

        'This data is simulated
        Dim tDataOutput(80) As Single
        ' Indexes 0 to 16 climb to the unit peak, and the valley between the two humps bottoms out
        ' at about 0.251 at index 25 (505 nm).
        tDataOutput(0) = 0.0007674401
        tDataOutput(1) = 0.0007988052
        tDataOutput(2) = 0.000948151
        tDataOutput(3) = 0.0015352485
        tDataOutput(4) = 0.0021463553
        tDataOutput(5) = 0.0034039975
        tDataOutput(6) = 0.0055670636
        tDataOutput(7) = 0.009578223
        tDataOutput(8) = 0.016753873
        tDataOutput(9) = 0.029967647
        tDataOutput(10) = 0.0524115
        tDataOutput(11) = 0.09052896
        tDataOutput(12) = 0.1532632
        tDataOutput(13) = 0.25796878
        tDataOutput(14) = 0.4231986
        tDataOutput(15) = 0.65245485
        tDataOutput(16) = 0.88894105
        tDataOutput(17) = 1
        tDataOutput(18) = 0.9085684
        tDataOutput(19) = 0.7151251
        tDataOutput(20) = 0.55715597
        tDataOutput(21) = 0.44605798
        tDataOutput(22) = 0.3591474
        tDataOutput(23) = 0.29478982
        tDataOutput(24) = 0.26033998
        tDataOutput(25) = 0.2508517
        tDataOutput(26) = 0.25703353
        tDataOutput(27) = 0.2787399
        tDataOutput(28) = 0.30673707
        tDataOutput(29) = 0.33656257
        tDataOutput(30) = 0.36418408
        tDataOutput(31) = 0.38876042
        tDataOutput(32) = 0.40735105
        tDataOutput(33) = 0.41954216
        tDataOutput(34) = 0.42948696
        tDataOutput(35) = 0.43489444
        tDataOutput(36) = 0.43652895
        tDataOutput(37) = 0.4349852
        tDataOutput(38) = 0.432688
        tDataOutput(39) = 0.42581972
        tDataOutput(40) = 0.41965926
        tDataOutput(41) = 0.41067734
        tDataOutput(42) = 0.39722046
        tDataOutput(43) = 0.38252115
        tDataOutput(44) = 0.36940238
        tDataOutput(45) = 0.35171744
        tDataOutput(46) = 0.3339348
        tDataOutput(47) = 0.3136524
        tDataOutput(48) = 0.29494625
        tDataOutput(49) = 0.27405453
        tDataOutput(50) = 0.25605986
        tDataOutput(51) = 0.23736756
        tDataOutput(52) = 0.21822573
        tDataOutput(53) = 0.20008609
        tDataOutput(54) = 0.18127546
        tDataOutput(55) = 0.1643825
        tDataOutput(56) = 0.14765376
        tDataOutput(57) = 0.13151133
        tDataOutput(58) = 0.11544849
        tDataOutput(59) = 0.10301164
        tDataOutput(60) = 0.091810055
        tDataOutput(61) = 0.08043705
        tDataOutput(62) = 0.071049884
        tDataOutput(63) = 0.06321385
        tDataOutput(64) = 0.055542614
        tDataOutput(65) = 0.04940427
        tDataOutput(66) = 0.043552257
        tDataOutput(67) = 0.038346115
        tDataOutput(68) = 0.03340509
        tDataOutput(69) = 0.029532386
        tDataOutput(70) = 0.026015539
        tDataOutput(71) = 0.022589812
        tDataOutput(72) = 0.020202026
        tDataOutput(73) = 0.017633071
        tDataOutput(74) = 0.015594848
        tDataOutput(75) = 0.013526848
        tDataOutput(76) = 0.011790426
        tDataOutput(77) = 0.010263583
        tDataOutput(78) = 0.009114971
        tDataOutput(79) = 0.007999191
        tDataOutput(80) = 0.007099588

        'Start at 380nm, end at 780nm
        ConvertSingleSPDtoPointF(tDataOutput, 380, 780)
        ' With 81 values over 380 to 780 nm, the step is 400 / 80 = 5 nm, the same grid used by
        ' PHOS_1, the Planck table and the F-2 table.
        CalculateCIEColor()
    End Sub


    ''' <summary>
    ''' Loads a spreadsheet-computed spectrum of 81 samples over 380 to 780 nm. It rises almost
    ''' linearly to a maximum of about 0.790 at index 59 (675 nm), then falls steeply to about
    ''' 2.6E-06 at index 80.
    ''' </summary>
    Private Sub GeneratePHOS_1()

        mMeasurementDateTime = Now
        mExposureTime = 100

        'Output from CIE color coordinate spreadsheet
        Dim tDataOutput(80) As Single 'Next, copy array into spreadsheet
        ' Unlike the LED tables, the short-wavelength end is not near zero: index 0 already holds
        ' about 0.011, so the 380 nm start trims a non-negligible part of the curve.
        tDataOutput(0) = 0.011129853
        tDataOutput(1) = 0.018113282
        tDataOutput(2) = 0.027836949
        tDataOutput(3) = 0.040398277
        tDataOutput(4) = 0.05536315
        tDataOutput(5) = 0.07164658
        tDataOutput(6) = 0.08755619
        tDataOutput(7) = 0.10104039
        tDataOutput(8) = 0.110108264
        tDataOutput(9) = 0.12215406
        tDataOutput(10) = 0.13137057
        tDataOutput(11) = 0.14095221
        tDataOutput(12) = 0.1508924
        tDataOutput(13) = 0.16118352
        tDataOutput(14) = 0.171817
        tDataOutput(15) = 0.18278347
        tDataOutput(16) = 0.19407262
        tDataOutput(17) = 0.20567347
        tDataOutput(18) = 0.2175743
        tDataOutput(19) = 0.22976275
        tDataOutput(20) = 0.2422259
        tDataOutput(21) = 0.2549503
        tDataOutput(22) = 0.2679221
        tDataOutput(23) = 0.28112698
        tDataOutput(24) = 0.29455036
        tDataOutput(25) = 0.30817735
        tDataOutput(26) = 0.32199287
        tDataOutput(27) = 0.33598167
        tDataOutput(28) = 0.3501284
        tDataOutput(29) = 0.36441764
        tDataOutput(30) = 0.37883398
        tDataOutput(31) = 0.39336202
        tDataOutput(32) = 0.40798646
        tDataOutput(33) = 0.4226921
        tDataOutput(34) = 0.43746385
        tDataOutput(35) = 0.45228696
        tDataOutput(36) = 0.46714672
        tDataOutput(37) = 0.48202878
        tDataOutput(38) = 0.496919
        tDataOutput(39) = 0.5118036
        tDataOutput(40) = 0.52666914
        tDataOutput(41) = 0.5415024
        tDataOutput(42) = 0.5562906
        tDataOutput(43) = 0.57102144
        tDataOutput(44) = 0.5856828
        tDataOutput(45) = 0.60026306
        tDataOutput(46) = 0.61475104
        tDataOutput(47) = 0.62913597
        tDataOutput(48) = 0.64340734
        tDataOutput(49) = 0.6575554
        tDataOutput(50) = 0.6715705
        tDataOutput(51) = 0.6854435
        tDataOutput(52) = 0.6991659
        tDataOutput(53) = 0.71272933
        tDataOutput(54) = 0.726126
        tDataOutput(55) = 0.73934865
        tDataOutput(56) = 0.75239015
        tDataOutput(57) = 0.76524407
        tDataOutput(58) = 0.7779042
        tDataOutput(59) = 0.7903649
        ' Index 60 is the first value lower than the one before it. From here each sample drops by
        ' roughly a tenth to a half until the tail reaches the millionths.
        tDataOutput(60) = 0.77995354
        tDataOutput(61) = 0.71572113
        tDataOutput(62) = 0.6202056
        tDataOutput(63) = 0.5075096
        tDataOutput(64) = 0.3921657
        tDataOutput(65) = 0.28616178
        tDataOutput(66) = 0.19718345
        tDataOutput(67) = 0.1283057
        tDataOutput(68) = 0.07883848
        tDataOutput(69) = 0.045745384
        tDataOutput(70) = 0.025065307
        tDataOutput(71) = 0.012969269
        tDataOutput(72) = 0.006336869
        tDataOutput(73) = 0.0029238204
        tDataOutput(74) = 0.0012739237
        tDataOutput(75) = 0.00052414666
        tDataOutput(76) = 0.00020364748
        tDataOutput(77) = 7.4717434E-05
        tDataOutput(78) = 2.5886991E-05
        tDataOutput(79) = 8.469504E-06
        tDataOutput(80) = 2.616683E-06

        'Start at 380nm, end at 780nm
        ConvertSingleSPDtoPointF(tDataOutput, 380, 780)
        ' The span closes at 380 + 80 times 5 = 780 nm. Changing the array length without moving
        ' this end would change the implied step.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' Loads a 71-sample spreadsheet spectrum over 380 to 730 nm with one maximum of about 0.729 at
    ''' index 49 (625 nm). Unlike PHOS_1, whose blue end starts around 0.011, this curve starts at a
    ''' few millionths and grows smoothly.
    ''' </summary>
    Private Sub GeneratePHOS_2()

        mMeasurementDateTime = Now
        mExposureTime = 100

        'Output from CIE color coordinate spreadsheet
        Dim tDataOutput(70) As Single 'Next, copy array into spreadsheet
        ' Upper bound 70 gives 71 values, and (730 - 380) / 70 = 5 nm per step.
        tDataOutput(0) = 6.2433646E-06
        tDataOutput(1) = 1.8020177E-05
        tDataOutput(2) = 4.9115224E-05
        tDataOutput(3) = 0.00012641247
        tDataOutput(4) = 0.00030724195
        tDataOutput(5) = 0.0007051602
        tDataOutput(6) = 0.0015283114
        tDataOutput(7) = 0.0031278983
        tDataOutput(8) = 0.0060451925
        tDataOutput(9) = 0.011032765
        tDataOutput(10) = 0.019014083
        tDataOutput(11) = 0.030944472
        tDataOutput(12) = 0.047556244
        tDataOutput(13) = 0.06901584
        tDataOutput(14) = 0.09458161
        tDataOutput(15) = 0.122399986
        tDataOutput(16) = 0.14957975
        tDataOutput(17) = 0.17261596
        tDataOutput(18) = 0.18810739
        tDataOutput(19) = 0.20633596
        tDataOutput(20) = 0.21952638
        tDataOutput(21) = 0.23313665
        tDataOutput(22) = 0.24715701
        tDataOutput(23) = 0.2615768
        tDataOutput(24) = 0.27638456
        tDataOutput(25) = 0.29156804
        tDataOutput(26) = 0.30711427
        tDataOutput(27) = 0.32300964
        tDataOutput(28) = 0.33923993
        tDataOutput(29) = 0.35579038
        tDataOutput(30) = 0.3726458
        tDataOutput(31) = 0.3897905
        tDataOutput(32) = 0.40720847
        tDataOutput(33) = 0.4248834
        tDataOutput(34) = 0.44279867
        tDataOutput(35) = 0.46093756
        tDataOutput(36) = 0.47928312
        tDataOutput(37) = 0.49781826
        tDataOutput(38) = 0.516526
        tDataOutput(39) = 0.53538907
        tDataOutput(40) = 0.55439055
        tDataOutput(41) = 0.5735133
        tDataOutput(42) = 0.5927406
        tDataOutput(43) = 0.61205554
        tDataOutput(44) = 0.6314416
        tDataOutput(45) = 0.6508824
        tDataOutput(46) = 0.6703619
        tDataOutput(47) = 0.68986404
        tDataOutput(48) = 0.7093734
        tDataOutput(49) = 0.7288746
        ' The fall starts at index 50 (630 nm) and reaches about 2.4E-06 at index 70, so ending at
        ' 730 nm instead of 780 nm leaves out almost nothing.
        tDataOutput(50) = 0.72721833
        tDataOutput(51) = 0.6673289
        tDataOutput(52) = 0.57827145
        tDataOutput(53) = 0.47319523
        tDataOutput(54) = 0.36565006
        tDataOutput(55) = 0.26681346
        tDataOutput(56) = 0.18385123
        tDataOutput(57) = 0.11963054
        tDataOutput(58) = 0.07350795
        tDataOutput(59) = 0.042652387
        tDataOutput(60) = 0.023370558
        tDataOutput(61) = 0.012092374
        tDataOutput(62) = 0.0059084124
        tDataOutput(63) = 0.0027261314
        tDataOutput(64) = 0.0011877895
        tDataOutput(65) = 0.0004887074
        tDataOutput(66) = 0.00018987819
        tDataOutput(67) = 6.966554E-05
        tDataOutput(68) = 2.4136687E-05
        tDataOutput(69) = 7.896853E-06
        tDataOutput(70) = 2.4397605E-06


        'Start at 380nm, end at 730nm
        ConvertSingleSPDtoPointF(tDataOutput, 380, 730)
        ' The 730 nm end matches the 71-sample length. Passing 780 here would stretch the step to
        ' 400 / 70, about 5.71 nm, and move every sample.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' Loads a 70-sample two-hump spectrum over 380 to 725 nm. It has a first maximum of about
    ''' 0.491 at index 31 (535 nm), a dip to about 0.144 at index 36 (560 nm), and a higher maximum
    ''' of about 0.845 at index 48 (620 nm).
    ''' </summary>
    Private Sub GeneratePHOS_3()

        mMeasurementDateTime = Now
        mExposureTime = 100

        'Output from CIE color coordinate spreadsheet
        Dim tDataOutput(69) As Single 'Next, copy array into spreadsheet
        ' Upper bound 69 means 70 values, and 345 nm over 69 intervals is 5 nm, so index 48 sits
        ' at 380 + 240 = 620 nm.
        tDataOutput(0) = 2.514634E-05
        tDataOutput(1) = 6.8538495E-05
        tDataOutput(2) = 0.00017640505
        tDataOutput(3) = 0.00042875012
        tDataOutput(4) = 0.0009840433
        tDataOutput(5) = 0.0021327548
        tDataOutput(6) = 0.004365001
        tDataOutput(7) = 0.008436154
        tDataOutput(8) = 0.015396479
        tDataOutput(9) = 0.026534753
        tDataOutput(10) = 0.043184254
        tDataOutput(11) = 0.06636706
        tDataOutput(12) = 0.096315555
        tDataOutput(13) = 0.13199486
        tDataOutput(14) = 0.17081828
        tDataOutput(15) = 0.20875093
        tDataOutput(16) = 0.24090137
        tDataOutput(17) = 0.26252267
        tDataOutput(18) = 0.27015382
        tDataOutput(19) = 0.30179527
        tDataOutput(20) = 0.31816572
        tDataOutput(21) = 0.33487934
        tDataOutput(22) = 0.3519179
        tDataOutput(23) = 0.3692626
        tDataOutput(24) = 0.38689423
        tDataOutput(25) = 0.40479243
        tDataOutput(26) = 0.42293096
        tDataOutput(27) = 0.4412466
        tDataOutput(28) = 0.45949066
        tDataOutput(29) = 0.4766863
        tDataOutput(30) = 0.48970607
        tDataOutput(31) = 0.4909189
        tDataOutput(32) = 0.4671077
        tDataOutput(33) = 0.40497068
        tDataOutput(34) = 0.3061395
        ' Indexes 33 to 37 form the valley between the humps, so editing them changes the relative
        ' weight of the two peaks in the spectrum passed on.
        tDataOutput(35) = 0.20155728
        tDataOutput(36) = 0.14403397
        tDataOutput(37) = 0.17352411
        tDataOutput(38) = 0.28458056
        tDataOutput(39) = 0.43099478
        tDataOutput(40) = 0.56239504
        tDataOutput(41) = 0.6544837
        tDataOutput(42) = 0.7102989
        tDataOutput(43) = 0.74404764
        tDataOutput(44) = 0.76785755
        tDataOutput(45) = 0.7881667
        tDataOutput(46) = 0.80743486
        tDataOutput(47) = 0.8263692
        tDataOutput(48) = 0.84512025
        tDataOutput(49) = 0.83931726
        tDataOutput(50) = 0.7702007
        tDataOutput(51) = 0.66741884
        tDataOutput(52) = 0.54614717
        tDataOutput(53) = 0.4220245
        tDataOutput(54) = 0.30795154
        tDataOutput(55) = 0.21219924
        tDataOutput(56) = 0.13807721
        tDataOutput(57) = 0.08484319
        tDataOutput(58) = 0.049229864
        tDataOutput(59) = 0.026974726
        tDataOutput(60) = 0.013957325
        tDataOutput(61) = 0.0068196813
        tDataOutput(62) = 0.0031466084
        tDataOutput(63) = 0.0013710019
        tDataOutput(64) = 0.0005640923
        tDataOutput(65) = 0.00021916894
        tDataOutput(66) = 8.041269E-05
        tDataOutput(67) = 2.7860371E-05
        tDataOutput(68) = 9.115194E-06
        tDataOutput(69) = 2.8161885E-06

        'Start at 380nm, end at 725nm
        ConvertSingleSPDtoPointF(tDataOutput, 380, 725)
        ' This is the same length and span as PHOS_4, so the two tables line up sample for sample
        ' at identical wavelengths.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' Loads a 70-sample spectrum over 380 to 725 nm with a broad shelf near 0.36 to 0.37 across
    ''' indexes 24 to 33 (500 to 545 nm) and one maximum of about 0.847 at index 49 (625 nm). It
    ''' shares its grid with PHOS_3 but has no deep valley at 560 nm, where it holds about 0.406.
    ''' </summary>
    Private Sub GeneratePHOS_4()

        mMeasurementDateTime = Now
        mExposureTime = 100

        'Output from CIE color coordinate spreadsheet
        Dim tDataOutput(69) As Single 'Next, copy array into spreadsheet
        ' Values up to index 17 track PHOS_3 closely, for example about 0.260 against 0.263 at
        ' index 17. After that, the shelf replaces PHOS_3's first peak and dip.
        tDataOutput(0) = 2.651743E-05
        tDataOutput(1) = 7.208922E-05
        tDataOutput(2) = 0.0001850652
        tDataOutput(3) = 0.00044863555
        tDataOutput(4) = 0.001027012
        tDataOutput(5) = 0.0022200744
        tDataOutput(6) = 0.004531744
        tDataOutput(7) = 0.008734987
        tDataOutput(8) = 0.01589819
        tDataOutput(9) = 0.027321592
        tDataOutput(10) = 0.044331692
        tDataOutput(11) = 0.067910984
        tDataOutput(12) = 0.098206
        tDataOutput(13) = 0.13404405
        tDataOutput(14) = 0.17265894
        tDataOutput(15) = 0.20982692
        tDataOutput(16) = 0.24051332
        tDataOutput(17) = 0.25994045
        tDataOutput(18) = 0.29686698
        tDataOutput(19) = 0.31038916
        tDataOutput(20) = 0.3230698
        tDataOutput(21) = 0.3346221
        tDataOutput(22) = 0.3447613
        tDataOutput(23) = 0.35323083
        tDataOutput(24) = 0.3598344
        tDataOutput(25) = 0.36447197
        tDataOutput(26) = 0.36717498
        tDataOutput(27) = 0.368137
        tDataOutput(28) = 0.36773342
        tDataOutput(29) = 0.36652598
        tDataOutput(30) = 0.36524734
        tDataOutput(31) = 0.36476472
        tDataOutput(32) = 0.36602345
        tDataOutput(33) = 0.36997482
        tDataOutput(34) = 0.37749544
        tDataOutput(35) = 0.38930735
        tDataOutput(36) = 0.40590882
        tDataOutput(37) = 0.42752454
        tDataOutput(38) = 0.45408222
        tDataOutput(39) = 0.48521855
        tDataOutput(40) = 0.52031356
        tDataOutput(41) = 0.55854857
        tDataOutput(42) = 0.59898055
        tDataOutput(43) = 0.6406221
        tDataOutput(44) = 0.6825192
        tDataOutput(45) = 0.7238169
        tDataOutput(46) = 0.76380754
        tDataOutput(47) = 0.80195916
        tDataOutput(48) = 0.837923
        ' Index 49 is the maximum. From index 50 onward the red fall closely follows PHOS_3's and
        ' ends near 3.0E-06 at index 69.
        tDataOutput(49) = 0.84691584
        tDataOutput(50) = 0.78820723
        tDataOutput(51) = 0.6906349
        tDataOutput(52) = 0.5699909
        tDataOutput(53) = 0.44329682
        tDataOutput(54) = 0.32501918
        tDataOutput(55) = 0.22473453
        tDataOutput(56) = 0.14659262
        tDataOutput(57) = 0.09022914
        tDataOutput(58) = 0.052415803
        tDataOutput(59) = 0.028742645
        tDataOutput(60) = 0.0148796085
        tDataOutput(61) = 0.0072726714
        tDataOutput(62) = 0.0033563
        tDataOutput(63) = 0.0014625486
        tDataOutput(64) = 0.00060180394
        tDataOutput(65) = 0.00023383154
        tDataOutput(66) = 8.579457E-05
        tDataOutput(67) = 2.9725448E-05
        tDataOutput(68) = 9.725478E-06
        tDataOutput(69) = 3.004752E-06

        'TEST #4: Start at 380nm, end at 725nm
        ConvertSingleSPDtoPointF(tDataOutput, 380, 725)
        ' Passing 725 keeps the 5 nm step for 70 values, and the curve has reached near zero well
        ' before that end.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' Loads the CIE Illuminant A table at 5 nm steps from 400 to 700 nm, 61 values in all. It is
    ''' normalised to exactly 100 at index 32, which is 400 + 32 times 5 = 560 nm, the usual
    ''' reference point for CIE illuminants. The values rise steadily from about 14.7 to about 198,
    ''' so this table's scale is in the tens and hundreds rather than near 1.
    ''' </summary>
    Private Sub GenerateIllumA()
        mMeasurementDateTime = Now
        mExposureTime = 100

        'Illuminant A, for testing
        Dim IllumA_Data(60) As Single
        ' Only the name differs from the other tables; IllumA_Data goes into the same conversion
        ' call with the same meaning.
        IllumA_Data(0) = 14.708
        IllumA_Data(1) = 16.148
        IllumA_Data(2) = 17.6753
        IllumA_Data(3) = 19.2907
        IllumA_Data(4) = 20.995
        IllumA_Data(5) = 22.7883
        IllumA_Data(6) = 24.6709
        IllumA_Data(7) = 26.6425
        IllumA_Data(8) = 28.7027
        IllumA_Data(9) = 30.8508
        IllumA_Data(10) = 33.0859
        IllumA_Data(11) = 35.4068
        IllumA_Data(12) = 37.8121
        IllumA_Data(13) = 40.3002
        IllumA_Data(14) = 42.8693
        IllumA_Data(15) = 45.5174
        IllumA_Data(16) = 48.2423
        IllumA_Data(17) = 51.0418
        IllumA_Data(18) = 53.9132
        IllumA_Data(19) = 56.8539
        IllumA_Data(20) = 59.8611
        IllumA_Data(21) = 62.932
        IllumA_Data(22) = 66.0635
        IllumA_Data(23) = 69.2525
        IllumA_Data(24) = 72.4959
        IllumA_Data(25) = 75.7903
        IllumA_Data(26) = 79.1326
        IllumA_Data(27) = 82.5193
        IllumA_Data(28) = 85.947
        IllumA_Data(29) = 89.4124
        IllumA_Data(30) = 92.912
        IllumA_Data(31) = 96.4423
        IllumA_Data(32) = 100
        IllumA_Data(33) = 103.582
        IllumA_Data(34) = 107.184
        IllumA_Data(35) = 110.803
        IllumA_Data(36) = 114.436
        IllumA_Data(37) = 118.08
        IllumA_Data(38) = 121.731
        IllumA_Data(39) = 125.386
        IllumA_Data(40) = 129.043
        IllumA_Data(41) = 132.697
        IllumA_Data(42) = 136.346
        IllumA_Data(43) = 139.988
        IllumA_Data(44) = 143.618
        IllumA_Data(45) = 147.235
        IllumA_Data(46) = 150.836
        IllumA_Data(47) = 154.418
        IllumA_Data(48) = 157.979
        IllumA_Data(49) = 161.516
        IllumA_Data(50) = 165.028
        IllumA_Data(51) = 168.51
        IllumA_Data(52) = 171.963
        IllumA_Data(53) = 175.383
        IllumA_Data(54) = 178.769
        IllumA_Data(55) = 182.118
        IllumA_Data(56) = 185.429
        IllumA_Data(57) = 188.701
        IllumA_Data(58) = 191.931
        IllumA_Data(59) = 195.118
        IllumA_Data(60) = 198.261

        ' 400 to 700 nm spans 300 nm over 60 intervals, giving 5 nm. The table stops at 700 nm, so
        ' the part of this illuminant beyond that, which keeps rising, is left out.
        ConvertSingleSPDtoPointF(IllumA_Data, 400, 700)
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' Loads a flat spectrum of 61 equal values from 400 to 700 nm, the equal-energy case, whose
    ''' full-range chromaticity is x = y = 1/3. Because the table covers only 400 to 700 nm, a
    ''' result slightly off that point can come from the narrower span alone.
    ''' </summary>
    Private Sub GenerateEEW()
        mMeasurementDateTime = Now
        mExposureTime = 100

        'Equal Energy Illuminant, for testing
        Dim tTest_Data(60) As Single
        ' All 61 entries are the same, so whatever colour is computed depends only on how each
        ' wavelength in the span is weighted, not on any shape in the data.
        tTest_Data(0) = 1
        tTest_Data(1) = 1
        tTest_Data(2) = 1
        tTest_Data(3) = 1
        tTest_Data(4) = 1
        tTest_Data(5) = 1
        tTest_Data(6) = 1
        tTest_Data(7) = 1
        tTest_Data(8) = 1
        tTest_Data(9) = 1
        tTest_Data(10) = 1
        tTest_Data(11) = 1
        tTest_Data(12) = 1
        tTest_Data(13) = 1
        tTest_Data(14) = 1
        tTest_Data(15) = 1
        tTest_Data(16) = 1
        tTest_Data(17) = 1
        tTest_Data(18) = 1
        tTest_Data(19) = 1
        tTest_Data(20) = 1
        tTest_Data(21) = 1
        tTest_Data(22) = 1
        tTest_Data(23) = 1
        tTest_Data(24) = 1
        tTest_Data(25) = 1
        tTest_Data(26) = 1
        tTest_Data(27) = 1
        tTest_Data(28) = 1
        tTest_Data(29) = 1
        tTest_Data(30) = 1
        tTest_Data(31) = 1
        tTest_Data(32) = 1
        tTest_Data(33) = 1
        tTest_Data(34) = 1
        tTest_Data(35) = 1
        tTest_Data(36) = 1
        tTest_Data(37) = 1
        tTest_Data(38) = 1
        tTest_Data(39) = 1
        tTest_Data(40) = 1
        tTest_Data(41) = 1
        tTest_Data(42) = 1
        tTest_Data(43) = 1
        tTest_Data(44) = 1
        tTest_Data(45) = 1
        tTest_Data(46) = 1
        tTest_Data(47) = 1
        tTest_Data(48) = 1
        tTest_Data(49) = 1
        tTest_Data(50) = 1
        tTest_Data(51) = 1
        tTest_Data(52) = 1
        tTest_Data(53) = 1
        tTest_Data(54) = 1
        tTest_Data(55) = 1
        tTest_Data(56) = 1
        tTest_Data(57) = 1
        tTest_Data(58) = 1
        tTest_Data(59) = 1
        tTest_Data(60) = 1

        'STEP 1: Assign the data to DataOutput array, then StartCIE Calc
        'TEST #4: Start at 400nM, end at 700nm
        ConvertSingleSPDtoPointF(tTest_Data, 400, 700)
        ' This uses the same 400 to 700 nm, 5 nm grid as the Illuminant A generator, so the two
        ' results come from identical wavelengths.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' Builds a sparse 33-sample line spectrum from 450 to 610 nm with only three non-zero entries:
    ''' 0.57 at index 0 (450 nm), 1.0 at index 18 (450 + 90 = 540 nm) and 0.99 at index 32 (610 nm).
    ''' The colour therefore comes entirely from mixing these three single-sample lines.
    ''' </summary>
    Private Sub GenerateIdealPrimeColor()
        mMeasurementDateTime = Now
        mExposureTime = 100

        'This data is an ideal orange target
        Dim tDataOutput(32) As Single
        ' A new Single array in Visual Basic starts at 0, so the explicit zeros just spell out the
        ' layout; the three non-zero entries alone set the spectrum.
        tDataOutput(0) = 0.57F
        tDataOutput(1) = 0.0F
        tDataOutput(2) = 0.0F
        tDataOutput(3) = 0.0F
        tDataOutput(4) = 0.0F
        tDataOutput(5) = 0.0F
        tDataOutput(6) = 0.0F
        tDataOutput(7) = 0.0F
        tDataOutput(8) = 0.0F
        tDataOutput(9) = 0.0F
        tDataOutput(10) = 0.0F
        tDataOutput(11) = 0.0F
        tDataOutput(12) = 0.0F
        tDataOutput(13) = 0.0F
        tDataOutput(14) = 0.0F
        tDataOutput(15) = 0.0F
        tDataOutput(16) = 0.0F
        tDataOutput(17) = 0.0F
        tDataOutput(18) = 1.0F
        tDataOutput(19) = 0.0F
        tDataOutput(20) = 0.0F
        tDataOutput(21) = 0.0F
        tDataOutput(22) = 0.0F
        tDataOutput(23) = 0.0F
        tDataOutput(24) = 0.0F
        tDataOutput(25) = 0.0F
        tDataOutput(26) = 0.0F
        tDataOutput(27) = 0.0F
        tDataOutput(28) = 0.0F
        tDataOutput(29) = 0.0F
        tDataOutput(30) = 0.0F
        tDataOutput(31) = 0.0F
        tDataOutput(32) = 0.99F

        'Start at 450nm, end at 610nm
        ConvertSingleSPDtoPointF(tDataOutput, 450, 610)
        ' (610 - 450) / 32 = 5 nm. Shifting both start and end by +10 nm would move every line,
        ' for example index 18 from 540 to 550 nm, without touching the array.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' Loads a smooth curve of 81 samples over 380 to 780 nm, scaled so index 64 (380 + 320 = 700
    ''' nm) is exactly 1. Values run from about 0.066 at 380 nm to about 1.177 at 780 nm.
    ''' </summary>
    Private Sub GeneratePlanckVariableT()
        'Simulated data, for testing.  Based on a Planck curve using a color temp of 6000K

        mMeasurementDateTime = Now
        mExposureTime = 100

        ' Unlike the LED and phosphor tables, there is no peak inside the range: each value is
        ' larger than the one before it.
        Dim tDataOutput(80) As Single
        tDataOutput(0) = 0.06612993
        tDataOutput(1) = 0.07297897
        tDataOutput(2) = 0.08026727
        tDataOutput(3) = 0.08799952
        tDataOutput(4) = 0.09617895
        tDataOutput(5) = 0.10480732
        tDataOutput(6) = 0.11388493
        tDataOutput(7) = 0.12341066
        tDataOutput(8) = 0.13338195
        tDataOutput(9) = 0.14379488
        tDataOutput(10) = 0.15464419
        tDataOutput(11) = 0.16592333
        tDataOutput(12) = 0.17762451
        tDataOutput(13) = 0.1897388
        tDataOutput(14) = 0.20225613
        tDataOutput(15) = 0.21516539
        tDataOutput(16) = 0.22845455
        tDataOutput(17) = 0.24211061
        tDataOutput(18) = 0.2561198
        tDataOutput(19) = 0.27046755
        tDataOutput(20) = 0.28513867
        tDataOutput(21) = 0.30011734
        tDataOutput(22) = 0.3153872
        tDataOutput(23) = 0.33093145
        tDataOutput(24) = 0.3467329
        tDataOutput(25) = 0.36277407
        tDataOutput(26) = 0.37903714
        tDataOutput(27) = 0.3955042
        tDataOutput(28) = 0.41215718
        tDataOutput(29) = 0.4289779
        tDataOutput(30) = 0.44594824
        tDataOutput(31) = 0.46305007
        tDataOutput(32) = 0.48026535
        tDataOutput(33) = 0.49757624
        tDataOutput(34) = 0.514965
        tDataOutput(35) = 0.53241414
        tDataOutput(36) = 0.5499065
        tDataOutput(37) = 0.567425
        tDataOutput(38) = 0.58495325
        tDataOutput(39) = 0.6024748
        tDataOutput(40) = 0.6199739
        tDataOutput(41) = 0.637435
        tDataOutput(42) = 0.65484315
        tDataOutput(43) = 0.67218363
        tDataOutput(44) = 0.6894424
        tDataOutput(45) = 0.70660573
        tDataOutput(46) = 0.7236604
        tDataOutput(47) = 0.74059373
        tDataOutput(48) = 0.7573935
        tDataOutput(49) = 0.774048
        tDataOutput(50) = 0.79054594
        tDataOutput(51) = 0.8068767
        tDataOutput(52) = 0.8230302
        tDataOutput(53) = 0.8389965
        tDataOutput(54) = 0.8547666
        tDataOutput(55) = 0.8703317
        tDataOutput(56) = 0.88568366
        tDataOutput(57) = 0.9008148
        tDataOutput(58) = 0.91571784
        tDataOutput(59) = 0.930386
        tDataOutput(60) = 0.9448131
        tDataOutput(61) = 0.95899314
        tDataOutput(62) = 0.9729209
        tDataOutput(63) = 0.98659134
        tDataOutput(64) = 1
        tDataOutput(65) = 1.0131427
        tDataOutput(66) = 1.0260158
        tDataOutput(67) = 1.038616
        tDataOutput(68) = 1.0509402
        tDataOutput(69) = 1.0629859
        tDataOutput(70) = 1.074751
        tDataOutput(71) = 1.0862336
        tDataOutput(72) = 1.0974321
        tDataOutput(73) = 1.1083454
        tDataOutput(74) = 1.1189725
        tDataOutput(75) = 1.1293129
        tDataOutput(76) = 1.139366
        tDataOutput(77) = 1.149132
        tDataOutput(78) = 1.158611
        tDataOutput(79) = 1.1678036
        tDataOutput(80) = 1.1767104

        ' The continuation underscore only wraps the arguments; this is the same 380 to 780 nm, 5
        ' nm-step conversion used by the other 81-sample tables.
        ConvertSingleSPDtoPointF(tDataOutput, _
         380, 780)

        CalculateCIEColor()


    End Sub

    ''' <summary>
    ''' Loads the CIE F-2 fluorescent spectrum on 81 samples over 380 to 780 nm, scaled so the
    ''' tallest line, index 11 (435 nm), is exactly 1. Narrow spikes at index 5 (405 nm, about
    ''' 0.449) and index 33 (545 nm, about 0.711) sit on a broad band, so the result depends heavily
    ''' on those few single samples.
    ''' </summary>
    Private Sub GenerateCIEF2()
        mMeasurementDateTime = Now
        mExposureTime = 100

        'CIE F-2, Solar Cool White XYZ Tri. coords = [0.375972; 0.371245; 0.685936]
        Dim tDataOutput(80) As Single
        tDataOutput(0) = 0.03373356
        tDataOutput(1) = 0.04230989
        tDataOutput(2) = 0.052601486
        tDataOutput(3) = 0.061463695
        tDataOutput(4) = 0.09834191
        tDataOutput(5) = 0.44854203
        tDataOutput(6) = 0.11006289
        tDataOutput(7) = 0.10691824
        tDataOutput(8) = 0.11978273
        tDataOutput(9) = 0.13207547
        tDataOutput(10) = 0.1446541
        tDataOutput(11) = 1
        tDataOutput(12) = 0.3376215
        tDataOutput(13) = 0.17924528
        tDataOutput(14) = 0.18953688
        tDataOutput(15) = 0.1981132
        tDataOutput(16) = 0.20554602
        tDataOutput(17) = 0.21154946
        tDataOutput(18) = 0.21555175
        tDataOutput(19) = 0.21783876
        tDataOutput(20) = 0.2186964
        tDataOutput(21) = 0.21783876
        tDataOutput(22) = 0.21783876
        tDataOutput(23) = 0.21297884
        tDataOutput(24) = 0.20811893
        tDataOutput(25) = 0.20440252
        tDataOutput(26) = 0.20154373
        tDataOutput(27) = 0.20125785
        tDataOutput(28) = 0.2046884
        tDataOutput(29) = 0.2135506
        tDataOutput(30) = 0.22984563
        tDataOutput(31) = 0.25385934
        tDataOutput(32) = 0.2861635
        ' Index 33 is 545 nm. Its value is about 2.5 times its neighbour at index 32 (0.711
        ' against 0.286), so changing this one entry shifts the green part of the spectrum
        ' noticeably.
        tDataOutput(33) = 0.7112636
        tDataOutput(34) = 0.4757004
        tDataOutput(35) = 0.41709548
        tDataOutput(36) = 0.4619783
        tDataOutput(37) = 0.50200117
        tDataOutput(38) = 0.53230417
        tDataOutput(39) = 0.6137793
        tDataOutput(40) = 0.6515151
        tDataOutput(41) = 0.551458
        tDataOutput(42) = 0.5334477
        tDataOutput(43) = 0.5068611
        tDataOutput(44) = 0.47284162
        tDataOutput(45) = 0.4348199
        tDataOutput(46) = 0.39451116
        tDataOutput(47) = 0.35334477
        tDataOutput(48) = 0.31303602
        tDataOutput(49) = 0.27587193
        tDataOutput(50) = 0.24013722
        tDataOutput(51) = 0.20926243
        tDataOutput(52) = 0.1803888
        tDataOutput(53) = 0.15523157
        tDataOutput(54) = 0.13379073
        tDataOutput(55) = 0.114922814
        tDataOutput(56) = 0.09862779
        tDataOutput(57) = 0.08461978
        tDataOutput(58) = 0.0728988
        tDataOutput(59) = 0.06260721
        tDataOutput(60) = 0.054030877
        tDataOutput(61) = 0.046883933
        tDataOutput(62) = 0.043739278
        tDataOutput(63) = 0.03630646
        tDataOutput(64) = 0.031446543
        tDataOutput(65) = 0.028301887
        tDataOutput(66) = 0.025157232
        tDataOutput(67) = 0.021726701
        tDataOutput(68) = 0.01943968
        tDataOutput(69) = 0.017438537
        tDataOutput(70) = 0.016009148
        tDataOutput(71) = 0.0154373925
        tDataOutput(72) = 0.01457976
        tDataOutput(73) = 0.013436249
        tDataOutput(74) = 0.013436249
        tDataOutput(75) = 0.012292739
        tDataOutput(76) = 0.013150372
        tDataOutput(77) = 0.013436249
        tDataOutput(78) = 0.011435105
        tDataOutput(79) = 0.009433962
        tDataOutput(80) = 0.0077186963

        ' The span is 380 to 780 nm again, so with 81 values the grid matches PHOS_1, the Planck
        ' table and the YAG table.
        ConvertSingleSPDtoPointF(tDataOutput, _
            380, 780)

        CalculateCIEColor()


    End Sub

#End Region


End Class
