' Fills fixed tables of Single values and loads each into the measurement, so the object can hold
' a ready-made table without reading an instrument. Every generator runs the same steps in the
' same order. It restamps mMeasurementDateTime with the current local time, sets mExposureTime to
' 100, fills a local array one literal at a time, passes the array with a start and an end value
' to ConvertSingleSPDtoPointF, and then calls CalculateCIEColor. Apart from GenerateLPS, each call
' keeps end minus start equal to 5 times one less than the entry count. The generators share only
' those two fields and whatever the two calls update, so the last one run decides what the object
' holds.
Partial Public Class SpectrometerMeasurement

#Region "Generators"
   ''' <summary>
   ''' Builds an 81-entry table whose values all stay below 1. The largest, 0.946898, sits at index
   ''' 43, and the second largest, 0.9172816, is at index 38. A sharp low of 0.18961689 at index 42
   ''' lies just before the largest value.
   ''' </summary>
   Private Sub GenerateHPS()
      ' Now gives the local date and time, so each call restamps the measurement even though the
      ' table it loads is the same every time.
      mMeasurementDateTime = Now
      ' The same fixed exposure is set by every generator here and does not depend on the table
      ' that follows.
      mExposureTime = 100
      ' An upper bound of 80 gives indices 0 to 80, which is 81 entries. With the 380 to 780 span
      ' passed below, this keeps 400 = 5 × 80.
      Dim SingleArray(80) As Single

      SingleArray(0) = 8.393942E-03F
      SingleArray(1) = 9.186168E-03F
      SingleArray(2) = 1.0654285E-02F
      SingleArray(3) = 1.1493288E-02F
      SingleArray(4) = 1.3124703E-02F
      SingleArray(5) = 1.5868125E-02F
      SingleArray(6) = 1.6352559E-02F
      SingleArray(7) = 0.01819978F
      SingleArray(8) = 2.0662630000000001E-02F
      SingleArray(9) = 2.2588149000000001E-02F
      SingleArray(10) = 2.5273489000000001E-02F
      SingleArray(11) = 2.9642297E-02F
      SingleArray(12) = 0.033815004F
      SingleArray(13) = 2.4503082E-02F
      SingleArray(14) = 0.055352936999999998F
      SingleArray(15) = 2.9731989000000001E-02F
      SingleArray(16) = 1.8222323E-02F
      SingleArray(17) = 7.6659829999999998E-02F
      SingleArray(18) = 0.067199579999999999F
      SingleArray(19) = 3.2189827E-02F
      SingleArray(20) = 9.4290130000000008E-03F
      SingleArray(21) = 9.3821669999999999E-03F
      SingleArray(22) = 1.6415436000000001E-02F
      SingleArray(23) = 8.3986013999999997E-02F
      SingleArray(24) = 0.24068400000000001F
      SingleArray(25) = 1.720857E-02F
      SingleArray(26) = 1.3516640000000001E-02F
      SingleArray(27) = 6.6486069999999999E-02F
      SingleArray(28) = 1.5395657E-02F
      SingleArray(29) = 0.013619142F
      SingleArray(30) = 1.4475889999999999E-02F
      SingleArray(31) = 1.5522785500000001E-02F
      SingleArray(32) = 1.7978141E-02F
      SingleArray(33) = 2.7549877999999999E-02F
      SingleArray(34) = 7.6979419999999999E-02F
      SingleArray(35) = 0.104945116
      SingleArray(36) = 0.12120424
      SingleArray(37) = 0.31007619999999998
      SingleArray(38) = 0.91728160000000002
      SingleArray(39) = 0.34089230000000001
      SingleArray(40) = 0.61613169999999997
      SingleArray(41) = 0.82839920000000003
      SingleArray(42) = 0.18961689000000001
      SingleArray(43) = 0.946898F
      SingleArray(44) = 0.77974989999999995
      SingleArray(45) = 0.51676440000000002
      SingleArray(46) = 0.35997424000000001
      SingleArray(47) = 0.44291339999999998
      SingleArray(48) = 0.22333515000000001
      SingleArray(49) = 0.17512675
      SingleArray(50) = 0.14914078
      SingleArray(51) = 0.13086033
      SingleArray(52) = 0.11610166
      SingleArray(53) = 0.10585079
      SingleArray(54) = 9.3576625000000003E-02
      SingleArray(55) = 9.0543890000000001E-02
      SingleArray(56) = 8.1530370000000001E-02
      SingleArray(57) = 7.7793724999999993E-02
      SingleArray(58) = 8.4787289999999999E-02
      SingleArray(59) = 7.8266874000000005E-02
      SingleArray(60) = 6.3058709999999995E-02
      SingleArray(61) = 4.9903925999999999E-02
      SingleArray(62) = 4.3474875000000001E-02
      SingleArray(63) = 4.0392358E-02
      SingleArray(64) = 3.8367530E-02
      SingleArray(65) = 3.7521396000000001E-02
      SingleArray(66) = 3.6370970000000003E-02
      SingleArray(67) = 3.5330189999999998E-02
      SingleArray(68) = 3.4647892999999997E-02
      SingleArray(69) = 3.3952095E-02
      SingleArray(70) = 3.3474132000000003E-02
      SingleArray(71) = 3.3612218000000003E-02
      SingleArray(72) = 3.4084867999999999E-02
      SingleArray(73) = 3.3796169999999997E-02
      SingleArray(74) = 3.7768707299999997E-02
      SingleArray(75) = 3.4088990000000002E-02
      SingleArray(76) = 3.3349257000000002E-02
      SingleArray(77) = 8.0268999999999997E-02
      SingleArray(78) = 5.4098099999999999E-02
      SingleArray(79) = 3.2648668E-02
      SingleArray(80) = 3.5292536000000002E-02


      ' The table must be complete before this call, and its end points must agree with its
      ' length. Adding or dropping an entry without moving an end by 5 per entry breaks the ratio
      ' the other generators keep.
      ConvertSingleSPDtoPointF(SingleArray, 380, 780)
      ' Called only after the conversion, so it runs once the object has been given the new table.
      CalculateCIEColor()

   End Sub
   ''' <summary>
   ''' Builds 80 values, one fewer than GenerateHPS, so its span starts at 385 instead of 380 to
   ''' keep 395 = 5 × 79. Its largest value is 0.17851947 at index 46. Index 40 drops to
   ''' 0.0050505847 between two raised runs, at 33 to 38 and at 45 to 59.
   ''' </summary>
   Private Sub GenerateSuperHPS()

      mMeasurementDateTime = Now
      mExposureTime = 100

      ' An upper bound of 79 gives indices 0 to 79.
      Dim SingleArray(79) As Single

      SingleArray(0) = 3.5961070E-03F
      SingleArray(1) = 4.5981472E-03F
      SingleArray(2) = 5.0177854E-03F
      SingleArray(3) = 5.7492866E-03F
      SingleArray(4) = 7.6343627E-03F
      SingleArray(5) = 8.2144370E-03F
      SingleArray(6) = 9.9511980E-03F
      SingleArray(7) = 1.2213034000000000E-02F
      SingleArray(8) = 1.3799177500E-02F
      SingleArray(9) = 1.6517343E-02F
      SingleArray(10) = 2.1740051000000000E-02F
      SingleArray(11) = 2.0311624E-02F
      SingleArray(12) = 2.1239169000000001E-02F
      SingleArray(13) = 3.0989405000000001E-02F
      SingleArray(14) = 2.590919E-02F
      SingleArray(15) = 2.0199020000000000E-02F
      SingleArray(16) = 3.0821929E-02F
      SingleArray(17) = 3.4685306000000001E-02F
      SingleArray(18) = 2.1945605E-02F
      SingleArray(19) = 1.2625797E-02F
      SingleArray(20) = 1.3564814E-02F
      SingleArray(21) = 1.6897395E-02F
      SingleArray(22) = 2.4398360E-02F
      SingleArray(23) = 4.3430462E-02F
      SingleArray(24) = 1.9206058E-02F
      SingleArray(25) = 1.9487184000000001E-02F
      SingleArray(26) = 4.5567330E-02F
      SingleArray(27) = 2.1429311E-02F
      SingleArray(28) = 2.3281460000000000E-02F
      SingleArray(29) = 2.4904413E-02F
      SingleArray(30) = 2.7288094E-02F
      SingleArray(31) = 3.1883344E-02F
      SingleArray(32) = 4.7058493000000002E-02F
      SingleArray(33) = 0.1120803500F
      SingleArray(34) = 0.1304844600F
      SingleArray(35) = 0.1398153800F
      SingleArray(36) = 0.1563428300F
      SingleArray(37) = 0.1597922400F
      SingleArray(38) = 0.1017778740F
      SingleArray(39) = 2.7339420999999999E-02F
      SingleArray(40) = 5.0505847000000002E-03F
      SingleArray(41) = 6.2796716000000001E-03F
      SingleArray(42) = 1.1816069000000001E-02F
      SingleArray(43) = 3.2662768000000000E-02F
      SingleArray(44) = 8.6462439999999994E-02F
      SingleArray(45) = 0.1325538500F
      SingleArray(46) = 0.1785194700F
      SingleArray(47) = 0.1647322800F
      SingleArray(48) = 0.16527109F
      SingleArray(49) = 0.16042888F
      SingleArray(50) = 0.15528041F
      SingleArray(51) = 0.15049260F
      SingleArray(52) = 0.14433087F
      SingleArray(53) = 0.13534272F
      SingleArray(54) = 0.13430594F
      SingleArray(55) = 0.12459384F
      SingleArray(56) = 0.12518336F
      SingleArray(57) = 0.13142858F
      SingleArray(58) = 0.12226212F
      SingleArray(59) = 0.105666995F
      SingleArray(60) = 9.2463409999999993E-2F
      SingleArray(61) = 8.5097110000000002E-2F
      SingleArray(62) = 8.0938816000000005E-2F
      SingleArray(63) = 7.8031779999999999E-2F
      SingleArray(64) = 7.4990679999999996E-2F
      SingleArray(65) = 7.2872504999999999E-2F
      SingleArray(66) = 7.1386755000000000E-02F
      SingleArray(67) = 6.9376009999999997E-02F
      SingleArray(68) = 6.7233660000000003E-02F
      SingleArray(69) = 6.5751046000000002E-02F
      SingleArray(70) = 6.4857090000000006E-02F
      SingleArray(71) = 6.289741E-2F
      SingleArray(72) = 6.27958500000000E-02F
      SingleArray(73) = 6.31248000000000E-02F
      SingleArray(74) = 6.06465200000000E-02F
      ' Indices 75 to 79 all hold 0.060480714, so the table ends on a flat run of five equal
      ' values.
      SingleArray(75) = 6.04807140000000E-02F
      SingleArray(76) = 6.04807140000000E-02F
      SingleArray(77) = 6.04807140000000E-02F
      SingleArray(78) = 6.04807140000000E-02F
      SingleArray(79) = 6.04807140000000E-02F


      ' The 385 start pairs with the 80-entry table. Using 380 here, as GenerateHPS does, would
      ' break the 5-per-entry ratio unless an entry were added at the front.
      ConvertSingleSPDtoPointF(SingleArray, 385, 780)
      CalculateCIEColor()

   End Sub
   ''' <summary>
   ''' Builds 81 values that climb from 0.033467367 to exactly 1 at the last index. That last entry
   ''' is the only one equal to 1 and the largest in the table. Two dips break the climb, one around
   ''' indices 38 to 42 and one around 71 to 74.
   ''' </summary>
   Private Sub GenerateNEODIMIUMIncandescent()
      mMeasurementDateTime = Now
      mExposureTime = 100
      ' Has 81 entries, the same length as GenerateHPS and paired with the same 380 to 780 span.
      Dim SingleArray(80) As Single
      SingleArray(0) = 0.033467367F
      SingleArray(1) = 3.671070000000000E-02F
      SingleArray(2) = 4.102802600000000E-02F
      SingleArray(3) = 4.5547340000000E-02F
      SingleArray(4) = 5.062266400000000E-02F
      SingleArray(5) = 5.6234982000000E-02F
      SingleArray(6) = 6.222384000000000E-02F
      SingleArray(7) = 6.838082500000000E-02F
      SingleArray(8) = 7.449145000000000E-02F
      SingleArray(9) = 8.123843000000000E-02F
      SingleArray(10) = 0.08345404F
      SingleArray(11) = 0.0945676100F
      SingleArray(12) = 0.1045297600F
      SingleArray(13) = 0.1138775300F
      SingleArray(14) = 0.121687844F
      SingleArray(15) = 0.1292710F
      SingleArray(16) = 0.137119130F
      SingleArray(17) = 1.467502400000000E-01F
      SingleArray(18) = 1.544362800000000E-01F
      SingleArray(19) = 1.632724000000000E-01F
      SingleArray(20) = 1.763339300000000E-01F
      SingleArray(21) = 1.929622100000000E-01F
      SingleArray(22) = 2.071824000000000E-01F
      SingleArray(23) = 2.172215400000000E-01F
      SingleArray(24) = 2.241001100000000E-01F
      SingleArray(25) = 2.295670400000000E-01F
      SingleArray(26) = 2.253861900000000E-01F
      SingleArray(27) = 2.300856400000000E-01F
      SingleArray(28) = 2.481180300000000E-01F
      SingleArray(29) = 2.314553900000000E-01F
      SingleArray(30) = 2.361240700000000E-01F
      SingleArray(31) = 2.746820200000000E-01F
      SingleArray(32) = 3.230977400000000E-01F
      SingleArray(33) = 0.3534813200F
      SingleArray(34) = 0.3718775200F
      SingleArray(35) = 0.3863895800F
      SingleArray(36) = 0.3984217300F
      SingleArray(37) = 0.3904282700F
      SingleArray(38) = 0.2329025700F
      SingleArray(39) = 0.1814030100F
      SingleArray(40) = 0.2087447200F
      ' The lowest point of the first dip is 0.13969317, between 0.20874472 at index 40 and
      ' 0.20559937 at index 42.
      SingleArray(41) = 0.1396931700F
      SingleArray(42) = 0.2055993700F
      SingleArray(43) = 0.29765302F
      SingleArray(44) = 0.39103705F
      SingleArray(45) = 0.46631467F
      SingleArray(46) = 0.5127735F
      SingleArray(47) = 0.5745017F
      SingleArray(48) = 0.6024882F
      SingleArray(49) = 0.61645615F
      SingleArray(50) = 0.6332087F
      SingleArray(51) = 0.65312016F
      SingleArray(52) = 0.6725252F
      SingleArray(53) = 0.69016623F
      SingleArray(54) = 0.7070018F
      SingleArray(55) = 0.7238974F
      SingleArray(56) = 0.7391743F
      SingleArray(57) = 0.7522954F
      SingleArray(58) = 0.76157314F
      SingleArray(59) = 0.76946855F
      SingleArray(60) = 0.7712911F
      SingleArray(61) = 0.7711433F
      SingleArray(62) = 0.80199850F
      SingleArray(63) = 0.83298110F
      SingleArray(64) = 0.8569011F
      SingleArray(65) = 0.87506420F
      SingleArray(66) = 0.89083560F
      SingleArray(67) = 0.902645770F
      SingleArray(68) = 0.9086626F
      SingleArray(69) = 0.909020070F
      SingleArray(70) = 0.8761935F
      SingleArray(71) = 0.71267840F
      ' The lowest point of the second dip is 0.5643331, after the run that rose to about 0.909 at
      ' index 69.
      SingleArray(72) = 0.56433310F
      SingleArray(73) = 0.5915965F
      SingleArray(74) = 0.591575F
      SingleArray(75) = 0.6939062F
      SingleArray(76) = 0.81462860F
      SingleArray(77) = 0.89999330F
      SingleArray(78) = 0.962271870F
      SingleArray(79) = 0.99665260F
      ' The table ends on its maximum, so every other entry is a fraction of this last one.
      SingleArray(80) = 1
      ' Uses the same span and length as GenerateHPS, so index k of one table is passed in the
      ' same position as index k of the other.
      ConvertSingleSPDtoPointF(SingleArray, 380, 780)
      CalculateCIEColor()
   End Sub

   ''' <summary>
   ''' The smallest table here: three values with only the middle one non-zero, passed over the
   ''' narrow 589 to 591 span.
   ''' </summary>
   Private Sub GenerateLPS()
      mMeasurementDateTime = Now
      mExposureTime = 100
      ' An upper bound of 2 gives three entries. With 589 to 591, the width of 2 over 2 gaps gives
      ' 1 per entry, the only generator whose ratio is 1 instead of 5.
      Dim SingleArray(2) As Single
      ' Zeros on both ends leave a single raised value at index 1, in the middle of the array.
      SingleArray(0) = 0.0F
      SingleArray(1) = 1.0F
      SingleArray(2) = 0.0F
      ' Adding entries or widening this span changes the per-entry ratio away from 1, so the
      ' length and both ends have to change together.
      ConvertSingleSPDtoPointF(SingleArray, 589, 591)
      ' Closes with the same call as the other generators, made after the conversion.
      CalculateCIEColor()
   End Sub

   ''' <summary>
   ''' Builds 58 values with three local maxima: 0.6711247 at index 13, 1.0000169 at index 30 and
   ''' 1.9603362 at index 43. The third is the largest and about three times the first. Values fall
   ''' to the order of 1E-06 at both ends.
   ''' </summary>
   Private Sub GenerateLED3_457_540_605()

      mMeasurementDateTime = Now
      mExposureTime = 100
      ' An upper bound of 57 gives 58 entries, and the 390 to 675 span passed below keeps 285 = 5
      ' × 57.
      Dim SingleArray(57) As Single

      SingleArray(0) = 3.1016227000000000E-06F
      SingleArray(1) = 1.5555675000000000E-05F
      SingleArray(2) = 6.8849690000000000E-05F
      SingleArray(3) = 2.6892324000000001E-04F
      SingleArray(4) = 9.2697490000000000E-04F
      SingleArray(5) = 2.8198175000000001E-03F
      SingleArray(6) = 7.5698700000000000E-03F
      SingleArray(7) = 1.7934887000000001E-02F
      SingleArray(8) = 3.7545190000000000E-02F
      SingleArray(9) = 7.0272590000000002E-02F
      SingleArray(10) = 1.2516166E-01F
      SingleArray(11) = 2.3855792000000001E-01F
      SingleArray(12) = 4.5674685000000000E-01F
      SingleArray(13) = 6.7112470000000005E-01F
      SingleArray(14) = 6.4169540000000000E-01F
      SingleArray(15) = 4.0680158000000000E-01F
      SingleArray(16) = 2.0959400E-01F
      SingleArray(17) = 1.1433206E-01F
      SingleArray(18) = 6.8544940000000000E-02F
      SingleArray(19) = 4.4268230000000002E-02F
      ' The low point between the first and second maxima is 0.03597043, after which values climb
      ' toward index 30.
      SingleArray(20) = 3.5970430000000001E-02F
      SingleArray(21) = 4.1417350000000001E-02F
      SingleArray(22) = 5.8709700000000003E-02F
      SingleArray(23) = 8.6927995000000006E-02F
      SingleArray(24) = 1.2732528E-01F
      SingleArray(25) = 1.8720089000000001E-01F
      SingleArray(26) = 2.8598353000000000E-01F
      SingleArray(27) = 4.5060575E-01F
      SingleArray(28) = 6.8078290000000004E-01F
      SingleArray(29) = 9.0442115000000001E-01F
      SingleArray(30) = 1.0000169000000000
      SingleArray(31) = 9.0449850000000000E-01F
      SingleArray(32) = 6.8112105000000001E-01F
      SingleArray(33) = 4.5186292999999997E-01F
      SingleArray(34) = 2.9010183000000000E-01F
      SingleArray(35) = 1.9909889999999999E-01F
      SingleArray(36) = 1.5763326000000001E-01F
      ' The low point between the second and third maxima is 0.1549795 at index 37.
      SingleArray(37) = 0.15497950
      SingleArray(38) = 0.19371430
      SingleArray(39) = 0.2839491
      SingleArray(40) = 0.4708319
      SingleArray(41) = 0.89352614
      SingleArray(42) = 1.5736605
      SingleArray(43) = 1.9603362
      SingleArray(44) = 1.5689954
      SingleArray(45) = 0.88260406
      SingleArray(46) = 0.4503778
      SingleArray(47) = 0.2489161
      SingleArray(48) = 0.13732573
      SingleArray(49) = 0.06879722
      SingleArray(50) = 0.030519793
      SingleArray(51) = 0.011951256
      SingleArray(52) = 0.0041301744
      SingleArray(53) = 0.0012596231
      SingleArray(54) = 0.0003390232
      SingleArray(55) = 8.052577E-05
      SingleArray(56) = 1.6879436E-05
      SingleArray(57) = 3.1224854E-06

      ' The length sets the 675 end: with 58 entries starting at 390, any other end would break
      ' the 5-per-entry ratio.
      ConvertSingleSPDtoPointF(SingleArray, 390, 675)
      CalculateCIEColor()
   End Sub

   ''' <summary>
   ''' Builds 57 values with maxima at index 14 (0.95609635), index 28 (0.99940515) and index 42
   ''' (1.9510279). The first two are close in height, and the third is about twice as large.
   ''' </summary>
   Private Sub GenerateLED3_473_545_616()

      mMeasurementDateTime = Now
      mExposureTime = 100
      ' An upper bound of 56 gives 57 entries. Starting at 405 rather than 390 keeps 280 = 5 × 56
      ' for the 405 to 685 span.
      Dim SingleArray(56) As Single

      SingleArray(0) = 2.2962472000000000E-06F
      SingleArray(1) = 1.2061901500000000E-05F
      SingleArray(2) = 5.5914934000000000E-05F
      SingleArray(3) = 2.2874653000000000E-04F
      SingleArray(4) = 8.2583990000000004E-04F
      SingleArray(5) = 2.6311900000000000E-03F
      SingleArray(6) = 7.3981746000000003E-03F
      SingleArray(7) = 1.8357900000000000E-02F
      SingleArray(8) = 4.0219292000000001E-02F
      SingleArray(9) = 7.8214710000000000E-02F
      SingleArray(10) = 1.4008752000000000E-01F
      SingleArray(11) = 2.5800505000000001E-01F
      SingleArray(12) = 5.0696590000000001E-01F
      SingleArray(13) = 8.4612170000000003E-01F
      SingleArray(14) = 9.5609635000000000E-01F
      SingleArray(15) = 6.9776490000000001E-01F
      SingleArray(16) = 3.7867230000000001E-01F
      SingleArray(17) = 2.0465052E-01F
      SingleArray(18) = 1.2930062E-01F
      SingleArray(19) = 9.4919390000000001E-02F
      ' The low point between the first and second maxima is 0.086869955 at index 20.
      SingleArray(20) = 8.6869955000000000E-02F
      SingleArray(21) = 1.0116457E-01F
      SingleArray(22) = 1.3555045E-01F
      SingleArray(23) = 1.9457676E-01F
      SingleArray(24) = 2.9642802E-01F
      SingleArray(25) = 4.6644650000000001E-01F
      SingleArray(26) = 6.9962000000000000E-01F
      SingleArray(27) = 9.1775255999999996E-01F
      SingleArray(28) = 9.9940515000000004E-01F
      SingleArray(29) = 8.9031700000000000E-01F
      SingleArray(30) = 6.6201780000000001E-01F
      SingleArray(31) = 4.3553466000000002E-01F
      SingleArray(32) = 2.7725820000000002E-01F
      SingleArray(33) = 1.8450324000000000E-01F
      SingleArray(34) = 1.3244522000000001E-01F
      ' The low point between the second and third maxima is 0.107369445 at index 35.
      SingleArray(35) = 0.107369445F
      SingleArray(36) = 1.1017807E-01F
      SingleArray(37) = 1.4887585E-01F
      SingleArray(38) = 2.3318695E-01F
      SingleArray(39) = 0.3917043
      SingleArray(40) = 0.73792136
      SingleArray(41) = 1.3841945
      SingleArray(42) = 1.9510279
      SingleArray(43) = 1.7794980
      SingleArray(44) = 1.08871870
      SingleArray(45) = 0.55506355F
      SingleArray(46) = 0.2996144
      SingleArray(47) = 1.6768350E-01F
      SingleArray(48) = 8.6859220000000001E-02F
      SingleArray(49) = 0.03997504
      SingleArray(50) = 0.016244652F
      SingleArray(51) = 0.0058258274F
      SingleArray(52) = 0.0018438236
      SingleArray(53) = 0.00051498547F
      SingleArray(54) = 0.00012693586F
      SingleArray(55) = 0.000027611335F
      SingleArray(56) = 0.0000053003465F

      ' Uses the same 405 to 685 span as GenerateLED3_Yellow, whose entries from index 41 onward
      ' nearly match this table's.
      ConvertSingleSPDtoPointF(SingleArray, 405, 685)
      CalculateCIEColor()

   End Sub

   ''' <summary>
   ''' Builds 59 values with maxima at index 14 (0.9493997), index 30 (0.9984827) and index 44
   ''' (1.4894514). The third is the largest.
   ''' </summary>
   Private Sub GenerateLED3_465_546_614()

      mMeasurementDateTime = Now
      mExposureTime = 100
      ' An upper bound of 58 gives 59 entries, matched by 290 = 5 × 58 for the 395 to 685 span.
      Dim SingleArray(58) As Single

      SingleArray(0) = 1.4355811000000000E-06F
      SingleArray(1) = 7.7902810000000000E-06F
      SingleArray(2) = 3.7307127000000002E-05F
      SingleArray(3) = 1.5766808000000001E-04F
      SingleArray(4) = 5.8804295000000002E-04F
      SingleArray(5) = 1.9354754000000001E-03F
      SingleArray(6) = 5.6218570000000004E-03F
      SingleArray(7) = 1.4410835000000001E-02F
      SingleArray(8) = 3.2606408000000001E-02F
      SingleArray(9) = 6.5311629999999995E-02F
      SingleArray(10) = 0.118605204F
      SingleArray(11) = 0.2141526F
      SingleArray(12) = 4.1911170E-01F
      SingleArray(13) = 7.5040960E-01F
      SingleArray(14) = 9.4939970E-01F
      SingleArray(15) = 7.7078310E-01F
      SingleArray(16) = 4.3794470E-01F
      SingleArray(17) = 2.2539103000000000E-01F
      SingleArray(18) = 1.2842175000000000E-01F
      SingleArray(19) = 7.8613290000000000E-02F
      SingleArray(20) = 5.3489067000000002E-02F
      ' The low point between the first two maxima is 0.04824259 at index 21.
      SingleArray(21) = 4.8242590000000002E-02F
      SingleArray(22) = 5.9381610000000003E-02F
      SingleArray(23) = 8.4111360000000006E-02F
      SingleArray(24) = 1.2197284000000000E-01F
      SingleArray(25) = 1.7842926000000000E-01F
      SingleArray(26) = 2.7089410000000000E-01F
      SingleArray(27) = 4.2641658000000000E-01F
      SingleArray(28) = 6.5078527000000004E-01F
      SingleArray(29) = 8.8155910000000003E-01F
      SingleArray(30) = 9.9848270000000005E-01F
      SingleArray(31) = 9.2530125000000000E-01F
      SingleArray(32) = 7.1083647000000000E-01F
      SingleArray(33) = 4.7618324E-01F
      SingleArray(34) = 3.0321845000000001E-01F
      SingleArray(35) = 2.0020619000000000E-01F
      SingleArray(36) = 0.14343315F
      ' The low point between the second and third maxima is 0.11633883 at index 37, just under
      ' the 0.11692489 that follows it.
      SingleArray(37) = 0.11633883F
      SingleArray(38) = 0.11692489F
      SingleArray(39) = 1.5023786E-01F
      SingleArray(40) = 2.2536269000000001E-01F
      SingleArray(41) = 3.8322800000000000E-01F
      SingleArray(42) = 7.3528650000000000E-01F
      SingleArray(43) = 1.2586014000000001F
      SingleArray(44) = 1.4894514000000001F
      SingleArray(45) = 1.1333180000000001F
      SingleArray(46) = 0.62041240000000001F
      SingleArray(47) = 3.1846324000000001E-01F
      SingleArray(48) = 1.7724651000000001E-01F
      SingleArray(49) = 9.6979834000000005E-02F
      SingleArray(50) = 0.04790859F
      SingleArray(51) = 2.0939115000000000E-02F
      SingleArray(52) = 8.0777649999999993E-03F
      SingleArray(53) = 0.0027500670F
      SingleArray(54) = 0.00082624884F
      SingleArray(55) = 0.00021907527F
      SingleArray(56) = 0.000051261417F
      SingleArray(57) = 0.000010585293F
      SingleArray(58) = 0.0000019289937000000001F

      ' 395 rather than 390 pairs with 59 entries: the first entry goes with 395 and the last,
      ' index 58, with 685.
      ConvertSingleSPDtoPointF(SingleArray, 395, 685)
      CalculateCIEColor()

   End Sub

   ''' <summary>
   ''' Builds 62 values with maxima at index 13 (0.5705517), index 31 (0.9838705) and index 47
   ''' (1.7116057). The first and last entries are of the order of 1E-06.
   ''' </summary>
   Private Sub GenerateLED3_455_547_623()

      mMeasurementDateTime = Now
      mExposureTime = 100
      ' An upper bound of 61 gives 62 entries, and 305 = 5 × 61 for the 390 to 695 span.
      Dim SingleArray(61) As Single

      SingleArray(0) = 0.00000491946F
      SingleArray(1) = 2.346943E-05F
      SingleArray(2) = 9.881E-05F
      SingleArray(3) = 0.0003671237F
      SingleArray(4) = 0.0012037524F
      SingleArray(5) = 0.0034831741F
      SingleArray(6) = 0.0088946820F
      SingleArray(7) = 0.0200492400F
      SingleArray(8) = 0.0400167800F
      SingleArray(9) = 0.0725244500F
      SingleArray(10) = 0.1312010600F
      SingleArray(11) = 0.2570834000F
      SingleArray(12) = 0.4569319000F
      SingleArray(13) = 0.5705517000F
      SingleArray(14) = 0.4569965000F
      SingleArray(15) = 0.2572699800F
      SingleArray(16) = 0.1316591000F
      SingleArray(17) = 0.0735745300F
      SingleArray(18) = 0.0422903000F
      SingleArray(19) = 0.0247046370F
      ' The low point between the first two maxima is 0.017911969 at index 20.
      SingleArray(20) = 0.0179119690F
      SingleArray(21) = 0.0200054660F
      SingleArray(22) = 0.0298438430F
      SingleArray(23) = 0.0473569000F
      SingleArray(24) = 0.0732536000F
      SingleArray(25) = 0.1091225450F
      SingleArray(26) = 0.1599058500F
      SingleArray(27) = 0.2399867500F
      SingleArray(28) = 0.3756330300F
      SingleArray(29) = 0.5836006000F
      SingleArray(30) = 0.8234604000F
      SingleArray(31) = 0.9838705000F
      SingleArray(32) = 0.9641705000F
      SingleArray(33) = 0.7776478000F
      SingleArray(34) = 0.5370034000F
      SingleArray(35) = 0.3428897600F
      SingleArray(36) = 0.2209973000F
      SingleArray(37) = 0.1499165100F
      SingleArray(38) = 0.1067854000F
      SingleArray(39) = 0.08322312
      ' The low point between the second and third maxima is 0.08162029 at index 40.
      SingleArray(40) = 0.0816202900F
      SingleArray(41) = 0.1091680800F
      SingleArray(42) = 0.1739360800F
      SingleArray(43) = 0.2917297000F
      SingleArray(44) = 0.5348841000F
      SingleArray(45) = 1.0377380F
      SingleArray(46) = 1.6366466F
      SingleArray(47) = 1.7116057F
      SingleArray(48) = 1.1648451F
      SingleArray(49) = 0.608392F
      SingleArray(50) = 0.31919587F
      SingleArray(51) = 0.17921223F
      SingleArray(52) = 0.09574873
      SingleArray(53) = 0.045737833
      SingleArray(54) = 0.019304754
      SingleArray(55) = 0.0071911140
      SingleArray(56) = 0.0023639745
      SingleArray(57) = 0.00068580854
      SingleArray(58) = 0.00017558057
      SingleArray(59) = 0.000039670107
      SingleArray(60) = 0.000007909766
      SingleArray(61) = 0.0000013918014



      ' Uses the same span and length as GenerateLED4_461_526_576_624, so the two tables line up
      ' index by index.
      ConvertSingleSPDtoPointF(SingleArray, 390, 695)
      CalculateCIEColor()

   End Sub

   ''' <summary>
   ''' Builds 57 values with maxima at index 14 (0.574846), index 28 (1.1822953) and index 42
   ''' (1.9512762). From index 41 to 56, its entries differ from those of GenerateLED3_473_545_616
   ''' only in the fourth or a later significant digit. Its first maximum is lower and its second
   ''' higher than in that table.
   ''' </summary>
   Private Sub GenerateLED3_Yellow()

      mMeasurementDateTime = Now
      mExposureTime = 100
      ' An upper bound of 56 gives 57 entries, the same length as GenerateLED3_473_545_616.
      Dim SingleArray(56) As Single

      SingleArray(0) = 0.0000013785397F
      SingleArray(1) = 0.0000072412467F
      SingleArray(2) = 0.000033567892F
      SingleArray(3) = 0.00013732539F
      SingleArray(4) = 0.00049578530F
      SingleArray(5) = 0.0015796223F
      SingleArray(6) = 0.0044415180F
      SingleArray(7) = 0.0110214730F
      SingleArray(8) = 0.0241472600F
      SingleArray(9) = 0.0469624800F
      SingleArray(10) = 0.0841220100F
      SingleArray(11) = 0.1549514800F
      SingleArray(12) = 0.3045070200F
      SingleArray(13) = 0.5083361000F
      SingleArray(14) = 0.5748460000F
      SingleArray(15) = 0.4207534200F
      SingleArray(16) = 0.2310645700F
      SingleArray(17) = 0.1299151000F
      SingleArray(18) = 0.0902207200F
      ' The low point between the first two maxima is 0.07825499 at index 19.
      SingleArray(19) = 0.0782549900F
      SingleArray(20) = 0.0861715100F
      SingleArray(21) = 0.112522730F
      SingleArray(22) = 0.1576335900F
      SingleArray(23) = 0.2292700300F
      SingleArray(24) = 0.3504034300F
      SingleArray(25) = 0.5517353400F
      SingleArray(26) = 0.8276341000F
      SingleArray(27) = 1.0856979F
      SingleArray(28) = 1.1822953F
      SingleArray(29) = 1.0532430F
      SingleArray(30) = 0.7831575000F
      SingleArray(31) = 0.5151958000F
      SingleArray(32) = 0.3278356000F
      SingleArray(33) = 0.21772005F
      SingleArray(34) = 0.1550393000F
      SingleArray(35) = 0.1226630900F
      ' The low point between the second and third maxima is 0.12015525 at index 36.
      SingleArray(36) = 0.1201552500F
      SingleArray(37) = 0.1550638400F
      SingleArray(38) = 0.2368211400F
      SingleArray(39) = 0.3937236400F
      SingleArray(40) = 0.7389828000F
      SingleArray(41) = 1.3847222000F
      SingleArray(42) = 1.9512762000F
      SingleArray(43) = 1.7796084000F
      SingleArray(44) = 1.0887651000F
      SingleArray(45) = 0.5550820000F
      SingleArray(46) = 0.2996213700F
      SingleArray(47) = 0.167685990F
      SingleArray(48) = 0.0868600500F
      SingleArray(49) = 0.0399753040F
      SingleArray(50) = 0.0162447320F
      SingleArray(51) = 0.0058258500F
      SingleArray(52) = 0.0018438298F
      SingleArray(53) = 0.00051498704F
      SingleArray(54) = 0.00012693624F
      SingleArray(55) = 0.000027611422F
      SingleArray(56) = 0.0000053003654F

      ' The span 405 to 685 with 57 entries keeps 280 = 5 × 56.
      ConvertSingleSPDtoPointF(SingleArray, 405, 685)
      CalculateCIEColor()

   End Sub

   ''' <summary>
   ''' Builds 62 values with four maxima: index 14 (0.9015268), index 27 (0.9938042), index 37
   ''' (1.4215623) and index 47 (2.2763066). Each maximum is higher than the one before it.
   ''' </summary>
   Private Sub GenerateLED4_461_526_576_624()

      mMeasurementDateTime = Now
      mExposureTime = 100
      ' An upper bound of 61 gives 62 entries, and 390 to 695 keeps 305 = 5 × 61.
      Dim SingleArray(61) As Single

      SingleArray(0) = 1.09241490000000000E-06F
      SingleArray(1) = 6.02295180000000000E-06F
      SingleArray(2) = 2.93060040000000000E-05F
      SingleArray(3) = 1.25841950000000000E-04F
      SingleArray(4) = 4.76885470000000000E-04F
      SingleArray(5) = 1.59485920000000000E-03F
      SingleArray(6) = 4.70707840000000000E-03F
      SingleArray(7) = 0.0122604550F
      SingleArray(8) = 0.0281872750F
      SingleArray(9) = 0.0573233250F
      SingleArray(10) = 0.1050910800F
      SingleArray(11) = 0.1885158000F
      SingleArray(12) = 0.3664359000F
      SingleArray(13) = 0.6747520000F
      SingleArray(14) = 0.9015268000F
      SingleArray(15) = 0.7764380600F
      SingleArray(16) = 0.4624165000F
      SingleArray(17) = 0.2481247500F
      SingleArray(18) = 0.1565677700F
      SingleArray(19) = 0.1201464300F
      ' The low point between the first two maxima is 0.113230236 at index 20.
      SingleArray(20) = 0.1132302360F
      SingleArray(21) = 0.1312440000F
      SingleArray(22) = 0.1752511400F
      SingleArray(23) = 0.257144030F
      SingleArray(24) = 0.4010424000F
      SingleArray(25) = 0.6172340500F
      SingleArray(26) = 0.8537470700F
      SingleArray(27) = 0.9938042000F
      SingleArray(28) = 0.9486055400F
      SingleArray(29) = 0.7514144000F
      SingleArray(30) = 0.5239920000F
      SingleArray(31) = 0.3638445400F
      ' The low point between the second and third maxima is 0.29435864 at index 32.
      SingleArray(32) = 0.29435864F
      SingleArray(33) = 0.2992074F
      SingleArray(34) = 0.3798050300F
      SingleArray(35) = 0.6135721000F
      SingleArray(36) = 1.0635791F
      SingleArray(37) = 1.4215623F
      SingleArray(38) = 1.2456566F
      SingleArray(39) = 0.7545829000F
      SingleArray(40) = 0.41663320F
      SingleArray(41) = 0.2946881400F
      ' The low point between the third and fourth maxima is 0.29126772 at index 42.
      SingleArray(42) = 0.2912677200F
      SingleArray(43) = 0.37725505F
      SingleArray(44) = 0.6105220000F
      SingleArray(45) = 1.1586666000F
      SingleArray(46) = 1.9585212F
      SingleArray(47) = 2.27630660F
      SingleArray(48) = 1.7027043F
      SingleArray(49) = 0.92430216F
      SingleArray(50) = 0.47571877F
      SingleArray(51) = 0.26531762F
      SingleArray(52) = 0.1447206300F
      SingleArray(53) = 0.0711464960F
      SingleArray(54) = 0.0309366620F
      SingleArray(55) = 0.0118732020F
      SingleArray(56) = 0.004021405F
      SingleArray(57) = 0.0012019903F
      SingleArray(58) = 0.00031705698F
      SingleArray(59) = 7.380519E-05F
      SingleArray(60) = 0.000015161761F
      SingleArray(61) = 2.748689E-06F


      ' Uses the same span and length as GenerateLED3_455_547_623.
      ConvertSingleSPDtoPointF(SingleArray, 390, 695)
      CalculateCIEColor()

   End Sub

   ''' <summary>
   ''' Builds 65 values with four maxima at index 13 (0.7108377), index 26 (0.9899998), index 39
   ''' (1.7792869) and index 49 (2.2092876). The last is the largest.
   ''' </summary>
   Private Sub GenerateLED4_447_512_573_627()

      mMeasurementDateTime = Now
      mExposureTime = 100
      ' An upper bound of 64 gives 65 entries, more than any other generator whose name starts
      ' with GenerateLED. The 380 to 700 span keeps 320 = 5 × 64.
      Dim SingleArray(64) As Single


      SingleArray(0) = 0.0000034708853000000001F
      SingleArray(1) = 0.000017322778F
      SingleArray(2) = 0.0000762995799999999980F
      SingleArray(3) = 0.00029658587F
      SingleArray(4) = 0.0010174230F
      SingleArray(5) = 0.0030801822F
      SingleArray(6) = 0.0082296170F
      SingleArray(7) = 0.0194066350F
      SingleArray(8) = 0.0404442850F
      SingleArray(9) = 0.0754508800F
      SingleArray(10) = 0.1345142300F
      SingleArray(11) = 0.2573666300F
      SingleArray(12) = 0.4904398F
      SingleArray(13) = 0.7108377F
      SingleArray(14) = 0.6704591F
      SingleArray(15) = 0.425481300F
      SingleArray(16) = 0.2300455900F
      SingleArray(17) = 0.144059540F
      SingleArray(18) = 0.1128724960F
      ' The low point between the first two maxima is 0.10916777 at index 19.
      SingleArray(19) = 0.1091677700F
      SingleArray(20) = 0.1282036300F
      SingleArray(21) = 0.1716076900F
      SingleArray(22) = 0.25123158F
      SingleArray(23) = 0.3912637500F
      SingleArray(24) = 0.6041236000F
      SingleArray(25) = 0.8420778500F
      SingleArray(26) = 0.9899998000F
      SingleArray(27) = 0.9537807000F
      SingleArray(28) = 0.7580812600F
      SingleArray(29) = 0.5198871000F
      SingleArray(30) = 0.3362122200F
      SingleArray(31) = 0.2305410400F
      ' The low point between the second and third maxima is 0.18611227 at index 32.
      SingleArray(32) = 0.186112270F
      SingleArray(33) = 0.1888163500F
      SingleArray(34) = 0.2377786600F
      SingleArray(35) = 0.3490698600F
      SingleArray(36) = 0.6040289400F
      SingleArray(37) = 1.1397057F
      SingleArray(38) = 1.7495476F
      SingleArray(39) = 1.7792869F
      SingleArray(40) = 1.1864822F
      SingleArray(41) = 0.6230702F
      SingleArray(42) = 0.34860235F
      SingleArray(43) = 0.24075422F
      ' The low point between the third and fourth maxima is 0.22005214 at index 44.
      SingleArray(44) = 0.22005214F
      SingleArray(45) = 0.2769701F
      SingleArray(46) = 0.43093103F
      SingleArray(47) = 0.791785F
      SingleArray(48) = 1.5048761F
      SingleArray(49) = 2.2092876F
      SingleArray(50) = 2.1125014F
      SingleArray(51) = 1.338131F
      SingleArray(52) = 0.68582535F
      SingleArray(53) = 0.36661315F
      SingleArray(54) = 0.20570563F
      SingleArray(55) = 0.10775083F
      SingleArray(56) = 0.05023517F
      SingleArray(57) = 0.020683274F
      SingleArray(58) = 0.0075155227F
      SingleArray(59) = 0.0024099762F
      SingleArray(60) = 0.00068199233F
      SingleArray(61) = 0.00017031757F
      SingleArray(62) = 0.000037536396F
      SingleArray(63) = 0.0000073006063F
      SingleArray(64) = 0.000001253079F


      ' The ends are written as Single literals, unlike the integer ends in most other calls.
      ' Their values still keep the 5-per-entry ratio.
      ConvertSingleSPDtoPointF(SingleArray, 380F, 700F)
      CalculateCIEColor()

   End Sub
   ''' <summary>
   ''' Four-colour LED table of 63 values passed with the 390 to 700 range. Its four maxima are at
   ''' indices 13, 23, 35 and 47. The largest is 2.7307472 at index 47.
   ''' </summary>
   Private Sub GenerateLED4_NoYellow()

      ' The restamp happens before the table is built, as in every generator.
      mMeasurementDateTime = Now
      mExposureTime = 100
      ' An upper bound of 62 gives 63 values, which go to ConvertSingleSPDtoPointF together with
      ' 390 and 700.
      Dim SingleArray(62) As Single


      SingleArray(0) = 0.000005008305F
      SingleArray(1) = 0.000023716070F
      SingleArray(2) = 0.0000994095199999999850F
      SingleArray(3) = 0.00036840668F
      SingleArray(4) = 0.0012063431F
      SingleArray(5) = 0.0034892168F
      SingleArray(6) = 0.0089138210F
      SingleArray(7) = 0.0201192200F
      SingleArray(8) = 0.0402570180F
      SingleArray(9) = 0.0732335600F
      SingleArray(10) = 0.1329268800F
      SingleArray(11) = 0.2605953500F
      SingleArray(12) = 0.4638844F
      SingleArray(13) = 0.5855024F
      SingleArray(14) = 0.4874605500F
      SingleArray(15) = 0.3109198500F
      SingleArray(16) = 0.2160752300F
      ' The low point between the first two maxima is 0.19891192 at index 17.
      SingleArray(17) = 0.1989119200F
      SingleArray(18) = 0.2267627700F
      SingleArray(19) = 0.3058194500F
      SingleArray(20) = 0.4594090300F
      SingleArray(21) = 0.6842331F
      SingleArray(22) = 0.9056259F
      SingleArray(23) = 1.0004411F
      SingleArray(24) = 0.9048428F
      SingleArray(25) = 0.6820202500F
      SingleArray(26) = 0.4545920500F
      SingleArray(27) = 0.29750028F
      SingleArray(28) = 0.2165855F
      ' The low point between the second and third maxima is 0.19346952 at index 29.
      SingleArray(29) = 0.1934695200F
      SingleArray(30) = 0.2186286000F
      SingleArray(31) = 0.2964418200F
      SingleArray(32) = 0.4693367200F
      SingleArray(33) = 0.8715117600F
      SingleArray(34) = 1.5237207F
      SingleArray(35) = 1.8942662F
      SingleArray(36) = 1.5154713F
      SingleArray(37) = 0.8533178600F
      SingleArray(38) = 0.4386103700F
      SingleArray(39) = 0.2517591400F
      SingleArray(40) = 0.16334546F
      ' The low point between the third and fourth maxima is 0.13937686 at index 41.
      SingleArray(41) = 0.13937686F
      SingleArray(42) = 0.18223736
      SingleArray(43) = 0.2974969

      SingleArray(44) = 0.5133049F
      SingleArray(45) = 0.9719565F
      SingleArray(46) = 1.8588707F
      SingleArray(47) = 2.7307472F
      SingleArray(48) = 2.6102605F

      SingleArray(49) = 1.6528454F
      SingleArray(50) = 0.847073600F
      SingleArray(51) = 0.45286298F

      SingleArray(52) = 0.254095700F
      SingleArray(53) = 0.13308194F
      SingleArray(54) = 0.06203602280F
      SingleArray(55) = 0.02553829400F
      SingleArray(56) = 0.00927829657F
      SingleArray(57) = 0.00297480332F
      SingleArray(58) = 0.000841708043F
      SingleArray(59) = 0.000210173472F
      SingleArray(60) = 4.631349E-05F
      SingleArray(61) = 9.00638E-06F
      SingleArray(62) = 0.0000015456326


      ' The span 390 to 700 gives 310 = 5 × 62, the same ratio as every other generator except
      ' GenerateLPS.
      ConvertSingleSPDtoPointF(SingleArray, 390F, 700F)
      ' The last step, as in each generator, runs after the conversion has taken the new table.
      CalculateCIEColor()

   End Sub
#End Region


End Class
