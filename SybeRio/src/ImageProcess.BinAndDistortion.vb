' Resamples, geometrically corrects and filters measurement images channel by channel, handing
' each Y, X or Z array to the SybeRioCS.ImageProcessUnSafe routines and putting the results into a
' new measurement or image. Most methods follow the same path: pick the tristimulus channels to
' process from TristimType and the measurement's Content, transform those arrays, take a clone
' with Clone or CloneBase, and store the new arrays in it. The binning, upsampling and
' coefficient-based correction functions then also update the clone's BinLevel, Center and
' ScaleFactor so pixel positions still map back to sensor coordinates. Some early exits return the
' input itself or Nothing instead of a clone.
Partial Public Class ImageProcess

#Region " Bin functions "
  ' rev 2013.08: used in Uniformity measurements
  Public Shared Function Bin(ByRef Measurement As Measurement,
                              ByVal TristimType As SybeRioCS.TristimType, ByVal BinSize As Size, ByVal AveragePixels As Boolean) As Measurement
    ' Reduces resolution by BinSize in each direction for the selected channels and returns a
    ' clone whose geometry matches the coarser grid. AveragePixels selects BinImage over
    ' DownSample for every processed channel, and the metadata update below is the same either
    ' way.
    Dim Measurement2 As Measurement

    ' clone measurement data
    Dim TrisY(,) As Short = Nothing
    Dim TrisX(,) As Short = Nothing
    Dim TrisZ(,) As Short = Nothing

    ' Y is processed for TrisY or TrisYZ, and also for any monochromatic measurement whatever
    ' TristimType says, because X and Z are read only for tristimulus content; TrisYZ also pulls
    ' in X and Z below.
    If (TristimType = SybeRioCS.TristimType.TrisY) Or
      (TristimType = SybeRioCS.TristimType.TrisYZ) Or
      (Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic) Then
      If AveragePixels Then
        TrisY = SybeRioCS.ImageProcessUnSafe.BinImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), BinSize)
      Else
        TrisY = SybeRioCS.ImageProcessUnSafe.DownSample(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), BinSize)
      End If
    End If
    ' X and Z are binned only for tristimulus content; a channel that is not selected stays
    ' Nothing and is handed to SetTristimulusArrays that way.
    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      If (TristimType = SybeRioCS.TristimType.TrisX) Or
        (TristimType = SybeRioCS.TristimType.TrisYZ) Then
        If AveragePixels Then
          TrisX = SybeRioCS.ImageProcessUnSafe.BinImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), BinSize)
        Else
          TrisX = SybeRioCS.ImageProcessUnSafe.DownSample(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), BinSize)
        End If
      End If
      If (TristimType = SybeRioCS.TristimType.TrisZ) Or
        (TristimType = SybeRioCS.TristimType.TrisYZ) Then
        If AveragePixels Then
          TrisZ = SybeRioCS.ImageProcessUnSafe.BinImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), BinSize)
        Else
          TrisZ = SybeRioCS.ImageProcessUnSafe.DownSample(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), BinSize)
        End If
      End If
    End If

    ' The clone is taken only after the arrays are binned, and its arrays are then replaced as a
    ' set by SetTristimulusArrays.
    Measurement2 = DirectCast(Measurement.CloneBase, Measurement)
    ' BinLevel accumulates by multiplication, the center moves onto the coarser grid, and the
    ' scale factor per pixel grows by the same ratio. Example with BinSize 2x2: BinLevelCol 1
    ' becomes 2 (or 2 becomes 4), CenterCol 1000 becomes 500, and ScaleFactorCol 0.1 becomes 0.2.
    Measurement2.BinLevelCol = BinSize.Width * Measurement.BinLevelCol
    Measurement2.BinLevelRow = BinSize.Height * Measurement.BinLevelRow
    Measurement2.CenterCol = Measurement2.CenterCol / BinSize.Width
    Measurement2.CenterRow = Measurement2.CenterRow / BinSize.Height
    Measurement2.ScaleFactorCol *= BinSize.Width
    Measurement2.ScaleFactorRow *= BinSize.Height
    Measurement2.SetTristimulusArrays(TrisX, TrisY, TrisZ, Measurement2.TrisScaleFactor)
    Return Measurement2
  End Function

  Public Shared Function UpSample(ByRef Measurement As MeasurementF,
                              ByVal TristimType As SybeRioCS.TristimType, ByVal BinSize As Size) As MeasurementF
    ' Reverses Bin for floating-point measurements: each selected channel is enlarged by BinSize
    ' and the clone's geometry is scaled the other way. Channel selection follows the same rules
    ' as Bin, including always processing Y for monochromatic content.
    Dim Measurement2 As MeasurementF

    ' clone measurement data
    Dim TrisY(,) As Single = Nothing
    Dim TrisX(,) As Single = Nothing
    Dim TrisZ(,) As Single = Nothing

    If (TristimType = SybeRioCS.TristimType.TrisY) Or
      (TristimType = SybeRioCS.TristimType.TrisYZ) Or
      (Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic) Then
      TrisY = SybeRioCS.ImageProcessUnSafe.UpSample(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), BinSize)
    End If
    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      If (TristimType = SybeRioCS.TristimType.TrisX) Or
        (TristimType = SybeRioCS.TristimType.TrisYZ) Then
        TrisX = SybeRioCS.ImageProcessUnSafe.UpSample(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), BinSize)
      End If
      If (TristimType = SybeRioCS.TristimType.TrisZ) Or
        (TristimType = SybeRioCS.TristimType.TrisYZ) Then
        TrisZ = SybeRioCS.ImageProcessUnSafe.UpSample(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), BinSize)
      End If
    End If

    Measurement2 = DirectCast(Measurement.CloneBase, MeasurementF)
    ' The new bin level is BinSize divided by the old one, and a stored bin level of 0 is read as
    ' 1 so the division stays defined. Example: BinLevelCol 2 with BinSize.Width 2 gives 1, and
    ' BinLevelCol 0 with BinSize.Width 2 gives 2; CenterCol 500 becomes 1000 and ScaleFactorCol
    ' 0.2 becomes 0.1.
    Measurement2.BinLevelCol = BinSize.Width / CShort(IIf(Measurement.BinLevelCol = 0, 1, Measurement.BinLevelCol))
    Measurement2.BinLevelRow = BinSize.Height / CShort(IIf(Measurement.BinLevelRow = 0, 1, Measurement.BinLevelRow))
    Measurement2.CenterCol = Measurement2.CenterCol * BinSize.Width
    Measurement2.CenterRow = Measurement2.CenterRow * BinSize.Height
    Measurement2.ScaleFactorCol /= BinSize.Width
    Measurement2.ScaleFactorRow /= BinSize.Height
    ' The MeasurementF overload of SetTristimulusArrays takes no scale factor, unlike the Short
    ' one used by Bin.
    Measurement2.SetTristimulusArrays(TrisX, TrisY, TrisZ)
    Return Measurement2
  End Function

  Public Shared Function UpSample(ByRef Measurement As Measurement,
                              ByVal TristimType As SybeRioCS.TristimType, ByVal BinSize As Size) As Measurement
    ' Short-array counterpart of the MeasurementF UpSample: same channel selection and geometry
    ' scaling, but the stored bin level is used as the divisor directly, and the clone's
    ' TrisScaleFactor is passed along with the new arrays.
    Dim Measurement2 As Measurement

    ' clone measurement data
    Dim TrisY(,) As Short = Nothing
    Dim TrisX(,) As Short = Nothing
    Dim TrisZ(,) As Short = Nothing

    If (TristimType = SybeRioCS.TristimType.TrisY) Or
      (TristimType = SybeRioCS.TristimType.TrisYZ) Or
      (Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic) Then
      TrisY = SybeRioCS.ImageProcessUnSafe.UpSample(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), BinSize)
    End If
    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      If (TristimType = SybeRioCS.TristimType.TrisX) Or
        (TristimType = SybeRioCS.TristimType.TrisYZ) Then
        TrisX = SybeRioCS.ImageProcessUnSafe.UpSample(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), BinSize)
      End If
      If (TristimType = SybeRioCS.TristimType.TrisZ) Or
        (TristimType = SybeRioCS.TristimType.TrisYZ) Then
        TrisZ = SybeRioCS.ImageProcessUnSafe.UpSample(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), BinSize)
      End If
    End If

    Measurement2 = DirectCast(Measurement.CloneBase, Measurement)
    ' Example: an image binned 4x4 and upsampled by 4x4 gets BinLevelCol 4 / 4 = 1, CenterCol 250
    ' becomes 1000, and ScaleFactorCol 0.4 becomes 0.1.
    Measurement2.BinLevelCol = BinSize.Width / Measurement.BinLevelCol
    Measurement2.BinLevelRow = BinSize.Height / Measurement.BinLevelRow
    Measurement2.CenterCol = Measurement2.CenterCol * BinSize.Width
    Measurement2.CenterRow = Measurement2.CenterRow * BinSize.Height
    Measurement2.ScaleFactorCol /= BinSize.Width
    Measurement2.ScaleFactorRow /= BinSize.Height
    Measurement2.SetTristimulusArrays(TrisX, TrisY, TrisZ, Measurement2.TrisScaleFactor)
    Return Measurement2
  End Function

#End Region

  Public Shared Function CorrectDistortion(Measurement As MeasurementF,
                                           Coefficients As Double(),
                                           Offset As Point,
                                           BinLevel As Size,
                                           NbrColsNew As Integer,
                                           NbrRowsNew As Integer) As MeasurementF
    ' Applies coefficient-based distortion correction to all three channels in parallel without
    ' consulting Content or a TristimType, passing Offset, BinLevel, NbrColsNew and NbrRowsNew
    ' through to CorrectDistortionJJJ, then recomputes the clone's center.
    Dim Measurement2 As MeasurementF
    Dim A, B, C, D, E, F, G, H, I, Xnew, Ynew, Yunscaled As Double
    ' only adjusts scale factor and center, next calls the inplace version of the function that only deal with the array.
    ' this is done to keep compatibility for the cals optimzers.
    If Not Coefficients.GetUpperBound(0) = 7 And Not Coefficients.GetUpperBound(0) = 15 Then
      Return Measurement
    End If
    'operate on a new image
    Measurement2 = DirectCast(Measurement.CloneBase, MeasurementF)
    Dim TrisY As Single(,) = Nothing
    Dim TrisX As Single(,) = Nothing
    Dim TrisZ As Single(,) = Nothing
    ' Parallel.For runs indices 0, 1 and 2 because its upper bound is exclusive, one per channel;
    ' each iteration writes only its own local array, so the three results need no locking and are
    ' all assigned once Parallel.For returns.
    Parallel.For(0,
                 3,
                 Sub(Type)
                   Select Case Type
                     Case 0
                       TrisY = SybeRioCS.ImageProcessUnSafe.CorrectDistortionJJJ(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), Coefficients, Offset, BinLevel, NbrColsNew, NbrRowsNew)
                     Case 1
                       TrisX = SybeRioCS.ImageProcessUnSafe.CorrectDistortionJJJ(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), Coefficients, Offset, BinLevel, NbrColsNew, NbrRowsNew)
                     Case 2
                       TrisZ = SybeRioCS.ImageProcessUnSafe.CorrectDistortionJJJ(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), Coefficients, Offset, BinLevel, NbrColsNew, NbrRowsNew)
                   End Select
                 End Sub)
    ' The arrays are stored before the center is recomputed, so the 8-coefficient branch below
    ' reads NbrCols and NbrRows from the clone after its arrays are replaced.
    Measurement2.SetTristimulusArrays(TrisX, TrisY, TrisZ)
    ' NEW PARAMETERS CONVERTED IN : The Optimal Solution To Geometric Calibration
    If Coefficients.GetUpperBound(0) = 15 Then
      ' With 16 coefficients, entries 8 to 15 form a bilinear forward map, Xnew = E·x + F·y +
      ' A·x·y + B and Ynew = C·x + D·y + G·x·y + H, applied in unbinned, offset-corrected
      ' coordinates.
      E = Coefficients(8)
      F = Coefficients(9)
      A = Coefficients(10)
      B = Coefficients(11)
      C = Coefficients(12)
      D = Coefficients(13)
      G = Coefficients(14)
      H = Coefficients(15)
      ' The old center is first taken to full-resolution sensor coordinates by undoing its bin
      ' level and adding the crop offset. Example: CenterCol 500, BinLevelCol 2 and Offset.X 10
      ' give I = 1010; with E = 1 and F = A = B = 0, Xnew is 1010, and BinLevel.Width 2 puts the
      ' new CenterCol at 505.
      I = Measurement.CenterCol * Measurement.BinLevelCol + Offset.X
      Yunscaled = Measurement.CenterRow * Measurement.BinLevelRow + Offset.Y
      Xnew = E * I + F * Yunscaled + A * I * Yunscaled + B
      Ynew = C * I + D * Yunscaled + G * I * Yunscaled + H
      ' CInt rounds to the nearest integer, with halves going to the even neighbour, so 505.5
      ' becomes 506 and 504.5 becomes 504.
      Measurement2.CenterCol = CInt(Xnew / BinLevel.Width)
      Measurement2.CenterRow = CInt(Ynew / BinLevel.Height)
    Else
      ' With only 8 coefficients there is no forward map here, so the center goes to the middle of
      ' the corrected image; NbrCols 1001 gives 500.5, which CInt rounds to 500.
      Measurement2.CenterCol = CInt(Measurement2.NbrCols / 2)
      Measurement2.CenterRow = CInt(Measurement2.NbrRows / 2)
    End If
    Return Measurement2
  End Function

  Public Shared Function CorrectDistortion(ByRef Measurement As MeasurementF, ByVal TristimType As SybeRioCS.TristimType,
                                    ByVal Coefficients() As Double, ByVal Offset As Point, ByVal BinLevel As Size,
                                    ByVal NbrColsNew As Integer, ByVal NbrRowsNew As Integer) As MeasurementF
    ' Same coefficient rules and center update as the parallel overload, but only the channels
    ' chosen by TristimType are processed, and the routine is picked by Offset and BinLevel. Y is
    ' computed only when TristimType is TrisY or TrisYZ, whatever the Content.
    Dim Measurement2 As MeasurementF
    Dim TrisY(,) As Single = Nothing
    Dim TrisX(,) As Single = Nothing
    Dim TrisZ(,) As Single = Nothing
    Dim A, B, C, D, E, F, G, H, I, Xnew, Ynew, Yunscaled As Double
    ' only adjusts scale factor and center, next calls the inplace version of the function that only deal with the array.
    ' this is done to keep compatibility for the cals optimzers.

    If Not Coefficients.GetUpperBound(0) = 7 And Not Coefficients.GetUpperBound(0) = 15 Then
      ' As in the overload above, a coefficient array of any length other than 8 or 16 returns the
      ' input object uncloned.
      Return Measurement
    End If
    'operate on a new image
    Measurement2 = DirectCast(Measurement.CloneBase(), MeasurementF)
    ' There are three paths. A zero Offset with BinLevel at most 1 in both directions uses the
    ' routine taking only coefficients and size. A nonzero Offset with BinLevel at most 1 adds the
    ' Offset and a trailing 0. A BinLevel above 1 in either direction uses the routine that also
    ' takes BinLevel, whatever the Offset. Example: Offset (0,0) with BinLevel (2,1) takes the
    ' third path.
    If Offset = New Point And (BinLevel.Width <= 1 And BinLevel.Height <= 1) Then
      ' add support for call to old AIP
      If TristimType = SybeRioCS.TristimType.TrisY Or TristimType = SybeRioCS.TristimType.TrisYZ Then
        TrisY = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisY), Coefficients, NbrColsNew, NbrRowsNew)
      End If
      If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
        If TristimType = SybeRioCS.TristimType.TrisX Or TristimType = SybeRioCS.TristimType.TrisYZ Then
          TrisX = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisX), Coefficients, NbrColsNew, NbrRowsNew)
        End If
        If TristimType = SybeRioCS.TristimType.TrisZ Or TristimType = SybeRioCS.TristimType.TrisYZ Then
          TrisZ = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisZ), Coefficients, NbrColsNew, NbrRowsNew)
        End If
      End If
    Else
      If BinLevel.Width <= 1 And BinLevel.Height <= 1 Then
        ' still uses the front projection
        If TristimType = SybeRioCS.TristimType.TrisY Or TristimType = SybeRioCS.TristimType.TrisYZ Then
          TrisY = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisY), Coefficients, Offset, NbrColsNew, NbrRowsNew, 0)
        End If
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
          If TristimType = SybeRioCS.TristimType.TrisX Or TristimType = SybeRioCS.TristimType.TrisYZ Then
            TrisX = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisX), Coefficients, Offset, NbrColsNew, NbrRowsNew, 0)
          End If
          If TristimType = SybeRioCS.TristimType.TrisZ Or TristimType = SybeRioCS.TristimType.TrisYZ Then
            TrisZ = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisZ), Coefficients, Offset, NbrColsNew, NbrRowsNew, 0)
          End If
        End If
      Else
        ' still uses the front projection
        If TristimType = SybeRioCS.TristimType.TrisY Or TristimType = SybeRioCS.TristimType.TrisYZ Then
          TrisY = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisY), Coefficients, Offset, BinLevel, NbrColsNew, NbrRowsNew)
        End If
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
          If TristimType = SybeRioCS.TristimType.TrisX Or TristimType = SybeRioCS.TristimType.TrisYZ Then
            TrisX = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisX), Coefficients, Offset, BinLevel, NbrColsNew, NbrRowsNew)
          End If
          If TristimType = SybeRioCS.TristimType.TrisZ Or TristimType = SybeRioCS.TristimType.TrisYZ Then
            TrisZ = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisZ), Coefficients, Offset, BinLevel, NbrColsNew, NbrRowsNew)
          End If
        End If
      End If
    End If
    ' Channels that were not selected are passed as Nothing.
    Measurement2.SetTristimulusArrays(TrisX, TrisY, TrisZ)
    ' NEW PARAMETERS CONVERTED IN : The Optimal Solution To Geometric Calibration
    If Coefficients.GetUpperBound(0) = 15 Then
      E = Coefficients(8)
      F = Coefficients(9)
      A = Coefficients(10)
      B = Coefficients(11)
      C = Coefficients(12)
      D = Coefficients(13)
      G = Coefficients(14)
      H = Coefficients(15)
      ' The center is recomputed exactly as in the parallel overload; when BinLevel is (1,1) the
      ' division leaves Xnew and Ynew unchanged apart from CInt rounding.
      I = Measurement.CenterCol * Measurement.BinLevelCol + Offset.X
      Yunscaled = Measurement.CenterRow * Measurement.BinLevelRow + Offset.Y
      Xnew = E * I + F * Yunscaled + A * I * Yunscaled + B
      Ynew = C * I + D * Yunscaled + G * I * Yunscaled + H
      Measurement2.CenterCol = CInt(Xnew / BinLevel.Width)
      Measurement2.CenterRow = CInt(Ynew / BinLevel.Height)
    Else
      Measurement2.CenterCol = CInt(Measurement2.NbrCols / 2)
      Measurement2.CenterRow = CInt(Measurement2.NbrRows / 2)
    End If
    Return Measurement2
  End Function

  Public Shared Function CorrectDistortion(ByRef Measurement As MeasurementF, ByVal TristimType As SybeRioCS.TristimType,
                                           ByVal DistortionArr(,) As PointF, ByVal Interpolate As Boolean,
                                           ByVal BinLevel As Point, ByVal Offset As Point) As MeasurementF
    ' Corrects distortion with a per-pixel displacement table instead of coefficients. The
    ' measurement is fully cloned with Clone and only the selected channels are overwritten
    ' through the indexer, so channels not chosen by TristimType keep the clone's values, and
    ' center, bin level and scale factor stay as cloned.
    Dim Measurement2 As MeasurementF
    Measurement2 = Measurement.Clone()
    ' Y is replaced only for TrisY or TrisYZ; X and Z are replaced below only for tristimulus
    ' content.
    If TristimType = SybeRioCS.TristimType.TrisY Or TristimType = SybeRioCS.TristimType.TrisYZ Then
      Measurement2(MeasurementBase.TristimlusType.TrisY) = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisY), DistortionArr, Interpolate, BinLevel, Offset)
    End If
    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      If TristimType = SybeRioCS.TristimType.TrisX Or TristimType = SybeRioCS.TristimType.TrisYZ Then
        Measurement2(MeasurementBase.TristimlusType.TrisX) = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisX), DistortionArr, Interpolate, BinLevel, Offset)
      End If
      If TristimType = SybeRioCS.TristimType.TrisZ Or TristimType = SybeRioCS.TristimType.TrisYZ Then
        Measurement2(MeasurementBase.TristimlusType.TrisZ) = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisZ), DistortionArr, Interpolate, BinLevel, Offset)
      End If
    End If
    Return Measurement2
  End Function

  Public Shared Function CorrectDistortion(ByRef Measurement As Measurement, ByVal TristimType As SybeRioCS.TristimType,
                                           ByVal DistortionArr(,) As PointF, ByVal Interpolate As Boolean,
                                           ByVal BinLevel As Point, ByVal Offset As Point) As Measurement
    ' Short-array version of the overload above with the same channel rules; it likewise leaves
    ' the clone's geometry as cloned.
    Dim Measurement2 As Measurement
    Measurement2 = Measurement.Clone()
    If TristimType = SybeRioCS.TristimType.TrisY Or TristimType = SybeRioCS.TristimType.TrisYZ Then
      Measurement2(MeasurementBase.TristimlusType.TrisY) = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisY), DistortionArr, Interpolate, BinLevel, Offset)
    End If
    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      If TristimType = SybeRioCS.TristimType.TrisX Or TristimType = SybeRioCS.TristimType.TrisYZ Then
        Measurement2(MeasurementBase.TristimlusType.TrisX) = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisX), DistortionArr, Interpolate, BinLevel, Offset)
      End If
      If TristimType = SybeRioCS.TristimType.TrisZ Or TristimType = SybeRioCS.TristimType.TrisYZ Then
        Measurement2(MeasurementBase.TristimlusType.TrisZ) = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Measurement(MeasurementBase.TristimlusType.TrisZ), DistortionArr, Interpolate, BinLevel, Offset)
      End If
    End If
    Return Measurement2
  End Function

  Public Shared Function CorrectDistortion(ByRef Image As RiImageF, ByVal DistortionArr(,) As PointF, ByVal Interpolate As Boolean,
                                           ByVal BinLevel As Point, ByVal Offset As Point) As RiImageF
    ' Single-plane version: the one ImageArray is corrected, and if the routine returns Nothing
    ' the caller gets the original Image object back rather than a clone with no array.
    Dim Image2 As RiImageF
    Image2 = Image.Clone()
    Image2.ImageArray = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Image.ImageArray, DistortionArr, Interpolate, BinLevel, Offset)
    If Image2.ImageArray Is Nothing Then Return Image Else Return Image2
  End Function

  Public Shared Function CorrectDistortion(ByRef Image As RiImage, ByVal DistortionArr(,) As PointF, ByVal Interpolate As Boolean,
                                           ByVal BinLevel As Point, ByVal Offset As Point) As RiImage
    ' Same contract as the RiImageF overload, including returning the original image when the
    ' result array is Nothing.
    Dim Image2 As RiImage
    Image2 = Image.Clone()
    ' The negated OrElse chain is true only when BinLevel is (1,1) and Offset is (0,0).
    If Not (BinLevel.X <> 1 OrElse BinLevel.Y <> 1 OrElse Offset.X <> 0 OrElse Offset.Y <> 0) Then
      Image2.ImageArray = SybeRioCS.ImageProcessUnSafe.CorrectDistortionJJJ(Image.ImageArray, DistortionArr, Interpolate, BinLevel, Offset)
      Image2.ImageArray = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Image.ImageArray, DistortionArr, Interpolate, BinLevel, Offset)
    Else
      Image2.ImageArray = SybeRioCS.ImageProcessUnSafe.CorrectDistortion(Image.ImageArray, DistortionArr, Interpolate, BinLevel, Offset)
    End If
    If Image2.ImageArray Is Nothing Then Return Image Else Return Image2
  End Function

  Public Shared Function Convolution3x3WithPadding(ByRef Measurement As MeasurementF,
                                                  ByVal MaskArr3x3(,) As Single,
                                                  ByVal TristimType As SybeRioCS.TristimType) As MeasurementF
    ' convolution with padding does not do border extend; does not work well for kernel with large weight in center such as full sensor plus inside
    Dim Measurement2 As MeasurementF
    ' Applies a 3x3 convolution to the selected channels of a clone, padding each array before
    ' convolving and cropping it with R afterwards; center, bin level and scale factor are not
    ' changed.
    Dim TrisY(,) As Single
    Dim TrisX(,) As Single
    Dim TrisZ(,) As Single
    Dim R As Rectangle

    ' Only a 3x3 mask (upper bounds 2 and 2) is accepted; any other shape returns Nothing rather
    ' than the input, so callers must check the result.
    If MaskArr3x3.GetUpperBound(0) <> 2 Or MaskArr3x3.GetUpperBound(1) <> 2 Then Return Nothing
    Measurement2 = DirectCast(Measurement.Clone(), MeasurementF)
    ' All three arrays are read from the clone up front; channels that are not convolved go back
    ' to SetTristimulusArrays as read, so they keep their cloned values.
    TrisX = Measurement2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
    TrisY = Measurement2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
    TrisZ = Measurement2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)

    ' remove artifacts in Tris due to padding
    R = New Rectangle(1, 1, Measurement2.NbrCols - 1, Measurement2.NbrRows - 1)
    ' R comes from the unpadded dimensions and is reused for every channel. Monochromatic
    ' measurements convolve Y only, ignoring TristimType; otherwise each of X, Y and Z is
    ' processed when TristimType names it or is TrisYZ.
    If Measurement2.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
      ' PadArrayAndCopy is called as a statement, so padding reaches Convolution3x3 only through
      ' the TrisY variable it is given; the pad, convolve, crop order has to stay as it is for R
      ' to line up.
      CommonFunctions.PadArrayAndCopy(TrisY)
      TrisY = SybeRioCS.ImageProcessUnSafe.Convolution3x3(TrisY, MaskArr3x3)
      TrisY = FriendFunctions.CropOutArraySingle(TrisY, R)
    Else
      If TristimType = SybeRioCS.TristimType.TrisX Or TristimType = SybeRioCS.TristimType.TrisYZ Then
        CommonFunctions.PadArrayAndCopy(TrisX)
        TrisX = SybeRioCS.ImageProcessUnSafe.Convolution3x3(TrisX, MaskArr3x3)
        TrisX = FriendFunctions.CropOutArraySingle(TrisX, R)
      End If
      If TristimType = SybeRioCS.TristimType.TrisY Or TristimType = SybeRioCS.TristimType.TrisYZ Then
        CommonFunctions.PadArrayAndCopy(TrisY)
        TrisY = SybeRioCS.ImageProcessUnSafe.Convolution3x3(TrisY, MaskArr3x3)
        TrisY = FriendFunctions.CropOutArraySingle(TrisY, R)
      End If
      If TristimType = SybeRioCS.TristimType.TrisZ Or TristimType = SybeRioCS.TristimType.TrisYZ Then
        CommonFunctions.PadArrayAndCopy(TrisZ)
        TrisZ = SybeRioCS.ImageProcessUnSafe.Convolution3x3(TrisZ, MaskArr3x3)
        TrisZ = FriendFunctions.CropOutArraySingle(TrisZ, R)
      End If
    End If
    Measurement2.SetTristimulusArrays(TrisX, TrisY, TrisZ)
    Return Measurement2
  End Function

#Region " Convolution for off axis and edge pixels "

  Public Shared Function ConvolutionSpecial(ByRef Measurement As MeasurementF,
                                            ByVal TristimType As SybeRioCS.TristimType,
                                            ByVal Kernel(,) As Single) As MeasurementF
    ' something unique to MTF45 needs, limited to be square shape with odd numbers of row and cols.
    Dim Measurement2 As MeasurementF
    ' Convolves each channel with the full kernel, then recomputes every border pixel where the
    ' kernel would overhang the image, using only the kernel weights that fall on in-image pixels
    ' with positive Y and dividing by their total. Interior pixels keep the plain convolution
    ' result. Y is always processed, and X and Z are processed when Content is tristimulus.
    Dim A, B, C, D, S, X As Integer
    Dim NbrCols, NbrRows As Integer
    Dim KernelSize As Size
    Dim HalfCols, HalfRows, X0, X1, Y0, Y1 As Integer
    Dim TristimL(,) As Single
    Dim TristimX2(,) As Single
    Dim TristimY2(,) As Single
    Dim TristimZ2(,) As Single
    Dim SumY, SumX, SumZ, SumM As Single
    Dim TrisX(,) As Single
    Dim TrisZ(,) As Single
    Dim PatchX(,) As Single
    Dim PatchY(,) As Single
    Dim PatchZ(,) As Single

    NbrCols = Measurement.NbrCols
    NbrRows = Measurement.NbrRows
    ' KernelSize is (columns, rows), taken from the kernel's first and second dimensions to match
    ' the (column, row) indexing of the tristimulus arrays.
    KernelSize = New Size(Kernel.GetUpperBound(0) + 1, Kernel.GetUpperBound(1) + 1)

    TristimL = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
    TristimY2 = SybeRioCS.ImageProcessUnSafe.Convolution(TristimL, Kernel)
    TrisX = Nothing
    TrisZ = Nothing
    TristimX2 = Nothing
    TristimZ2 = Nothing
    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      TrisX = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
      TrisZ = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
      TristimX2 = SybeRioCS.ImageProcessUnSafe.Convolution(TrisX, Kernel)
      TristimZ2 = SybeRioCS.ImageProcessUnSafe.Convolution(TrisZ, Kernel)
    End If

    ' determine partial kernel inside edges
    HalfCols = KernelSize.Width \ 2
    ' HalfCols is the kernel's reach to the left and X0 its reach to the right, equal for odd
    ' widths. Example: a 5x5 kernel on a 100-column image gives HalfCols 2, X0 2 and X1 97, so
    ' columns 0, 1, 98 and 99 are border pixels; a 4-wide kernel gives HalfCols 2 and X0 1.
    X0 = KernelSize.Width - HalfCols - 1
    HalfRows = KernelSize.Height \ 2
    Y0 = KernelSize.Height - HalfRows - 1
    X1 = NbrCols - 1 - X0
    Y1 = NbrRows - 1 - Y0

    ' The patches have kernel size, are allocated once, and are reused for every border pixel.
    ReDim PatchY(KernelSize.Width - 1, KernelSize.Height - 1)
    ReDim PatchX(KernelSize.Width - 1, KernelSize.Height - 1)
    ReDim PatchZ(KernelSize.Width - 1, KernelSize.Height - 1)
    SumY = 0.0!
    SumX = 0.0!
    SumZ = 0.0!
    For S = 0 To NbrRows - 1
      For X = 0 To NbrCols - 1
        If X < HalfCols OrElse X > X1 OrElse S < HalfRows OrElse S > Y1 Then
          ' edge pixel: only the part of the kernel inside the image is used
          A = X - HalfCols
          B = X + X0
          C = S - HalfRows
          D = S + Y0

          SumY = 0.0!
          SumX = 0.0!
          SumZ = 0.0!
          ' Zeroing before each copy leaves out-of-image positions at 0 so they add nothing to the
          ' sums; the X and Z patches are touched only for tristimulus content.
          SybeRioCS.UnSafe.InitializeImage(PatchY, 0.0!)
          If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            SybeRioCS.UnSafe.InitializeImage(PatchX, 0.0!)
            SybeRioCS.UnSafe.InitializeImage(PatchZ, 0.0!)
          End If

          For J As Integer = C To D
            For I As Integer = A To B
              If I >= 0 And I < NbrCols Then
                If J >= 0 And J < NbrRows Then
                  ' Each in-range image pixel lands at patch position (I - A, J - C), which aligns
                  ' the patch with the kernel's own indices.
                  PatchY(I - A, J - C) = TristimL(I, J)
                  If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    PatchX(I - A, J - C) = TrisX(I, J)
                    PatchZ(I - A, J - C) = TrisZ(I, J)
                  End If
                End If
              End If
            Next
          Next

          ' SumM totals the weights of patch positions whose Y is above 0, which excludes
          ' out-of-image positions and in-image pixels with Y of 0 or less; the X and Z sums are
          ' normalised by this same Y-based total.
          SumM = 0.0!
          For J As Integer = 0 To KernelSize.Height - 1
            For I As Integer = 0 To KernelSize.Width - 1
              If PatchY(I, J) > 0 Then
                SumM += Kernel(I, J)
              End If
            Next
          Next

          ' If no weight qualifies, or the qualifying weights total 0 or less, the border pixel is
          ' written as 0. Example: a 3x3 kernel of 1s at a corner covers 4 image pixels; if all
          ' have positive Y, SumM is 4 and the result is their mean.
          If SumM > 0 Then
            For J As Integer = 0 To KernelSize.Height - 1
              For I As Integer = 0 To KernelSize.Width - 1
                SumY += PatchY(I, J) * Kernel(I, J) / SumM
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                  SumX += PatchX(I, J) * Kernel(I, J) / SumM
                  SumZ += PatchZ(I, J) * Kernel(I, J) / SumM
                End If
              Next
            Next
          End If
          ' The renormalised value overwrites the full-convolution result at this border pixel in
          ' the arrays returned by Convolution.
          TristimY2(X, S) = SumY
          If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            TristimX2(X, S) = SumX
            TristimZ2(X, S) = SumZ
          End If
        End If
      Next
    Next

    ' The clone is taken only after all filtering and receives the new arrays; X and Z stay
    ' Nothing for monochromatic content.
    Measurement2 = DirectCast(Measurement.CloneBase(), MeasurementF)
    Measurement2.SetTristimulusArrays(TristimX2, TristimY2, TristimZ2)
    Return Measurement2
  End Function

#End Region

End Class
