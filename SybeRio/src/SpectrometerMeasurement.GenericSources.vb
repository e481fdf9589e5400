' Builds fixed spectra for simulated light sources, so the class can produce a measurement without
' reading a device. Every routine takes the same path: it stamps the measurement time with the
' current clock, sets the exposure field to 100, fills a local Single array with relative power
' values, and passes that array with a first and last wavelength to ConvertSingleSPDtoPointF, then
' calls CalculateCIEColor. The two fields and whatever the conversion stores are overwritten on
' each call, so the routine that ran last decides the current spectrum. CalculateCIEColor takes no
' arguments and therefore works from class state, so it is called only after the conversion has
' been given the new samples. Option Strict is off for the whole file, which relaxes compile-time
' checks on implicit conversions here.
Option Strict Off

Partial Public Class SpectrometerMeasurement

#Region "Simulated Spectra"
    ''' <summary>
    ''' 58 samples spanning 390 to 675. The start, end and count agree with a 5 nm step if the
    ''' conversion spaces samples evenly between the two ends: (675 - 390) / 57 = 5. Values are
    ''' relative and not capped at 1. There are peaks of about 0.67 at index 13 and 1.0 at index 30.
    ''' The largest value, 1.96, is at index 43, which under that spacing is 390 + 43 * 5 = 605.
    ''' </summary>
    Private Sub GenerateLED3()
        Dim mArray() As Single

        ' Stamped with the local clock at the moment of the call, so repeated calls give identical
        ' spectra with different timestamps.
        mMeasurementDateTime = Now
        ' Every simulated source here uses the same fixed exposure value. Nothing in these
        ' routines scales the samples by it.
        mExposureTime = 100
        ' ReDim takes the upper bound, not the length, so 57 gives indices 0 to 57, which is 58
        ' elements. The bound must match the last index assigned below. An extra assignment would
        ' throw IndexOutOfRangeException, and a shorter list would leave trailing zeros that reach
        ' the conversion.
        ReDim mArray(57)
        mArray(0) = 0.0000031016227
        ' The literals carry more digits than a Single can hold. Each is rounded to about seven
        ' significant digits when stored, so 0.0000155556749999997 becomes roughly 1.555567E-05.
        mArray(1) = 0.0000155556749999997
        mArray(2) = 0.00006884969
        mArray(3) = 0.000268923239999999
        mArray(4) = 0.000926974900000001
        mArray(5) = 0.00281981749999999
        mArray(6) = 0.0075698705
        mArray(7) = 0.0179348870000001
        mArray(8) = 0.037545185
        mArray(9) = 0.0702725899999999
        mArray(10) = 0.125161657
        mArray(11) = 0.238557924999999
        mArray(12) = 0.456746849999999
        mArray(13) = 0.6711247
        mArray(14) = 0.641695399999999
        mArray(15) = 0.406801575
        mArray(16) = 0.20959400325
        mArray(17) = 0.114332059
        mArray(18) = 0.0685449375
        mArray(19) = 0.04426823
        mArray(20) = 0.035970429
        mArray(21) = 0.04141735
        mArray(22) = 0.058709700000001
        mArray(23) = 0.086927995
        mArray(24) = 0.12732528
        mArray(25) = 0.18720089
        mArray(26) = 0.285983525499999
        mArray(27) = 0.450605749999999
        mArray(28) = 0.68078287
        mArray(29) = 0.904421149999999
        mArray(30) = 1.00001692
        mArray(31) = 0.904498499999999
        mArray(32) = 0.681121049999999
        mArray(33) = 0.451862932499999
        mArray(34) = 0.29010183
        mArray(35) = 0.199098899999999
        mArray(36) = 0.157633259999999
        mArray(37) = 0.1549795
        mArray(38) = 0.193714300000001
        mArray(39) = 0.283949100000001
        mArray(40) = 0.470831899999999
        mArray(41) = 0.89352614
        mArray(42) = 1.5736605
        mArray(43) = 1.96033620000002
        mArray(44) = 1.56899539999999
        mArray(45) = 0.882604049999999
        mArray(46) = 0.45037780025
        mArray(47) = 0.248916100000001
        mArray(48) = 0.137325725
        mArray(49) = 0.068797215
        mArray(50) = 0.030519793
        mArray(51) = 0.011951256
        mArray(52) = 0.00413017399999999
        mArray(53) = 0.00125962309999999
        mArray(54) = 0.000339023200000001
        mArray(55) = 0.00008052577
        mArray(56) = 0.00001687943975
        mArray(57) = 0.000003122485
        ' The two numbers are the wavelengths of the first and last sample. If samples are added
        ' or removed, the end value must change with them, to start + 5 * (count - 1), or the step
        ' between samples no longer comes out at 5.
        ConvertSingleSPDtoPointF(mArray, 390, 675)
        ' Runs after the conversion so that the color calculation sees this spectrum and not the
        ' one left by an earlier call.
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' 61 samples from 400 to 700, which gives (700 - 400) / 60 = 5 per step. Unlike the LED
    ''' tables, this curve starts and ends well above zero (0.70 and 0.61). It is scaled so that
    ''' index 12, which is 460 under a 5 nm step, is exactly 1.
    ''' </summary>
    Private Sub GenerateD65()
        Dim mArray() As Single

        mMeasurementDateTime = Now
        mExposureTime = 100
        ' A bound of 60 gives 61 elements, matching the 61 values from 400 to 700 at a 5 nm step.
        ReDim mArray(60)
        mArray(0) = 0.702431855
        mArray(1) = 0.7394866235
        mArray(2) = 0.7765423
        mArray(3) = 0.7848003485
        mArray(4) = 0.79305845
        mArray(5) = 0.7644128
        mArray(6) = 0.735768
        mArray(7) = 0.81293589
        mArray(8) = 0.890104575
        mArray(9) = 0.941635875000001
        mArray(10) = 0.99317557
        mArray(11) = 0.99658783
        ' This is the only exact 1 in the table; every other sample is below it.
        mArray(12) = 1
        mArray(13) = 0.98747157
        mArray(14) = 0.9749516
        mArray(15) = 0.97945881
        mArray(16) = 0.98396597
        mArray(17) = 0.9537823
        mArray(18) = 0.92359861
        mArray(19) = 0.9258989
        mArray(20) = 0.928207645
        mArray(21) = 0.9216209
        mArray(22) = 0.9150341
        mArray(23) = 0.90225105
        mArray(24) = 0.889467945
        mArray(25) = 0.9017672
        mArray(26) = 0.91407495
        mArray(27) = 0.900137475
        mArray(28) = 0.886200099999999
        mArray(29) = 0.884672155
        mArray(30) = 0.883152835
        mArray(31) = 0.8659814
        mArray(32) = 0.848809975
        mArray(33) = 0.83325213
        mArray(34) = 0.8176943
        mArray(35) = 0.815376165
        mArray(36) = 0.8130581
        mArray(37) = 0.7829152
        mArray(38) = 0.752772199999999
        mArray(39) = 0.758376865
        mArray(40) = 0.7639816
        mArray(41) = 0.76225335
        mArray(42) = 0.760526125
        mArray(43) = 0.752460715
        mArray(44) = 0.744395305
        mArray(45) = 0.725678175
        mArray(46) = 0.706961895
        mArray(47) = 0.70870453
        mArray(48) = 0.71044713
        mArray(49) = 0.6948613
        mArray(50) = 0.679275448
        mArray(51) = 0.6800725
        mArray(52) = 0.68086946
        mArray(53) = 0.689625855
        mArray(54) = 0.698382142999999
        mArray(55) = 0.68143314
        mArray(56) = 0.664484075
        mArray(57) = 0.628142265
        mArray(58) = 0.59180135
        mArray(59) = 0.599813285
        mArray(60) = 0.607825165
        ' This range is narrower than the 380 to 780 used by most sources in this file, so no
        ' samples are supplied below 400 or above 700 for this source.
        ConvertSingleSPDtoPointF(mArray, 400, 700)
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' 81 samples across 380 to 780, since (780 - 380) / 80 = 5. The curve is smooth with no narrow
    ''' peaks. It rises steadily from 0.022 at index 0 and reaches 1 at index 76.
    ''' </summary>
    Private Sub GenerateIncandescent()
        Dim mArray() As Single

        mMeasurementDateTime = Now
        mExposureTime = 100
        ' A bound of 80 gives 81 elements, the count the 380 to 780 range needs at a 5 nm step.
        ReDim mArray(80)
        mArray(0) = 0.0221129275
        mArray(1) = 0.0257550176
        mArray(2) = 0.0303031414
        mArray(3) = 0.0402040861
        mArray(4) = 0.0502272820000001
        mArray(5) = 0.0596287184999999
        mArray(6) = 0.0685435455
        mArray(7) = 0.0772220565000001
        mArray(8) = 0.0842087635
        mArray(9) = 0.09131992
        mArray(10) = 0.0997370674999999
        mArray(11) = 0.108494419999999
        mArray(12) = 0.116169184
        mArray(13) = 0.12533799
        mArray(14) = 0.13469179
        mArray(15) = 0.145047075
        mArray(16) = 0.155668535
        mArray(17) = 0.16661613
        mArray(18) = 0.176999727499999
        mArray(19) = 0.189014065
        mArray(20) = 0.199498470000001
        mArray(21) = 0.21075036
        mArray(22) = 0.22302592
        mArray(23) = 0.234904259999999
        mArray(24) = 0.247796340000001
        mArray(25) = 0.26110512
        mArray(26) = 0.273557450000001
        mArray(27) = 0.287346330000001
        mArray(28) = 0.3007511824
        mArray(29) = 0.314801745
        mArray(30) = 0.3286265365
        mArray(31) = 0.342936455000001
        mArray(32) = 0.358159780000001
        mArray(33) = 0.373253455
        mArray(34) = 0.388342015000001
        mArray(35) = 0.403987095
        mArray(36) = 0.4203674775
        mArray(37) = 0.436516075000001
        mArray(38) = 0.452305715
        mArray(39) = 0.468286895000001
        mArray(40) = 0.484153055
        mArray(41) = 0.500372595
        mArray(42) = 0.516416055
        mArray(43) = 0.5325416
        mArray(44) = 0.54882452
        mArray(45) = 0.564715
        mArray(46) = 0.58075356
        mArray(47) = 0.59669983
        mArray(48) = 0.611924225
        mArray(49) = 0.6276209
        mArray(50) = 0.642490105
        mArray(51) = 0.65780646
        mArray(52) = 0.67331406
        mArray(53) = 0.68826325
        mArray(54) = 0.70306225
        mArray(55) = 0.718194840000001
        mArray(56) = 0.733152569999999
        mArray(57) = 0.747833125
        mArray(58) = 0.76409905
        mArray(59) = 0.781051635
        mArray(60) = 0.798251445
        mArray(61) = 0.812751815
        mArray(62) = 0.8278508
        mArray(63) = 0.84066623
        mArray(64) = 0.85283417
        mArray(65) = 0.865189905
        mArray(66) = 0.88080454
        mArray(67) = 0.892185255
        mArray(68) = 0.9049682
        mArray(69) = 0.919458755
        mArray(70) = 0.930393155
        mArray(71) = 0.93821167
        mArray(72) = 0.951994065
        mArray(73) = 0.966987665000001
        mArray(74) = 0.97665256
        mArray(75) = 0.985404325
        mArray(76) = 1
        mArray(77) = 0.966987665000001
        mArray(78) = 0.97665256
        mArray(79) = 0.985404325
        mArray(80) = 1

        ' Uses the same range as most other sources here, so its samples line up index for index
        ' with theirs under even spacing.
        ConvertSingleSPDtoPointF(mArray, 380, 780)
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' 62 samples spanning 390 to 695, since (695 - 390) / 61 = 5. There are three peaks: 0.89 at
    ''' index 14, 1.0007 at index 24, and the largest, 1.24, at index 47. Between the peaks the
    ''' values drop to about 0.11, and at both ends they fall to near zero.
    ''' </summary>
    Private Sub GenerateLED4()
        Dim mArray() As Single

        mMeasurementDateTime = Now
        mExposureTime = 100
        ' A bound of 61 gives 62 elements. This is one more than the LED3 table, and the end
        ' wavelength is 20 higher than its 675, which keeps the step at 5.
        ReDim mArray(61)
        mArray(0) = 0.00000105003145999999
        mArray(1) = 0.0000057390625
        mArray(2) = 0.0000278223784999999
        mArray(3) = 0.00011936886575
        mArray(4) = 0.0004527194
        mArray(5) = 0.0015168628
        mArray(6) = 0.00448860449999999
        mArray(7) = 0.0117293770000001
        mArray(8) = 0.027070835
        mArray(9) = 0.05530039225
        mArray(10) = 0.101819059999999
        mArray(11) = 0.182851940000001
        mArray(12) = 0.35490963
        mArray(13) = 0.6568448
        mArray(14) = 0.89105546
        mArray(15) = 0.79032165
        mArray(16) = 0.502819199999999
        mArray(17) = 0.313288449999999
        mArray(18) = 0.25092689
        mArray(19) = 0.256149600000001
        mArray(20) = 0.321274074999999
        mArray(21) = 0.46662563
        mArray(22) = 0.68720204
        mArray(23) = 0.906689050000001
        mArray(24) = 1.0007136
        mArray(25) = 0.904638350000001
        mArray(26) = 0.68093777
        mArray(27) = 0.451023549999999
        mArray(28) = 0.287343140000001
        mArray(29) = 0.191184680000001
        mArray(30) = 0.13761398
        mArray(31) = 0.11029192
        mArray(32) = 0.10536046
        mArray(33) = 0.12475065
        mArray(34) = 0.181505039999999
        mArray(35) = 0.32426160825
        mArray(36) = 0.58062045
        mArray(37) = 0.767060758750001
        mArray(38) = 0.6562038675
        mArray(39) = 0.390927080000001
        mArray(40) = 0.21704446
        mArray(41) = 0.15654449
        mArray(42) = 0.1575298325
        mArray(43) = 0.20678568
        mArray(44) = 0.33782393
        mArray(45) = 0.642756325
        ' Values above 1 are kept as they are; nothing in this routine normalizes the table before
        ' it is handed on.
        mArray(46) = 1.07890900000001
        mArray(47) = 1.23970149999999
        mArray(48) = 0.917413799999999
        mArray(49) = 0.49549377
        mArray(50) = 0.255476061666667
        mArray(51) = 0.14264455
        mArray(52) = 0.0776462075
        mArray(53) = 0.038053177
        mArray(54) = 0.01649284675
        mArray(55) = 0.00630913950000001
        mArray(56) = 0.00212990350000001
        mArray(57) = 0.000634545799999999
        mArray(58) = 0.0001668319525
        mArray(59) = 0.0000387087062500001
        mArray(60) = 0.00000792594912500001
        mArray(61) = 0.00000143221125
        ' The end value 695 matches the 62 samples at a 5 nm step. Changing the array length
        ' without changing this value would change the spacing the conversion infers, if it spaces
        ' samples evenly.
        ConvertSingleSPDtoPointF(mArray, 390, 695)
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' 81 samples over 380 to 780. The curve has a small hump that peaks at 0.42 at index 34 and
    ''' dips to 0.159 at index 40. It then rises broadly to 0.99 at index 69 and falls to 0.031 at
    ''' index 80.
    ''' </summary>
    Private Sub GeneratePhosphor()
        Dim mArray() As Single

        mMeasurementDateTime = Now
        mExposureTime = 100
        ' A bound of 80 gives 81 elements, matching the 380 to 780 range at 5 nm.
        ReDim mArray(80)
        ' Index literals written with a leading zero, such as 00 to 09, are ordinary decimal
        ' integers in Visual Basic, so mArray(08) is index 8.
        mArray(00) = 0.0000442783459999999
        ' A literal written without a leading zero, such as .000113963350000001, is still a Double
        ' literal. It is narrowed into the Single element like every other value here.
        mArray(01) = .000113963350000001
        mArray(02) = .00027698475
        mArray(03) = .000635715899999999
        mArray(04) = .0013778029
        mArray(05) = .00281986220000001
        mArray(06) = .00544986039999999
        mArray(07) = .0099462555
        mArray(08) = .017141571
        mArray(09) = .027897054
        mArray(10) = .0428728950000001
        mArray(11) = .062219143
        mArray(12) = .0852671900000001
        mArray(13) = .110346005
        mArray(14) = .1348491
        mArray(15) = .1556167
        mArray(16) = .174510974999999
        mArray(17) = .186036720000001
        mArray(18) = .197940809999999
        mArray(19) = .210214119999999
        mArray(20) = .222846670000001
        mArray(21) = .235827700000001
        mArray(22) = .249145670000001
        mArray(23) = .262788439999999
        mArray(24) = .276743169999999
        mArray(25) = .290996519999999
        mArray(26) = .305534629999999
        mArray(27) = .32034314
        mArray(28) = .335407299999999
        mArray(29) = .350711019999999
        mArray(30) = .36623096
        mArray(31) = .381900729999999
        mArray(32) = .397449430000001
        mArray(33) = .411853295
        mArray(34) = .42202258
        mArray(35) = .420944540000001
        mArray(36) = .397619425000001
        mArray(37) = .3431363
        mArray(38) = .2634779
        mArray(39) = .188221440000001
        mArray(40) = .15914403
        mArray(41) = .200641185
        mArray(42) = .299412300000001
        mArray(43) = .41573232
        mArray(44) = .513697
        mArray(45) = .580031
        mArray(46) = .62039365
        mArray(47) = .646133075000001
        mArray(48) = .665695995
        mArray(49) = .683204525
        mArray(50) = .700128685
        mArray(51) = .71686363
        mArray(52) = .73348516
        mArray(53) = .749997
        mArray(54) = .766390265
        mArray(55) = .782654699999999
        mArray(56) = .798780254999999
        mArray(57) = .814757299999999
        mArray(58) = .8305766
        mArray(59) = .84622937
        mArray(60) = .861707225000001
        mArray(61) = .877002225
        mArray(62) = .8921067
        mArray(63) = .90701365
        mArray(64) = .92171633
        mArray(65) = .936208370000001
        mArray(66) = .950483799999999
        mArray(67) = .964537135000001
        mArray(68) = .978363329999999
        mArray(69) = .991957250000001
        mArray(70) = .9769232
        mArray(71) = .896469525
        mArray(72) = .776832500000001
        mArray(73) = .635676200000001
        mArray(74) = .4912033
        mArray(75) = .358429150000001
        mArray(76) = .24698017
        mArray(77) = .160708070000001
        mArray(78) = .098748384
        mArray(79) = .0572979335000001
        mArray(80) = .0313953045

        ConvertSingleSPDtoPointF(mArray, 380, 780)
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' 81 samples over 380 to 780. Narrow peaks sit at indices 4 and 5 (about 0.16), at index 11
    ''' (exactly 1, the table maximum) and at indices 33 and 34 (about 0.58). Beneath them is a
    ''' broad hump that tops out at 0.634 at index 40. The tail falls below 0.01 by index 79.
    ''' </summary>
    Private Sub GenerateCoolWhiteFL()
        Dim mArray() As Single

        mMeasurementDateTime = Now
        mExposureTime = 100
        ' A bound of 80 gives 81 elements for the 380 to 780 range.
        ReDim mArray(80)
        mArray(0) = .0335346490000001
        mArray(1) = .040821362
        mArray(2) = .0499573309999998
        mArray(3) = .077606306
        mArray(4) = .162146209999999
        mArray(5) = .16590096
        mArray(6) = .1393969705
        mArray(7) = .0984852764999999
        mArray(8) = .11529654
        mArray(9) = .153093435
        mArray(10) = .36138533
        ' This is the table maximum. Its neighbours at indices 10 and 12 hold 0.36 and 0.47, which
        ' shows how narrow this peak is at the 5 nm sampling.
        mArray(11) = 1
        mArray(12) = .474114634999999
        mArray(13) = .1450860465
        mArray(14) = .181041095
        mArray(15) = .1940833485
        mArray(16) = .2057032955
        mArray(17) = .21481296
        mArray(18) = .219819374999999
        mArray(19) = .2177570825
        mArray(20) = .217835305
        mArray(21) = .22045228
        mArray(22) = .22465512
        mArray(23) = .221583015
        mArray(24) = .216171229999999
        mArray(25) = .210681275
        mArray(26) = .2104821515
        mArray(27) = .21334803
        mArray(28) = .22029583
        mArray(29) = .235251015
        mArray(30) = .256101545
        mArray(31) = .287768455
        mArray(32) = .338899175
        mArray(33) = .585571055000001
        mArray(34) = .568717090000001
        mArray(35) = .460396800000001
        mArray(36) = .5155525
        mArray(37) = .5514578
        mArray(38) = .588600460000001
        mArray(39) = .6275849
        mArray(40) = .634063425
        mArray(41) = .610055545
        mArray(42) = .573865685
        mArray(43) = .540712545
        mArray(44) = .49833593025
        mArray(45) = .452261415000001
        mArray(46) = .404046355
        mArray(47) = .3587043
        mArray(48) = .316349030000001
        mArray(49) = .2783245675
        mArray(50) = .246337645000001
        mArray(51) = .21325558
        mArray(52) = .18414167
        mArray(53) = .158405632500001
        mArray(54) = .134390559999999
        mArray(55) = .114215615
        mArray(56) = .0967714375
        mArray(57) = .0819655824999999
        mArray(58) = .0709884775000001
        mArray(59) = .062175371
        mArray(60) = .0545029160000001
        mArray(61) = .0463077759999999
        mArray(62) = .0416704625
        mArray(63) = .036303512
        mArray(64) = .029576865
        mArray(65) = .02720381
        mArray(66) = .02373489
        mArray(67) = .02041104
        mArray(68) = .018775415
        mArray(69) = .017059455
        mArray(70) = .01569620325
        mArray(71) = .0146920789999999
        mArray(72) = .013722804
        mArray(73) = .012924897
        mArray(74) = .0124064935
        mArray(75) = .0123126234999999
        mArray(76) = .0189980145
        mArray(77) = .0181752159999999
        mArray(78) = .011834729
        mArray(79) = .009532781
        mArray(80) = .00920353025

        ' Passes the same range as the other 81-sample tables, so index 11 here sits at the same
        ' wavelength as index 11 in the daylight table that follows.
        ConvertSingleSPDtoPointF(mArray, 380, 780)
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' 81 samples over 380 to 780, with narrow peaks at the same indices as the cool white table:
    ''' index 11 is exactly 1 and index 33 is about 0.50. The baseline between the peaks is higher,
    ''' at around 0.28 to 0.31 from indices 17 to 31, and a broad hump tops out at 0.42 at indices
    ''' 39 and 40.
    ''' </summary>
    Private Sub GenerateDaylightFL()
        Dim mArray() As Single

        mMeasurementDateTime = Now
        mExposureTime = 100
        ' A bound of 80 gives 81 elements for the 380 to 780 range.
        ReDim mArray(80)
        mArray(0) = 0.0447492435
        mArray(1) = 0.056593955
        mArray(2) = 0.0702658605
        mArray(3) = 0.1004954675
        mArray(4) = 0.185208454999999
        mArray(5) = 0.19377041
        ' The switch from 0.x to .x literals from this index on changes nothing; both forms are
        ' Double literals stored as Single.
        mArray(6) = .173570995000001
        mArray(7) = .13960724967
        mArray(8) = .16195165799999
        mArray(9) = .20236859150001
        mArray(10) = .40082174975
        mArray(11) = 1
        mArray(12) = .518428995
        mArray(13) = .21892446325
        mArray(14) = .25743806325
        mArray(15) = .273891235
        mArray(16) = .28964955
        mArray(17) = .30247733275
        mArray(18) = .309740202
        mArray(19) = .30807856
        mArray(20) = .308555903
        mArray(21) = .31184291
        mArray(22) = .31757098
        mArray(23) = .31274321775
        mArray(24) = .303818730000001
        mArray(25) = .293570975
        mArray(26) = .286622345
        mArray(27) = .282284
        mArray(28) = .27977039975
        mArray(29) = .27754082525
        mArray(30) = .277347421749999
        mArray(31) = .28374620475
        mArray(32) = .304205455
        mArray(33) = .49527492975
        mArray(34) = .452658621
        mArray(35) = .33021152575
        mArray(36) = .35650152125
        mArray(37) = .37024771975
        mArray(38) = .391480355
        mArray(39) = .4208882215
        mArray(40) = .42380059625
        mArray(41) = .400084577
        mArray(42) = .369323248
        mArray(43) = .349462235
        mArray(44) = .325353465
        mArray(45) = .298435055
        mArray(46) = .26968579425
        mArray(47) = .24326888
        mArray(48) = .21839879875
        mArray(49) = .195583075
        mArray(50) = .175577043
        mArray(51) = .15563745975
        mArray(52) = .137444115
        mArray(53) = .120876128
        mArray(54) = .105806652500001
        mArray(55) = .092574019
        mArray(56) = .081075527375
        mArray(57) = .071444105
        mArray(58) = .0631178205
        mArray(59) = .057137158
        mArray(60) = .05227189875
        mArray(61) = .046438673
        mArray(62) = .0432374635
        mArray(63) = .038660415
        mArray(64) = .03217402
        mArray(65) = .030347427
        mArray(66) = .02783807025
        mArray(67) = .0252948621249999
        mArray(68) = .02349486025
        mArray(69) = .0220827815
        mArray(70) = .020741392
        mArray(71) = .0194465297500001
        mArray(72) = .0183154105
        mArray(73) = .017525676
        mArray(74) = .016903318
        mArray(75) = .016358306
        mArray(76) = .0148706915
        mArray(77) = .01382840375
        mArray(78) = .01316616
        mArray(79) = .0124102711249999
        mArray(80) = .01204410975
        ' The conversion and color step run in the same order as in every other routine here.
        ConvertSingleSPDtoPointF(mArray, 380, 780)
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' 77 samples from 400 to 780, since (780 - 400) / 76 = 5. The table is all narrow peaks over a
    ''' baseline of a few hundredths. The largest value is 0.949 at index 29 and the next is 0.85 at
    ''' index 42. No sample reaches 1.
    ''' </summary>
    Private Sub GenerateTriPhosphorFL()
        Dim mArray() As Single

        mMeasurementDateTime = Now
        mExposureTime = 100
        ' A bound of 76 gives 77 elements. This is four fewer than the 380 to 780 tables because
        ' this one starts at 400.
        ReDim mArray(76)
        mArray(0) = 0.031216558
        mArray(1) = 0.17641829
        mArray(2) = 0.02712365
        mArray(3) = 0.017461121
        mArray(4) = 0.02221756
        mArray(5) = 0.028700238
        mArray(6) = 0.04845576
        mArray(7) = 0.43691528
        mArray(8) = 0.12914446
        mArray(9) = 0.04899158
        mArray(10) = 0.04939147
        mArray(11) = 0.04758719
        mArray(12) = 0.044163916
        mArray(13) = 0.042174272
        mArray(14) = 0.037145633
        mArray(15) = 0.03290233
        mArray(16) = 0.049014337
        mArray(17) = 0.16279468
        mArray(18) = 0.17517222
        mArray(19) = 0.09979764
        mArray(20) = 0.048189424
        mArray(21) = 0.019709561
        mArray(22) = 0.011908578
        mArray(23) = 0.008156005
        mArray(24) = 0.0056489846
        mArray(25) = 0.0053536776
        mArray(26) = 0.013554981
        mArray(27) = 0.06479902
        mArray(28) = 0.50960124
        ' This is the table maximum, 0.949, not an exact 1, so this source is on a different scale
        ' from the tables that peak at 1.
        mArray(29) = 0.94917697
        mArray(30) = 0.4258456
        mArray(31) = 0.09134328
        mArray(32) = 0.027453775
        mArray(33) = 0.017759398
        mArray(34) = 0.012103856
        mArray(35) = 0.058311693
        mArray(36) = 0.16276509
        mArray(37) = 0.20327546
        mArray(38) = 0.17399979
        mArray(39) = 0.14271975
        mArray(40) = 0.10551516
        mArray(41) = 0.08580035
        mArray(42) = 0.84991044
        mArray(43) = 0.6957625
        mArray(44) = 0.17482372
        mArray(45) = 0.18240194
        mArray(46) = 0.19659176
        mArray(47) = 0.073362246
        mArray(48) = 0.028290898
        mArray(49) = 0.02896525
        mArray(50) = 0.055266608
        mArray(51) = 0.04312984
        mArray(52) = 0.033888042
        mArray(53) = 0.032856673
        mArray(54) = 0.021199334
        mArray(55) = 0.017292691
        mArray(56) = 0.018839663
        mArray(57) = 0.027492026
        mArray(58) = 0.030516438
        mArray(59) = 0.020380262
        mArray(60) = 0.009129034
        mArray(61) = 0.057416353
        mArray(62) = 0.109109305
        mArray(63) = 0.039641205
        mArray(64) = 0.0044756182
        mArray(65) = 0.0038153809
        mArray(66) = 0.0033579795
        mArray(67) = 0.0028794701
        mArray(68) = 0.00480431
        mArray(69) = 0.0038307798
        mArray(70) = 0.0045229904
        mArray(71) = 0.002241563
        mArray(72) = 0.0028520215
        mArray(73) = 0.007962276
        mArray(74) = 0.0024428505
        mArray(75) = 0.0029993178
        mArray(76) = 0.0005290507

        ' The start here is 400, not 380. If it were changed to 380 without adding four leading
        ' samples, even spacing would give (780 - 380) / 76, about 5.26 per step, and every peak
        ' would shift in wavelength.
        ConvertSingleSPDtoPointF(mArray, 400, 780)
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' 81 samples over 380 to 780 with many isolated spikes over a low and uneven base. The maximum
    ''' is exactly 1 at index 42. The next largest are 0.483 at index 26 and 0.466 at index 38. Past
    ''' index 60 the values stay mostly below 0.04.
    ''' </summary>
    Private Sub GenerateMetalHalide()
        Dim mArray() As Single

        mMeasurementDateTime = Now
        mExposureTime = 100
        ' A bound of 80 gives 81 elements for the 380 to 780 range.
        ReDim mArray(80)
        mArray(0) = 0.060140483
        mArray(1) = 0.06302861
        mArray(2) = 0.236660422
        mArray(3) = 0.139001733
        mArray(4) = 0.204655604
        mArray(5) = 0.362217462
        mArray(6) = 0.153119862
        mArray(7) = 0.169365824
        mArray(8) = 0.098745346
        mArray(9) = 0.159158
        mArray(10) = 0.12252001
        mArray(11) = 0.285588146
        mArray(12) = 0.136185908
        mArray(13) = 0.058492742
        mArray(14) = 0.0526076667
        mArray(15) = 0.0682445934
        mArray(16) = 0.0642654802
        mArray(17) = 0.0426917747
        mArray(18) = 0.103772235
        mArray(19) = 0.324211144
        mArray(20) = 0.0685658157
        mArray(21) = 0.0968067613
        mArray(22) = 0.0623851939
        mArray(23) = 0.0821520761
        mArray(24) = 0.105944596
        mArray(25) = 0.172384977
        mArray(26) = 0.483140528
        mArray(27) = 0.0444522463
        mArray(28) = 0.0604516976
        mArray(29) = 0.0596773
        mArray(30) = 0.0535777362
        mArray(31) = 0.208616865
        mArray(32) = 0.110310739
        mArray(33) = 0.374447083
        mArray(34) = 0.259880483
        mArray(35) = 0.116459586
        mArray(36) = 0.0622287132
        mArray(37) = 0.133751675
        mArray(38) = 0.4662631
        mArray(39) = 0.172001434
        mArray(40) = 0.200906053
        mArray(41) = 0.0638586879
        ' This exact 1 is the only value at that level. Its neighbours at indices 41 and 43 are
        ' 0.064 and 0.32, so the spike covers about one sample at this spacing.
        mArray(42) = 1
        mArray(43) = 0.322894454
        mArray(44) = 0.153423953
        mArray(45) = 0.0864117146
        mArray(46) = 0.0646383
        mArray(47) = 0.072248679
        mArray(48) = 0.13994463
        mArray(49) = 0.197939873
        mArray(50) = 0.166294855
        mArray(51) = 0.0546899065
        mArray(52) = 0.0693297163
        mArray(53) = 0.0414284869
        mArray(54) = 0.028005788
        mArray(55) = 0.0322601646
        mArray(56) = 0.0385852531
        mArray(57) = 0.0211598384
        mArray(58) = 0.13443798
        mArray(59) = 0.038023088
        mArray(60) = 0.0390038304
        mArray(61) = 0.0288756825
        mArray(62) = 0.0252639223
        mArray(63) = 0.019703712
        mArray(64) = 0.0222950987
        mArray(65) = 0.0157119762
        mArray(66) = 0.0149264718
        mArray(67) = 0.0219255108
        mArray(68) = 0.0183285622
        mArray(69) = 0.013585162
        mArray(70) = 0.012645
        mArray(71) = 0.0123184845
        mArray(72) = 0.0142654181
        mArray(73) = 0.0124235053
        mArray(74) = 0.0165247489
        mArray(75) = 0.0202005389
        mArray(76) = 0.0158065167
        mArray(77) = 0.0414979164
        mArray(78) = 0.0344678351
        mArray(79) = 0.023633314
        mArray(80) = 0.0254235319

        ' Same range as the other 81-sample tables, so spike positions can be compared index for
        ' index with them.
        ConvertSingleSPDtoPointF(mArray, 380, 780)
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' 81 samples over 380 to 780. The baseline sits near 0.007 to 0.01, with a few strong spikes:
    ''' 0.346 at index 5, 0.635 at index 11, 0.744 at index 33, 0.728 at index 40, and 0.27 and 0.33
    ''' at indices 47 and 48. No value reaches 1, so the maximum is 0.744.
    ''' </summary>
    Private Sub GenerateMercury()
        Dim mArray() As Single

        mMeasurementDateTime = Now
        mExposureTime = 100
        ' A bound of 80 gives 81 elements for the 380 to 780 range.
        ReDim mArray(80)
        mArray(0) = 0.0104373667
        mArray(1) = 0.0078158008
        mArray(2) = 0.0200578778

        mArray(3) = 0.0076610483
        mArray(4) = 0.0110613863
        mArray(5) = 0.345639681
        mArray(6) = 0.0489706882
        mArray(7) = 0.0097542235
        mArray(8) = 0.0092107409
        mArray(9) = 0.010788556
        mArray(10) = 0.0160358923
        mArray(11) = 0.635262
        mArray(12) = 0.0949047363
        mArray(13) = 0.0126262851
        mArray(14) = 0.0096496971
        mArray(15) = 0.0080812685
        mArray(16) = 0.0074381605
        mArray(17) = 0.0071390793
        mArray(18) = 0.0077442528
        mArray(19) = 0.0079916617
        mArray(20) = 0.0076359547
        mArray(21) = 0.0084091179
        mArray(22) = 0.0163720619
        mArray(23) = 0.0128686366
        mArray(24) = 0.0071557222
        mArray(25) = 0.0069781043
        mArray(26) = 0.0069555477
        mArray(27) = 0.0070881257
        mArray(28) = 0.0067250904
        mArray(29) = 0.0069016362
        mArray(30) = 0.0078761273
        mArray(31) = 0.0138417254
        mArray(32) = 0.0187277697
        ' This is the largest value in the table. Index 34 beside it holds 0.188 and index 32
        ' holds 0.019, so most of the peak falls in one sample.
        mArray(33) = 0.744104218
        mArray(34) = 0.187694216
        mArray(35) = 0.0170026599
        mArray(36) = 0.0127049948
        mArray(37) = 0.0103207524
        mArray(38) = 0.0112539718
        mArray(39) = 0.375581473
        mArray(40) = 0.7277013
        mArray(41) = 0.0190778816
        mArray(42) = 0.0269036866
        mArray(43) = 0.0649556369
        mArray(44) = 0.016015641
        mArray(45) = 0.0219968757
        mArray(46) = 0.0622366555
        mArray(47) = 0.265867978
        mArray(48) = 0.332896602
        mArray(49) = 0.0507709087
        mArray(50) = 0.0281446576
        mArray(51) = 0.0161248817
        mArray(52) = 0.0121597215
        mArray(53) = 0.0136514789
        mArray(54) = 0.0222077538
        mArray(55) = 0.0166186154
        mArray(56) = 0.010845745
        mArray(57) = 0.0100008021
        mArray(58) = 0.0108449107
        mArray(59) = 0.009103678
        mArray(60) = 0.0090070035
        mArray(61) = 0.0095061594
        mArray(62) = 0.0289025546
        mArray(63) = 0.0500928387
        mArray(64) = 0.0829550485
        mArray(65) = 0.0670368451
        mArray(66) = 0.015473855
        mArray(67) = 0.0101121521
        mArray(68) = 0.0092409172
        mArray(69) = 0.0090681947
        mArray(70) = 0.0091454934
        mArray(71) = 0.0093017409
        mArray(72) = 0.0089126586
        mArray(73) = 0.0090466378
        mArray(74) = 0.0095978936
        mArray(75) = 0.0093381675
        mArray(76) = 0.0090479191
        mArray(77) = 0.0096855505
        mArray(78) = 0.0113490132
        mArray(79) = 0.009900541
        mArray(80) = 0.0094954253

        ' Hands the spectrum on in the same order as every other routine, conversion first and
        ' then the color calculation.
        ConvertSingleSPDtoPointF(mArray, 380, 780)
        CalculateCIEColor()
    End Sub

#End Region

End Class
