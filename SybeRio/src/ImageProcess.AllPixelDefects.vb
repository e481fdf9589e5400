Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.ComponentModel
Imports System.Math
Imports SybeRioCS

Partial Public Class ImageProcess

#Region "FillMissingInteriorPixels"
    ''' <summary>
    ''' Image-proc algorithm used to fill "darkpixels" or "bubbles" that sometimes appear when
    ''' processing tristimulus images.
    ''' </summary>
    ''' <param name="ImgArr">The tristimulus array</param>
    ''' <param name="ReplacementValue">The value used to fill dark intra-dot pixels</param>
    ''' <returns></returns>
    ''' <remarks>This method searches each row and each column for the first and the last
    ''' non-zero pixel, and replaces all pixels between them with the ReplacementValue.
    ''' If Rect is empty, the whole array is processed.
    ''' </remarks>
    <CLSCompliant(False)> _
    Public Shared Function FillMissingInteriorPixels(ByVal ImgArr As Int16(,), ByVal ReplacementValue As Int16, ByVal Rect As Rectangle) As Int16(,)
        ' The first dimension is the column (x) and the second the row (y), matching ImgArr(x, y)
        ' below.
        Dim NbrX As Integer = ImgArr.GetUpperBound(0) + 1
        Dim NbrY As Integer = ImgArr.GetUpperBound(1) + 1
        Dim ret(NbrX - 1, NbrY - 1) As Short

        ' Both passes read ImgArr and write only to ret, so the column pass sees the original
        ' pixels and is not widened by what the row pass filled.
        Array.Copy(ImgArr, ret, ImgArr.Length)

        Dim FirstZeroX As Integer
        Dim LastZeroX As Integer
        Dim FirstZeroY As Integer
        Dim LastZeroY As Integer

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim w As Integer

        Dim x As Integer
        Dim y As Integer
        Dim x1 As Integer
        Dim y1 As Integer
        Dim right As Integer
        Dim bottom As Integer

        ' Nothing here means the default Rectangle (0, 0, 0, 0), so a zero-size rectangle at the
        ' origin also selects the whole array.
        If Rect = Nothing Then
            ' Width and height are one less than the array size because Right and Bottom are used
            ' below as inclusive last indices; for 10 x 8 pixels Right is 9 and Bottom is 7.
            Rect = New Rectangle(0, 0, NbrX - 1, NbrY - 1)
        End If

        ' Rect.Right is Left + Width and the loops include it, so a caller's Rect covers Width + 1
        ' columns and Height + 1 rows, and its Right and Bottom must lie inside the array.
        right = Rect.Right
        bottom = Rect.Bottom

        For y = Rect.Top To bottom
            ' -1 marks a line with no non-zero pixel; these variables hold the first and last
            ' non-zero positions, not zero ones.
            FirstZeroX = -1
            LastZeroX = -1
            For x = Rect.Left To right
                If ImgArr(x, y) <> 0 Then
                    FirstZeroX = x
                    Exit For
                End If
            Next x

            For x = right To Rect.Left Step -1
                If ImgArr(x, y) <> 0 Then
                    LastZeroX = x
                    Exit For
                End If
            Next x

            If FirstZeroX <> -1 And LastZeroX <> -1 Then
                ' The span includes both ends and every non-zero pixel between them, so those also
                ' take ReplacementValue. A row 0, 5, 0, 0, 7, 0 becomes 0, R, R, R, R, 0.
                For j = FirstZeroX To LastZeroX
                    ret(j, y) = ReplacementValue
                Next
            End If
        Next y

        right = Rect.Right
        bottom = Rect.Bottom

        ' A pixel ends up filled when either its row span or its column span brackets it.
        For x = Rect.Left To right
            FirstZeroY = -1
            LastZeroY = -1
            For y1 = Rect.Top To bottom
                If ImgArr(x, y1) <> 0 Then
                    FirstZeroY = y1
                    Exit For
                End If
            Next y1

            For y1 = bottom To Rect.Top Step -1
                If ImgArr(x, y1) <> 0 Then
                    LastZeroY = y1
                    Exit For
                End If
            Next y1

            If FirstZeroY <> -1 And LastZeroY <> -1 Then
                For w = FirstZeroY To LastZeroY
                    ret(x, w) = ReplacementValue
                Next
            End If
        Next x

        ' Pixels outside Rect keep their copied values.
        Return ret
    End Function
#End Region

#Region "GetBoundingBox"
    ''' <summary>
    ''' Find the bounding box for a given measurement
    ''' </summary>
    ''' <param name="m">Input measurement</param>
    ''' <returns>Rectangle representing the bounding box of m</returns>
    ''' <remarks>If the measurement is a tristimulus measurement the bounding
    ''' box with be the union of the bounding boxes for each component.</remarks>
    Public Overloads Shared Function GetBoundingBox(ByVal m As MeasurementF) As Rectangle
        Dim retRect As Rectangle
        Dim x As Integer
        Dim y As Integer
        Dim w As Integer
        Dim h As Integer

        ' Y is always used; X and Z are added only for tristimulus content.
        retRect = GetBoundingBox(m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY))
        If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            Dim rectX As Rectangle = GetBoundingBox(m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisX))
            Dim rectZ As Rectangle
            ' The union goes through Right and Bottom (Left + Width, Top + Height). A Y box (2, 3,
            ' 4, 5) and an X box (1, 4, 3, 3) give (1, 3, 5, 5).
            x = Min(rectX.Left, retRect.Left)
            w = Max(rectX.Right, retRect.Right)
            y = Min(rectX.Top, retRect.Top)
            h = Max(rectX.Bottom, retRect.Bottom)
            retRect = New Rectangle(x, y, w - x, h - y)
            ' Z is merged into the X and Y union the same way.
            rectZ = GetBoundingBox(m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisZ))
            x = Min(rectZ.Left, retRect.Left)
            w = Max(rectZ.Right, retRect.Right)
            y = Min(rectZ.Top, retRect.Top)
            h = Max(rectZ.Bottom, retRect.Bottom)
            retRect = New Rectangle(x, y, w - x, h - y)
        End If

        Return retRect
    End Function


    ''' <summary>
    ''' Find the bounding box for a given measurement
    ''' </summary>
    ''' <param name="m">Input measurement</param>
    ''' <returns>Rectangle representing the bounding box of m</returns>
    ''' <remarks>If the measurement is a tristimulus measurement the bounding
    ''' box with be the union of the bounding boxes for each component.</remarks>
    Public Overloads Shared Function GetBoundingBox(ByVal m As Measurement) As Rectangle
        ' Same as the MeasurementF overload, reading the Int16 channel arrays.
        Dim retRect As Rectangle
        Dim x As Integer
        Dim y As Integer
        Dim w As Integer
        Dim h As Integer

        retRect = GetBoundingBox(m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY))
        If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            Dim rectX As Rectangle = GetBoundingBox(m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX))
            Dim rectZ As Rectangle
            x = Min(rectX.Left, retRect.Left)
            w = Max(rectX.Right, retRect.Right)
            y = Min(rectX.Top, retRect.Top)
            h = Max(rectX.Bottom, retRect.Bottom)
            retRect = New Rectangle(x, y, w - x, h - y)
            rectZ = GetBoundingBox(m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ))
            x = Min(rectZ.Left, retRect.Left)
            w = Max(rectZ.Right, retRect.Right)
            y = Min(rectZ.Top, retRect.Top)
            h = Max(rectZ.Bottom, retRect.Bottom)
            retRect = New Rectangle(x, y, w - x, h - y)
        End If

        Return retRect
    End Function

    ''' <summary>
    ''' Find the bounding box of a given tristimulus array
    ''' </summary>
    ''' <param name="ImgArr">Input tristimulus array</param>
    ''' <returns>Rectangle representing the bounding box of ImgArr</returns>
    ''' <remarks>All non-zero pixels contribute to the bounding box. An empty rectangle
    ''' is returned if the array has no non-zero pixels.</remarks>
    <CLSCompliant(False)> _
    Public Overloads Shared Function GetBoundingBox(ByVal ImgArr(,) As Single) As Rectangle
        ' Width and height are MaxCol - MinCol and MaxRow - MinRow, so Right and Bottom are the
        ' last non-zero column and row themselves, not one past them; a lone non-zero pixel gives
        ' a zero-size box.
        Dim NbrRows As Integer
        Dim NbrCols As Integer
        Dim MaxCol As Integer
        Dim MinCol As Integer
        Dim MaxRow As Integer
        Dim MinRow As Integer
        Dim row As Integer
        Dim col As Integer

        NbrCols = ImgArr.GetUpperBound(0) + 1
        NbrRows = ImgArr.GetUpperBound(1) + 1
        ' Starting each minimum at the far edge and each maximum at 0 leaves min > max when no
        ' non-zero pixel is found, which is the empty test below.
        MinCol = NbrCols - 1
        MaxCol = 0
        MinRow = NbrRows - 1
        MaxRow = 0

        For row = 0 To NbrRows - 1
            For col = 0 To NbrCols - 1
                ' The array is indexed (column, row).
                If ImgArr(col, row) <> 0 Then
                    If col < MinCol Then
                        MinCol = col
                    End If
                    If col > MaxCol Then
                        MaxCol = col
                    End If
                    If row < MinRow Then
                        MinRow = row
                    End If
                    If row > MaxRow Then
                        MaxRow = row
                    End If
                End If
            Next
        Next

        ' A lone non-zero pixel at (0, 0) gives Rectangle(0, 0, 0, 0), the same value returned for
        ' an all-zero array.
        If MinCol > MaxCol Or MinRow > MaxRow Then
            Return New Rectangle
        Else
            Return New Rectangle(MinCol, MinRow, MaxCol - MinCol, MaxRow - MinRow)
        End If
    End Function


    ''' <summary>
    ''' Find the bounding box of a given tristimulus array
    ''' </summary>
    ''' <param name="ImgArr">Input tristimulus array</param>
    ''' <returns>Rectangle representing the bounding box of ImgArr</returns>
    ''' <remarks>All non-zero pixels contribute to the bounding box. An empty rectangle
    ''' is returned if the array has no non-zero pixels.</remarks>
    <CLSCompliant(False)> _
    Public Overloads Shared Function GetBoundingBox(ByVal ImgArr(,) As Int16) As Rectangle
        ' Same scan and empty rule as the Single overload, for Int16 data.
        Dim NbrRows As Integer
        Dim NbrCols As Integer
        Dim MaxCol As Integer
        Dim MinCol As Integer
        Dim MaxRow As Integer
        Dim MinRow As Integer
        Dim row As Integer
        Dim col As Integer

        NbrCols = ImgArr.GetUpperBound(0) + 1
        NbrRows = ImgArr.GetUpperBound(1) + 1
        MinCol = NbrCols - 1
        MaxCol = 0
        MinRow = NbrRows - 1
        MaxRow = 0

        For row = 0 To NbrRows - 1
            For col = 0 To NbrCols - 1
                If ImgArr(col, row) <> 0 Then
                    If col < MinCol Then
                        MinCol = col
                    End If
                    If col > MaxCol Then
                        MaxCol = col
                    End If
                    If row < MinRow Then
                        MinRow = row
                    End If
                    If row > MaxRow Then
                        MaxRow = row
                    End If
                End If
            Next
        Next

        If MinCol > MaxCol Or MinRow > MaxRow Then
            Return New Rectangle
        Else
            Return New Rectangle(MinCol, MinRow, MaxCol - MinCol, MaxRow - MinRow)
        End If
    End Function

#End Region

#Region "Merge"
    ''' <summary>
    ''' Return a composite of two measurements m1 and m2, where the absolute
    ''' max of each xyz value is used as the composite value.
    ''' </summary>
    ''' <param name="m1">First meas</param>
    ''' <param name="m2">Second meas</param>
    ''' <returns></returns>
    ''' <remarks>m1 and m2 must have the same array dimensions.</remarks>
    Public Overloads Shared Function MergeAbsMax(ByVal m1 As MeasurementF, ByVal m2 As MeasurementF) As MeasurementF
        ' Mismatched sizes return Nothing instead of throwing.
        If m1.NbrCols <> m2.NbrCols Or m1.NbrRows <> m2.NbrRows Then Return Nothing

        Dim p1X(,) As Single = m1.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        Dim p1Y(,) As Single = m1.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim p1Z(,) As Single = m1.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
        Dim p2X(,) As Single = m2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        Dim p2Y(,) As Single = m2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim p2Z(,) As Single = m2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)

        ' The result takes its non-channel data from m1, so the order of the arguments matters.
        Dim ret As MeasurementF = m1.CloneBase
        Dim pX(,) As Single = Nothing
        Dim pY(,) As Single = Nothing
        Dim pZ(,) As Single = Nothing

        ' Per channel: when both inputs have it they are merged, when only one has it that array
        ' is copied into a new one, so the result does not hold the input's array, and when
        ' neither has it the channel stays Nothing.
        If p1X IsNot Nothing And p2X IsNot Nothing Then
            pX = ImageProcessUnSafe.MergeAbsMax(p1X, p2X)
        ElseIf p1X IsNot Nothing Then
            ' The copy is sized from m1's NbrCols and NbrRows, so p1X must have exactly those
            ' dimensions.
            ReDim pX(m1.NbrCols - 1, m1.NbrRows - 1)
            Array.Copy(p1X, pX, p1X.Length)
        ElseIf p2X IsNot Nothing Then
            ReDim pX(m2.NbrCols - 1, m2.NbrRows - 1)
            Array.Copy(p2X, pX, p2X.Length)
        End If

        If p1Y IsNot Nothing And p2Y IsNot Nothing Then
            pY = ImageProcessUnSafe.MergeAbsMax(p1Y, p2Y)
        ElseIf p1Y IsNot Nothing Then
            ReDim pY(m1.NbrCols - 1, m1.NbrRows - 1)
            Array.Copy(p1Y, pY, p1Y.Length)
        ElseIf p2Y IsNot Nothing Then
            ReDim pY(m2.NbrCols - 1, m2.NbrRows - 1)
            Array.Copy(p2Y, pY, p2Y.Length)
        End If


        If p1Z IsNot Nothing And p2Z IsNot Nothing Then
            pZ = ImageProcessUnSafe.MergeAbsMax(p1Z, p2Z)
        ElseIf p1Z IsNot Nothing Then
            ReDim pZ(m1.NbrCols - 1, m1.NbrRows - 1)
            Array.Copy(p1Z, pZ, p1Z.Length)
        ElseIf p2Z IsNot Nothing Then
            ReDim pZ(m2.NbrCols - 1, m2.NbrRows - 1)
            Array.Copy(p2Z, pZ, p2Z.Length)
        End If


        ret.SetTristimulusArrays(pX, pY, pZ)
        Return ret

    End Function


#End Region

#Region "Magnitude"

    ''' <summary>
    ''' Return a composite of two measurements m1 and m2, where the absolute complex
    ''' magnitude of each xyz value is calculated and used in the composite measurement.
    ''' </summary>
    ''' <param name="x">First meas</param>
    ''' <param name="y">Second meas</param>
    ''' <returns></returns>
    ''' <remarks>x and y must have the same array dimensions.</remarks>
    Public Overloads Shared Function Magnitude(ByVal x As MeasurementF, ByVal y As MeasurementF) As MeasurementF
        ' Same size rule and Nothing result as MergeAbsMax.
        If x.NbrCols <> y.NbrCols Or x.NbrRows <> y.NbrRows Then Return Nothing

        Dim p1X(,) As Single = x.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        Dim p1Y(,) As Single = x.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim p1Z(,) As Single = x.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
        Dim p2X(,) As Single = y.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        Dim p2Y(,) As Single = y.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim p2Z(,) As Single = y.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)

        ' Non-channel data comes from x, the first measurement.
        Dim ret As MeasurementF = x.CloneBase
        Dim pX(,) As Single = Nothing
        Dim pY(,) As Single = Nothing
        Dim pZ(,) As Single = Nothing

        If p1X IsNot Nothing And p2X IsNot Nothing Then
            pX = ImageProcessUnSafe.Magnitude(p1X, p2X)
        ElseIf p1X IsNot Nothing Then
            ' A channel present in only one input is copied unchanged, not passed through
            ' Magnitude.
            ReDim pX(x.NbrCols - 1, x.NbrRows - 1)
            Array.Copy(p1X, pX, p1X.Length)
        ElseIf p2X IsNot Nothing Then
            ReDim pX(y.NbrCols - 1, y.NbrRows - 1)
            Array.Copy(p2X, pX, p2X.Length)
        End If

        If p1Y IsNot Nothing And p2Y IsNot Nothing Then
            pY = ImageProcessUnSafe.Magnitude(p1Y, p2Y)
        ElseIf p1Y IsNot Nothing Then
            ReDim pY(x.NbrCols - 1, x.NbrRows - 1)
            Array.Copy(p1Y, pY, p1Y.Length)
        ElseIf p2Y IsNot Nothing Then
            ReDim pY(y.NbrCols - 1, y.NbrRows - 1)
            Array.Copy(p2Y, pY, p2Y.Length)
        End If


        If p1Z IsNot Nothing And p2Z IsNot Nothing Then
            pZ = ImageProcessUnSafe.Magnitude(p1Z, p2Z)
        ElseIf p1Z IsNot Nothing Then
            ReDim pZ(x.NbrCols - 1, x.NbrRows - 1)
            Array.Copy(p1Z, pZ, p1Z.Length)
        ElseIf p2Z IsNot Nothing Then
            ReDim pZ(y.NbrCols - 1, y.NbrRows - 1)
            Array.Copy(p2Z, pZ, p2Z.Length)
        End If

        ret.SetTristimulusArrays(pX, pY, pZ)
        Return ret
    End Function
#End Region

#Region "X, Y, or Z extraction"
    ''' <summary>
    ''' Makes a single-channel measurement from the desired tristimulus value.
    ''' </summary>
    ''' <param name="m">The Measurement object</param>
    ''' <param name="TristimulusType">The TristimulusType</param>
    ''' <returns>The monochromatic Measurement object</returns>
    Public Overloads Shared Function ExtractTristimulus(ByVal m As Measurement, _
                    ByVal TristimulusType As MeasurementBase.TristimlusType) As Measurement
        Dim pImg As Int16(,)
        Dim pDst As Int16(,)

        ' A monochromatic measurement holds only Y, so asking for Y gives a full clone and asking
        ' for X or Z gives Nothing.
        If m.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            If TristimulusType = MeasurementBase.TristimlusType.TrisY Then
                Return m.Clone
            Else
                Return Nothing
            End If
        End If

        pImg = m.GetTristimulusArray(TristimulusType)
        ' Array.Copy treats both 2-D arrays as flat, so pImg must have NbrCols x NbrRows elements
        ' in the same layout.
        ReDim pDst(m.NbrCols - 1, m.NbrRows - 1)
        Array.Copy(pImg, pDst, pImg.Length)

        Dim ret As Measurement = m.CloneBase
        ' The chosen channel always lands in the Y slot, whichever one was asked for, and the
        ' scale factor travels with it so the Int16 values are read with the same factor.
        ret.SetTristimulusArrays(Nothing, pDst, Nothing, m.TrisScaleFactor)
        Return ret
    End Function

    ''' <summary>
    ''' Makes a single-channel measurement from the desired tristimulus value.
    ''' </summary>
    ''' <param name="m">The MeasurementF object</param>
    ''' <param name="TristimulusType">The TristimulusType</param>
    ''' <returns>The monochromatic Measurement object</returns>
    Public Overloads Shared Function ExtractTristimulus(ByVal m As MeasurementF, _
                    ByVal TristimulusType As MeasurementBase.TristimlusType) As MeasurementF
        Dim pImg As Single(,)
        Dim pDst As Single(,)

        If m.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            If TristimulusType = MeasurementBase.TristimlusType.TrisY Then
                Return m.Clone
            Else
                Return Nothing
            End If
        End If

        pImg = m.GetTristimulusArrayF(TristimulusType)
        ReDim pDst(m.NbrCols - 1, m.NbrRows - 1)
        Array.Copy(pImg, pDst, pImg.Length)

        Dim ret As MeasurementF = m.CloneBase
        ' Same as the Int16 overload, without a scale factor.
        ret.SetTristimulusArrays(Nothing, pDst, Nothing)
        Return ret
    End Function
#End Region

#Region "Make Photopic or Filtered by luminance"

    ''' <summary>
    ''' Makes a single-channel measurement from the luminance channel of the input image.
    ''' </summary>
    ''' <param name="m">The Measurement object</param>
    ''' <returns>The monochromatic Measurement object containing luminance only</returns>
    <CLSCompliant(False)> _
    Public Shared Function MakePhotopic(ByVal m As Measurement) As Measurement
        Dim pDst As Int16(,)

        ' This returns the same instance, not a copy, so changes made to the result also change m.
        If m.Content = MeasurementBase.MeasurementContentType.Monochromatic Then Return m

        Dim ret As Measurement = m.CloneBase
        ReDim pDst(m.NbrCols - 1, m.NbrRows - 1)
        ' This copies pDst.Length elements, so the Y array must hold at least NbrCols x NbrRows
        ' values.
        Array.Copy(m.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), pDst, pDst.Length)

        ' The scale factor is kept so the copied Int16 values are read the same way.
        ret.SetTristimulusArrays(Nothing, pDst, Nothing, m.TrisScaleFactor)
        Return ret
    End Function

    ''' <summary>
    ''' Makes a single-channel measurement from the luminance channel of the input image.
    ''' </summary>
    ''' <param name="m">The MeasurementF object</param>
    ''' <returns>The monochromatic MeasurementF object containing luminance only</returns>
    <CLSCompliant(False)> _
    Public Shared Function MakePhotopic(ByVal m As MeasurementF) As MeasurementF
        Dim pDst As Single(,)

        ' The same instance is returned here too, not a copy.
        If m.Content = MeasurementBase.MeasurementContentType.Monochromatic Then Return m

        Dim ret As MeasurementF = m.CloneBase
        ReDim pDst(m.NbrCols - 1, m.NbrRows - 1)
        Array.Copy(m.GetTristimulusArrayF(MeasurementBase.TristimlusType.TrisY), pDst, pDst.Length)

        ret.SetTristimulusArrays(Nothing, pDst, Nothing)
        Return ret
    End Function
#End Region

#Region "Dot defect detection"

    ''' <summary>
    ''' Detects defects in each selected channel and folds them into one contrast array. It lists
    ''' the defects found there plus the edge defects, then colours and labels each one by its sign.
    ''' </summary>
    Public Shared Function FindAllPixelDefects(ByRef Measurement As Measurement, _
                                   ByVal TristimType As SybeRioCS.TristimType, _
                                   ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                                   ByVal ThresholdInterior As Single, _
                                   ByVal ThresholdEdge As Single, _
                                   ByVal DetectorSize As Size, _
                                   ByVal Rect As Rectangle, _
                                   ByVal IgnoreDefectsNearEdge As Boolean, _
                                   ByVal CornerMargin As Integer, _
                                   ByVal DarkColor As Color, _
                                   ByVal BrightColor As Color) _
                                   As List(Of ROIDotDefect)


        Dim xF As Single(,) = Nothing
        Dim xA As Single(,)
        Dim yF As Single(,) = Nothing
        Dim zF As Single(,) = Nothing
        Dim MeasF As MeasurementF
        Dim FindDotCriteria As Integer
        Dim dotDefectListLocal As List(Of ROIDotDefect)
        Dim meas As Measurement
        Dim dotDefectList As List(Of ROIDotDefect)
        Dim defect As ROIDotDefect

        'Find all defects of interest
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Then
            ' Y is searched for TrisY and TrisXYZ even on monochromatic data; X and Z are searched
            ' only for tristimulus content.
            yF = ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisY), _
                                                         Mode, ThresholdInterior, DetectorSize, Rect)
        End If

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                xF = ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisX), _
                                                             Mode, ThresholdInterior, DetectorSize, Rect)
            End If

            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                zF = ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisZ), _
                                                             Mode, ThresholdInterior, DetectorSize, Rect)
            End If
        End If

        xA = Nothing

        'Assign the combined Local contrast ratio to the Y (absolute) measurement
        If xF IsNot Nothing And yF IsNot Nothing And zF IsNot Nothing Then
            ' Given the selection, either one array or all three are set, unless a search returns
            ' Nothing. Three are combined with MergeAbsMax; otherwise the one present is used, Y
            ' before X before Z.
            xA = ImageProcessUnSafe.MergeAbsMax(xF, yF, zF)
        ElseIf yF IsNot Nothing Then
            xA = yF
        ElseIf xF IsNot Nothing Then
            xA = xF
        ElseIf zF IsNot Nothing Then
            xA = zF
        End If

        meas = Measurement.CloneBase

        MeasF = New MeasurementF(meas)

        ' The combined contrast array is the only channel, and it sits in the Y slot.
        MeasF.SetTristimulusArrays(Nothing, xA, Nothing)

        'Set which defect type we are checking for based on maxdimension of detector
        FindDotCriteria = Math.Max(DetectorSize.Width, DetectorSize.Height)

        'Find list of all defects in Interior of ROI
        dotDefectList = GetDefectList(MeasF, TristimType, FindDotCriteria, 1, New Rectangle(0, 0, MeasF.NbrCols - 1, MeasF.NbrRows - 1))

        'Find list of all defects at edge of ROI
        If Not IgnoreDefectsNearEdge And Rect <> Nothing Then
            ' Edge defects are searched on the original measurement with ThresholdEdge and
            ' appended after the interior ones. This only runs when edges are not ignored and Rect
            ' is not the default empty rectangle.
            dotDefectListLocal = FindEdgePixelDefects(Measurement, TristimType, Mode, _
                                               ThresholdEdge, _
                                               DetectorSize, CornerMargin, Rect)

            'Add local defects to image defect list
            dotDefectList.AddRange(dotDefectListLocal)
        End If

        'Assign line width and color, also local contrast
        If DarkColor = Nothing Then DarkColor = Color.Black
        ' A colour left as Color.Empty (what Nothing means for a Color) falls back to black for
        ' dark defects and red for bright ones.
        If BrightColor = Nothing Then BrightColor = Color.Red

        For Each defect In dotDefectList
            defect.LocalContrast = defect.Value
            ' The sign of Value decides the kind: below zero is dark, zero or above is bright.
            If defect.LocalContrast < 0 Then
                defect.PenColor = New Pen(DarkColor, 2)
            Else
                defect.PenColor = New Pen(BrightColor, 2)
            End If

            If defect.LocalContrast < 0 Then
                defect.DefectEnum = DefectEnumBase.DefectEnum.DarkDot
            Else
                defect.DefectEnum = DefectEnumBase.DefectEnum.BrightDot
            End If

            ' The label text is the name of the defect kind, drawn in the pen's colour.
            defect.Label = New ROILabel(defect.DefectEnum.ToString, defect.PenColor.Color)
        Next


        Return dotDefectList
    End Function

    ''' <summary>
    ''' Returns the contrast arrays themselves, one per selected channel, instead of a defect list.
    ''' </summary>
    Public Shared Function FindAllPixelDefects(ByRef Measurement As Measurement, _
                                   ByVal TristimType As SybeRioCS.TristimType, _
                                   ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                                   ByVal ThresholdInterior As Single, _
                                   ByVal ThresholdEdge As Single, _
                                   ByVal DetectorSize As Size, _
                                   ByVal Rect As Rectangle, _
                                   ByVal IgnoreDefectsNearEdge As Boolean, _
                                   ByVal CornerMargin As Integer) _
                                   As MeasurementF

        Dim xA As Single(,) = Nothing
        Dim yA As Single(,) = Nothing
        Dim zA As Single(,) = Nothing
        Dim MeasF As MeasurementF

        'Find all defects of interest
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Then
            yA = ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisY), _
                                                 Mode, ThresholdInterior, DetectorSize, Rect)
        End If

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                xA = ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisX), _
                                                    Mode, ThresholdInterior, DetectorSize, Rect)
            End If

            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                zA = ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisZ), _
                                                            Mode, ThresholdInterior, DetectorSize, Rect)
            End If
        End If

        'Don't find edge pixel defects?
        If IgnoreDefectsNearEdge Or Rect = Nothing Then
            ' Unlike the overloads that take separate dark and bright thresholds, a Rect covering
            ' the whole frame still goes on to the edge pass here.
            MeasF = New MeasurementF(Measurement)
            MeasF.SetTristimulusArrays(xA, yA, zA)
            ' Marked as contrast ratio because the arrays hold detector output, not the source's
            ' photometric values.
            MeasF.PhotometricTerm = PhotometricTermType.ContrastRatio
            MeasF.PhotometricUnit = PhotometricUnitType.ContrastRatio
            Return MeasF
        End If

        'Get local edge pixels that exceed ThresholdEdge
        Dim xM_edge(,) As Single = Nothing
        Dim yM_edge(,) As Single = Nothing
        Dim zM_edge(,) As Single = Nothing

        ' Edge arrays are computed under the same conditions as the interior ones, so each pair is
        ' both set or both Nothing unless a search returns Nothing.
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Then
            yM_edge = FindEdgePixelDefects(Measurement(MeasurementBase.TristimlusType.TrisY), _
                                               Mode, ThresholdEdge, DetectorSize, CornerMargin, Rect)
        End If

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                xM_edge = FindEdgePixelDefects(Measurement(MeasurementBase.TristimlusType.TrisX), _
                                                   Mode, ThresholdEdge, DetectorSize, CornerMargin, Rect)
            End If

            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                zM_edge = FindEdgePixelDefects(Measurement(MeasurementBase.TristimlusType.TrisZ), _
                                                   Mode, ThresholdEdge, DetectorSize, CornerMargin, Rect)
            End If
        End If


        'Combine local edge and interior pixel defects
        If xA IsNot Nothing And xM_edge IsNot Nothing Then
            ' Each pixel keeps the value of larger magnitude, so an edge finding replaces a weaker
            ' interior one and the reverse.
            xA = ImageProcessUnSafe.MergeAbsMax(xA, xM_edge)
        End If
        If yA IsNot Nothing And yM_edge IsNot Nothing Then
            yA = ImageProcessUnSafe.MergeAbsMax(yA, yM_edge)
        End If
        If zA IsNot Nothing And zM_edge IsNot Nothing Then
            zA = ImageProcessUnSafe.MergeAbsMax(zA, zM_edge)
        End If

        'Combined interior/edge pixel defects
        MeasF = New MeasurementF(Measurement)
        MeasF.SetTristimulusArrays(xA, yA, zA)
        MeasF.PhotometricTerm = PhotometricTermType.ContrastRatio
        MeasF.PhotometricUnit = PhotometricUnitType.ContrastRatio
        Return MeasF
    End Function

    ''' <summary>
    ''' Calculates the local luminance standard deviation of each pixel of the input measurement.
    ''' </summary>
    ''' <param name="Measurement">The input measurement</param>
    ''' <param name="DetectorSize">The neighborhood detector size.</param>
    ''' <returns>MeasurementF object representing the local standard deviation of each pixel of the luminance measurement.</returns>
    ''' <remarks>If FromMean is set, the result is marked as a contrast ratio.</remarks>
    Public Overloads Shared Function CalcLocalStdDevFast(ByVal Measurement As MeasurementF, _
                                  ByVal DetectorSize As Size, _
                                  ByVal Rect As Rectangle, _
                                  ByVal FromMean As Boolean) As MeasurementF
        Dim meas As MeasurementF
        Dim pImgY(,) As Single

        ' Only the Y channel is used; X and Z of the input are left out of the result.
        pImgY = ImageProcessUnSafe.CalcLocalStdDevFast(Measurement(MeasurementBase.TristimlusType.TrisY), _
                                                DetectorSize, Rect, FromMean)

        meas = Measurement.CloneBase

        meas.SetTristimulusArrays(Nothing, pImgY, Nothing)

        ' Without FromMean, the term and unit stay as they are on the clone.
        If FromMean Then
            meas.PhotometricTerm = PhotometricTermType.ContrastRatio
            meas.PhotometricUnit = PhotometricUnitType.ContrastRatio
        End If

        Return meas
    End Function


#Region "Dual-method/allpixels"

    ''' <summary>
    ''' Find both the local and global contrast ratio for a given measurement.
    ''' </summary>
    ''' <param name="Measurement">Measurement to be used</param>
    ''' <param name="Mode">Specifies either the local or global method to be used</param>
    ''' <param name="DarkThresholdInterior">Dark contrast ratio to be used for the global threshold</param>
    ''' <param name="BrightThresholdInterior">Bright contrast ratio to be used for the global threshold</param>
    ''' <param name="DetectorSize">Size of the local detector used to find defects</param>
    ''' <param name="Rect">Individual measurement region to be analyzed</param>
    ''' <param name="IgnoreDefectsNearEdge">Specifies whether image defects near the edge are to be ignored or not</param>
    ''' <param name="CornerMargin">Width of corner margin - used only on rectangular shapes</param>
    ''' <param name="LocalContrast">Receives the local contrast measurement.</param>
    ''' <returns>Measurement containing the defects found.</returns>
    ''' <remarks></remarks>
    <CLSCompliant(False)> _
    Public Shared Function FindAllPixelDefects(ByRef Measurement As Measurement, _
                                   ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                                   ByVal DarkThresholdInterior As Single, _
                                   ByVal DarkThresholdEdge As Single, _
                                   ByVal BrightThresholdInterior As Single, _
                                   ByVal BrightThresholdEdge As Single, _
                                   ByVal DetectorSize As Size, _
                                   ByVal Rect As Rectangle, _
                                   ByVal IgnoreDefectsNearEdge As Boolean, _
                                   ByVal CornerMargin As Integer, _
                                   ByRef LocalContrast As MeasurementF) _
                                   As MeasurementF

        ' Cleared first, so a variable passed by the caller never keeps an earlier value if the
        ' detector throws.
        LocalContrast = Nothing

        'Find all defects of interest
        Dim LocalContrastData(,) As Single = Nothing
        ' Only Y is searched, with separate dark and bright thresholds; the call also fills
        ' LocalContrastData alongside the returned defect array.
        Dim defectData(,) As Single = ImageProcessUnSafe.FindPixelDefects(Measurement(MeasurementBase.TristimlusType.TrisY), _
                                                                    Mode, DarkThresholdInterior, BrightThresholdInterior, DetectorSize, Rect, LocalContrastData)

        LocalContrast = New MeasurementF(Measurement.CloneBase)

        LocalContrast.SetTristimulusArrays(Nothing, LocalContrastData, Nothing)
        LocalContrast.PhotometricTerm = PhotometricTermType.ContrastRatio
        LocalContrast.PhotometricUnit = PhotometricUnitType.ContrastRatio

        'Don't find edge pixel defects?
        If IgnoreDefectsNearEdge OrElse Rect = Nothing OrElse Rect = New Rectangle(0, 0, Measurement.NbrCols - 1, Measurement.NbrRows - 1) Then

            'if region ignores edge (is really measurement shape) then return measurement containing local contrast ratio results
            Dim MeasF As New MeasurementF(Measurement)

            ' Also reached when Rect equals the full-frame rectangle, built with the same
            ' inclusive convention used elsewhere here, because there is then no edge band to
            ' check.
            MeasF.SetTristimulusArrays(Nothing, defectData, Nothing)
            MeasF.PhotometricTerm = PhotometricTermType.ContrastRatio
            MeasF.PhotometricUnit = PhotometricUnitType.ContrastRatio
            Return MeasF
        End If

        'Find edge pixels for a rectangle one pixel larger than rect on each side
        Dim width As Integer
        Dim height As Integer
        Dim x As Integer
        Dim y As Integer
        Dim boxLB As Rectangle

        ' The box grows by one pixel on each side, with left and top clamped at 0; Rect (10, 20,
        ' 30, 40) gives (9, 19, 32, 42).
        x = Math.Max(Rect.Left - 1, 0)
        y = Math.Max(Rect.Top - 1, 0)
        width = Rect.Right + 1 - x
        height = Rect.Bottom + 1 - y

        boxLB = New Rectangle(x, y, width, height)

        'Find local pixel defects for all pixels in bounding box
        FindEdgePixelDefects(Measurement(MeasurementBase.TristimlusType.TrisY), _
                             Mode, DarkThresholdEdge, BrightThresholdEdge, DetectorSize, CornerMargin, _
                             boxLB, _
                             defectData, LocalContrastData)

        'Combined interior/edge pixel defects
        Dim result As New MeasurementF(Measurement)

        ' The edge call's return value is not used, and this reads defectData after it, so edge
        ' findings reach the result only by being written into that array.
        result.SetTristimulusArrays(Nothing, defectData, Nothing)
        result.PhotometricTerm = PhotometricTermType.ContrastRatio
        result.PhotometricUnit = PhotometricUnitType.ContrastRatio

        Return result
    End Function

    ''' <summary>
    ''' Same flow as the dual-threshold FindAllPixelDefects, using a fast detector that can run in
    ''' parallel and can skip building the local contrast image.
    ''' </summary>
    Public Overloads Shared Function FindAllPixelDefectsFast(ByVal Measurement As Measurement, _
                            ByVal Mode As ImageProcessUnSafe.PixelDefectMode, _
                            ByVal DarkThresholdInterior As Single, _
                            ByVal DarkThresholdEdge As Single, _
                            ByVal BrightThresholdInterior As Single, _
                            ByVal BrightThresholdEdge As Single, _
                            ByVal DetectorSize As Size, _
                            ByVal Rect As Rectangle, _
                            ByVal IgnoreDefectsNearEdge As Boolean, _
                            ByVal CornerMargin As Integer, _
                            ByVal UseParallel As Boolean, _
                            ByVal BuildLocalContrastImage As Boolean, _
                            ByRef LocalContrast As MeasurementF) _
                            As MeasurementF

        LocalContrast = Nothing

        'Find all defects of interest
        Dim LocalContrastData(,) As Single = Nothing

        Dim defectData(,) As Single = ImageProcessUnSafe.FindPixelDefectsFast(Measurement(MeasurementBase.TristimlusType.TrisY), _
                             Mode, DarkThresholdInterior, BrightThresholdInterior, DetectorSize, Rect, UseParallel, BuildLocalContrastImage, LocalContrastData)

        ' LocalContrast stays Nothing unless BuildLocalContrastImage is set.
        LocalContrast = Nothing

        If BuildLocalContrastImage Then
            LocalContrast = New MeasurementF(Measurement.CloneBase)
            LocalContrast.SetTristimulusArrays(Nothing, LocalContrastData, Nothing)
            LocalContrast.PhotometricTerm = PhotometricTermType.ContrastRatio
            LocalContrast.PhotometricUnit = PhotometricUnitType.ContrastRatio
        End If

        'Don't find edge pixel defects?
        If IgnoreDefectsNearEdge OrElse Rect = Nothing OrElse Rect = New Rectangle(0, 0, Measurement.NbrCols - 1, Measurement.NbrRows - 1) Then
            'Return measurement containing local contrast ratio results
            Dim MeasF As New MeasurementF(Measurement)

            MeasF.SetTristimulusArrays(Nothing, defectData, Nothing)
            MeasF.PhotometricTerm = PhotometricTermType.ContrastRatio
            MeasF.PhotometricUnit = PhotometricUnitType.ContrastRatio

            Return MeasF
        End If

        'Find edge pixels for a rectangle one pixel larger than rect on each side
        Dim width As Integer
        Dim height As Integer
        Dim x As Integer
        Dim y As Integer
        Dim boxLB As Rectangle

        ' Same one-pixel growth with clamping as the dual-threshold overload.
        x = Math.Max(Rect.Left - 1, 0)
        y = Math.Max(Rect.Top - 1, 0)
        width = Rect.Right + 1 - x
        height = Rect.Bottom + 1 - y

        boxLB = New Rectangle(x, y, width, height)

        'Find local pixel defects for all pixels in bounding box
        FindEdgePixelDefects(Measurement(MeasurementBase.TristimlusType.TrisY), _
                             Mode, DarkThresholdEdge, BrightThresholdEdge, DetectorSize, CornerMargin, _
                             boxLB, _
                             defectData, LocalContrastData)

        'Combined interior/edge pixel defects
        Dim result As New MeasurementF(Measurement)

        ' As in the dual-threshold overload, defectData carries the edge findings into the result.
        result.SetTristimulusArrays(Nothing, defectData, Nothing)
        result.PhotometricTerm = PhotometricTermType.ContrastRatio
        result.PhotometricUnit = PhotometricUnitType.ContrastRatio

        Return result

    End Function

#End Region

#End Region


End Class
