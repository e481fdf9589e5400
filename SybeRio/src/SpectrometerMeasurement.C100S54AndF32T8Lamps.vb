' Builds fixed spectra from literal tables held in the code. Each of the nine Generate methods
' follows the same order: stamp mMeasurementDateTime with the current local time, set
' mExposureTime to 100, fill a Single array with relative values whose largest entry is exactly 1,
' pass it with its first and last sample positions to ConvertSingleSPDtoPointF, then call
' CalculateCIEColor. CalculateCIEColor takes no arguments, so it can only work from the object's
' fields, which is why it comes after the conversion. All nine write the same shared fields, so
' running one replaces whatever an earlier call left behind.
Partial Class SpectrometerMeasurement

#Region "Generate"


    ''' <summary>
    ''' Fills the object with a table that climbs steadily from about 0.022 at index 0 to its peak
    ''' of 1 at index 76, then converts it and derives colour from it. If the 81 samples are spread
    ''' evenly over 380 to 780, index 76 sits at 380 + 76 × 5 = 760, so the peak lies near the long
    ''' end of the range.
    ''' </summary>
    Private Sub GenerateAW()
        ' Now is local time, so the timestamp records when the table was generated, not when any
        ' light was captured.
        mMeasurementDateTime = Now
        ' Every generator in this group sets the same 100, so the exposure never depends on the
        ' shape or height of the table that follows.
        mExposureTime = 100.0F  'Specified time is a integrated time of 100 ms

        ' Visual Basic takes 80 as the upper bound, so this array holds 81 values, indices 0 to
        ' 80; that count must match the 380 to 780 range passed below, because (780 − 380) / 80
        ' gives a spacing of 5 between samples.
        Dim fTmp As Single() = New Single(80) {}
        ' Values are relative, not absolute: the table is scaled so its largest entry, at index
        ' 76, is exactly 1.
        fTmp(0) = 0.022112928F
        fTmp(1) = 0.02575502F
        fTmp(2) = 0.030303141F
        fTmp(3) = 0.040204085F
        fTmp(4) = 0.05022728F
        fTmp(5) = 0.059628718F
        fTmp(6) = 0.068543546F
        fTmp(7) = 0.07722206F
        fTmp(8) = 0.084208764F
        fTmp(9) = 0.09131992F
        fTmp(10) = 0.09973707F
        fTmp(11) = 0.10849442F
        fTmp(12) = 0.116169184F
        fTmp(13) = 0.12533799F
        fTmp(14) = 0.13469179F
        fTmp(15) = 0.14504708F
        fTmp(16) = 0.15566853F
        fTmp(17) = 0.16661613F
        fTmp(18) = 0.17699973F
        fTmp(19) = 0.18901406F
        fTmp(20) = 0.19949847F
        fTmp(21) = 0.21075036F
        fTmp(22) = 0.22302592F
        fTmp(23) = 0.23490426F
        fTmp(24) = 0.24779634F
        fTmp(25) = 0.26110512F
        fTmp(26) = 0.27355745F
        fTmp(27) = 0.28734633F
        fTmp(28) = 0.30075118F
        fTmp(29) = 0.31480175F
        fTmp(30) = 0.32862654F
        fTmp(31) = 0.34293646F
        fTmp(32) = 0.35815978F
        fTmp(33) = 0.37325346F
        fTmp(34) = 0.38834202F
        fTmp(35) = 0.4039871F
        fTmp(36) = 0.42036748F
        fTmp(37) = 0.43651608F
        fTmp(38) = 0.4523057F
        fTmp(39) = 0.4682869F
        fTmp(40) = 0.48415306F
        fTmp(41) = 0.5003726F
        fTmp(42) = 0.5164161F
        fTmp(43) = 0.5325416F
        fTmp(44) = 0.5488245F
        fTmp(45) = 0.564715F
        fTmp(46) = 0.58075356F
        fTmp(47) = 0.59669983F
        fTmp(48) = 0.6119242F
        fTmp(49) = 0.6276209F
        fTmp(50) = 0.6424901F
        fTmp(51) = 0.65780646F
        fTmp(52) = 0.6733141F
        fTmp(53) = 0.6882633F
        fTmp(54) = 0.7030623F
        fTmp(55) = 0.71819484F
        fTmp(56) = 0.73315257F
        fTmp(57) = 0.7478331F
        fTmp(58) = 0.7640991F
        fTmp(59) = 0.78105164F
        fTmp(60) = 0.79825145F
        fTmp(61) = 0.8127518F
        fTmp(62) = 0.8278508F
        fTmp(63) = 0.84066623F
        fTmp(64) = 0.85283417F
        fTmp(65) = 0.8651899F
        fTmp(66) = 0.88080454F
        fTmp(67) = 0.8921853F
        fTmp(68) = 0.9049682F
        fTmp(69) = 0.9194588F
        fTmp(70) = 0.93039316F
        fTmp(71) = 0.9382117F
        fTmp(72) = 0.95199406F
        fTmp(73) = 0.96698767F
        fTmp(74) = 0.97665256F
        fTmp(75) = 0.9854043F
        fTmp(76) = 1F
        fTmp(77) = 0.96698767F
        fTmp(78) = 0.97665256F
        fTmp(79) = 0.9854043F
        fTmp(80) = 1F

        ' Hands the whole table with its first and last positions; changing the number of entries
        ' without changing these bounds would alter the spacing the conversion works with, for
        ' example 82 entries over 380 to 780 would give 400 / 81 ≈ 4.94.
        ConvertSingleSPDtoPointF(fTmp, 380.0F, 780.0F)

        ' Runs last so the colour step sees the spectrum just converted rather than the state from
        ' an earlier Generate call.
        CalculateCIEColor()

    End Sub

    ''' <summary>
    ''' Produces a peaked table instead of a smooth one: values stay mostly below 0.2 until index
    ''' 37, then several sharp peaks follow, the tallest being 1 at index 43, before the table falls
    ''' back below 0.04 towards the end.
    ''' </summary>
    Private Sub GenerateC100S54()
        ' Overwrites any timestamp left by a previous Generate call on the same object.
        mMeasurementDateTime = Now
        mExposureTime = 100.0F  'Specified time is a integrated time of 100 ms

        ' 81 entries again (upper bound 80), matching the 380 to 780 bounds given to the
        ' conversion for a spacing of 5.
        Dim fTmp As Single() = New Single(80) {}
        fTmp(0) = 0.009096886F
        fTmp(1) = 0.009917752F
        fTmp(2) = 0.010604989F
        fTmp(3) = 0.01182223F
        fTmp(4) = 0.013080291F
        fTmp(5) = 0.016275205F
        fTmp(6) = 0.0154438615F
        fTmp(7) = 0.01713001F
        fTmp(8) = 0.019300899F
        fTmp(9) = 0.021542745F
        fTmp(10) = 0.023802917F
        fTmp(11) = 0.03106453F
        fTmp(12) = 0.030849246F
        fTmp(13) = 0.02710898F
        fTmp(14) = 0.04730876F
        fTmp(15) = 0.029650558F
        fTmp(16) = 0.02116787F
        fTmp(17) = 0.06962584F
        fTmp(18) = 0.06076267F
        fTmp(19) = 0.0261535F
        fTmp(20) = 0.009341136F
        fTmp(21) = 0.0076708607F
        fTmp(22) = 0.013742452F
        fTmp(23) = 0.103477366F
        fTmp(24) = 0.17113438F
        fTmp(25) = 0.01572264F
        fTmp(26) = 0.011638499F
        fTmp(27) = 0.045317188F
        fTmp(28) = 0.014658209F
        fTmp(29) = 0.009006088F
        fTmp(30) = 0.009852068F
        fTmp(31) = 0.010424191F
        fTmp(32) = 0.01250604F
        fTmp(33) = 0.024290908F
        fTmp(34) = 0.04736871F
        fTmp(35) = 0.0627445F
        fTmp(36) = 0.07708123F
        fTmp(37) = 0.3741275F
        fTmp(38) = 0.77261895F
        fTmp(39) = 0.2356296F
        fTmp(40) = 0.4404894F
        fTmp(41) = 0.79180765F
        fTmp(42) = 0.43820783F
        ' The table's maximum; with even spacing from 380 this index corresponds to 380 + 43 × 5 =
        ' 595.
        fTmp(43) = 1F
        fTmp(44) = 0.732506F
        fTmp(45) = 0.47362536F
        fTmp(46) = 0.32831907F
        fTmp(47) = 0.40947562F
        fTmp(48) = 0.23987953F
        fTmp(49) = 0.16123928F
        fTmp(50) = 0.13725074F
        fTmp(51) = 0.1200034F
        fTmp(52) = 0.107442416F
        fTmp(53) = 0.0978275F
        fTmp(54) = 0.08796598F
        fTmp(55) = 0.08441497F
        fTmp(56) = 0.07642055F
        fTmp(57) = 0.0729729F
        fTmp(58) = 0.08190545F
        fTmp(59) = 0.07721969F
        fTmp(60) = 0.05931049F
        fTmp(61) = 0.044479974F
        fTmp(62) = 0.036451407F
        fTmp(63) = 0.033929735F
        fTmp(64) = 0.033768285F
        fTmp(65) = 0.033655394F
        fTmp(66) = 0.029848248F
        fTmp(67) = 0.028435482F
        fTmp(68) = 0.028224742F
        fTmp(69) = 0.026643941F
        fTmp(70) = 0.026440218F
        fTmp(71) = 0.026900789F
        fTmp(72) = 0.02774479F
        fTmp(73) = 0.029066585F
        fTmp(74) = 0.03185083F
        fTmp(75) = 0.030043758F
        fTmp(76) = 0.03431419F
        fTmp(77) = 0.029066585F
        fTmp(78) = 0.03185083F
        fTmp(79) = 0.030043758F
        fTmp(80) = 0.03431419F

        ' Same bounds as the smooth table above, so an index here lines up with the same position
        ' in that one.
        ConvertSingleSPDtoPointF(fTmp, 380.0F, 780.0F)

        ' Colour is derived from the converted table only after the conversion has finished.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' Differs from the table above in length and start: it holds 80 values and starts at 385
    ''' rather than 380, so the same index lands 5 higher along the range than in the 81-entry
    ''' tables. Its peak of 1 sits at index 37, which with even spacing is 385 + 37 × 5 = 570.
    ''' </summary>
    Private Sub GenerateC100S54C()
        mMeasurementDateTime = Now
        mExposureTime = 100.0F  'Specified time is a integrated time of 100 ms

        ' Upper bound 79 gives 80 entries; with the 385 to 780 bounds below this again gives a
        ' spacing of (780 − 385) / 79 = 5.
        Dim fTmp As Single() = New Single(79) {}
        fTmp(0) = 0.009138457F
        fTmp(1) = 0.021027517F
        fTmp(2) = 0.023191273F
        fTmp(3) = 0.025377389F
        fTmp(4) = 0.026142398F
        fTmp(5) = 0.028598815F
        fTmp(6) = 0.03411461F
        fTmp(7) = 0.039725073F
        fTmp(8) = 0.04278967F
        fTmp(9) = 0.051065236F
        fTmp(10) = 0.061897878F
        fTmp(11) = 0.06288962F
        fTmp(12) = 0.068286404F
        fTmp(13) = 0.09031394F
        fTmp(14) = 0.06995447F
        fTmp(15) = 0.06677602F
        fTmp(16) = 0.13221283F
        fTmp(17) = 0.10814928F
        fTmp(18) = 0.061416056F
        fTmp(19) = 0.038679697F
        fTmp(20) = 0.045355104F
        fTmp(21) = 0.061822705F
        fTmp(22) = 0.20005459F
        fTmp(23) = 0.20417638F
        fTmp(24) = 0.06453239F
        fTmp(25) = 0.0710887F
        fTmp(26) = 0.10904523F
        fTmp(27) = 0.06603797F
        fTmp(28) = 0.06636666F
        fTmp(29) = 0.07071346F
        fTmp(30) = 0.07704498F
        fTmp(31) = 0.090147234F
        fTmp(32) = 0.1480823F
        fTmp(33) = 0.30867335F
        fTmp(34) = 0.36976826F
        fTmp(35) = 0.4374965F
        fTmp(36) = 0.8355055F
        ' The maximum of this table; every other entry is scaled relative to it.
        fTmp(37) = 1F
        fTmp(38) = 0.7933888F
        fTmp(39) = 0.63431865F
        ' A sharp dip between two peaks: 0.634 at index 39 drops to 0.146 and 0.071 before
        ' climbing back to 0.881 at index 44.
        fTmp(40) = 0.14611767F
        fTmp(41) = 0.071199834F
        fTmp(42) = 0.3361999F
        fTmp(43) = 0.7571333F
        fTmp(44) = 0.88087803F
        fTmp(45) = 0.841442F
        fTmp(46) = 0.8592434F
        fTmp(47) = 0.65160024F
        fTmp(48) = 0.5718195F
        fTmp(49) = 0.51239806F
        fTmp(50) = 0.46498787F
        fTmp(51) = 0.42404786F
        fTmp(52) = 0.39120308F
        fTmp(53) = 0.3539754F
        fTmp(54) = 0.3414936F
        fTmp(55) = 0.3116195F
        fTmp(56) = 0.31407163F
        fTmp(57) = 0.32630986F
        fTmp(58) = 0.297635F
        fTmp(59) = 0.24244551F
        fTmp(60) = 0.20023389F
        fTmp(61) = 0.17884213F
        fTmp(62) = 0.16875687F
        fTmp(63) = 0.1621922F
        fTmp(64) = 0.1559086F
        fTmp(65) = 0.15424347F
        fTmp(66) = 0.14889477F
        fTmp(67) = 0.14294615F
        fTmp(68) = 0.14042062F
        fTmp(69) = 0.13784559F
        fTmp(70) = 0.13970816F
        fTmp(71) = 0.13925818F
        fTmp(72) = 0.14219697F
        fTmp(73) = 0.14453508F
        fTmp(74) = 0.14256082F
        fTmp(75) = 0.1393291F
        fTmp(76) = 0.14219697F
        fTmp(77) = 0.14453508F
        fTmp(78) = 0.14256082F
        fTmp(79) = 0.1393291F

        ' The first bound is 385, not 380; keeping it at 385 is what keeps 80 entries at a spacing
        ' of 5 ending at 780.
        ConvertSingleSPDtoPointF(fTmp, 385.0F, 780.0F)

        ' Runs after the conversion so it sees the 385-based spectrum built here.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' Builds an 80-entry table over 380 to 775 whose largest value, 1, is at index 46, with a
    ''' second strong peak of about 0.95 at index 33. With even spacing these fall at 380 + 46 × 5 =
    ''' 610 and 380 + 33 × 5 = 545.
    ''' </summary>
    Private Sub GenerateF32T8_TL830()
        ' Each call takes a fresh timestamp, so two calls on the same table give different dates.
        mMeasurementDateTime = Now
        mExposureTime = 100.0F  'Specified time is a integrated time of 100 ms

        ' 80 entries (upper bound 79) against bounds 380 to 775: (775 − 380) / 79 = 5, the same
        ' spacing as the 81-entry tables but ending one step earlier.
        Dim fTmp As Single() = New Single(79) {}
        fTmp(0) = 0.0039380784F
        fTmp(1) = 0.0021247896F
        fTmp(2) = 0.0010924491F
        fTmp(3) = 0.0007445F
        fTmp(4) = 0.0192099F
        fTmp(5) = 0.1139378F
        fTmp(6) = 0.016074756F
        fTmp(7) = 0.009441947F
        fTmp(8) = 0.011391394F
        fTmp(9) = 0.0145512605F
        fTmp(10) = 0.017745886F
        fTmp(11) = 0.36229086F
        fTmp(12) = 0.09929859F
        fTmp(13) = 0.026489573F
        fTmp(14) = 0.026804218F
        fTmp(15) = 0.025908643F
        fTmp(16) = 0.02390395F
        fTmp(17) = 0.023278575F
        fTmp(18) = 0.020436808F
        fTmp(19) = 0.017661635F
        fTmp(20) = 0.029750444F
        fTmp(21) = 0.137082F
        fTmp(22) = 0.17669296F
        fTmp(23) = 0.12137456F
        fTmp(24) = 0.057751715F
        fTmp(25) = 0.021650787F
        fTmp(26) = 0.02279072F
        fTmp(27) = 0.024223464F
        fTmp(28) = 0.020243648F
        fTmp(29) = 0.016386678F
        fTmp(30) = 0.018318983F
        fTmp(31) = 0.047198497F
        fTmp(32) = 0.41975728F
        fTmp(33) = 0.9510311F
        fTmp(34) = 0.3140955F
        fTmp(35) = 0.087885566F
        fTmp(36) = 0.018195845F
        fTmp(37) = 0.012017561F
        fTmp(38) = 0.010422605F
        fTmp(39) = 0.04970865F
        fTmp(40) = 0.16383174F
        fTmp(41) = 0.23166217F
        fTmp(42) = 0.21352781F
        fTmp(43) = 0.13646105F
        fTmp(44) = 0.10427017F
        fTmp(45) = 0.086982794F
        ' Maximum of the table; scaling is relative to this entry.
        fTmp(46) = 1F
        fTmp(47) = 0.7612501F
        fTmp(48) = 0.2165215F
        fTmp(49) = 0.1701832F
        fTmp(50) = 0.19793457F
        fTmp(51) = 0.065848805F
        fTmp(52) = 0.024730965F
        fTmp(53) = 0.02808719F
        fTmp(54) = 0.057309743F
        fTmp(55) = 0.030578883F
        fTmp(56) = 0.028574051F
        fTmp(57) = 0.030381333F
        fTmp(58) = 0.020210555F
        fTmp(59) = 0.016260015F
        fTmp(60) = 0.01851304F
        fTmp(61) = 0.024938328F
        fTmp(62) = 0.02778385F
        fTmp(63) = 0.019275399F
        fTmp(64) = 0.0070923055F
        fTmp(65) = 0.065381F
        fTmp(66) = 0.11150661F
        fTmp(67) = 0.032733217F
        fTmp(68) = 0.0032297275F
        fTmp(69) = 0.0026943996F
        fTmp(70) = 0.0022714192F
        fTmp(71) = 0.001604085F
        fTmp(72) = 0.0026846055F
        fTmp(73) = 0.0021757602F
        fTmp(74) = 0.001634071F
        fTmp(75) = 0.00074462825F
        ' A value of exactly 0 is kept as a sample; it is not a terminator, since entries after it
        ' are still filled in.
        fTmp(76) = 0F
        fTmp(77) = 0.0021757602F
        fTmp(78) = 0.001634071F
        fTmp(79) = 0.00074462825F

        ' The end bound is 775 rather than 780; changing it without changing the array size would
        ' change the spacing between samples.
        ConvertSingleSPDtoPointF(fTmp, 380.0F, 775.0F)

        ' Colour is worked out from the spectrum that the conversion call just set up.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' Has the same overall pattern of peaks as the table just above but with 81 entries over 380
    ''' to 780, and with the order of its two largest peaks reversed: 1 at index 33 and about 0.896
    ''' at index 46.
    ''' </summary>
    Private Sub GenerateF32T8_TL835()
        ' The timestamp is replaced, not merged, each time this runs.
        mMeasurementDateTime = Now
        mExposureTime = 100.0F  'Specified time is a integrated time of 100 ms

        ' 81 entries (upper bound 80), consistent with the 380 to 780 bounds below for a spacing
        ' of 5.
        Dim fTmp As Single() = New Single(80) {}
        fTmp(0) = 0.004453912F
        fTmp(1) = 0.002724699F
        fTmp(2) = 0.0014395978F
        fTmp(3) = 0.0014605529F
        fTmp(4) = 0.020758172F
        fTmp(5) = 0.12107093F
        fTmp(6) = 0.02192927F
        fTmp(7) = 0.017444871F
        fTmp(8) = 0.023866462F
        fTmp(9) = 0.032762863F
        fTmp(10) = 0.040730678F
        fTmp(11) = 0.40939122F
        fTmp(12) = 0.13769813F
        fTmp(13) = 0.06308457F
        fTmp(14) = 0.064378284F
        fTmp(15) = 0.062649004F
        fTmp(16) = 0.05832165F
        fTmp(17) = 0.053598877F
        fTmp(18) = 0.047322992F
        fTmp(19) = 0.040563356F
        fTmp(20) = 0.050216977F
        fTmp(21) = 0.16520713F
        fTmp(22) = 0.2079783F
        fTmp(23) = 0.135461F
        fTmp(24) = 0.071375445F
        fTmp(25) = 0.039584998F
        fTmp(26) = 0.04576126F
        fTmp(27) = 0.048597176F
        fTmp(28) = 0.041148234F
        fTmp(29) = 0.033035856F
        fTmp(30) = 0.030661633F
        fTmp(31) = 0.055618435F
        fTmp(32) = 0.44532362F
        ' The maximum; with even spacing this is 380 + 33 × 5 = 545.
        fTmp(33) = 1F
        fTmp(34) = 0.3331011F
        fTmp(35) = 0.09493083F
        fTmp(36) = 0.020133302F
        fTmp(37) = 0.012610307F
        fTmp(38) = 0.011622061F
        fTmp(39) = 0.05203173F
        fTmp(40) = 0.1708824F
        fTmp(41) = 0.24622948F
        fTmp(42) = 0.2197084F
        fTmp(43) = 0.13080497F
        fTmp(44) = 0.09762965F
        fTmp(45) = 0.08032953F
        ' The second peak, at 0.896 of the maximum; comparing this entry across the related tables
        ' shows how their balance differs.
        fTmp(46) = 0.89561427F
        fTmp(47) = 0.6842124F
        fTmp(48) = 0.21323137F
        fTmp(49) = 0.16133486F
        fTmp(50) = 0.1756409F
        fTmp(51) = 0.05961678F
        fTmp(52) = 0.02272559F
        fTmp(53) = 0.026641183F
        fTmp(54) = 0.05235574F
        fTmp(55) = 0.02843558F
        fTmp(56) = 0.026284065F
        fTmp(57) = 0.029502645F
        fTmp(58) = 0.02109186F
        fTmp(59) = 0.017180832F
        fTmp(60) = 0.018635685F
        fTmp(61) = 0.023113277F
        fTmp(62) = 0.025622467F
        fTmp(63) = 0.018942906F
        fTmp(64) = 0.0070741647F
        fTmp(65) = 0.059523813F
        fTmp(66) = 0.10355561F
        fTmp(67) = 0.031459007F
        fTmp(68) = 0.0034133373F
        fTmp(69) = 0.0030514142F
        fTmp(70) = 0.0032200362F
        fTmp(71) = 0.0027086362F
        fTmp(72) = 0.0030232116F
        fTmp(73) = 0.0028316148F
        fTmp(74) = 0.0020137199F
        fTmp(75) = 0.0020856503F
        fTmp(76) = 0.0015424431F
        fTmp(77) = 0.0028316148F
        fTmp(78) = 0.0020137199F
        fTmp(79) = 0.0020856503F
        fTmp(80) = 0.0015424431F

        ' Uses the full 380 to 780 bounds, matching the 81-entry array.
        ConvertSingleSPDtoPointF(fTmp, 380.0F, 780.0F)

        ' Runs after the conversion so the colour reflects this table.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' An 80-entry table over 380 to 775 peaking at 1 on index 33, with index 46 lower at about
    ''' 0.748 and a zero at index 76, laid out like the other 380 to 775 table above.
    ''' </summary>
    Private Sub GenerateF32T8_TL841()
        ' Sets the measurement time to the moment of generation, overwriting any earlier value.
        mMeasurementDateTime = Now
        mExposureTime = 100.0F  'Specified time is a integrated time of 100 ms

        ' Upper bound 79 gives 80 entries; with bounds 380 to 775 that is a spacing of 5.
        Dim fTmp As Single() = New Single(79) {}
        fTmp(0) = 0.004037186F
        fTmp(1) = 0.0024796606F
        fTmp(2) = 0.0014675081F
        fTmp(3) = 0.0017094704F
        fTmp(4) = 0.019446414F
        fTmp(5) = 0.1113192F
        fTmp(6) = 0.022190664F
        fTmp(7) = 0.019837815F
        fTmp(8) = 0.027853535F
        fTmp(9) = 0.03866323F
        fTmp(10) = 0.049108848F
        fTmp(11) = 0.40337265F
        fTmp(12) = 0.14624481F
        fTmp(13) = 0.07657931F
        fTmp(14) = 0.07837528F
        fTmp(15) = 0.07656995F
        fTmp(16) = 0.071615756F
        fTmp(17) = 0.06522213F
        fTmp(18) = 0.05756406F
        fTmp(19) = 0.049591236F
        fTmp(20) = 0.058083393F
        fTmp(21) = 0.17294793F
        fTmp(22) = 0.21498159F
        fTmp(23) = 0.14142975F
        fTmp(24) = 0.07667795F
        fTmp(25) = 0.045963105F
        fTmp(26) = 0.053321153F
        fTmp(27) = 0.056192286F
        fTmp(28) = 0.047524493F
        fTmp(29) = 0.03824388F
        fTmp(30) = 0.034061413F
        fTmp(31) = 0.056808878F
        fTmp(32) = 0.45218438F
        ' The table's largest value; the others are fractions of it.
        fTmp(33) = 1F
        fTmp(34) = 0.334364F
        fTmp(35) = 0.09667431F
        fTmp(36) = 0.021897236F
        fTmp(37) = 0.013730243F
        fTmp(38) = 0.012798553F
        fTmp(39) = 0.05170254F
        fTmp(40) = 0.16415018F
        fTmp(41) = 0.23918507F
        fTmp(42) = 0.2065691F
        fTmp(43) = 0.11446029F
        fTmp(44) = 0.08381488F
        fTmp(45) = 0.06893158F
        ' Second peak at about 0.748 of the maximum, lower than the matching entry in the tables
        ' above.
        fTmp(46) = 0.74840254F
        fTmp(47) = 0.575397F
        fTmp(48) = 0.20077401F
        fTmp(49) = 0.14657746F
        fTmp(50) = 0.14871201F
        fTmp(51) = 0.050449315F
        fTmp(52) = 0.020086994F
        fTmp(53) = 0.02430299F
        fTmp(54) = 0.045643333F
        fTmp(55) = 0.02486577F
        fTmp(56) = 0.022454742F
        fTmp(57) = 0.026028143F
        fTmp(58) = 0.019646805F
        fTmp(59) = 0.016173938F
        fTmp(60) = 0.017874552F
        fTmp(61) = 0.019903762F
        fTmp(62) = 0.021217661F
        fTmp(63) = 0.0151921725F
        fTmp(64) = 0.005492622F
        fTmp(65) = 0.049448185F
        fTmp(66) = 0.08462862F
        fTmp(67) = 0.02489187F
        fTmp(68) = 0.002431047F
        fTmp(69) = 0.0021193707F
        fTmp(70) = 0.002230245F
        fTmp(71) = 0.0013854078F
        fTmp(72) = 0.0027224412F
        fTmp(73) = 0.001916888F
        fTmp(74) = 0.0010922856F
        fTmp(75) = 0.0004971904F
        ' Exactly zero is a valid sample here; the array still continues past it.
        fTmp(76) = 0F
        fTmp(77) = 0.001916888F
        fTmp(78) = 0.0010922856F
        fTmp(79) = 0.0004971904F

        ' Must stay at 775 while the array holds 80 entries starting at 380.
        ConvertSingleSPDtoPointF(fTmp, 380.0F, 775.0F)

        ' The colour result comes only from the state set up by the conversion just above.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' Another 81-entry table over 380 to 780 with its maximum of 1 at index 33; the second peak at
    ''' index 46 falls to about 0.674, and the values between indices 10 and 20 are higher than in
    ''' the previous tables.
    ''' </summary>
    Private Sub GenerateF32T8_TL850()
        ' Overwrites any timestamp from an earlier Generate call.
        mMeasurementDateTime = Now
        mExposureTime = 100.0F  'Specified time is a integrated time of 100 ms

        ' 81 entries (upper bound 80) to match the 380 to 780 range and a spacing of 5.
        Dim fTmp As Single() = New Single(80) {}
        fTmp(0) = 0.0034742372F
        fTmp(1) = 0.0023983575F
        fTmp(2) = 0.001834188F
        fTmp(3) = 0.0023901197F
        fTmp(4) = 0.022004068F
        fTmp(5) = 0.11800757F
        fTmp(6) = 0.029143559F
        fTmp(7) = 0.03283533F
        fTmp(8) = 0.049420465F
        fTmp(9) = 0.07040902F
        fTmp(10) = 0.09197576F
        fTmp(11) = 0.47598198F
        fTmp(12) = 0.21071114F
        fTmp(13) = 0.14248464F
        fTmp(14) = 0.14606275F
        fTmp(15) = 0.14264406F
        fTmp(16) = 0.13351168F
        fTmp(17) = 0.12053213F
        fTmp(18) = 0.10575791F
        fTmp(19) = 0.09051181F
        fTmp(20) = 0.09172828F
        fTmp(21) = 0.1979629F
        fTmp(22) = 0.23374219F
        fTmp(23) = 0.16034728F
        fTmp(24) = 0.10042998F
        fTmp(25) = 0.08074479F
        fTmp(26) = 0.10064388F
        fTmp(27) = 0.10617488F
        fTmp(28) = 0.089893796F
        fTmp(29) = 0.07159272F
        fTmp(30) = 0.05958093F
        fTmp(31) = 0.074858926F
        fTmp(32) = 0.45702243F
        ' Maximum of the table, at 380 + 33 × 5 = 545 if the samples are evenly spaced.
        fTmp(33) = 1F
        fTmp(34) = 0.33542338F
        fTmp(35) = 0.097766556F
        fTmp(36) = 0.023923429F
        fTmp(37) = 0.014818747F
        fTmp(38) = 0.013214093F
        fTmp(39) = 0.052101158F
        fTmp(40) = 0.16015045F
        fTmp(41) = 0.2303028F
        fTmp(42) = 0.19547676F
        fTmp(43) = 0.105496526F
        fTmp(44) = 0.07603678F
        fTmp(45) = 0.06314259F
        ' Second peak, about 0.674 of the maximum.
        fTmp(46) = 0.67355347F
        fTmp(47) = 0.5155213F
        fTmp(48) = 0.19192483F
        fTmp(49) = 0.13801447F
        fTmp(50) = 0.13576387F
        fTmp(51) = 0.046465453F
        fTmp(52) = 0.019312467F
        fTmp(53) = 0.02375331F
        fTmp(54) = 0.043320175F
        fTmp(55) = 0.023763368F
        fTmp(56) = 0.021879546F
        fTmp(57) = 0.025544373F
        fTmp(58) = 0.019955102F
        fTmp(59) = 0.016598204F
        fTmp(60) = 0.018177064F
        fTmp(61) = 0.019799167F
        fTmp(62) = 0.020663586F
        fTmp(63) = 0.015219427F
        fTmp(64) = 0.006264277F
        fTmp(65) = 0.045876637F
        fTmp(66) = 0.07776085F
        fTmp(67) = 0.02369791F
        fTmp(68) = 0.003588047F
        fTmp(69) = 0.0029197566F
        fTmp(70) = 0.0031527923F
        fTmp(71) = 0.002398484F
        fTmp(72) = 0.002695943F
        fTmp(73) = 0.0029392159F
        fTmp(74) = 0.0029753244F
        fTmp(75) = 0.0019264764F
        fTmp(76) = 0.0031394812F
        fTmp(77) = 0.0029392159F
        fTmp(78) = 0.0029753244F
        fTmp(79) = 0.0019264764F
        fTmp(80) = 0.0031394812F

        ' Same bounds as the other 81-entry tables, so indices line up across them.
        ConvertSingleSPDtoPointF(fTmp, 380.0F, 780.0F)

        ' Colour is derived after conversion, from this table's converted values.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' An 81-entry table over 380 to 780 with its peak of 1 at index 33 and a lower second peak of
    ''' about 0.555 at index 46; compared with the table above, its values across indices 12 to 30
    ''' are higher.
    ''' </summary>
    Private Sub GenerateF32T8_TL865_PLUS()
        ' The timestamp records when the table was generated, replacing any earlier one.
        mMeasurementDateTime = Now
        mExposureTime = 100.0F  'Specified time is a integrated time of 100 ms

        ' 81 entries (upper bound 80), in step with the 380 to 780 bounds for a spacing of 5.
        Dim fTmp As Single() = New Single(80) {}
        fTmp(0) = 0.0043823207F
        fTmp(1) = 0.003307739F
        fTmp(2) = 0.0028637084F
        fTmp(3) = 0.0034943153F
        fTmp(4) = 0.022561401F
        fTmp(5) = 0.110547654F
        fTmp(6) = 0.03228154F
        fTmp(7) = 0.04155014F
        fTmp(8) = 0.06355137F
        fTmp(9) = 0.09090932F
        fTmp(10) = 0.120183766F
        fTmp(11) = 0.48255068F
        fTmp(12) = 0.24216875F
        fTmp(13) = 0.18288809F
        fTmp(14) = 0.18712214F
        fTmp(15) = 0.18244602F
        fTmp(16) = 0.16979752F
        fTmp(17) = 0.1520867F
        fTmp(18) = 0.13261694F
        fTmp(19) = 0.11264673F
        fTmp(20) = 0.110151045F
        fTmp(21) = 0.21532093F
        fTmp(22) = 0.24820225F
        fTmp(23) = 0.17284673F
        fTmp(24) = 0.11335901F
        fTmp(25) = 0.09862722F
        fTmp(26) = 0.12525636F
        fTmp(27) = 0.13323863F
        fTmp(28) = 0.113485F
        fTmp(29) = 0.09042528F
        fTmp(30) = 0.07351748F
        fTmp(31) = 0.084296145F
        fTmp(32) = 0.4714323F
        ' The maximum; all other entries are scaled relative to this one.
        fTmp(33) = 1F
        fTmp(34) = 0.3368727F
        fTmp(35) = 0.09967148F
        fTmp(36) = 0.02577869F
        fTmp(37) = 0.01577595F
        fTmp(38) = 0.014241594F
        fTmp(39) = 0.0515816F
        fTmp(40) = 0.15400216F
        fTmp(41) = 0.22410798F
        fTmp(42) = 0.18400829F
        fTmp(43) = 0.092340425F
        fTmp(44) = 0.064830005F
        fTmp(45) = 0.054330233F
        ' Second peak at about 0.555 of the maximum, the lowest value for this index among the
        ' 81-entry tables that peak at index 33.
        fTmp(46) = 0.5551933F
        fTmp(47) = 0.4266334F
        fTmp(48) = 0.18214102F
        fTmp(49) = 0.12616873F
        fTmp(50) = 0.114773825F
        fTmp(51) = 0.039204407F
        fTmp(52) = 0.017662259F
        fTmp(53) = 0.022303257F
        fTmp(54) = 0.038515363F
        fTmp(55) = 0.021325802F
        fTmp(56) = 0.019862102F
        fTmp(57) = 0.024074921F
        fTmp(58) = 0.019662473F
        fTmp(59) = 0.016748322F
        fTmp(60) = 0.018753318F
        fTmp(61) = 0.018515848F
        fTmp(62) = 0.018830799F
        fTmp(63) = 0.014261006F
        fTmp(64) = 0.006990987F
        fTmp(65) = 0.040704865F
        fTmp(66) = 0.066139355F
        fTmp(67) = 0.021727448F
        fTmp(68) = 0.0051763784F
        fTmp(69) = 0.0054575447F
        fTmp(70) = 0.0054516294F
        fTmp(71) = 0.0064123645F
        fTmp(72) = 0.007013266F
        fTmp(73) = 0.007203105F
        fTmp(74) = 0.007504532F
        fTmp(75) = 0.0070549008F
        fTmp(76) = 0.0062780958F
        fTmp(77) = 0.007203105F
        fTmp(78) = 0.007504532F
        fTmp(79) = 0.0070549008F
        fTmp(80) = 0.0062780958F

        ' Bounds 380 to 780 match the 81-entry array.
        ConvertSingleSPDtoPointF(fTmp, 380.0F, 780.0F)

        ' Runs after the conversion, so the colour reflects this table and not an earlier one.
        CalculateCIEColor()
    End Sub

    ''' <summary>
    ''' An 81-entry table over 380 to 780 whose maximum of 1 comes early, at index 11, with about
    ''' 0.865 at index 33 and a broad raised band around indices 34 to 45. With even spacing, index
    ''' 11 is 380 + 11 × 5 = 435.
    ''' </summary>
    Private Sub GenerateF34CW_RS_EW()
        ' The same timestamp rule as the other generators: local time at the moment of the call.
        mMeasurementDateTime = Now
        mExposureTime = 100.0F  'Specified time is a integrated time of 100 ms

        ' Upper bound 80 gives 81 entries, matching the 380 to 780 range passed below.
        Dim fTmp As Single() = New Single(80) {}
        fTmp(0) = 0.029640125F
        fTmp(1) = 0.037356958F
        fTmp(2) = 0.046701297F
        fTmp(3) = 0.05458473F
        fTmp(4) = 0.11357363F
        fTmp(5) = 0.3808969F
        fTmp(6) = 0.11664145F
        fTmp(7) = 0.09887736F
        fTmp(8) = 0.11099956F
        fTmp(9) = 0.122977234F
        fTmp(10) = 0.12659018F
        ' The table's maximum, near the short end of the range rather than in the middle as in
        ' most of the tables above.
        fTmp(11) = 1F
        fTmp(12) = 0.34027392F
        fTmp(13) = 0.16025637F
        fTmp(14) = 0.16889411F
        fTmp(15) = 0.17584108F
        fTmp(16) = 0.18231244F
        fTmp(17) = 0.18746293F
        fTmp(18) = 0.19098023F
        fTmp(19) = 0.19418079F
        fTmp(20) = 0.19770636F
        fTmp(21) = 0.1956832F
        fTmp(22) = 0.19201204F
        fTmp(23) = 0.19701472F
        fTmp(24) = 0.19595526F
        fTmp(25) = 0.193516F
        fTmp(26) = 0.19347869F
        fTmp(27) = 0.19764556F
        fTmp(28) = 0.20733427F
        fTmp(29) = 0.22515379F
        fTmp(30) = 0.25248376F
        fTmp(31) = 0.278878F
        fTmp(32) = 0.32982498F
        ' Second-highest value, about 0.865 of the maximum.
        fTmp(33) = 0.86455613F
        fTmp(34) = 0.554864F
        fTmp(35) = 0.48983952F
        fTmp(36) = 0.54853636F
        fTmp(37) = 0.5697898F
        fTmp(38) = 0.5950504F
        fTmp(39) = 0.6528684F
        fTmp(40) = 0.6680941F
        fTmp(41) = 0.59407437F
        fTmp(42) = 0.5713086F
        fTmp(43) = 0.5409338F
        fTmp(44) = 0.4814641F
        fTmp(45) = 0.4460708F
        fTmp(46) = 0.4067533F
        fTmp(47) = 0.35948503F
        fTmp(48) = 0.3120167F
        fTmp(49) = 0.27133295F
        fTmp(50) = 0.23410712F
        fTmp(51) = 0.2013816F
        fTmp(52) = 0.17359325F
        fTmp(53) = 0.14728326F
        fTmp(54) = 0.12564419F
        fTmp(55) = 0.10662298F
        fTmp(56) = 0.09037197F
        fTmp(57) = 0.07654045F
        fTmp(58) = 0.06553878F
        fTmp(59) = 0.055633504F
        fTmp(60) = 0.047889087F
        fTmp(61) = 0.041171048F
        fTmp(62) = 0.037716895F
        fTmp(63) = 0.030552514F
        fTmp(64) = 0.025868904F
        fTmp(65) = 0.023882708F
        fTmp(66) = 0.021467563F
        fTmp(67) = 0.018112974F
        fTmp(68) = 0.017189007F
        fTmp(69) = 0.01654404F
        fTmp(70) = 0.013101824F
        fTmp(71) = 0.01230923F
        fTmp(72) = 0.010982666F
        fTmp(73) = 0.011436565F
        fTmp(74) = 0.010256562F
        fTmp(75) = 0.010764972F
        fTmp(76) = 0.07873135F
        fTmp(77) = 0.011436565F
        fTmp(78) = 0.010256562F
        fTmp(79) = 0.010764972F
        fTmp(80) = 0.07873135F

        ' The spacing is again (780 − 380) / 80 = 5 between samples.
        ConvertSingleSPDtoPointF(fTmp, 380.0F, 780.0F)

        ' Colour is derived last, from the spectrum the conversion has just built.
        CalculateCIEColor()
    End Sub

#End Region
End Class
