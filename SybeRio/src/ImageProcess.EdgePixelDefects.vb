' Detects pixel defects in measurement images by comparing each pixel with the mean of a short
' window along its row or column, and also builds derived measurements (quantity, normalized,
' logarithmic, masked). FindAllPixelDefects runs the interior search in ImageProcessUnSafe over
' Rect. Unless edge handling is turned off, it then scans the bands between Rect and the image
' border with the line-scan helpers here and merges the two results per channel. Image arrays are
' indexed (column, row): GetUpperBound(0) is the last column and GetUpperBound(1) the last row.
' Defect values are signed percentages, negative when darker than the local mean and positive when
' brighter.
Imports SybeRioCS.GraphicDrawingAPI
Imports System.Drawing.Imaging
Imports SybeRioCS
Imports System.Drawing

Partial Public Class ImageProcess

#Region "Methods"

#Region "Defect Detection"

#Region "Pixel Defects"

  ''' <summary>
  ''' Returns a contrast-ratio measurement of per-pixel defect values for the channels chosen by
  ''' TristimType. X and Z are produced only when the measurement holds tristimulus content, so for
  ''' luminance-only data they stay Nothing even when XYZ is requested. LocalContrast receives a
  ''' Y-only contrast measurement when Y or XYZ is requested, and Nothing otherwise.
  ''' ThresholdInterior applies inside Rect and ThresholdEdge to the border bands.
  ''' </summary>
  Public Shared Function FindAllPixelDefects(ByRef Measurement As Measurement, ByVal TristimType As TristimType, _
                                            ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                                            ByVal ThresholdInterior As Single, _
                                            ByVal ThresholdEdge As Single, _
                                            ByVal DetectorSize As Size, _
                                            ByVal Rect As Rectangle, _
                                            ByVal IgnoreDefectsNearEdge As Boolean, _
                                            ByVal CornerMargin As Integer, _
                                            ByRef LocalContrast As MeasurementF) As MeasurementF

    'Local variables 
    Dim DefectMeasX As Single(,) = Nothing
    Dim DefectMeasY As Single(,) = Nothing
    Dim DefectMeasZ As Single(,) = Nothing

    'they are passed back to the calling routine to build the Local Contrast measurement
    LocalContrast = Nothing

    '-------------------------------------------------
    '    Find Pixel Defects In Interior of Image
    '-------------------------------------------------

    'Luminance Only
    If TristimType = TristimType.Y OrElse TristimType = TristimType.XYZ Then
      ' ContrastY is filled by FindPixelDefects and becomes the Y array of LocalContrast; only the
      ' Y call asks for it.
      Dim ContrastY As Single(,) = Nothing
      DefectMeasY = ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisY), Mode, ThresholdInterior, DetectorSize, Rect, _
                                                        ContrastY)
      ' LocalContrast is built on CloneBase of the input, and only its Y array is set.
      LocalContrast = New MeasurementF(Measurement.CloneBase)
      LocalContrast.SetTristimulusArrays(Nothing, ContrastY, Nothing)
      LocalContrast.PhotometricTerm = PhotometricTermType.ContrastRatio
      LocalContrast.PhotometricUnit = PhotometricUnitType.ContrastRatio
    End If

    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      If TristimType = TristimType.X OrElse TristimType = TristimType.XYZ Then
        DefectMeasX = ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisX), Mode, ThresholdInterior, DetectorSize, Rect)
      End If

      If TristimType = TristimType.Z OrElse TristimType = TristimType.XYZ Then
        DefectMeasZ = ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisZ), Mode, ThresholdInterior, DetectorSize, Rect)
      End If
    End If

    ' Rect = Nothing holds for an all-zero rectangle, which also skips the edge pass; the result
    ' then holds only the interior arrays.
    If IgnoreDefectsNearEdge OrElse Rect = Nothing Then
      Dim PixelDefectMeasurement As New MeasurementF(Measurement)
      PixelDefectMeasurement.SetTristimulusArrays(DefectMeasX, DefectMeasY, DefectMeasZ)
      PixelDefectMeasurement.PhotometricTerm = PhotometricTermType.ContrastRatio
      PixelDefectMeasurement.PhotometricUnit = PhotometricUnitType.ContrastRatio
      Return PixelDefectMeasurement
    End If

    ' Edge arrays come from the Short(,) overload below, which scans the row bands above and below
    ' Rect and the column bands left and right of it with ThresholdEdge. They have the image's
    ' bounds and hold zero wherever no defect was found.
    Dim EdgeDefectMeasX As Single(,) = Nothing
    Dim EdgeDefectMeasY As Single(,) = Nothing
    Dim EdgeDefectMeasZ As Single(,) = Nothing

    'Luminance Only
    If TristimType = TristimType.Y OrElse TristimType = TristimType.XYZ Then
      EdgeDefectMeasY = FindEdgePixelDefects(Measurement(MeasurementBase.TristimlusType.TrisY), Mode, ThresholdEdge, DetectorSize, CornerMargin, Rect)
    End If

    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      If TristimType = TristimType.X OrElse TristimType = TristimType.XYZ Then
        EdgeDefectMeasX = FindEdgePixelDefects(Measurement(MeasurementBase.TristimlusType.TrisX), Mode, ThresholdEdge, DetectorSize, CornerMargin, Rect)
      End If
      If TristimType = TristimType.Z OrElse TristimType = TristimType.XYZ Then
        EdgeDefectMeasZ = FindEdgePixelDefects(Measurement(MeasurementBase.TristimlusType.TrisZ), Mode, ThresholdEdge, DetectorSize, CornerMargin, Rect)
      End If
    End If

    ' A channel is merged only when both its interior and edge arrays exist; a channel skipped
    ' above stays Nothing and is absent from the result.
    If DefectMeasX IsNot Nothing AndAlso EdgeDefectMeasX IsNot Nothing Then
      DefectMeasX = ImageProcessUnSafe.MergeAbsMax(DefectMeasX, EdgeDefectMeasX)
    End If

    If DefectMeasY IsNot Nothing AndAlso EdgeDefectMeasY IsNot Nothing Then
      DefectMeasY = ImageProcessUnSafe.MergeAbsMax(DefectMeasY, EdgeDefectMeasY)
    End If

    If DefectMeasZ IsNot Nothing AndAlso EdgeDefectMeasZ IsNot Nothing Then
      DefectMeasZ = ImageProcessUnSafe.MergeAbsMax(DefectMeasZ, EdgeDefectMeasZ)
    End If

    ' Built from the full input measurement rather than CloneBase, with the same ContrastRatio
    ' term and unit as the early return.
    Dim PixelDefectMeasurement2 As New MeasurementF(Measurement)
    PixelDefectMeasurement2.SetTristimulusArrays(DefectMeasX, DefectMeasY, DefectMeasZ)
    PixelDefectMeasurement2.PhotometricTerm = PhotometricTermType.ContrastRatio
    PixelDefectMeasurement2.PhotometricUnit = PhotometricUnitType.ContrastRatio
    Return PixelDefectMeasurement2

  End Function

#Region "Edge Defects"

  ''' <summary>
  ''' Returns edge defects as ROIDotDefect objects rather than an array. The per-channel edge arrays
  ''' are collapsed into one: when all three exist they are merged with MergeAbsMax; otherwise Y,
  ''' then X, then Z is taken alone. If no array was produced, NewDefectArr stays Nothing.
  ''' </summary>
  Public Shared Function FindEdgePixelDefects(ByVal Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                                              ByVal Threshold As Single, ByVal DetectorSize As Size, ByVal CornerMargin As Integer, ByVal Rect As Rectangle) As List(Of ROIDotDefect)


    Dim NewDefectMeasurementArrayX As Single(,) = Nothing
    Dim NewDefectMeasurementArrayY As Single(,) = Nothing
    Dim NewDefectMeasurementArrayZ As Single(,) = Nothing
    Dim NewDefectArr As Single(,) = Nothing

    'Luminance Only
    If TristimType = TristimType.Y OrElse TristimType = TristimType.XYZ Then
      NewDefectMeasurementArrayY = FindEdgePixelDefects(Measurement(MeasurementBase.TristimlusType.TrisY), Mode, Threshold, DetectorSize, CornerMargin, Rect)
    End If

    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      If TristimType = TristimType.X OrElse TristimType = TristimType.XYZ Then
        NewDefectMeasurementArrayX = FindEdgePixelDefects(Measurement(MeasurementBase.TristimlusType.TrisX), Mode, Threshold, DetectorSize, CornerMargin, Rect)
      End If
      If TristimType = TristimType.Z OrElse TristimType = TristimType.XYZ Then
        NewDefectMeasurementArrayZ = FindEdgePixelDefects(Measurement(MeasurementBase.TristimlusType.TrisZ), Mode, Threshold, DetectorSize, CornerMargin, Rect)
      End If
    End If

    'Merge Defect Arrays into Single Array
    If NewDefectMeasurementArrayX IsNot Nothing AndAlso NewDefectMeasurementArrayY IsNot Nothing AndAlso NewDefectMeasurementArrayZ IsNot Nothing Then
      NewDefectArr = ImageProcessUnSafe.MergeAbsMax(NewDefectMeasurementArrayX, NewDefectMeasurementArrayY, NewDefectMeasurementArrayZ)
    ElseIf NewDefectMeasurementArrayY IsNot Nothing Then
      NewDefectArr = NewDefectMeasurementArrayY
    ElseIf NewDefectMeasurementArrayX IsNot Nothing Then
      NewDefectArr = NewDefectMeasurementArrayX
    ElseIf NewDefectMeasurementArrayZ IsNot Nothing Then
      NewDefectArr = NewDefectMeasurementArrayZ
    End If

    Dim DefectMeas As Measurement = Measurement.CloneBase

    ' The combined array is stored as the Y channel of a fresh MeasurementF, so GetDefectList
    ' reads it the same way whichever channel it came from.
    Dim PixelDefectMeasurement As New MeasurementF(DefectMeas)

    PixelDefectMeasurement.SetTristimulusArrays(Nothing, NewDefectArr, Nothing)

    ' The larger detector side goes to GetDefectList, together with 1 and a rectangle from (0, 0)
    ' sized by the last column and row indices; for example, a 5x3 detector passes 5.
    Dim Threshold1 As Integer = Math.Max(DetectorSize.Width, DetectorSize.Height)
    Dim List As List(Of ROIDotDefect) = GetDefectList(PixelDefectMeasurement, TristimType, Threshold1, 1, New Rectangle(0, 0, PixelDefectMeasurement.NbrCols - 1, PixelDefectMeasurement.NbrRows - 1))


    ' Each dot is reclassified from its signed value. A negative value gives a DarkDot drawn with
    ' a black pen. Zero or positive gives a BrightDot drawn in red. The label text is the enum
    ' name, drawn in the pen's color.
    For Each Dot As ROIDotDefect In List
      Dot.LocalContrast = Dot.Value
      If Dot.LocalContrast < 0 Then
        'reset PenColor to Black for Dark Defects
        Dot.PenColor = New Pen(Color.Black, 2)
      Else
        'reset PenColor to Red for Light Defects
        Dot.PenColor = New Pen(Color.Red, 2)
      End If

      If Dot.LocalContrast < 0 Then
        'reset DefectStatus to DarkPixel Defect
        Dot.DefectEnum = DefectEnumBase.DefectEnum.DarkDot
      Else
        'reset DefectStatus to LightPixel Defect
        Dot.DefectEnum = DefectEnumBase.DefectEnum.BrightDot
      End If

      'reset Label to the defect type
      Dot.Label = New ROILabel(Dot.DefectEnum.ToString, Dot.PenColor.Color)

    Next

    Return List


  End Function

  ''' <summary>
  ''' Scans four inclusive border bands of ImgArr with the list-returning line scan. Each defect
  ''' found is written into a new Single array with ImgArr's bounds, and all other cells stay zero.
  ''' For a 100x80 image and Rect (10,10,80,60), the bands are rows 0-10 and 70-79 and columns 0-10
  ''' and 90-99. Row lines use DetectorSize.Width as the window and column lines use
  ''' DetectorSize.Height. Column scans run last, so in the corners a column-scan defect overwrites
  ''' a row-scan value.
  ''' </summary>
  <System.Security.SecurityCritical()> _
  Public Shared Function FindEdgePixelDefects(ByVal ImgArr As Short(,), ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                                              ByVal Threshold As Single, ByVal DetectorSize As Size, _
                                              ByVal CornerMargin As Integer, ByVal Rect As Rectangle) As Single(,)

    Dim PixelDefectsArr As Single(,) = New Single(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) {}
    Dim NbrRows As Integer
    Dim NbrCols As Integer

    Dim row As Integer = 0
    Dim RowNbrArr() As Short
    Dim List As List(Of PointF)
    Dim x As Integer
    Dim ColNbr As Integer
    Dim Pt As PointF

    ' Rect.Top is clamped at 0, so row 0 is scanned even when Rect touches the top.
    For RowNbr As Integer = row To Math.Max(0, Rect.Top)
      ReDim RowNbrArr(ImgArr.GetUpperBound(0))
      For ColNbr = 0 To ImgArr.GetUpperBound(0)
        RowNbrArr(ColNbr) = ImgArr(ColNbr, RowNbr)
      Next
      ' Each returned point holds the position along the line in X and the signed percent
      ' deviation in Y.
      List = ScanLineForPixelDefects(RowNbrArr, Mode, Threshold, DetectorSize.Width, CornerMargin)

      For Each Pt In List
        x = CInt(Pt.X)
        PixelDefectsArr(x, RowNbr) = Pt.Y
      Next
    Next

    ' Rectangle.Bottom is Top + Height, the first row below Rect. Min keeps the start inside the
    ' image, so at least the last row is scanned.
    For RowNbr As Integer = Math.Min(Rect.Bottom, ImgArr.GetUpperBound(1)) To ImgArr.GetUpperBound(1)
      ReDim RowNbrArr(ImgArr.GetUpperBound(0))
      For ColNbr = 0 To ImgArr.GetUpperBound(0)
        RowNbrArr(ColNbr) = ImgArr(ColNbr, RowNbr)
      Next
      List = ScanLineForPixelDefects(RowNbrArr, Mode, Threshold, DetectorSize.Width, CornerMargin)

      For Each Pt In List
        x = CInt(Pt.X)
        PixelDefectsArr(x, RowNbr) = Pt.Y
      Next
    Next

    For ColNbr = 0 To Math.Max(0, Rect.Left)
      ReDim RowNbrArr(ImgArr.GetUpperBound(1))
      For RowNbr As Integer = 0 To ImgArr.GetUpperBound(1)
        RowNbrArr(RowNbr) = ImgArr(ColNbr, RowNbr)
      Next
      List = ScanLineForPixelDefects(RowNbrArr, Mode, Threshold, DetectorSize.Height, CornerMargin)

      For Each Pt In List
        x = CInt(Pt.X)
        ' For column lines Pt.X is a row index, so the write keeps the (column, row) order.
        PixelDefectsArr(ColNbr, x) = Pt.Y
      Next
    Next

    ' Rectangle.Right is Left + Width, the first column past Rect, clamped to the last column.
    For ColNbr = Math.Min(Rect.Right, ImgArr.GetUpperBound(0)) To ImgArr.GetUpperBound(0)
      ReDim RowNbrArr(ImgArr.GetUpperBound(1))
      For RowNbr As Integer = 0 To ImgArr.GetUpperBound(1)
        RowNbrArr(RowNbr) = ImgArr(ColNbr, RowNbr)
      Next
      List = ScanLineForPixelDefects(RowNbrArr, Mode, Threshold, DetectorSize.Height, CornerMargin)

      For Each Pt In List
        x = CInt(Pt.X)
        PixelDefectsArr(ColNbr, x) = Pt.Y
      Next
    Next

    Return PixelDefectsArr

  End Function

  ''' <summary>
  ''' Variant with separate dark and bright thresholds. It writes into the caller's PixelDefectsArr
  ''' and LocalContrastArr instead of allocating, so both must have ImgArr's bounds;
  ''' LocalContrastArr may be Nothing. It scans the same four bands as the function above. Lines
  ''' that lie within CornerMargin of a perpendicular border skip CornerMargin pixels at each end.
  ''' </summary>
  <System.Security.SecurityCritical()> _
   Public Shared Sub FindEdgePixelDefects(ByVal ImgArr As Short(,), ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                                           ByVal DarkThreshold As Single, ByVal BrightThreshold As Single, ByVal DetectorSize As Size, _
                                           ByVal CornerMargin As Integer, ByVal Rect As Rectangle, ByVal PixelDefectsArr As Single(,), ByVal LocalContrastArr As Single(,))
    Dim NbrRows As Integer
    Dim NbrCols As Integer
    Dim BeginPt As Point
    Dim EndPt As Point

    'Sanity check
    If CornerMargin < 0 Then CornerMargin = 0

    Dim RowNbrArr() As Short

    For RowNbr As Integer = 0 To Math.Max(0, Rect.Top)
      ReDim RowNbrArr(ImgArr.GetUpperBound(0))
      For ColNbr As Integer = 0 To ImgArr.GetUpperBound(0)
        RowNbrArr(ColNbr) = ImgArr(ColNbr, RowNbr)
      Next

      If RowNbr > CornerMargin - 1 Then
        'use full line
        BeginPt = New Point(0, RowNbr)
        EndPt = New Point(ImgArr.GetUpperBound(0), RowNbr)
      Else
        'use reduced line (skips corners)
        BeginPt = New Point(CornerMargin, RowNbr)
        EndPt = New Point(ImgArr.GetUpperBound(0) - CornerMargin, RowNbr)
      End If

      'Override to always use the reduced line (skips corners)
      BeginPt = New Point(CornerMargin, RowNbr)
      EndPt = New Point(ImgArr.GetUpperBound(0) - CornerMargin, RowNbr)

      ' Every top-band row is scanned from CornerMargin to the last column minus CornerMargin; for
      ' example, with 100 columns and CornerMargin 5 that is columns 5 to 94.
      ScanLineForPixelDefects(RowNbrArr, BeginPt, EndPt, _
                              Mode, DarkThreshold, BrightThreshold, _
                              DetectorSize.Width, PixelDefectsArr, LocalContrastArr)
    Next

    For RowNbr As Integer = Math.Min(Rect.Bottom, ImgArr.GetUpperBound(1)) To ImgArr.GetUpperBound(1)
      ReDim RowNbrArr(ImgArr.GetUpperBound(0))
      For ColNbr As Integer = 0 To ImgArr.GetUpperBound(0)
        RowNbrArr(ColNbr) = ImgArr(ColNbr, RowNbr)
      Next
      ' A bottom row uses the full line unless it is within CornerMargin + 1 of the last row. With
      ' last row 79 and CornerMargin 5, rows up to 72 are full and rows 73-79 are trimmed.
      If RowNbr < ImgArr.GetUpperBound(1) - CornerMargin - 1 Then
        'use full line
        BeginPt = New Point(0, RowNbr)
        EndPt = New Point(ImgArr.GetUpperBound(0), RowNbr)
      Else
        'use reduced line (skips corners)
        BeginPt = New Point(CornerMargin, RowNbr)
        EndPt = New Point(ImgArr.GetUpperBound(0) - CornerMargin, RowNbr)
      End If

      ScanLineForPixelDefects(RowNbrArr, BeginPt, EndPt, _
                                     Mode, DarkThreshold, BrightThreshold, _
                                     DetectorSize.Width, PixelDefectsArr, LocalContrastArr)

    Next

    ' A left column is full length once ColNbr reaches CornerMargin. Columns 0 to CornerMargin - 1
    ' skip CornerMargin rows at the top and bottom.
    For ColNbr As Integer = 0 To Math.Max(0, Rect.Left)
      ReDim RowNbrArr(ImgArr.GetUpperBound(1))
      For RowNbr As Integer = 0 To ImgArr.GetUpperBound(1)
        RowNbrArr(RowNbr) = ImgArr(ColNbr, RowNbr)
      Next

      'Left
      If ColNbr > CornerMargin - 1 Then
        'use full line
        BeginPt = New Point(ColNbr, 0)
        EndPt = New Point(ColNbr, ImgArr.GetUpperBound(1))
      Else
        'use reduced line (skips corners)
        BeginPt = New Point(ColNbr, CornerMargin)
        EndPt = New Point(ColNbr, ImgArr.GetUpperBound(1) - CornerMargin)
      End If

      ScanLineForPixelDefects(RowNbrArr, BeginPt, EndPt, _
                                     Mode, DarkThreshold, BrightThreshold, _
                                     DetectorSize.Height, PixelDefectsArr, LocalContrastArr)
    Next

    ' Right columns mirror the bottom rows: with last column 99 and CornerMargin 5, columns up to
    ' 92 are full and columns 93-99 are trimmed.
    For ColNbr As Integer = Math.Min(Rect.Right, ImgArr.GetUpperBound(0)) To ImgArr.GetUpperBound(0)
      ReDim RowNbrArr(ImgArr.GetUpperBound(1))
      For RowNbr As Integer = 0 To ImgArr.GetUpperBound(1)
        RowNbrArr(RowNbr) = ImgArr(ColNbr, RowNbr)
      Next

      'Right
      If ColNbr < ImgArr.GetUpperBound(0) - CornerMargin - 1 Then
        'use full line
        BeginPt = New Point(ColNbr, 0)
        EndPt = New Point(ColNbr, ImgArr.GetUpperBound(1))
      Else
        'use reduced line (skips corners)
        BeginPt = New Point(ColNbr, CornerMargin)
        EndPt = New Point(ColNbr, ImgArr.GetUpperBound(1) - CornerMargin)
      End If

      ScanLineForPixelDefects(RowNbrArr, BeginPt, EndPt, _
                                     Mode, DarkThreshold, BrightThreshold, _
                                     DetectorSize.Height, PixelDefectsArr, LocalContrastArr)
    Next


  End Sub

  ''' <summary>
  ''' Walks Line from CornerMargin to its last index minus CornerMargin and averages a window
  ''' centred on each pixel. A pixel is flagged when it falls below (1 - Threshold/100) or above (1
  ''' + Threshold/100) times that mean, as Mode selects. The window's half-width is HalfDetSize, but
  ''' it shrinks to the distance to the nearer end so it stays symmetric. At index 0 or the last
  ''' index the window is the pixel alone, so those pixels are never flagged. With DetectorSize 5,
  ''' index 1 averages pixels 0-2 and index 10 averages pixels 8-12.
  ''' </summary>
  Private Shared Function ScanLineForPixelDefects(ByVal Line As Short(), ByVal Mode As ImageProcessUnSafe.PixelDefectMode, ByVal Threshold As Single, _
                                                  ByVal DetectorSize As Integer, ByVal CornerMargin As Integer) As List(Of PointF)

    ' NbrCols is the last index, not the count, which is why the ranges below end on it
    ' inclusively.
    Dim NbrCols As Integer = Line.GetUpperBound(0)

    Dim HalfDetSize As Integer = DetectorSize \ 2
    Dim DefectValue As Single
    Dim NbrPixels As Integer
    Dim FirstPixel As Integer
    Dim LastPixel As Integer
    Dim Sum As Double
    ' Threshold is a percentage: a value of 10 gives factors 0.9 and 1.1.
    Dim DarkThresholdFactor As Double = 1 - Threshold / 100
    Dim BrightThresholdFactor As Double = 1 + Threshold / 100
    Dim DefectList = New List(Of PointF)

    For ColNbr As Integer = CornerMargin To NbrCols - CornerMargin
      'Parameter NbrPixels is the usable number of pixels to the nearest column edge. 
      NbrPixels = Math.Min(HalfDetSize, ColNbr)
      'Check distance to far edge
      NbrPixels = Math.Min(NbrPixels, NbrCols - ColNbr)
      FirstPixel = Math.Max(0, ColNbr - NbrPixels)
      LastPixel = Math.Min(NbrCols, ColNbr + NbrPixels)

      ' This guard keeps at least one pixel in the window, so the divisor below is never zero.
      If LastPixel < FirstPixel Then
        LastPixel = FirstPixel
      End If

      NbrPixels = LastPixel - FirstPixel + 1

      Sum = 0

      For PixelNbr As Integer = FirstPixel To LastPixel
        Sum += Line(PixelNbr)
      Next

      Sum /= NbrPixels

      ' A flagged pixel is returned as (index, percent deviation). For example, with mean 200,
      ' pixel 170 and Threshold 10: 170 < 180, so the value is 100 * (170 - 200) / 200 = -15.
      Select Case Mode
        Case ImageProcessUnSafe.PixelDefectMode.DarkDefect
          If Line(ColNbr) < DarkThresholdFactor * Sum Then
            DefectValue = CSng(100 * (Line(ColNbr) - Sum) / (Sum))
            DefectList.Add(New PointF(ColNbr, DefectValue))
          End If
        Case ImageProcessUnSafe.PixelDefectMode.BrightDefect
          If Line(ColNbr) > BrightThresholdFactor * Sum Then
            DefectValue = CSng(100 * (Line(ColNbr) - Sum) / (Sum))
            DefectList.Add(New PointF(ColNbr, DefectValue))
          End If
        Case ImageProcessUnSafe.PixelDefectMode.BothDefects
          If Line(ColNbr) < DarkThresholdFactor * Sum Then
            DefectValue = CSng(100 * (Line(ColNbr) - Sum) / (Sum))
            DefectList.Add(New PointF(ColNbr, DefectValue))
          ElseIf Line(ColNbr) > BrightThresholdFactor * Sum Then
            DefectValue = CSng(100 * (Line(ColNbr) - Sum) / (Sum))
            DefectList.Add(New PointF(ColNbr, DefectValue))
          End If
      End Select

    Next
    Return DefectList

  End Function

  ''' <summary>
  ''' Per-pixel scan of one row or column line between BeginPt and EndPt, whose X and Y are image
  ''' column and row. If both points share a Y, the X range is walked; otherwise the Y range is
  ''' walked. In both cases Idx is also the index into Line. Unlike the list version, it computes a
  ''' deviation for every pixel and combines it with values that earlier scans left in the
  ''' image-sized arrays.
  ''' </summary>
  Private Shared Sub ScanLineForPixelDefects(ByVal Line As Short(), ByVal BeginPt As Point, ByVal EndPt As Point, ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                                             ByVal DarkThreshold As Single, ByVal BrightThreshold As Single, _
                                             ByVal DetectorSize As Integer, ByVal PixelDefectsArr As Single(,), _
                                             ByVal LocalContrastArr As Single(,))


    Dim NbrCols As Integer = Line.GetUpperBound(0)

    Dim HalfDetSize As Integer = DetectorSize \ 2
    Dim ColNbr As Integer = BeginPt.X
    Dim RowNbr As Integer = BeginPt.Y
    Dim IsSameRow As Boolean = (BeginPt.Y = EndPt.Y)
    Dim IsSameColumn As Boolean = (BeginPt.X = EndPt.X)
    Dim DefectValue As Single
    Dim NbrPixels As Integer
    Dim FirstPixel As Integer
    Dim LastPixel As Integer
    Dim LoopCounter As Integer
    Dim LoopEnd As Integer
    Dim Sum As Double

    If IsSameRow Then
      LoopCounter = BeginPt.X
      LoopEnd = EndPt.X
    Else
      LoopCounter = BeginPt.Y
      LoopEnd = EndPt.Y

    End If

    ' Either sign of DarkThreshold gives the same test: 10 or -10 flags values of -10 or below.
    ' BrightThreshold is used as given, so 10 flags +10 and above.
    DarkThreshold = -Math.Abs(DarkThreshold)

    For Idx As Integer = LoopCounter To LoopEnd

      If IsSameRow Then
        ColNbr = Idx
      Else
        RowNbr = Idx
      End If

      'Parameter NbrPixels is the usable number of pixels to the nearest column edge. 
      NbrPixels = Math.Min(HalfDetSize, Idx)
      'Check distance to far edge
      NbrPixels = Math.Min(NbrPixels, NbrCols - Idx)
      ' The window is formed exactly as in the list version, measured along the line rather than
      ' in image coordinates.
      FirstPixel = Math.Max(0, Idx - NbrPixels)
      LastPixel = Math.Min(NbrCols, Idx + NbrPixels)
      If LastPixel < FirstPixel Then
        LastPixel = FirstPixel
      End If

      NbrPixels = LastPixel - FirstPixel + 1
      Sum = 0.0
      For PixelNbr As Integer = FirstPixel To LastPixel
        Sum += Line(PixelNbr)
      Next

      Sum /= NbrPixels
      ' Computed for every pixel, because the local-contrast array records it whatever Mode is. A
      ' zero mean divides by zero in Double arithmetic, which yields infinity or NaN rather than
      ' an exception.
      DefectValue = CSng(100 * (Line(Idx) - Sum) / (Sum))

      If LocalContrastArr IsNot Nothing Then
        ' Zero counts as unset. Otherwise the value with the smaller magnitude is kept, so where
        ' row and column scans overlap the weaker contrast survives; for example, an existing -12
        ' and a new +8 leave +8.
        If LocalContrastArr(ColNbr, RowNbr) = 0 Then
          LocalContrastArr(ColNbr, RowNbr) = DefectValue
        ElseIf Math.Abs(DefectValue) < Math.Abs(LocalContrastArr(ColNbr, RowNbr)) Then
          LocalContrastArr(ColNbr, RowNbr) = DefectValue
        End If
      End If

      ' Flagged values combine by the same smaller-magnitude rule. An unflagged pixel resets its
      ' cell to 0, so a cell keeps a defect only if the last scan over it flags it. This also
      ' clears any value the caller had in that cell.
      Select Case Mode
        Case ImageProcessUnSafe.PixelDefectMode.DarkDefect

          If DefectValue <= DarkThreshold Then
            If PixelDefectsArr(ColNbr, RowNbr) = 0 Then
              PixelDefectsArr(ColNbr, RowNbr) = DefectValue
            ElseIf Math.Abs(DefectValue) < Math.Abs(PixelDefectsArr(ColNbr, RowNbr)) Then
              PixelDefectsArr(ColNbr, RowNbr) = DefectValue
            End If
          Else
            PixelDefectsArr(ColNbr, RowNbr) = 0
          End If
        Case ImageProcessUnSafe.PixelDefectMode.BrightDefect
          If DefectValue >= BrightThreshold Then
            If PixelDefectsArr(ColNbr, RowNbr) = 0 Then
              PixelDefectsArr(ColNbr, RowNbr) = DefectValue
            ElseIf Math.Abs(DefectValue) < Math.Abs(PixelDefectsArr(ColNbr, RowNbr)) Then
              PixelDefectsArr(ColNbr, RowNbr) = DefectValue
            End If
          Else
            PixelDefectsArr(ColNbr, RowNbr) = 0
          End If
        Case ImageProcessUnSafe.PixelDefectMode.BothDefects
          If DefectValue <= DarkThreshold OrElse DefectValue >= BrightThreshold Then
            If PixelDefectsArr(ColNbr, RowNbr) = 0 Then
              PixelDefectsArr(ColNbr, RowNbr) = DefectValue
            ElseIf Math.Abs(DefectValue) < Math.Abs(PixelDefectsArr(ColNbr, RowNbr)) Then
              PixelDefectsArr(ColNbr, RowNbr) = DefectValue
            End If
          Else
            PixelDefectsArr(ColNbr, RowNbr) = 0
          End If
      End Select

    Next

  End Sub

#End Region

#End Region

#End Region

  ''' <summary>
  ''' Builds a Y-only measurement from BuildQuantityArray for the requested quantity. The Min and
  ''' Max it is given are not used afterwards. The result starts from CloneBase of the input.
  ''' </summary>
  Public Shared Function BuildQuantityMeasurement(ByVal Measurement As MeasurementF, ByVal Quantity As QuantityEnum) As MeasurementF
    Dim Min As Single = 0.0F
    Dim Max As Single = 0.0F

    Dim DefectArray As Single(,) = Measurement.BuildQuantityArray(Quantity, Min, Max)
    Dim NewMeasurement As MeasurementF = Measurement.CloneBase
    NewMeasurement.SetTristimulusArrays(Nothing, DefectArray, Nothing)

    Return NewMeasurement
  End Function

  ''' <summary>
  ''' Same as the MeasurementF overload, except that the CloneBase result is wrapped in a new
  ''' MeasurementF.
  ''' </summary>
  Public Shared Function BuildQuantityMeasurement(ByVal Measurement As Measurement, ByVal Quantity As QuantityEnum) As MeasurementF
    Dim Min As Single = 0.0F
    Dim Max As Single = 0.0F

    Dim DefectArray As Single(,) = Measurement.BuildQuantityArray(Quantity, Min, Max)
    Dim NewMeasurement As New MeasurementF(Measurement.CloneBase)

    NewMeasurement.SetTristimulusArrays(Nothing, DefectArray, Nothing)

    Return NewMeasurement
  End Function

  ''' <summary>
  ''' Divides every Y value, and the X and Z values for tristimulus content, by the sum of all Y
  ''' values. The luminance then sums to 1 while each pixel's X:Y:Z ratios stay the same; for
  ''' example, a Y sum of 1000 turns Y 5 and X 6 into 0.005 and 0.006. The arrays are taken from the
  ''' Clone result, scaled in place and stored back. A Y sum of zero makes the factor 1/0, which is
  ''' infinity in Double.
  ''' </summary>
  Public Shared Function Normalize(ByVal Measurement As MeasurementF) As MeasurementF


    Dim Measurementnew As MeasurementF = Measurement.Clone
    Dim TotalLum As Double
    Dim ArrY As Single(,)
    Dim ArrX As Single(,) = Nothing
    Dim ArrZ As Single(,) = Nothing


    'Get the array that contains the lum data
    ArrY = Measurementnew.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)


    'Compute the sum of the Lum
    TotalLum = UnSafe.PixelSum(ArrY)

    'Scale the array by the sum of lum
    UnSafe.ScaleArray(ArrY, 1 / TotalLum)

    'Now handle the x,z arrays.
    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
      'Get the arrays
      ArrX = Measurementnew.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
      ArrZ = Measurementnew.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)

      'Scale the x,z arrays by the sum of lum
      UnSafe.ScaleArray(ArrX, 1 / TotalLum)
      UnSafe.ScaleArray(ArrZ, 1 / TotalLum)
    End If

    'Return the array handles back to the measurement
    Measurementnew.SetTristimulusArrays(ArrX, ArrY, ArrZ)

    Return Measurementnew

  End Function

  ''' <summary>
  ''' The float round trip lets the scaled values hold fractions; the result is rebuilt as a
  ''' Measurement with 0.0F as its second argument.
  ''' </summary>
  Public Shared Function Normalize(ByVal Measurement As Measurement) As Measurement

    ' Converts measurement to floating point then normalizes it
    Dim FMeas As New MeasurementF(Measurement)
    FMeas = Normalize(FMeas)
    Return New Measurement(FMeas, 0.0F)

  End Function

  ''' <summary>
  ''' Applies ImageProcessUnSafe.Logarithm with the given base to Y, and to X and Z when the input
  ''' holds tristimulus content; otherwise X and Z are stored as Nothing. The arrays are read from
  ''' the input and stored into the result of CloneBase.
  ''' </summary>
  Public Shared Function Logarithm(ByVal Measurement As MeasurementF, ByVal Base As Double) As MeasurementF


    Dim Measurementnew As MeasurementF = Measurement.CloneBase()
    Dim ArrX As Single(,)
    Dim ArrY As Single(,)
    Dim ArrZ As Single(,)


    'Do the Lum
    ArrY = ImageProcessUnSafe.Logarithm(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), Base)

    ' Set default array reference to Nothing.
    ArrX = Nothing
    ArrZ = Nothing

    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then

      'Do the x  
      ArrX = ImageProcessUnSafe.Logarithm(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), Base)

      'Do the z 
      ArrZ = ImageProcessUnSafe.Logarithm(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), Base)
    End If

    'Return the handles to measurement
    Measurementnew.SetTristimulusArrays(ArrX, ArrY, ArrZ)

    Return Measurementnew


  End Function

  ''' <summary>
  ''' Natural logarithm: Math.Exp(1.0) is e, about 2.718.
  ''' </summary>
  Public Shared Function Logarithm(ByVal Measurement As MeasurementF) As MeasurementF
    Return Logarithm(Measurement, Math.Exp(1.0R))
  End Function

  ''' <summary>
  ''' Same float round trip as Normalize: converts, takes the logarithm, then rebuilds a Measurement
  ''' with 0.0F.
  ''' </summary>
  Public Shared Function Logarithm(ByVal Measurement As Measurement, ByVal Base As Double) As Measurement
    ' Converts measurement to floating point then takes the logarithm
    Dim FMeas As New MeasurementF(Measurement)
    FMeas = Logarithm(FMeas, Base)
    Return New Measurement(FMeas, 0.0F)

  End Function

  Public Shared Function Logarithm(ByVal Measurement As Measurement) As Measurement
    Return Logarithm(Measurement, Math.Exp(1.0R))
  End Function

  ''' <summary>
  ''' Masks each channel of Measurement with the matching channel of MaskMeasurement, passing
  ''' Inverse and Roi through to MaskImage. When the measurement is tristimulus but the mask holds
  ''' only luminance, the mask's Y array is used for X and Z as well.
  ''' </summary>
  Public Shared Function Mask(ByVal Measurement As Measurement, ByVal MaskMeasurement As Measurement, Optional ByVal Inverse As Boolean = False) As Measurement


    Dim ArrX As Short(,) = Nothing
    Dim ArrY As Short(,)
    Dim ArrZ As Short(,) = Nothing
    Dim MeasurementNew As Measurement
    Dim Roi As Rectangle


    'Do luminance
    ArrY = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                      MaskMeasurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                      Roi, Inverse)

    ' For luminance-only measurements, X and Z stay Nothing whatever the mask holds.
    If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then

      If MaskMeasurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
        ArrX = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), _
                          MaskMeasurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), _
                          Roi, Inverse)

        ArrZ = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), _
                          MaskMeasurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), _
                          Roi, Inverse)

      Else

        ArrX = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), _
                          MaskMeasurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                          Roi, Inverse)

        ArrZ = ImageProcessUnSafe.MaskImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), _
                          MaskMeasurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), _
                          Roi, Inverse)
      End If

    End If

    MeasurementNew = Measurement.CloneBase

    ' The masked arrays are stored together with the clone's TrisScaleFactor, so the input's scale
    ' factor carries over.
    MeasurementNew.SetTristimulusArrays(ArrX, ArrY, ArrZ, MeasurementNew.TrisScaleFactor)

    Return MeasurementNew


  End Function



#End Region

End Class
