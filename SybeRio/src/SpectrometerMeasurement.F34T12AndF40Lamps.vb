' Builds fixed, hand-entered spectra for a set of lamp types so that a SpectrometerMeasurement can
' be filled without reading an instrument. Each private Generate method stamps
' mMeasurementDateTime and mExposureTime, then fills a local Single array of relative values whose
' largest entry is exactly 1. It passes that array, with a start and an end bound, to
' ConvertSingleSPDtoPointF and then calls CalculateCIEColor. Every generator keeps that order, so
' the conversion always runs before the colour calculation. The generators share no state beyond
' those class fields, and calling another one overwrites the same two fields.
Imports System.Math

Partial Public Class SpectrometerMeasurement

#Region " Lamp Generation Code "

  '*********************************************************************
  '' PRIVATE HAND GENERATE SPD CODE FROM FILE.
  '''  Added call to convert single to pointf.
  '''  
  '*********************************************************************

  Private Sub GenerateF34T12WW_RS_EW() 'F34T12WW/HO/RS/EW 

    ' The timestamp is the local clock at the moment this method runs, not the time the values
    ' below were taken, so two calls give two different times for identical data.
    mMeasurementDateTime = Now
    ' A fixed 100 that is the same in every generator in this region; nothing in the array or the
    ' bounds below depends on it.
    mExposureTime = 100
    ' VB array bounds are inclusive, so 0 To 80 holds 81 entries. With the bounds 380 and 780
    ' passed below, (780 − 380) / (81 − 1) = 5 units separate neighbouring entries when they are
    ' spread evenly.
    Dim xArray(0 To 80) As Single
    ' The values are relative rather than absolute: entry 11 is exactly 1 and every other entry is
    ' smaller, so the array is scaled to its own peak.
    xArray(0) = 0.018348427
    xArray(1) = 0.020839784
    xArray(2) = 0.026323847
    xArray(3) = 0.030659277
    xArray(4) = 0.08585684
    ' Index 5 is a narrow spike, 0.348 against 0.086 and 0.074 on either side; at a step of 5 from
    ' 380 it sits at 405.
    xArray(5) = 0.3480703
    xArray(6) = 0.07384268
    xArray(7) = 0.05104784
    xArray(8) = 0.05735515
    xArray(9) = 0.063004486
    xArray(10) = 0.06609477
    ' The scale peak of 1 sits at index 11, which at a step of 5 from 380 is 380 + 11 × 5 = 435.
    xArray(11) = 1
    xArray(12) = 0.2808759
    xArray(13) = 0.084547795
    xArray(14) = 0.0886661
    xArray(15) = 0.09255092
    xArray(16) = 0.0960558
    xArray(17) = 0.098893255
    xArray(18) = 0.10103835
    xArray(19) = 0.10214114
    xArray(20) = 0.10220156
    xArray(21) = 0.101582155
    xArray(22) = 0.10229124
    xArray(23) = 0.10047127
    xArray(24) = 0.099098936
    xArray(25) = 0.09929013
    xArray(26) = 0.10120421
    xArray(27) = 0.10684123
    xArray(28) = 0.11884008
    xArray(29) = 0.1384844
    xArray(30) = 0.16857609
    xArray(31) = 0.21082842
    xArray(32) = 0.25959295
    ' Index 33 jumps to 0.829 from 0.260 one entry earlier, a second narrow spike at 380 + 33 × 5
    ' = 545.
    xArray(33) = 0.8292232
    xArray(34) = 0.5258526
    xArray(35) = 0.4973029
    xArray(36) = 0.58167106
    xArray(37) = 0.65985686
    xArray(38) = 0.7244036
    xArray(39) = 0.82366794
    xArray(40) = 0.8658776
    xArray(41) = 0.80332357
    xArray(42) = 0.78701246
    xArray(43) = 0.7538492
    xArray(44) = 0.7068119
    xArray(45) = 0.6514878
    xArray(46) = 0.5918101
    xArray(47) = 0.52928424
    xArray(48) = 0.46781525
    xArray(49) = 0.41036946
    xArray(50) = 0.35525236
    xArray(51) = 0.30569658
    xArray(52) = 0.26218557
    xArray(53) = 0.22508043
    xArray(54) = 0.19123708
    xArray(55) = 0.16119175
    xArray(56) = 0.13690455
    xArray(57) = 0.11590503
    xArray(58) = 0.09830475
    xArray(59) = 0.08280245
    xArray(60) = 0.06951114
    xArray(61) = 0.058976278
    xArray(62) = 0.05270227
    xArray(63) = 0.043108817
    xArray(64) = 0.036974385
    xArray(65) = 0.031735245
    xArray(66) = 0.027856037
    xArray(67) = 0.024595466
    xArray(68) = 0.022571156
    xArray(69) = 0.021051979
    xArray(70) = 0.01840968
    xArray(71) = 0.016220754
    xArray(72) = 0.016568545
    xArray(73) = 0.016250022
    xArray(74) = 0.015489242
    xArray(75) = 0.016123043
    xArray(76) = 0.09411654
    xArray(77) = 0.016250022
    xArray(78) = 0.015489242
    xArray(79) = 0.016123043
    xArray(80) = 0.09411654
    ' The array length and the two bounds must agree: 81 entries cover 80 steps of 5 from 380 to
    ' 780. If the Dim above changes without these numbers, or these numbers change without the
    ' Dim, the spacing no longer comes out to a whole 5.
    ConvertSingleSPDtoPointF(xArray, 380, 780)
    ' This runs only after ConvertSingleSPDtoPointF. Moving it above that call would run it before
    ' the conversion has received this lamp's array.
    CalculateCIEColor()

  End Sub


  '*********************************************************************
  '' PRIVATE HAND GENERATE SPD CODE FROM FILE.
  '''  Added call to convert single to pointf.
  '''  
  '*********************************************************************
  Private Sub GenerateF40C50() 'F40/CWX/ES/C50/3000K 

    ' Stamping is identical to the other generators; only the array contents and the bounds differ
    ' from lamp to lamp.
    mMeasurementDateTime = Now
    mExposureTime = 100
    ' 81 entries again, which matches the 380 to 780 span passed at the end.
    Dim xArray(0 To 80) As Single
    xArray(0) = 0.027951844
    xArray(1) = 0.029710917
    xArray(2) = 0.032957062
    xArray(3) = 0.04127577
    xArray(4) = 0.09906179
    xArray(5) = 0.3696541
    xArray(6) = 0.09866016
    xArray(7) = 0.08124668
    xArray(8) = 0.09069943
    xArray(9) = 0.1036282
    xArray(10) = 0.11814533
    ' The peak of 1 is at index 11, as in most lamps here; its neighbours 0.118 and 0.337 show how
    ' narrow it is.
    xArray(11) = 1
    xArray(12) = 0.33724877
    xArray(13) = 0.16727446
    xArray(14) = 0.18414117
    xArray(15) = 0.19898118
    xArray(16) = 0.2170193
    xArray(17) = 0.23126346
    xArray(18) = 0.24265715
    xArray(19) = 0.25480002
    xArray(20) = 0.26714486
    xArray(21) = 0.28089038
    xArray(22) = 0.28997666
    xArray(23) = 0.29168707
    xArray(24) = 0.29254338
    xArray(25) = 0.2936519
    xArray(26) = 0.29423803
    xArray(27) = 0.29522535
    xArray(28) = 0.29518157
    xArray(29) = 0.29352054
    xArray(30) = 0.29383782
    xArray(31) = 0.2958384
    xArray(32) = 0.3074363
    ' Index 33 (0.803) is the second largest entry. Between the spikes, the values from index 13
    ' onward stay between about 0.17 and 0.30, instead of sitting near 0.1 as they do in F34T12WW.
    xArray(33) = 0.80320066
    xArray(34) = 0.41711944
    xArray(35) = 0.2984359
    xArray(36) = 0.2967132
    xArray(37) = 0.29829985
    xArray(38) = 0.3004379
    xArray(39) = 0.36209065
    xArray(40) = 0.3926175
    xArray(41) = 0.32004708
    xArray(42) = 0.32239443
    xArray(43) = 0.32283074
    xArray(44) = 0.32371736
    xArray(45) = 0.32275683
    xArray(46) = 0.38463205
    xArray(47) = 0.36539316
    xArray(48) = 0.32338133
    xArray(49) = 0.31951946
    xArray(50) = 0.31553695
    xArray(51) = 0.3008718
    xArray(52) = 0.29079226
    xArray(53) = 0.28004894
    xArray(54) = 0.27353525
    xArray(55) = 0.26402757
    xArray(56) = 0.24865419
    xArray(57) = 0.23428738
    xArray(58) = 0.22104712
    xArray(59) = 0.20699178
    xArray(60) = 0.19177644
    xArray(61) = 0.18209404
    xArray(62) = 0.17914078
    xArray(63) = 0.15342258
    xArray(64) = 0.13838136
    xArray(65) = 0.13499115
    xArray(66) = 0.12729555
    xArray(67) = 0.1116851
    xArray(68) = 0.0992804
    xArray(69) = 0.0878746
    xArray(70) = 0.08161758
    xArray(71) = 0.07905423
    xArray(72) = 0.08453331
    xArray(73) = 0.06892983
    xArray(74) = 0.07302992
    xArray(75) = 0.07519295
    xArray(76) = 0.056193583
    xArray(77) = 0.06892983
    xArray(78) = 0.07302992
    xArray(79) = 0.07519295
    xArray(80) = 0.056193583
    ' These are the same 380 to 780 bounds used by every 81-entry array in this region.
    ConvertSingleSPDtoPointF(xArray, 380, 780)
    CalculateCIEColor()

  End Sub

  '*********************************************************************
  '' PRIVATE HAND GENERATE SPD CODE FROM FILE.
  '''  Added call to convert single to pointf.
  '''  
  '*********************************************************************
  Private Sub GenerateF40C75() 'F40/CWX/ES/C75/4200K 

    mMeasurementDateTime = Now
    mExposureTime = 100
    ' This array has only 80 entries (0 To 79), one fewer than most lamps here, which is why the
    ' end bound passed below drops to 775.
    Dim xArray(0 To 79) As Single
    xArray(0) = 0.056047976
    xArray(1) = 0.06500166
    xArray(2) = 0.08224554
    xArray(3) = 0.09122201
    xArray(4) = 0.14816768
    xArray(5) = 0.4040407
    xArray(6) = 0.16257803
    xArray(7) = 0.149778
    xArray(8) = 0.16460545
    xArray(9) = 0.1810413
    xArray(10) = 0.19708377
    ' The scale peak of 1 is again at index 11, which is 435 with the 380 start.
    xArray(11) = 1
    xArray(12) = 0.39912453
    xArray(13) = 0.24403624
    xArray(14) = 0.25772476
    xArray(15) = 0.27042863
    xArray(16) = 0.28176942
    xArray(17) = 0.28840756
    xArray(18) = 0.2953648
    xArray(19) = 0.29749972
    xArray(20) = 0.29870528
    xArray(21) = 0.29834893
    xArray(22) = 0.2982489
    xArray(23) = 0.29472718
    xArray(24) = 0.28991994
    xArray(25) = 0.2852557
    xArray(26) = 0.28058818
    xArray(27) = 0.27557886
    xArray(28) = 0.27061382
    xArray(29) = 0.2653962
    xArray(30) = 0.25910228
    xArray(31) = 0.25081998
    xArray(32) = 0.23896477
    ' Index 33 reaches 0.662, the second spike, rising from 0.239 one entry earlier.
    xArray(33) = 0.66171056
    xArray(34) = 0.32906315
    xArray(35) = 0.22674643
    xArray(36) = 0.22449781
    xArray(37) = 0.22199014
    xArray(38) = 0.22065137
    xArray(39) = 0.2768269
    xArray(40) = 0.2981107
    xArray(41) = 0.2234377
    xArray(42) = 0.22541882
    xArray(43) = 0.22643082
    xArray(44) = 0.2256007
    xArray(45) = 0.22620885
    xArray(46) = 0.22699444
    xArray(47) = 0.22643624
    xArray(48) = 0.22389099
    xArray(49) = 0.22329295
    xArray(50) = 0.2177869
    xArray(51) = 0.21383765
    xArray(52) = 0.20946568
    xArray(53) = 0.20197159
    xArray(54) = 0.19299789
    xArray(55) = 0.18794964
    xArray(56) = 0.17631067
    xArray(57) = 0.17396937
    xArray(58) = 0.1633658
    xArray(59) = 0.15348345
    xArray(60) = 0.14257678
    xArray(61) = 0.1342659
    xArray(62) = 0.12351621
    xArray(63) = 0.11939141
    xArray(64) = 0.11208457
    xArray(65) = 0.10214506
    xArray(66) = 0.101180576
    xArray(67) = 0.09242095
    xArray(68) = 0.08677929
    xArray(69) = 0.07178241
    xArray(70) = 0.057928808
    xArray(71) = 0.06541434
    xArray(72) = 0.069861375
    xArray(73) = 0.07650397
    xArray(74) = 0.05853538
    xArray(75) = 0.053668596
    xArray(76) = 0
    xArray(77) = 0.07650397
    xArray(78) = 0.05853538
    xArray(79) = 0.053668596
    ' The 775 end keeps a whole step: (775 − 380) / (80 − 1) = 5. Passing 780 with 80 entries
    ' would give 400 / 79 ≈ 5.06 instead.
    ConvertSingleSPDtoPointF(xArray, 380, 775)
    CalculateCIEColor()

  End Sub

  '*********************************************************************
  '' PRIVATE HAND GENERATE SPD CODE FROM FILE.
  '''  Added call to convert single to pointf.
  '''  
  '*********************************************************************
  Private Sub GenerateF40CWX() 'F40/CWX/ES/4200K 

    mMeasurementDateTime = Now
    mExposureTime = 100
    Dim xArray(0 To 80) As Single
    xArray(0) = 0.027383484
    xArray(1) = 0.033591032
    xArray(2) = 0.041544188
    xArray(3) = 0.05036987
    xArray(4) = 0.09980794
    xArray(5) = 0.3132571
    xArray(6) = 0.10140115
    xArray(7) = 0.08982874
    xArray(8) = 0.10106746
    xArray(9) = 0.11232653
    xArray(10) = 0.11987082
    ' Index 11 is 0.796 here rather than 1, because this lamp's largest entry moves to index 46.
    xArray(11) = 0.7955162
    xArray(12) = 0.29176125
    xArray(13) = 0.15316975
    xArray(14) = 0.16051878
    xArray(15) = 0.16078524
    xArray(16) = 0.16511936
    xArray(17) = 0.1699645
    xArray(18) = 0.1729058
    xArray(19) = 0.1745451
    xArray(20) = 0.174789
    xArray(21) = 0.17492817
    xArray(22) = 0.1769672
    xArray(23) = 0.17649227
    xArray(24) = 0.17912473
    xArray(25) = 0.18566321
    xArray(26) = 0.19893254
    xArray(27) = 0.21594022
    xArray(28) = 0.22936407
    xArray(29) = 0.23850253
    xArray(30) = 0.24336725
    xArray(31) = 0.24940148
    xArray(32) = 0.2429314
    xArray(33) = 0.62946725
    xArray(34) = 0.33989134
    xArray(35) = 0.25521278
    xArray(36) = 0.24872784
    xArray(37) = 0.24957266
    xArray(38) = 0.2544992
    xArray(39) = 0.30234027
    xArray(40) = 0.34772778
    xArray(41) = 0.30339584
    xArray(42) = 0.32219535
    xArray(43) = 0.3158138
    xArray(44) = 0.28896534
    xArray(45) = 0.26073247
    ' This is the scale peak of 1 for this lamp; with a step of 5 from 380 it falls at 380 + 46 ×
    ' 5 = 610.
    xArray(46) = 1
    xArray(47) = 0.7383903
    xArray(48) = 0.21386524
    xArray(49) = 0.20924498
    xArray(50) = 0.25845328
    xArray(51) = 0.14346361
    xArray(52) = 0.099062204
    xArray(53) = 0.086597875
    xArray(54) = 0.10155607
    xArray(55) = 0.07495564
    xArray(56) = 0.06744151
    xArray(57) = 0.05850007
    xArray(58) = 0.043906886
    xArray(59) = 0.03680364
    xArray(60) = 0.032520264
    xArray(61) = 0.041211426
    xArray(62) = 0.045632765
    xArray(63) = 0.036211956
    xArray(64) = 0.024303472
    xArray(65) = 0.07508816
    ' Index 66 (0.113) is a small local bump among neighbours near 0.04, at 380 + 66 × 5 = 710
    ' with the same step.
    xArray(66) = 0.11252888
    xArray(67) = 0.041933782
    xArray(68) = 0.014561491
    xArray(69) = 0.013617844
    xArray(70) = 0.012804761
    xArray(71) = 0.011786784
    xArray(72) = 0.012525539
    xArray(73) = 0.01152586
    xArray(74) = 0.0125358375
    xArray(75) = 0.009634916
    xArray(76) = 0.007861025
    xArray(77) = 0.021617718
    xArray(78) = 0.022529002
    xArray(79) = 0.022809811
    xArray(80) = 0.023430496
    ' 81 entries paired with 380 to 780, the same as the 81-entry arrays before it.
    ConvertSingleSPDtoPointF(xArray, 380, 780)
    CalculateCIEColor()

  End Sub

  '*********************************************************************
  '' PRIVATE HAND GENERATE SPD CODE FROM FILE.
  '''  Added call to convert single to pointf.
  '''  
  '*********************************************************************
  Private Sub GenerateF40DX()

    mMeasurementDateTime = Now
    mExposureTime = 100
    ' This array has 80 entries, so it is paired with the 775 end bound below, as in
    ' GenerateF40C75.
    Dim xArray(0 To 79) As Single
    xArray(0) = 0.03778312
    xArray(1) = 0.04798052
    xArray(2) = 0.060575686
    xArray(3) = 0.07354879
    xArray(4) = 0.1352554
    xArray(5) = 0.38237178
    xArray(6) = 0.14733624
    xArray(7) = 0.14107122
    xArray(8) = 0.15801962
    xArray(9) = 0.17761451
    xArray(10) = 0.19737667
    ' The scale peak of 1 is at index 11.
    xArray(11) = 1
    xArray(12) = 0.39763722
    xArray(13) = 0.24663582
    xArray(14) = 0.2613217
    xArray(15) = 0.27435508
    xArray(16) = 0.28463745
    xArray(17) = 0.29310298
    xArray(18) = 0.29971024
    xArray(19) = 0.3025911
    xArray(20) = 0.3024861
    xArray(21) = 0.30122274
    xArray(22) = 0.3025181
    xArray(23) = 0.29946923
    xArray(24) = 0.29841387
    xArray(25) = 0.30115598
    xArray(26) = 0.30929515
    xArray(27) = 0.31917995
    xArray(28) = 0.32682365
    xArray(29) = 0.32933906
    xArray(30) = 0.32738376
    xArray(31) = 0.3225725
    xArray(32) = 0.3059898
    xArray(33) = 0.72633564
    xArray(34) = 0.39774486
    xArray(35) = 0.300411
    xArray(36) = 0.29889145
    xArray(37) = 0.30031213
    xArray(38) = 0.2992954
    xArray(39) = 0.35609558
    xArray(40) = 0.3797389
    xArray(41) = 0.30652243
    xArray(42) = 0.30486912
    xArray(43) = 0.29301685
    xArray(44) = 0.27014962
    xArray(45) = 0.246957
    ' Index 46 rises to 0.527, about half the peak, at the same position where F40CWX has its peak
    ' of 1.
    xArray(46) = 0.5272643
    xArray(47) = 0.4070711
    xArray(48) = 0.19135001
    xArray(49) = 0.17939419
    xArray(50) = 0.18851295
    xArray(51) = 0.13158718
    xArray(52) = 0.105174914
    xArray(53) = 0.092519775
    xArray(54) = 0.09209578
    xArray(55) = 0.076058336
    xArray(56) = 0.06685428
    xArray(57) = 0.05908179
    xArray(58) = 0.048977632
    xArray(59) = 0.041866615
    xArray(60) = 0.03758297
    xArray(61) = 0.03803512
    xArray(62) = 0.040002655
    xArray(63) = 0.03344732
    xArray(64) = 0.024518117
    xArray(65) = 0.04531578
    xArray(66) = 0.059061825
    xArray(67) = 0.028750407
    xArray(68) = 0.016797809
    xArray(69) = 0.013994567
    xArray(70) = 0.011409201
    xArray(71) = 0.01244923
    xArray(72) = 0.015034471
    xArray(73) = 0.009631895
    xArray(74) = 0.012147176
    xArray(75) = 0.004730415
    xArray(76) = 0
    xArray(77) = 0.009631895
    xArray(78) = 0.012147176
    xArray(79) = 0.004730415
    ' 80 entries spread from 380 to 775 give the same step of 5 as the 81-entry arrays.
    ConvertSingleSPDtoPointF(xArray, 380, 775)
    CalculateCIEColor()

  End Sub

  '*********************************************************************
  '' PRIVATE HAND GENERATE SPD CODE FROM FILE.
  '''  Added call to convert single to pointf.
  '''  
  '*********************************************************************
  Private Sub GenerateF40DXTP()

    mMeasurementDateTime = Now
    mExposureTime = 100
    ' This array is back to 81 entries, so it uses 780 as its end bound, unlike GenerateF40DX.
    Dim xArray(0 To 80) As Single
    xArray(0) = 0.045329984
    xArray(1) = 0.05659118
    xArray(2) = 0.069832966
    xArray(3) = 0.08353142
    xArray(4) = 0.14099512
    xArray(5) = 0.3831667
    xArray(6) = 0.15787558
    xArray(7) = 0.1488023
    xArray(8) = 0.16734935
    xArray(9) = 0.18613274
    xArray(10) = 0.1997849
    ' The peak of 1 is at index 11.
    xArray(11) = 1
    xArray(12) = 0.40943494
    xArray(13) = 0.25442284
    xArray(14) = 0.2681518
    xArray(15) = 0.2797568
    xArray(16) = 0.2902728
    xArray(17) = 0.29818046
    xArray(18) = 0.3037138
    xArray(19) = 0.30698577
    xArray(20) = 0.3081509
    xArray(21) = 0.30514547
    xArray(22) = 0.30315802
    xArray(23) = 0.29712757
    xArray(24) = 0.2893974
    xArray(25) = 0.28217074
    xArray(26) = 0.27477092
    xArray(27) = 0.26811585
    xArray(28) = 0.26374075
    xArray(29) = 0.2631695
    xArray(30) = 0.26658574
    xArray(31) = 0.27467713
    xArray(32) = 0.28168723
    ' Index 33 at 0.705 is the second spike. From index 40 onward the values fall steadily to
    ' 0.013 at the end, with no further spike.
    xArray(33) = 0.7051415
    xArray(34) = 0.4150331
    xArray(35) = 0.34351763
    xArray(36) = 0.36152208
    xArray(37) = 0.37597448
    xArray(38) = 0.38487348
    xArray(39) = 0.43895242
    xArray(40) = 0.45385817
    xArray(41) = 0.37316486
    xArray(42) = 0.35544178
    xArray(43) = 0.33370525
    xArray(44) = 0.30909717
    xArray(45) = 0.28281447
    xArray(46) = 0.25613976
    xArray(47) = 0.2293607
    xArray(48) = 0.20386024
    xArray(49) = 0.18062185
    xArray(50) = 0.15937178
    xArray(51) = 0.14063528
    xArray(52) = 0.12295593
    xArray(53) = 0.10782293
    xArray(54) = 0.09434912
    xArray(55) = 0.083206296
    xArray(56) = 0.07298647
    xArray(57) = 0.064064525
    xArray(58) = 0.05636611
    xArray(59) = 0.049844738
    xArray(60) = 0.044686906
    xArray(61) = 0.041003007
    xArray(62) = 0.03893983
    xArray(63) = 0.03353346
    xArray(64) = 0.03060812
    xArray(65) = 0.028976344
    xArray(66) = 0.026731623
    xArray(67) = 0.024010077
    xArray(68) = 0.023178035
    xArray(69) = 0.021171488
    xArray(70) = 0.02041679
    xArray(71) = 0.018831236
    xArray(72) = 0.017937452
    xArray(73) = 0.017822618
    xArray(74) = 0.016653577
    xArray(75) = 0.016260885
    xArray(76) = 0.013183539
    xArray(77) = 0.017822618
    xArray(78) = 0.016653577
    xArray(79) = 0.016260885
    xArray(80) = 0.013183539
    ' The 81 entries span 380 to 780 in steps of 5.
    ConvertSingleSPDtoPointF(xArray, 380, 780)
    CalculateCIEColor()

  End Sub

  '*********************************************************************
  '' PRIVATE HAND GENERATE SPD CODE FROM FILE.
  '''  Added call to convert single to pointf.
  '''  
  '*********************************************************************
  Private Sub GenerateF40N() 'F40/N/ES/4200K 

    mMeasurementDateTime = Now
    mExposureTime = 100
    ' 81 entries, matching the 380 to 780 bounds below.
    Dim xArray(0 To 80) As Single
    xArray(0) = 0.03108032
    xArray(1) = 0.037814945
    xArray(2) = 0.04720939
    xArray(3) = 0.054899298
    xArray(4) = 0.11296153
    xArray(5) = 0.3708924
    xArray(6) = 0.109201476
    xArray(7) = 0.0926994
    xArray(8) = 0.10203768
    xArray(9) = 0.112367265
    xArray(10) = 0.12363438
    ' The peak of 1 is at index 11.
    xArray(11) = 1
    xArray(12) = 0.32555568
    xArray(13) = 0.14986233
    xArray(14) = 0.1583373
    xArray(15) = 0.1667639
    xArray(16) = 0.17332259
    xArray(17) = 0.17987841
    xArray(18) = 0.18500656
    xArray(19) = 0.1884852
    xArray(20) = 0.19153017
    xArray(21) = 0.19522561
    xArray(22) = 0.200263
    xArray(23) = 0.19953832
    xArray(24) = 0.20031908
    xArray(25) = 0.20485726
    xArray(26) = 0.21180074
    xArray(27) = 0.22036871
    xArray(28) = 0.2285709
    xArray(29) = 0.23518243
    xArray(30) = 0.23908862
    xArray(31) = 0.24260025
    xArray(32) = 0.24796799
    ' Index 33 at 0.742 is the second spike, against 0.248 one entry earlier.
    xArray(33) = 0.7419131
    xArray(34) = 0.36843714
    xArray(35) = 0.260293
    xArray(36) = 0.2667422
    xArray(37) = 0.27596998
    xArray(38) = 0.28689465
    xArray(39) = 0.36392254
    xArray(40) = 0.39395306
    xArray(41) = 0.33018303
    xArray(42) = 0.34123328
    xArray(43) = 0.35271847
    xArray(44) = 0.36266327
    xArray(45) = 0.37181067
    ' Indices 46 to 50 stay near 0.39, forming a broad plateau rather than the single sharp
    ' maximum that F40CWX has at index 46.
    xArray(46) = 0.39324173
    xArray(47) = 0.39456418
    xArray(48) = 0.39131773
    xArray(49) = 0.39286783
    xArray(50) = 0.39165
    xArray(51) = 0.38491547
    xArray(52) = 0.37819263
    xArray(53) = 0.36991537
    xArray(54) = 0.3608889
    xArray(55) = 0.3493854
    xArray(56) = 0.33468825
    xArray(57) = 0.32050863
    xArray(58) = 0.30531037
    xArray(59) = 0.28798822
    xArray(60) = 0.27114645
    xArray(61) = 0.25298786
    xArray(62) = 0.23867814
    xArray(63) = 0.21965158
    xArray(64) = 0.20219912
    xArray(65) = 0.18734205
    xArray(66) = 0.17069009
    xArray(67) = 0.15373768
    xArray(68) = 0.13678722
    xArray(69) = 0.123784766
    xArray(70) = 0.11374987
    xArray(71) = 0.10456808
    xArray(72) = 0.09252903
    xArray(73) = 0.0816302
    xArray(74) = 0.07946562
    xArray(75) = 0.062467057
    xArray(76) = 0.053800527
    xArray(77) = 0.0816302
    xArray(78) = 0.07946562
    xArray(79) = 0.062467057
    xArray(80) = 0.053800527
    ' This lamp uses the same bounds as the other 81-entry arrays.
    ConvertSingleSPDtoPointF(xArray, 380, 780)
    CalculateCIEColor()

  End Sub

  '*********************************************************************
  '' PRIVATE HAND GENERATE SPD CODE FROM FILE.
  '''  Added call to convert single to pointf.
  '''  
  '*********************************************************************
  Private Sub GenerateF34T12_LW_RS_EW() 'F34T12LW/HO/RS/EW 

    mMeasurementDateTime = Now
    mExposureTime = 100
    ' 81 entries; the end bound below is 780 accordingly.
    Dim xArray(0 To 80) As Single
    xArray(0) = 0.013884839
    xArray(1) = 0.017187946
    xArray(2) = 0.02277652
    xArray(3) = 0.027505215
    xArray(4) = 0.075237945
    xArray(5) = 0.30763286
    xArray(6) = 0.083900295
    xArray(7) = 0.07365688
    xArray(8) = 0.09475176
    xArray(9) = 0.11878201
    xArray(10) = 0.13820368
    ' The scale peak of 1 is at index 11.
    xArray(11) = 1
    xArray(12) = 0.36947325
    xArray(13) = 0.19904281
    xArray(14) = 0.20532757
    xArray(15) = 0.20512792
    xArray(16) = 0.2000385
    xArray(17) = 0.19044785
    xArray(18) = 0.17930757
    xArray(19) = 0.16686039
    xArray(20) = 0.15620153
    xArray(21) = 0.14970756
    xArray(22) = 0.14357233
    xArray(23) = 0.13224502
    xArray(24) = 0.123303115
    xArray(25) = 0.12042083
    xArray(26) = 0.12349753
    xArray(27) = 0.13431822
    xArray(28) = 0.15417196
    xArray(29) = 0.18612604
    xArray(30) = 0.23101643
    xArray(31) = 0.28929046
    xArray(32) = 0.36683378
    ' Index 33 at 0.887 is the second largest entry, close to the peak.
    xArray(33) = 0.8867758
    xArray(34) = 0.6087014
    xArray(35) = 0.5695756
    xArray(36) = 0.6199534
    xArray(37) = 0.6562808
    xArray(38) = 0.6744603
    xArray(39) = 0.7187743
    xArray(40) = 0.72281086
    xArray(41) = 0.6333188
    xArray(42) = 0.58769244
    xArray(43) = 0.53401685
    xArray(44) = 0.47983247
    xArray(45) = 0.42514127
    xArray(46) = 0.3897858
    xArray(47) = 0.33742833
    xArray(48) = 0.28425804
    xArray(49) = 0.24115445
    ' From index 40 (0.723) the values fall steadily to below 0.01 by index 68.
    xArray(50) = 0.20499665
    xArray(51) = 0.17155437
    xArray(52) = 0.14307421
    xArray(53) = 0.12053646
    xArray(54) = 0.10146171
    xArray(55) = 0.083551176
    xArray(56) = 0.07025176
    xArray(57) = 0.058982853
    xArray(58) = 0.05023051
    xArray(59) = 0.041275166
    xArray(60) = 0.034990095
    xArray(61) = 0.029427307
    xArray(62) = 0.028060075
    xArray(63) = 0.021527318
    xArray(64) = 0.017918142
    xArray(65) = 0.016660508
    xArray(66) = 0.014372847
    xArray(67) = 0.0121929
    xArray(68) = 0.009649029
    xArray(69) = 0.0077380226
    xArray(70) = 0.007491172
    xArray(71) = 0.006126553
    xArray(72) = 0.0056868168
    xArray(73) = 0.0048038973
    xArray(74) = 0.005863369
    xArray(75) = 0.0077827633
    xArray(76) = 0.055382043
    xArray(77) = 0.0048038973
    xArray(78) = 0.005863369
    xArray(79) = 0.0077827633
    xArray(80) = 0.055382043
    ' 81 entries spread over 380 to 780.
    ConvertSingleSPDtoPointF(xArray, 380, 780)
    CalculateCIEColor()

  End Sub

  '*********************************************************************
  '' PRIVATE HAND GENERATE SPD CODE FROM FILE.
  '''  Added call to convert single to pointf.
  '''  
  '*********************************************************************
  Private Sub GenerateH38JA100DX() 
    ' Stamping follows the same pattern as the other generators, so this lamp too overwrites both
    ' fields when it runs.
    mMeasurementDateTime = Now
    mExposureTime = 100
    ' Like GenerateF40C75 and GenerateF40DX, this array has 80 entries. The bounds below fit that
    ' count by starting at 385 rather than by ending at 775.
    Dim xArray(0 To 79) As Single
    xArray(0) = 0.01425318
    xArray(1) = 0.035510994
    xArray(2) = 0.034050547
    xArray(3) = 0.11493151
    ' Index 4 (0.402) is a spike at 385 + 4 × 5 = 405, the same position index 5 has in the arrays
    ' that start at 380.
    xArray(4) = 0.40194586
    xArray(5) = 0.07314865
    xArray(6) = 0.029456245
    xArray(7) = 0.033464108
    xArray(8) = 0.046753623
    xArray(9) = 0.08590077
    ' Index 10 (0.885) lands at 385 + 10 × 5 = 435, the position where the 380-based arrays have
    ' their peak at index 11.
    xArray(10) = 0.8848378
    xArray(11) = 0.21738315
    xArray(12) = 0.03967006
    xArray(13) = 0.031018905
    xArray(14) = 0.023836559
    xArray(15) = 0.021319468
    xArray(16) = 0.0207918
    xArray(17) = 0.021054128
    xArray(18) = 0.019107433
    xArray(19) = 0.018588332
    xArray(20) = 0.021919401
    xArray(21) = 0.02896218
    xArray(22) = 0.025758298
    xArray(23) = 0.018215865
    xArray(24) = 0.018555064
    xArray(25) = 0.018315356
    xArray(26) = 0.019407876
    xArray(27) = 0.020937935
    xArray(28) = 0.021196937
    xArray(29) = 0.026757715
    xArray(30) = 0.04299192
    xArray(31) = 0.06815636
    ' The scale peak of 1 is at index 32, not index 11. From 385 that is 385 + 32 × 5 = 545, the
    ' same position index 33 has in the 380-based arrays.
    xArray(32) = 1
    xArray(33) = 0.4452179
    xArray(34) = 0.051602643
    xArray(35) = 0.040526453
    xArray(36) = 0.038612228
    xArray(37) = 0.05152237
    xArray(38) = 0.54343224
    xArray(39) = 0.76457274
    xArray(40) = 0.08402321
    xArray(41) = 0.079940185
    xArray(42) = 0.12839706
    xArray(43) = 0.04672856
    xArray(44) = 0.05490612
    xArray(45) = 0.13589911
    xArray(46) = 0.47622642
    xArray(47) = 0.5905637
    xArray(48) = 0.12600385
    xArray(49) = 0.06071086
    xArray(50) = 0.037234586
    xArray(51) = 0.027587594
    xArray(52) = 0.029306415
    xArray(53) = 0.04032591
    xArray(54) = 0.032763246
    xArray(55) = 0.021655712
    xArray(56) = 0.0194818
    xArray(57) = 0.019822223
    xArray(58) = 0.017496523
    xArray(59) = 0.017199209
    xArray(60) = 0.01917657
    xArray(61) = 0.0389078
    xArray(62) = 0.10435342
    xArray(63) = 0.1825891
    xArray(64) = 0.12751454
    xArray(65) = 0.033330113
    xArray(66) = 0.018855946
    xArray(67) = 0.019466717
    xArray(68) = 0.017519329
    xArray(69) = 0.015485
    xArray(70) = 0.016283514
    xArray(71) = 0.013622552
    xArray(72) = 0.015441439
    xArray(73) = 0.0139533505
    xArray(74) = 0.0150311375
    xArray(75) = 0.013145252
    xArray(76) = 0.11374261
    xArray(77) = 0.115612864
    xArray(78) = 0.114033654
    xArray(79) = 0.11144862
    ' (780 − 385) / 79 = 5, so the step of 5 is kept while the first entry moves up by one step.
    ' Every feature therefore sits one index lower than in the arrays starting at 380.
    ConvertSingleSPDtoPointF(xArray, 385, 780)
    CalculateCIEColor()

  End Sub

#End Region

End Class
