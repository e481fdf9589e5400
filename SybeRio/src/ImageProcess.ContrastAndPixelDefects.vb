' Provides shared image-processing routines that work on measurement channels (tristimulus X, Y
' and Z, or Y alone for monochromatic content) or on raw Int16 arrays: contrast stretching,
' histogram equalization, colour/luminance difference, shift and scale, pixel-defect detection and
' removal, and filling of black pixels. Most routines choose channels from a TristimType and the
' measurement content, pass each channel array to routines in SybeRioCS or FriendFunctions, and
' put the results into a new measurement made with CloneBase or Clone. Black-mark cleaning chains
' the others: FindPixelDefects locates dark spots, Mask zeroes them, DilateBlackPixels widens the
' zero areas, and ReplaceBlackPixels fills them in two passes from Gaussian-weighted neighbours.
Imports System.Drawing

Partial Public Class ImageProcess

#Region "EnhanceContrast"

  ''' <summary>
  ''' Stretches gray values linearly so the chosen minimum maps to 0 and the maximum to
  ''' Int16.MaxValue, channel by channel, through a lookup table applied to a clone. MinGray and
  ''' MaxGray of 0 mean "measure it": when MaxGray is 0 the range comes from FindMinMaxInRegion over
  ''' Rect with a 3x3 block, and a positive MinGray still overrides the measured minimum. When
  ''' MaxGray is nonzero both given values are used unchanged.
  ''' </summary>
  Public Shared Function EnhanceContrast(ByRef Measurement As Measurement, _
                                         ByVal TristimType As SybeRioCS.TristimType, _
                                         ByVal Rect As Rectangle, _
                                         Optional ByVal MinGray As Integer = 0, _
                                         Optional ByVal MaxGray As Integer = 0) As Measurement

    Dim TrisBegin As MeasurementBase.TristimlusType
    Dim TrisEnd As MeasurementBase.TristimlusType
    Dim Tris As MeasurementBase.TristimlusType
    Dim i As Integer
    Dim Gray As Single
    Dim BlockSize As Size
    Dim HotPixel As Point
    Dim Index As Point
    Dim MinGrayNew As Single
    Dim MaxGrayNew As Single
    Dim ScaleFact As Single
    Dim GrayLUT() As Int16
    Dim TempMeas As Measurement

    ' All LUT writes go to TempMeas, which is what gets returned; Measurement is only read, for
    ' the min/max search.
    TempMeas = Measurement.Clone

    'Initialize scan region
    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      ' With Both the loop below runs over every enum value from TrisX to TrisZ; each single
      ' choice makes it run exactly once.
      Select Case TristimType
        Case SybeRioCS.TristimType.Both
          TrisBegin = MeasurementBase.TristimlusType.TrisX
          TrisEnd = MeasurementBase.TristimlusType.TrisZ
        Case SybeRioCS.TristimType.X
          TrisBegin = MeasurementBase.TristimlusType.TrisX
          TrisEnd = MeasurementBase.TristimlusType.TrisX
        Case SybeRioCS.TristimType.Y
          TrisBegin = MeasurementBase.TristimlusType.TrisY
          TrisEnd = MeasurementBase.TristimlusType.TrisY
        Case SybeRioCS.TristimType.Z
          TrisBegin = MeasurementBase.TristimlusType.TrisZ
          TrisEnd = MeasurementBase.TristimlusType.TrisZ
      End Select
    Else 'Monochromatic
      ' Monochromatic content is processed on Y only, whatever TristimType says.
      TrisBegin = MeasurementBase.TristimlusType.TrisY
      TrisEnd = MeasurementBase.TristimlusType.TrisY
    End If

    'Initialize block size
    'Remove extremely hot or dark pixels
    BlockSize = New Size(3, 3)

    For Tris = TrisBegin To TrisEnd
      'Get or determine min & max
      If MaxGray = 0 Then
        SybeRioCS.UnSafe.FindMinMaxInRegion(Measurement(Tris), BlockSize, Rect, MinGrayNew, MaxGrayNew, HotPixel, Index)
        If MinGray > 0 Then MinGrayNew = MinGray
      Else
        MinGrayNew = MinGray
        MaxGrayNew = MaxGray
      End If

      ' Example: min 1000 and max 5000 give ScaleFact = 32767 / 4000, about 8.19, so an input of
      ' 3000 maps to about 16384, inputs at or below 1000 to 0, and inputs at or above 5000 to
      ' 32767.
      ScaleFact = Int16.MaxValue / (MaxGrayNew - MinGrayNew)

      ' ReDim to Int16.MaxValue gives 32768 entries, one for each non-negative Int16 value; the
      ' table is rebuilt for every channel because the min and max can differ per channel.
      ReDim GrayLUT(Int16.MaxValue)
      For i = 0 To UBound(GrayLUT)
        Gray = ScaleFact * (i - MinGrayNew)
        ' Clamping keeps each entry within 0..32767, so the Single-to-Int16 assignment below stays
        ' in range.
        If Gray < 0 Then
          Gray = 0
        ElseIf Gray > Int16.MaxValue Then
          Gray = Int16.MaxValue
        End If
        GrayLUT(i) = Gray
      Next i

      SybeRioCS.ImageProcessUnSafe.ApplyLUT(TempMeas(Tris), GrayLUT, Rect)

    Next Tris

    Return TempMeas

  End Function

#End Region

#Region "HistoEqualize"

  ''' <summary>
  ''' Equalizes the histogram of the selected channels inside Rect through
  ''' FriendFunctions.HistoEqualizeArray and returns a CloneBase copy holding the results. Y is
  ''' processed for Y, for Both, or for any monochromatic measurement. X and Z are processed only
  ''' for tristimulus content with a matching TristimType. Channels that are not selected stay
  ''' Nothing when passed to SetTristimulusArrays, and the scale factor is set to 1.0.
  ''' </summary>
  Public Shared Function HistoEqualize(ByRef Measurement As Measurement, _
                                       ByVal TristimType As SybeRioCS.TristimType, _
                                       ByVal Rect As Rectangle) As Measurement

    Dim ArrX(,) As Int16 = Nothing
    Dim ArrY(,) As Int16 = Nothing
    Dim ArrZ(,) As Int16 = Nothing

    'Get tristimulus array references
    If (TristimType = SybeRioCS.TristimType.Y _
       Or TristimType = SybeRioCS.TristimType.Both) _
         Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
      ArrY = FriendFunctions.HistoEqualizeArray(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), Rect)
    End If

    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      If (TristimType = SybeRioCS.TristimType.X _
         Or TristimType = SybeRioCS.TristimType.Both) Then
        ArrX = FriendFunctions.HistoEqualizeArray(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), Rect)
      End If
      If (TristimType = SybeRioCS.TristimType.Z _
         Or TristimType = SybeRioCS.TristimType.Both) Then
        ArrZ = FriendFunctions.HistoEqualizeArray(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), Rect)
      End If
    End If

    'Initialize output measurement
    HistoEqualize = Measurement.CloneBase
    HistoEqualize.SetTristimulusArrays(ArrX, ArrY, ArrZ, 1.0F)

  End Function

  ''' <summary>
  ''' The RiImage passed in receives the equalized array in place of its old one.
  ''' </summary>
  Public Shared Sub HistoEqualize(ByRef Image As RiImage, _
                                  ByVal Rect As Rectangle)

    Image.ImageArray = FriendFunctions.HistoEqualizeArray(Image.GetImageArray, Rect)

  End Sub

  ''' <summary>
  ''' ByRef lets the caller's variable take the array returned by HistoEqualizeArray.
  ''' </summary>
  Public Shared Sub HistoEqualize(ByRef ImgArr(,) As Int16, _
                                  ByVal Rect As Rectangle)

    ImgArr = FriendFunctions.HistoEqualizeArray(ImgArr, Rect)

  End Sub

#End Region

#Region "ColorLuminanceDifference"

  ''' <summary>
  ''' Builds a single-channel colour/luminance difference image in the Y slot of a CloneBase copy.
  ''' It uses either a global reference colour or local neighbourhoods, as Params.CLDType selects.
  ''' All three tristimulus arrays are fetched and passed whatever the content. If CLDType is
  ''' neither GlobalCLD nor LocalCLD, ImgArr stays Nothing, and Nothing is what gets stored in Y.
  ''' </summary>
  Public Shared Function ColorLuminanceDifference(ByRef Measurement As MeasurementF, _
                                                  ByVal Params As ColorLuminanceDifferenceParams, _
                                                  ByVal Rect As Rectangle) As MeasurementF

    Dim ArrX(,) As Single
    Dim ArrY(,) As Single
    Dim ArrZ(,) As Single
    Dim DoCGrayUV As Boolean
    Dim ImgArr(,) As Single = Nothing
    Dim Result As MeasurementF

    'Get tristimulus array references
    ArrX = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
    ArrY = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
    ArrZ = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)

    ' The reference u and v only matter when the content is tristimulus and the C weight is
    ' positive; this flag decides whether they are validated below.
    DoCGrayUV = Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus And Params.C > 0

    'Calculate images
    Result = Measurement.CloneBase

    If Params.CLDType = ColorLuminanceDifferenceType.GlobalCLD Then
      ' A missing reference, one with Lv <= 0, or one with non-positive u or v while DoCGrayUV is
      ' set, is replaced by the colour of the whole image. The replacement is written back into
      ' Params.CIEReference.
      If Params.CIEReference Is Nothing Then
        Params.CIEReference = Measurement.GetColor(New ROIEntireImage)
      ElseIf Params.CIEReference.Lv <= 0 Or (DoCGrayUV And (Params.CIEReference.u <= 0 Or Params.CIEReference.v <= 0)) Then
        Params.CIEReference = Measurement.GetColor(New ROIEntireImage)
      End If

      ImgArr = SybeRioCS.ImageProcessUnSafe.GlobalColorLuminanceDifference(ArrX, ArrY, ArrZ, Params.B, Params.C, Params.CIEReference.Lv, Params.CIEReference.u, Params.CIEReference.v, Params.BlockSize, Params.EdgeValueY, Rect)
    ElseIf Params.CLDType = ColorLuminanceDifferenceType.LocalCLD Then
      ImgArr = SybeRioCS.ImageProcessUnSafe.LocalColorLuminanceDifference(ArrX, ArrY, ArrZ, Params.B, Params.C, Params.BlockSize, Params.MaskArr, Params.EdgeValueY, Rect)
    End If

    Result(MeasurementBase.TristimlusType.TrisY) = ImgArr

    Result.PhotometricTerm = PhotometricTermType.CLD
    Result.PhotometricUnit = PhotometricUnitType.CLD

    'Adjust center row/column
    If Rect <> Nothing Then
      Result.CenterCol -= Rect.X
      Result.CenterRow -= Rect.Y
    End If

    Return Result

  End Function

  ''' <summary>
  ''' Thin wrapper; the colour error image comes entirely from FriendFunctions.CalcColorErrorImage.
  ''' </summary>
  Public Shared Function CalcColorError(ByRef Measurement As Measurement, _
                                        ByVal Params As ColorErrorParams, _
                                        ByVal Rect As Rectangle) As RiImage

    Return FriendFunctions.CalcColorErrorImage(Measurement, Params, Rect)

  End Function

#End Region

#Region "Shift & Scale"

  ''' <summary>
  ''' The shift variants differ in how the output starts and which unsafe routine runs. This Int16
  ''' overload starts from Clone and uses ShiftJJJ, the RiImageF overload starts from Clone and uses
  ''' Shift, and ShiftFast starts from CloneBase and uses ShiftFast. In each case only ImageArray is
  ''' replaced, by the shifted array.
  ''' </summary>
  Public Shared Function Shift(ByRef Image As RiImage, _
                               ByVal ShiftX As Single, _
                               ByVal ShiftY As Single) As RiImage

    'Initialize output
    Shift = Image.Clone

    'Calculate shift
    Shift.ImageArray = SybeRioCS.ImageProcessUnSafe.ShiftJJJ(Image.ImageArray, ShiftX, ShiftY)

  End Function

  Public Shared Function Shift(ByRef Image As RiImageF, _
                               ByVal ShiftX As Single, _
                               ByVal ShiftY As Single) As RiImageF

    'Initialize output
    Shift = Image.Clone

    'Calculate shift
    Shift.ImageArray = SybeRioCS.ImageProcessUnSafe.Shift(Image.ImageArray, ShiftX, ShiftY)

  End Function

  Public Shared Function ShiftFast(ByRef Image As RiImageF, _
                                   ByVal ShiftX As Single, _
                                   ByVal ShiftY As Single) As RiImageF

    'Initialize output
    ShiftFast = Image.CloneBase

    'Calculate shift
    ShiftFast.ImageArray = SybeRioCS.ImageProcessUnSafe.ShiftFast(Image.ImageArray, ShiftX, ShiftY)

  End Function

  ''' <summary>
  ''' Both Scale overloads scale about the image's own CenterCol and CenterRow. The Int16 version
  ''' starts from Clone and the Single version from CloneBase, and each then replaces ImageArray.
  ''' </summary>
  Public Shared Function Scale(ByRef Image As RiImage, _
                               ByVal ScaleX As Single, _
                               ByVal ScaleY As Single) As RiImage

    'Initialize output
    Scale = Image.Clone

    'Calculate scale
    Scale.ImageArray = SybeRioCS.ImageProcessUnSafe.Scale(Image.ImageArray, ScaleX, ScaleY, Image.CenterCol, Image.CenterRow)

  End Function

  Public Shared Function Scale(ByRef Image As RiImageF, _
                               ByVal ScaleX As Single, _
                               ByVal ScaleY As Single) As RiImageF

    'Initialize output
    Scale = Image.CloneBase


    'Calculate scale
    Scale.ImageArray = SybeRioCS.ImageProcessUnSafe.Scale(Image.ImageArray, ScaleX, ScaleY, Image.CenterCol, Image.CenterRow)

  End Function
  
#End Region

#Region "FindPixelDefects & RemovePixelDefects"

  ''' <summary>
  ''' Produces a Single defect map for each selected channel and wraps the maps in a MeasurementF
  ''' built from the input, marked as contrast ratio. Y is processed only for Y or Both, so a
  ''' monochromatic measurement with TristimType X or Z yields no arrays. X and Z also need
  ''' tristimulus content.
  ''' </summary>
  Public Shared Function FindPixelDefects(ByRef Measurement As Measurement, _
                                          ByVal TristimType As SybeRioCS.TristimType, _
                                          ByVal Mode As SybeRioCS.ImageProcessUnSafe.PixelDefectMode, _
                                          ByVal AvgFilter As SybeRioCS.ImageProcessUnSafe.AverageFilter, _
                                          ByVal Threshold As Single, _
                                          ByVal BlockSize As Size, _
                                          ByVal Rect As Rectangle, _
                                          ByVal EdgeValue As Integer, _
                                          ByVal IgnoreDefectsNearEdge As Boolean) As MeasurementF

    Dim ArrX(,) As Single = Nothing
    Dim ArrY(,) As Single = Nothing
    Dim ArrZ(,) As Single = Nothing

    'Get tristimulus array references
    If (TristimType = SybeRioCS.TristimType.Y _
       Or TristimType = SybeRioCS.TristimType.Both) Then
      ArrY = SybeRioCS.ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisY), Mode, AvgFilter, Threshold, BlockSize, Rect, EdgeValue, IgnoreDefectsNearEdge)
    End If

    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      If (TristimType = SybeRioCS.TristimType.X _
         Or TristimType = SybeRioCS.TristimType.Both) Then
        ArrX = SybeRioCS.ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisX), Mode, AvgFilter, Threshold, BlockSize, Rect, EdgeValue, IgnoreDefectsNearEdge)
      End If
      If (TristimType = SybeRioCS.TristimType.Z _
         Or TristimType = SybeRioCS.TristimType.Both) Then
        ArrZ = SybeRioCS.ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisZ), Mode, AvgFilter, Threshold, BlockSize, Rect, EdgeValue, IgnoreDefectsNearEdge)
      End If
    End If

    'Initialize output measurement
    FindPixelDefects = New MeasurementF(Measurement)
    FindPixelDefects.SetTristimulusArrays(ArrX, ArrY, ArrZ)
    FindPixelDefects.PhotometricTerm = PhotometricTermType.ContrastRatio
    FindPixelDefects.PhotometricUnit = PhotometricUnitType.ContrastRatio

  End Function

  ''' <summary>
  ''' Int16 overload that also reports defect counts. The counts are reset first, and the Y call
  ''' writes straight into NbrDark and NbrBright. The X and Z calls write into locals X and Z in the
  ''' dark and bright positions, which are then added, so the totals sum over every processed
  ''' channel. Example: Y finds 3 dark and 1 bright and X finds 2 dark and 0 bright, giving NbrDark
  ''' 5 and NbrBright 1.
  ''' </summary>
  Public Shared Function FindPixelDefects(ByRef Measurement As Measurement, _
                                      ByVal TristimType As SybeRioCS.TristimType, _
                                      ByVal Mode As SybeRioCS.ImageProcessUnSafe.PixelDefectMode, _
                                      ByVal AvgFilter As SybeRioCS.ImageProcessUnSafe.AverageFilter, _
                                      ByVal Threshold As Single, _
                                      ByVal BlockSize As Size, _
                                      ByVal Rect As Rectangle, _
                                      ByVal EdgeValue As Integer, _
                                      ByVal IgnoreDefectsNearEdge As Boolean, _
                                      ByRef NbrDark As Integer, _
                                      ByRef NbrBright As Integer) As Measurement

    Dim ArrX(,) As Int16 = Nothing
    Dim ArrY(,) As Int16 = Nothing
    Dim ArrZ(,) As Int16 = Nothing
    Dim X As Integer = 0
    Dim Z As Integer = 0
    Dim Y As Integer = 0

    NbrDark = 0 : NbrBright = 0


    'Get tristimulus array references
    If (TristimType = SybeRioCS.TristimType.Y _
       Or TristimType = SybeRioCS.TristimType.Both) Then
      ArrY = SybeRioCS.ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisY), Mode, AvgFilter, Threshold, BlockSize, Rect, EdgeValue, IgnoreDefectsNearEdge, NbrDark, NbrBright)
    End If

    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      If (TristimType = SybeRioCS.TristimType.X _
         Or TristimType = SybeRioCS.TristimType.Both) Then
        ArrX = SybeRioCS.ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisX), _
        Mode, AvgFilter, Threshold, BlockSize, Rect, EdgeValue, IgnoreDefectsNearEdge, X, Z)
        NbrDark = NbrDark + X
        NbrBright = NbrBright + Z
      End If
      If (TristimType = SybeRioCS.TristimType.Z _
         Or TristimType = SybeRioCS.TristimType.Both) Then
        ArrZ = SybeRioCS.ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisZ), _
        Mode, AvgFilter, Threshold, BlockSize, Rect, EdgeValue, IgnoreDefectsNearEdge, X, Z)
        NbrDark = NbrDark + X
        NbrBright = NbrBright + Z
      End If
    End If

    'Initialize output measurement
    FindPixelDefects = Measurement.CloneBase
    ' The result keeps the scale factor of its own CloneBase copy.
    FindPixelDefects.SetTristimulusArrays(ArrX, ArrY, ArrZ, FindPixelDefects.TrisScaleFactor)

  End Function

  ''' <summary>
  ''' Cleans defects in each selected channel with ImageProcessUnSafe.RemovePixelDefects. Each call
  ''' receives all three channel arrays and three output arrays, and the output arrays are shared by
  ''' all calls. Counts are reset and then accumulated in the same way as in FindPixelDefects. For
  ''' monochromatic content ArrXTemp and ArrZTemp stay Nothing but are still passed in the Y call.
  ''' </summary>
  Public Shared Function RemovePixelDefects(ByRef Measurement As Measurement, _
                                      ByVal TristimType As SybeRioCS.TristimType, _
                                      ByVal Mode As SybeRioCS.ImageProcessUnSafe.PixelDefectMode, _
                                      ByVal AvgFilter As SybeRioCS.ImageProcessUnSafe.AverageFilter, _
                                      ByVal Threshold As Single, _
                                      ByVal BlockSize As Size, _
                                      ByVal Rect As Rectangle, _
                                      ByVal EdgeValue As Integer, _
                                      ByVal IgnoreDefectsNearEdge As Boolean, _
                                      ByRef NbrDark As Integer, _
                                      ByRef NbrBright As Integer) As Measurement

    Dim X As Integer = 0
    Dim Z As Integer = 0
    Dim Y As Integer = 0
    Dim ArrXTemp(,) As Int16 = Nothing
    Dim ArrYTemp(,) As Int16 = Nothing
    Dim ArrZTemp(,) As Int16 = Nothing
    Dim ArrXObj(,) As Int16 = Nothing
    Dim ArrYObj(,) As Int16 = Nothing
    Dim ArrZObj(,) As Int16 = Nothing



    ArrYTemp = Measurement(MeasurementBase.TristimlusType.TrisY)

    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      ArrXTemp = Measurement(MeasurementBase.TristimlusType.TrisX)
      ArrZTemp = Measurement(MeasurementBase.TristimlusType.TrisZ)
    End If


    NbrDark = 0 : NbrBright = 0

    'Get tristimulus array references
    If (TristimType = SybeRioCS.TristimType.Y _
       Or TristimType = SybeRioCS.TristimType.Both) Then
      ' In every call the channel being cleaned comes first, followed by the other two in the
      ' cycle X, Y, Z. The output array in each position belongs to the channel after that
      ' position's input in the same cycle: here Y goes with Z, Z with X, and X with Y. Keep this
      ' rotation consistent when editing any of the three calls.
      SybeRioCS.ImageProcessUnSafe.RemovePixelDefects( _
        ArrYTemp, ArrZTemp, ArrXTemp, Mode, AvgFilter, Threshold, BlockSize, Rect, EdgeValue, _
        IgnoreDefectsNearEdge, NbrDark, NbrBright, ArrZObj, ArrXObj, ArrYObj)
    End If

    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      If (TristimType = SybeRioCS.TristimType.X _
         Or TristimType = SybeRioCS.TristimType.Both) Then
        SybeRioCS.ImageProcessUnSafe.RemovePixelDefects(ArrXTemp, ArrYTemp, ArrZTemp, _
                Mode, AvgFilter, Threshold, BlockSize, Rect, EdgeValue, _
        IgnoreDefectsNearEdge, X, Z, ArrYObj, ArrZObj, ArrXObj)
        NbrDark = NbrDark + X
        NbrBright = NbrBright + Z
      End If
      If (TristimType = SybeRioCS.TristimType.Z _
         Or TristimType = SybeRioCS.TristimType.Both) Then
        SybeRioCS.ImageProcessUnSafe.RemovePixelDefects(ArrZTemp, ArrXTemp, ArrYTemp, _
          Mode, AvgFilter, Threshold, BlockSize, Rect, EdgeValue, _
        IgnoreDefectsNearEdge, X, Z, ArrXObj, ArrYObj, ArrZObj)
        NbrDark = NbrDark + X
        NbrBright = NbrBright + Z
      End If
    End If

    'Initialize output measurement 
    RemovePixelDefects = Measurement.CloneBase
    RemovePixelDefects.SetTristimulusArrays(ArrYObj, ArrZObj, ArrXObj, RemovePixelDefects.TrisScaleFactor)

  End Function

#End Region

#Region "ReplaceBlackPixels"

  ''' <summary>
  ''' Chooses an odd Gaussian kernel size for one pixel. It grows square rings around (Col, Row)
  ''' until the rings together hold NumNonZeroPixels pixels above zero, or until Radius reaches
  ''' MaxRadius. The centre pixel itself is never counted. Sigma is half the kernel size in each
  ''' direction, and the weights come from GaussianFilter.
  ''' </summary>
  Private Shared Function GetGaussianKernel(ByVal Col As Integer, ByVal Row As Integer, ByVal ImgArr(,) As Short, _
                           ByVal NumNonZeroPixels As Integer, ByVal MaxRadius As Integer) As Single(,)


    Dim Mask As GaussianFilter
    Dim MaxCol As Integer = ImgArr.GetUpperBound(0) + 1
    Dim MaxRow As Integer = ImgArr.GetUpperBound(1) + 1
    Dim ColLeft As Integer
    Dim ColRight As Integer
    Dim RowTop As Integer
    Dim RowBot As Integer
    Dim Radius As Integer = 1
    Dim Col1 As Integer
    Dim Row1 As Integer
    Dim Col2 As Integer
    Dim Row2 As Integer
    Dim BlockSize As Size
    Dim Cnt As Integer = 0
    Dim ColTemp As Integer
    Dim RowTemp As Integer
    Dim Sigma As SizeF
    Dim KernelSize As Integer

    ' Do...Loop While always checks at least one ring, even when MaxRadius is 1 or less. Cnt
    ' carries over between rings, so it counts every non-zero pixel found so far, not just those
    ' on the current ring.
    Do
      ' Update bounds of square when it is increased by 1 pixel in all directions
      ColLeft = Col - Radius
      ColRight = Col + Radius
      RowTop = Row - Radius
      RowBot = Row + Radius
      ' The vertical sides span the full clipped height Row1..Row2, while the horizontal sides
      ' stop one column short of each corner, so each corner is counted once. Example: radius 1
      ' checks 3+3+1+1 = 8 pixels and radius 2 checks 5+5+3+3 = 16.
      Col1 = Math.Max(ColLeft + 1, 0)
      Col2 = Math.Min(ColRight - 1, MaxCol - 1)
      Row1 = Math.Max(RowTop, 0)
      Row2 = Math.Min(RowBot, MaxRow - 1)

      ' Vertical left
      If ColLeft >= 0 Then
        ColTemp = ColLeft
        For RowTemp = Row1 To Row2
          If ImgArr(ColTemp, RowTemp) > 0 Then
            Cnt = Cnt + 1
            ' Exit Do leaves both the For and the Do loop, with Radius still at the ring that
            ' reached the count.
            If Cnt >= NumNonZeroPixels Then Exit Do
          End If
        Next RowTemp
      End If

      ' Vertical right
      If ColRight < MaxCol Then
        ColTemp = ColRight
        For RowTemp = Row1 To Row2
          If ImgArr(ColTemp, RowTemp) > 0 Then
            Cnt = Cnt + 1
            If Cnt >= NumNonZeroPixels Then Exit Do
          End If
        Next RowTemp
      End If

      ' Horizontal top
      If RowTop >= 0 Then
        RowTemp = RowTop
        For ColTemp = Col1 To Col2
          If ImgArr(ColTemp, RowTemp) > 0 Then
            Cnt = Cnt + 1
            If Cnt >= NumNonZeroPixels Then Exit Do
          End If
        Next ColTemp
      End If

      ' Horizontal bottom
      If RowBot < MaxRow Then
        RowTemp = RowBot
        For ColTemp = Col1 To Col2
          If ImgArr(ColTemp, RowTemp) > 0 Then
            Cnt = Cnt + 1
            If Cnt >= NumNonZeroPixels Then Exit Do
          End If
        Next ColTemp
      End If

      ' If the count is never reached, the loop ends with Radius equal to MaxRadius, when
      ' MaxRadius is 2 or more.
      Radius = Radius + 1

    Loop While Radius < MaxRadius

    'Kernel is 2*Radius+1 square which corresponds to square bounds of non-zero pixels
    KernelSize = 2 * Radius + 1

    'Form FilterSize and center it in the anchor
    BlockSize = New Size(KernelSize, KernelSize)
    ' Example: with every neighbour non-zero and NumNonZeroPixels 24, radius 1 yields 8 and radius
    ' 2 brings the count to 24, giving KernelSize 5 and sigma 2.5. With the default MaxRadius 30
    ' and too few non-zero pixels, the kernel is 61 x 61.
    Sigma = New SizeF(BlockSize.Width / 2.0F, BlockSize.Height / 2.0F)
    Mask = New GaussianFilter(BlockSize, Sigma, True)

    Return Mask.Kernel

  End Function

  ''' <summary>
  ''' Fills each pixel whose Y value is zero or negative with a Gaussian-weighted mean of the
  ''' non-zero Y pixels around it, and weights X and Z the same way for tristimulus content. A
  ''' positive FilterSize fixes one kernel for all pixels; otherwise GetGaussianKernel picks a size
  ''' for each pixel. Reads come from the input arrays and writes go to copies, so filled values
  ''' never feed later fills and the scan order does not change the result.
  ''' </summary>
  Public Shared Function ReplaceBlackPixels(ByVal m As Measurement, ByVal FilterSize As Size, _
                                        ByVal NumNonZeroPixels As Integer, _
                                        ByVal MaxRadius As Integer) As Measurement

    Dim Mask As GaussianFilter = Nothing
    Dim Filter(,) As Single = Nothing
    Dim HalfLeft, HalfTop, HalfRight, HalfBottom As Integer
    Dim SizeX, SizeY As Integer
    Dim Col, Row As Integer
    Dim Col1, Row1, Col2, Row2 As Integer
    Dim ColTemp, RowTemp As Integer
    Dim Avg, X0, Y0, Z0 As Single
    Dim NbrCols, NbrRows As Integer
    Dim ImgArrY(,) As Int16
    Dim FillArrY(,) As Int16
    Dim ImgArrX(,) As Int16 = Nothing
    Dim ImgArrZ(,) As Int16 = Nothing
    Dim FillArrX(,) As Int16 = Nothing
    Dim FillArrZ(,) As Int16 = Nothing
    Dim BlockArrY(,) As Int16
    Dim BlockArrX(,) As Int16
    Dim BlockArrZ(,) As Int16
    Dim Sigma As SizeF
    Dim Result As Measurement

    ' Non-positive limits fall back to 24 non-zero pixels and radius 30, the same values the
    ' public CleanBlackMarks overload passes.
    If NumNonZeroPixels <= 0 Then NumNonZeroPixels = 24
    If MaxRadius <= 0 Then MaxRadius = 30

    ' Mask stays Nothing unless both dimensions are positive, and that Nothing later switches the
    ' loop to adaptive, per-pixel kernels.
    If FilterSize.Width > 0 And FilterSize.Height > 0 Then
      Sigma = New SizeF(FilterSize.Width / 2.0F, FilterSize.Height / 2.0F)
      Mask = New GaussianFilter(FilterSize, Sigma, True)
      Filter = Mask.Kernel
    End If

    NbrCols = m.NbrCols
    NbrRows = m.NbrRows


    ImgArrY = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
    ReDim FillArrY(NbrCols - 1, NbrRows - 1)
    ' Array.Copy treats both 2-D arrays as flat storage, so the copy lines up only because
    ' FillArrY has the same NbrCols x NbrRows shape as its source.
    Array.Copy(ImgArrY, FillArrY, ImgArrY.Length)

    If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      ImgArrX = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
      ImgArrZ = m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
      ReDim FillArrX(NbrCols - 1, NbrRows - 1)
      ReDim FillArrZ(NbrCols - 1, NbrRows - 1)
      Array.Copy(ImgArrX, FillArrX, ImgArrX.Length)
      Array.Copy(ImgArrZ, FillArrZ, ImgArrZ.Length)
    End If

    ' Even sizes split unevenly: a width of 4 gives 2 columns left of the centre and 1 to the
    ' right.
    HalfLeft = FilterSize.Width \ 2
    HalfRight = FilterSize.Width - HalfLeft - 1
    HalfTop = FilterSize.Height \ 2
    HalfBottom = FilterSize.Height - HalfTop - 1


    BlockArrY = Nothing : BlockArrX = Nothing : BlockArrZ = Nothing

    For Row = 0 To NbrRows - 1
      For Col = 0 To NbrCols - 1

        ' Only pixels whose original Y is zero or negative are replaced. For tristimulus content X
        ' and Z are replaced at the same positions, whatever their own values.
        If ImgArrY(Col, Row) > 0 Then ' skip non-zero pixels
          ' only continue processing for zero-pixel

        Else
          ' Adaptive kernels are always odd, so all four half sizes equal (size - 1) / 2.
          If Mask Is Nothing Then ' find a filter that half be at least me
            'dimension of filter required 
            Filter = GetGaussianKernel(Col, Row, ImgArrY, NumNonZeroPixels, MaxRadius)

            ' calculate the number of columns and rows in the filter
            FilterSize.Width = Filter.GetUpperBound(0) + 1
            FilterSize.Height = Filter.GetUpperBound(1) + 1

            ' half size in both direction
            HalfLeft = FilterSize.Width \ 2
            HalfRight = HalfLeft
            HalfTop = HalfLeft
            HalfBottom = HalfLeft
          End If

          'Expand size 

          ReDim BlockArrY(FilterSize.Width, FilterSize.Height)
          If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            ReDim BlockArrX(FilterSize.Width, FilterSize.Height)
            ReDim BlockArrZ(FilterSize.Width, FilterSize.Height)
          End If

          Col1 = Col - HalfLeft
          Col2 = Col + HalfRight

          Row1 = Row - HalfTop
          Row2 = Row + HalfBottom


          For RowTemp = Row1 To Row2
            For ColTemp = Col1 To Col2

              If ColTemp >= 0 And ColTemp < NbrCols Then
                If RowTemp >= 0 And RowTemp < NbrRows Then
                  BlockArrY(ColTemp - Col1, RowTemp - Row1) = ImgArrY(ColTemp, RowTemp)

                  If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    BlockArrX(ColTemp - Col1, RowTemp - Row1) = ImgArrX(ColTemp, RowTemp)
                    BlockArrZ(ColTemp - Col1, RowTemp - Row1) = ImgArrZ(ColTemp, RowTemp)
                  End If


                End If
              End If

            Next ColTemp
          Next RowTemp

          ' Avg is the sum of kernel weights at non-zero Y neighbours, so dividing by it
          ' normalizes the weights over those neighbours only. Example: weights 0.1 and 0.2 on
          ' values 100 and 400 give (10 + 80) / 0.3 = 300.
          Avg = 0
          For SizeY = 0 To FilterSize.Height - 1
            For SizeX = 0 To FilterSize.Width - 1
              If BlockArrY(SizeX, SizeY) > 0 Then Avg += Filter(SizeX, SizeY)
            Next SizeX
          Next SizeY

          ' Taking the names as they stand, X0 accumulates the Y channel, Y0 the X channel and Z0
          ' the Z channel. X and Z reuse the weights and Avg derived from Y. If Avg is 0, with no
          ' non-zero Y in the window, all three stay 0 and the pixel stays black. CShort below
          ' rounds each mean to the nearest Int16.
          X0 = 0.0 : Y0 = 0.0 : Z0 = 0.0
          ' sanity check
          If Avg > 0 Then
            For SizeY = 0 To FilterSize.Height - 1
              For SizeX = 0 To FilterSize.Width - 1
                X0 += BlockArrY(SizeX, SizeY) * Filter(SizeX, SizeY) / Avg

                If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                  Y0 += BlockArrX(SizeX, SizeY) * Filter(SizeX, SizeY) / Avg
                  Z0 += BlockArrZ(SizeX, SizeY) * Filter(SizeX, SizeY) / Avg
                End If

              Next SizeX
            Next SizeY

          End If

          ' assign it to FillArray 
          FillArrY(Col, Row) = CShort(X0)

          If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            FillArrX(Col, Row) = CShort(Y0)
            FillArrZ(Col, Row) = CShort(Z0)
          End If

        End If

      Next Col
    Next Row

    ' create a new measurement, set CIE arrays from fill arrays
    Result = m.CloneBase
    ' Monochromatic results pass Nothing for X and Z, and the input's scale factor is kept.
    Result.SetTristimulusArrays(FillArrX, FillArrY, FillArrZ, m.TrisScaleFactor)

    Return Result

  End Function

  ''' <summary>
  ''' Public entry with an explicit Gaussian size, using the default 24 non-zero pixels and radius
  ''' 30.
  ''' </summary>
  Public Shared Function CleanBlackMarks(ByVal Measurement As Measurement, _
                                        ByVal Threshold As Single, _
                                        ByVal DetectorSize As Size, _
                                        ByVal DilateSize As Size, _
                                        ByVal GaussianFilterSize As Size, _
                                        Optional ByVal CropRect As Rectangle = Nothing) As Measurement
    Return CleanBlackMarks(Measurement, Threshold, DetectorSize, DilateSize, GaussianFilterSize, 24, 30, CropRect)
  End Function

  ''' <summary>
  ''' Passes Nothing for the Gaussian size, which is a 0 x 0 Size, so both ReplaceBlackPixels passes
  ''' use adaptive kernels.
  ''' </summary>
  Public Shared Function CleanBlackMarks(ByVal Measurement As Measurement, _
                                        ByVal Threshold As Single, _
                                        ByVal DetectorSize As Size, _
                                        ByVal DilateSize As Size, _
                                        Optional ByVal NumNonZeroPixels As Integer = 24, _
                                        Optional ByVal MaxRadius As Integer = 30, _
                                        Optional ByVal CropRect As Rectangle = Nothing) As Measurement

    Return CleanBlackMarks(Measurement, Threshold, DetectorSize, DilateSize, Nothing, NumNonZeroPixels, MaxRadius, CropRect)

  End Function

  ''' <summary>
  ''' Detection looks only at Y, using ReplaceZero mode with no average filter, an edge value of 0
  ''' and CropRect as the region. Only the dark-defect count decides whether any cleaning happens.
  ''' </summary>
  Private Shared Function CleanBlackMarks(ByVal Measurement As Measurement, _
                                      ByVal Threshold As Single, _
                                      ByVal DetectorSize As Size, _
                                      ByVal DilateSize As Size, _
                                      ByVal GaussianFilterSize As Size, _
                                      ByVal NumNonZeroPixels As Integer, _
                                      ByVal MaxRadius As Integer, _
                                      Optional ByVal CropRect As Rectangle = Nothing) As Measurement

    ' step1: find defects. step2: mask defects. step3: dilate defects in masked images,
    ' step4: replace black pixels in masked image
    Dim NbrBright, NbrDark As Integer
    Dim FindMeas As Measurement
    Dim MaskedMeas As Measurement
    Dim ArrY(,) As Int16
    Dim ArrX(,) As Int16 = Nothing
    Dim ArrZ(,) As Int16 = Nothing
    Dim DetectSize As Size
    Dim FilterSizeX, FilterSizeY As Integer

    ' Find and then mask the bright areas 
    FindMeas = FindPixelDefects(Measurement, SybeRioCS.TristimType.Y, SybeRioCS.ImageProcessUnSafe.PixelDefectMode.ReplaceZero, _
    SybeRioCS.ImageProcessUnSafe.AverageFilter.None, Threshold, DetectorSize, CropRect, 0, False, NbrDark, NbrBright)

    ' With no dark defects there is nothing to clean, so a clone of the input is returned without
    ' masking or filling.
    If (NbrDark = 0) Then Return Measurement.Clone()

    ' generate a masked image. note that mask is already dilated by DetectorSize inside FindPixelDefects
    MaskedMeas = Mask(Measurement, FindMeas, True)

    ArrY = MaskedMeas.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
    If MaskedMeas.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      ArrX = MaskedMeas.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
      ArrZ = MaskedMeas.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
    End If

    ' dilate the black pixels
    ArrY = DilateBlackPixels(ArrY, DilateSize)
    If MaskedMeas.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      ArrX = DilateBlackPixels(ArrX, DilateSize)
      ArrZ = DilateBlackPixels(ArrZ, DilateSize)
    End If

    ' replace the dilated black pixel -- use  arrays
    MaskedMeas.SetTristimulusArrays(ArrX, ArrY, ArrZ, MaskedMeas.TrisScaleFactor)

    'call replace black pixel
    MaskedMeas = ReplaceBlackPixels(MaskedMeas, GaussianFilterSize, NumNonZeroPixels, MaxRadius)

    ' The second pass uses half the Gaussian size, capped at 7, or 0 x 0, which means adaptive
    ' kernels, when no Gaussian size was given. Example: 9 x 9 gives CInt(4.5) = 4 by
    ' round-half-to-even, and 20 x 20 gives 7. This pass revisits pixels the first pass left at
    ' zero because no non-zero Y neighbour fell inside their window.
    DetectSize = New Size(0, 0)

    If (GaussianFilterSize.Width > 0) And (GaussianFilterSize.Height > 0) Then

      FilterSizeX = CInt(Math.Min(7, GaussianFilterSize.Width / 2.0))
      FilterSizeY = CInt(Math.Min(7, GaussianFilterSize.Height / 2.0))

      DetectSize = New Size(FilterSizeX, FilterSizeY)

    End If

    MaskedMeas = ReplaceBlackPixels(MaskedMeas, DetectSize, NumNonZeroPixels, MaxRadius)

    Return MaskedMeas

  End Function

  ''' <summary>
  ''' Returns a copy in which every pixel within the BlockSize window of a zero pixel is also zero,
  ''' with windows clipped at the borders. Zero tests read the original array, so newly zeroed
  ''' pixels do not spread further. A 0 x 0 BlockSize returns the plain copy.
  ''' </summary>
  Public Shared Function DilateBlackPixels(ByVal ImgArr(,) As Int16, ByVal BlockSize As Size) As Int16(,)

    Dim ColLeft As Integer
    Dim ColRight As Integer
    Dim RowTop As Integer
    Dim RowBot As Integer
    Dim MaxCol As Integer = ImgArr.GetUpperBound(0) + 1
    Dim MaxRow As Integer = ImgArr.GetUpperBound(1) + 1
    Dim Col1 As Integer
    Dim Row1 As Integer
    Dim Col2 As Integer
    Dim Row2 As Integer
    Dim Col As Integer
    Dim Row As Integer

    Dim FillArr(,) As Int16
    ReDim FillArr(MaxCol - 1, MaxRow - 1)
    ' Both bounds come from ImgArr, so FillArr has the same shape and the flat Array.Copy lines
    ' up.
    Array.Copy(ImgArr, FillArr, FillArr.Length)

    If BlockSize.Width = 0 And BlockSize.Height = 0 Then Return FillArr

    ' Windows are anchored as in ReplaceBlackPixels: 3 x 3 reaches one pixel on each side, while 4
    ' x 4 reaches two left and up and one right and down. If only one dimension is 0, that axis's
    ' right or bottom extent becomes -1, the range is empty and nothing is zeroed.
    ColLeft = BlockSize.Width \ 2
    ColRight = BlockSize.Width - ColLeft - 1
    RowTop = BlockSize.Height \ 2
    RowBot = BlockSize.Height - RowTop - 1

    For Row = 0 To MaxRow - 1
      For Col = 0 To MaxCol - 1

        ' Only exact zeros trigger dilation; negative values are not treated as black here.
        If ImgArr(Col, Row) = 0 Then

          ' black pixel --perform dilationoperation by setting all the pixel neaby
          ' to zero
          Col1 = Math.Max(0, Col - ColLeft)
          Col2 = Math.Min(Col + ColRight, MaxCol - 1)
          Row1 = Math.Max(0, Row - RowTop)
          Row2 = Math.Min(Row + RowBot, MaxRow - 1)

          For Y0 As Integer = Row1 To Row2
            For X0 As Integer = Col1 To Col2
              FillArr(X0, Y0) = 0
            Next X0
          Next Y0

        Else
          'white pixel - don't change the filled array.
        End If

      Next Col
    Next Row

    Return FillArr
  End Function

#End Region

End Class
