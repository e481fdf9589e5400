#Region " Imports "

Imports SybeRio.SybeRioCS

#End Region

Partial Public Class ImageProcess

#Region " Public Methods "

    ''' <summary>
    ''' Finds the active display area.
    ''' </summary>
    ''' <param name="measurement">Measurementobject.</param>
    ''' <param name="thresholdMethod">Determines the threshold method.</param>
    ''' <param name="thresholdValue">Threshold value.</param>
    ''' <param name="AdditionalCropping">Additional cropping (parameter may be negative).</param>
    ''' <returns>New clipping rectangle.</returns>
    ''' <seealso cref="Rectangle">Rectangle structure</seealso>
    Public Shared Function FindActiveDisplayArea(ByRef Measurement As MeasurementF,
                                                 ThresholdMethod As ThresholdMethod,
                                                 ThresholdValue As Single,
                                                 AdditionalCropping As Size) _
    As Rectangle
        ' The area is found on the Y channel only, even for tristimulus measurements.
        Dim Rect As Rectangle = CalcClipRange(Measurement, MeasurementBase.TristimlusType.TrisY, ThresholdMethod, ThresholdValue)
        'if no rectangle is found assume that the complete area need to be measured
        If Rect = New Rectangle Then Rect = New Rectangle(0, 0, Measurement.NbrCols - 1, Measurement.NbrRows - 1)
        Dim Left As Integer = Rect.Left
        Dim Right As Integer = Rect.Right
        Dim Top As Integer = Rect.Top
        Dim Bottom As Integer = Rect.Bottom
        ' Width crops both the left and the right edge, and Height crops both the top and the
        ' bottom. Negative values grow the area. For rectangle (10, 20, 100, 50) and cropping
        ' (5, 3), the result is (15, 23, 90, 44).
        Left += AdditionalCropping.Width
        Right -= AdditionalCropping.Width
        Top += AdditionalCropping.Height
        Bottom -= AdditionalCropping.Height
        If Left < Right And Top < Bottom Then
            Rect = New Rectangle(Left, Top, Right - Left, Bottom - Top)
        Else
            ' If cropping uses up the whole area, an empty Rectangle is returned. Callers
            ' therefore get the same value as for a failed search, even though the fallback
            ' above has already been applied.
            Rect = New Rectangle
        End If
        Return Rect
    End Function

    ''' <summary>
    ''' Finds the active display area.
    ''' </summary>
    ''' <param name="measurement">Measurementobject.</param>
    ''' <param name="thresholdMethod">Determines the threshold method.</param>
    ''' <param name="thresholdValue">Threshold value.</param>
    ''' <param name="AdditionalCropping">Additional cropping (parameter may be negative).</param>
    ''' <returns>New clipping rectangle.</returns>
    ''' <seealso cref="Rectangle">Rectangle structure</seealso>
    <CLSCompliant(False)>
    Public Shared Function FindActiveDisplayArea(ByRef Measurement As Measurement,
                                                 ThresholdMethod As ThresholdMethod,
                                                 ThresholdValue As Single,
                                                 AdditionalCropping As Size) _
    As Rectangle
        Dim Rect As Rectangle = CalcClipRange(Measurement, MeasurementBase.TristimlusType.TrisY, ThresholdMethod, ThresholdValue)
        'if no rectangle is found assume that the complete area need to be measured
        If Rect = New Rectangle Then Rect = New Rectangle(0, 0, Measurement.NbrCols - 1, Measurement.NbrRows - 1)
        Dim Left As Integer = Rect.Left
        Dim Right As Integer = Rect.Right
        Dim Top As Integer = Rect.Top
        Dim Bottom As Integer = Rect.Bottom
        ' Width crops both side edges and Height crops both top and bottom. Negative values
        ' grow the area, and the result is not limited to the image size.
        Left += AdditionalCropping.Width
        Right -= AdditionalCropping.Width
        Top += AdditionalCropping.Height
        Bottom -= AdditionalCropping.Height
        If Left < Right And Top < Bottom Then
            Rect = New Rectangle(Left, Top, Right - Left, Bottom - Top)
        Else
            ' If cropping uses up the whole area, an empty Rectangle is returned instead of a
            ' rectangle with zero or negative size.
            Rect = New Rectangle
        End If
        Return Rect
    End Function

    ''' <summary>
    ''' Rotates an image arbitrary while keeping aspect ratio.
    ''' Note that edged not covered by the rotated image will be set to zero!
    ''' </summary>
    ''' <param name="Measurement">Measurement, which will be rotated</param>
    ''' <param name="RotAngleDeg">Rotational angle in degree. 0 = no rotation. Range: -180 ... +180</param>
    ''' <remarks>New clipping rectangle will be set.</remarks>
    <CLSCompliant(False)>
    Public Shared Function Rotate(ByRef Measurement As MeasurementF, RotAngleDeg As Single) As MeasurementF
        ' Measurement is passed ByRef but is never reassigned here, so the caller's variable
        ' keeps pointing at the same object.
        Dim NewY As Single(,) = Nothing
        Dim NewX As Single(,) = Nothing
        Dim NewZ As Single(,) = Nothing
        Dim CenterPoint As PointF
        ' VB Mod keeps the sign of the dividend, so 370 becomes 10 and -370 becomes -10. Any
        ' whole multiple of 360 returns an unchanged clone, so callers always get a new
        ' object.
        RotAngleDeg = RotAngleDeg Mod 360
        If RotAngleDeg = 0 Then Return Measurement.Clone()
        CenterPoint = New PointF(Measurement.CenterCol, Measurement.CenterRow)
        NewY = ImageProcessUnSafe.RotateImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), RotAngleDeg, CenterPoint)
        ' For content other than TriStimulus, only Y is rotated, and X and Z are set as
        ' Nothing.
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            ' CenterPoint is set back to the measurement centre before each channel. X and Z
            ' are then rotated about the same point as Y, whatever an earlier call left in it.
            CenterPoint = New PointF(Measurement.CenterCol, Measurement.CenterRow)
            NewX = ImageProcessUnSafe.RotateImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), RotAngleDeg, CenterPoint)
            CenterPoint = New PointF(Measurement.CenterCol, Measurement.CenterRow)
            NewZ = ImageProcessUnSafe.RotateImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), RotAngleDeg, CenterPoint)
        End If
        Rotate = Measurement.CloneBase()
        ' The result centre is read from CenterPoint after the last RotateImage call and
        ' rounded to whole pixels. A new RotateImage call placed after this must not change
        ' that point, or the centre will not match the rotated data.
        Rotate.CenterCol = CInt(Math.Round(CenterPoint.X))
        Rotate.CenterRow = CInt(Math.Round(CenterPoint.Y))
        Rotate.SetTristimulusArrays(NewX, NewY, NewZ)
        ' The rotated image has zero-filled corners. Clipping on Y with an absolute threshold
        ' of 0 crops the result to the area the threshold keeps, which changes its size.
        Rotate.Crop(CalcClipRange(Rotate,
                    MeasurementBase.TristimlusType.TrisY,
                    ThresholdMethod.AbsoluteValue,
                    0))
    End Function

    ''' <summary>
    ''' Rotates an image arbitrary while keeping aspect ratio.
    ''' Note that edged not covered by the rotated image will be set to zero!
    ''' </summary>
    ''' <param name="Measurement">Measurement, which will be rotated</param>
    ''' <param name="RotAngleDeg">Rotational angle in degree. 0 = no rotation. Range: -180 ... +180</param>
    ''' <remarks>New clipping rectangle will be set.</remarks>
    <CLSCompliant(False)>
    Public Shared Function Rotate(ByRef Measurement As Measurement, RotAngleDeg As Single) As Measurement
        Dim NewY As Short(,) = Nothing
        Dim NewX As Short(,) = Nothing
        Dim NewZ As Short(,) = Nothing
        Dim CenterPoint As PointF
        RotAngleDeg = RotAngleDeg Mod 360
        If RotAngleDeg = 0 Then Return Measurement.Clone()
        CenterPoint = New PointF(Measurement.CenterCol, Measurement.CenterRow)
        NewY = ImageProcessUnSafe.RotateImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), RotAngleDeg, CenterPoint)
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            ' CenterPoint is set back to the measurement centre before each channel. X and Z
            ' are then rotated about the same point as Y, whatever an earlier call left in it.
            CenterPoint = New PointF(Measurement.CenterCol, Measurement.CenterRow)
            NewX = ImageProcessUnSafe.RotateImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), RotAngleDeg, CenterPoint)
            CenterPoint = New PointF(Measurement.CenterCol, Measurement.CenterRow)
            NewZ = ImageProcessUnSafe.RotateImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), RotAngleDeg, CenterPoint)
        End If
        Rotate = Measurement.CloneBase()
        Rotate.CenterCol = CInt(Math.Round(CenterPoint.X))
        Rotate.CenterRow = CInt(Math.Round(CenterPoint.Y))
        ' TrisScaleFactor is passed back with the Short arrays so the rotated integer values
        ' keep the same scaling as the source.
        Rotate.SetTristimulusArrays(NewX, NewY, NewZ, Rotate.TrisScaleFactor)
        Rotate.Crop(CalcClipRange(Rotate,
                    MeasurementBase.TristimlusType.TrisY,
                    ThresholdMethod.AbsoluteValue,
                    0))
    End Function

    ''' <summary>
    ''' Rotates an image quickly by 90 degree steps.
    ''' Note that the width and the height of the rotated image may be exchanged.
    ''' </summary>
    ''' <param name="Measurement">Measurement, which will be rotated</param>
    ''' <param name="RotAngle">The rotational angle.</param>
    ''' <remarks>CenterCol and CenterRow will be set.</remarks>
    <CLSCompliant(False)>
    Public Shared Function RotateSpecial(ByRef Measurement As MeasurementF, RotAngle As ImageProcessUnSafe.RotateAngle) As MeasurementF
        Dim NewX As Single(,) = Nothing
        Dim NewY As Single(,) = Nothing
        Dim NewZ As Single(,) = Nothing
        ' Only Y is rotated unless the content is TriStimulus. In that case X and Z stay
        ' Nothing in the result.
        NewY = ImageProcessUnSafe.RotateSpecial(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), RotAngle)
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            NewX = ImageProcessUnSafe.RotateSpecial(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), RotAngle)
            NewZ = ImageProcessUnSafe.RotateSpecial(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), RotAngle)
        End If
        Dim Result As MeasurementF = Measurement.CloneBase()
        Select Case RotAngle
            Case ImageProcessUnSafe.RotateAngle.Rot90Grad
                ' Sizes are read from the source, because width and height swap for 90 and 270
                ' degrees. With 100 columns, 50 rows and centre (col 30, row 10), the new
                ' centre is col 39, row 30 at 90 degrees, col 10, row 69 at 270 degrees, and
                ' col 69, row 39 at 180 degrees. Any other RotAngle leaves the centre as
                ' CloneBase set it.
                Result.CenterCol = Measurement.NbrRows - 1 - Measurement.CenterRow
                Result.CenterRow = Measurement.CenterCol
            Case ImageProcessUnSafe.RotateAngle.Rot270Grad
                Result.CenterCol = Measurement.CenterRow
                Result.CenterRow = Measurement.NbrCols - 1 - Measurement.CenterCol
            Case ImageProcessUnSafe.RotateAngle.Rot180Grad
                Result.CenterCol = Measurement.NbrCols - 1 - Measurement.CenterCol
                Result.CenterRow = Measurement.NbrRows - 1 - Measurement.CenterRow
        End Select
        Result(MeasurementBase.TristimlusType.TrisX) = NewX
        Result(MeasurementBase.TristimlusType.TrisY) = NewY
        Result(MeasurementBase.TristimlusType.TrisZ) = NewZ
        Return Result
    End Function

    ''' <summary>
    ''' Rotates an image quickly by 90 degree steps.
    ''' Note that the width and the height of the rotated image may be exchanged.
    ''' </summary>
    ''' <param name="Measurement">Measurement, which will be rotated</param>
    ''' <param name="RotAngle">The rotational angle.</param>
    ''' <remarks>CenterCol and CenterRow will be set.</remarks>
    <CLSCompliant(False)>
    Public Shared Function RotateSpecial(ByRef Measurement As Measurement, RotAngle As ImageProcessUnSafe.RotateAngle) As Measurement
        Dim NewX As Short(,) = Nothing
        Dim NewY As Short(,) = Nothing
        Dim NewZ As Short(,) = Nothing
        NewY = ImageProcessUnSafe.RotateSpecial(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), RotAngle)
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            NewX = ImageProcessUnSafe.RotateSpecial(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), RotAngle)
            NewZ = ImageProcessUnSafe.RotateSpecial(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), RotAngle)
        End If
        Dim Result As Measurement = Measurement.CloneBase()
        Select Case RotAngle
            Case ImageProcessUnSafe.RotateAngle.Rot90Grad
                ' Sizes are read from the source, because width and height swap for 90 and 270
                ' degrees. Example: 100 columns, 50 rows, centre col 30, row 10 gives col 39,
                ' row 30 at 90 degrees.
                Result.CenterCol = Measurement.NbrRows - 1 - Measurement.CenterRow
                Result.CenterRow = Measurement.CenterCol
            Case ImageProcessUnSafe.RotateAngle.Rot270Grad
                Result.CenterCol = Measurement.CenterRow
                Result.CenterRow = Measurement.NbrCols - 1 - Measurement.CenterCol
            Case ImageProcessUnSafe.RotateAngle.Rot180Grad
                Result.CenterCol = Measurement.NbrCols - 1 - Measurement.CenterCol
                Result.CenterRow = Measurement.NbrRows - 1 - Measurement.CenterRow
        End Select
        Result(MeasurementBase.TristimlusType.TrisX) = NewX
        Result(MeasurementBase.TristimlusType.TrisY) = NewY
        Result(MeasurementBase.TristimlusType.TrisZ) = NewZ
        Return Result
    End Function

    ''' <summary>
    ''' Mirrors measurement.
    ''' </summary>
    ''' <param name="Measurement">Measurement, which will be mirrored</param>
    <CLSCompliant(False)>
    Public Shared Function Mirror(ByRef Measurement As MeasurementF) As MeasurementF
        Dim NewX As Single(,) = Nothing
        Dim NewY As Single(,) = Nothing
        Dim NewZ As Single(,) = Nothing
        NewY = ImageProcessUnSafe.MirrorImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY))
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            NewX = ImageProcessUnSafe.MirrorImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX))
            NewZ = ImageProcessUnSafe.MirrorImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ))
        End If
        Dim Result As MeasurementF = Measurement.CloneBase()
        ' A horizontal mirror only moves the column centre. With 100 columns, centre 30
        ' becomes 69, and the row centre is unchanged.
        Result.CenterCol = Measurement.NbrCols - 1 - Measurement.CenterCol
        Result(MeasurementBase.TristimlusType.TrisX) = NewX
        Result(MeasurementBase.TristimlusType.TrisY) = NewY
        Result(MeasurementBase.TristimlusType.TrisZ) = NewZ
        Return Result
    End Function

    ''' <summary>
    ''' Mirrors measurement.
    ''' </summary>
    ''' <param name="Measurement">Measurement, which will be mirrored</param>
    <CLSCompliant(False)>
    Public Shared Function Mirror(ByRef Measurement As Measurement) As Measurement
        Dim NewX As Short(,) = Nothing
        Dim NewY As Short(,) = Nothing
        Dim NewZ As Short(,) = Nothing
        NewY = ImageProcessUnSafe.MirrorImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY))
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            NewX = ImageProcessUnSafe.MirrorImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX))
            NewZ = ImageProcessUnSafe.MirrorImage(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ))
        End If
        Dim Result As Measurement = Measurement.CloneBase()
        Result.CenterCol = Measurement.NbrCols - 1 - Measurement.CenterCol
        Result(MeasurementBase.TristimlusType.TrisX) = NewX
        Result(MeasurementBase.TristimlusType.TrisY) = NewY
        Result(MeasurementBase.TristimlusType.TrisZ) = NewZ
        Return Result
    End Function

    ''' <summary>
    ''' Flips vertical measurement.
    ''' </summary>
    ''' <param name="Measurement">Measurement, which will be flipped</param>
    <CLSCompliant(False)>
    Public Shared Function FlipVertical(ByRef Measurement As MeasurementF) As MeasurementF
        Dim NewX As Single(,) = Nothing
        Dim NewY As Single(,) = Nothing
        Dim NewZ As Single(,) = Nothing
        NewY = ImageProcessUnSafe.FlipVertical(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY))
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            NewX = ImageProcessUnSafe.FlipVertical(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX))
            NewZ = ImageProcessUnSafe.FlipVertical(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ))
        End If
        Dim Result As MeasurementF = Measurement.CloneBase()
        ' A vertical flip only moves the row centre. With 50 rows, centre 10 becomes 39.
        Result.CenterRow = Measurement.NbrRows - 1 - Measurement.CenterRow
        Result(MeasurementBase.TristimlusType.TrisX) = NewX
        Result(MeasurementBase.TristimlusType.TrisY) = NewY
        Result(MeasurementBase.TristimlusType.TrisZ) = NewZ
        Return Result
    End Function

    ''' <summary>
    ''' Flips vertical measurement.
    ''' </summary>
    ''' <param name="Measurement">Measurement, which will be flipped</param>
    <CLSCompliant(False)>
    Public Shared Function FlipVertical(ByRef Measurement As Measurement) As Measurement
        Dim NewX As Short(,) = Nothing
        Dim NewY As Short(,) = Nothing
        Dim NewZ As Short(,) = Nothing
        NewY = ImageProcessUnSafe.FlipVertical(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY))
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            NewX = ImageProcessUnSafe.FlipVertical(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX))
            NewZ = ImageProcessUnSafe.FlipVertical(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ))
        End If
        Dim Result As Measurement = Measurement.CloneBase()
        Result.CenterRow = Measurement.NbrRows - 1 - Measurement.CenterRow
        Result(MeasurementBase.TristimlusType.TrisX) = NewX
        Result(MeasurementBase.TristimlusType.TrisY) = NewY
        Result(MeasurementBase.TristimlusType.TrisZ) = NewZ
        Return Result
    End Function

    ''' <summary>
    ''' Transposes measurement.
    ''' </summary>
    ''' <param name="Measurement">Measurement, which will be transposed</param>
    <CLSCompliant(False)>
    Public Shared Function Transpose(ByRef Measurement As MeasurementF) As MeasurementF
        Dim NewX As Single(,) = Nothing
        Dim NewY As Single(,) = Nothing
        Dim NewZ As Single(,) = Nothing
        NewY = ImageProcessUnSafe.Transpose(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY))
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            NewX = ImageProcessUnSafe.Transpose(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX))
            NewZ = ImageProcessUnSafe.Transpose(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ))
        End If
        Dim Result As MeasurementF = Measurement.CloneBase()
        ' Transposing swaps rows and columns, so the two centre coordinates swap as well.
        Result.CenterCol = Measurement.CenterRow
        Result.CenterRow = Measurement.CenterCol
        Result(MeasurementBase.TristimlusType.TrisX) = NewX
        Result(MeasurementBase.TristimlusType.TrisY) = NewY
        Result(MeasurementBase.TristimlusType.TrisZ) = NewZ
        Return Result
    End Function

    ''' <summary>
    ''' Transposes measurement.
    ''' </summary>
    ''' <param name="Measurement">Measurement, which will be transposed</param>
    <CLSCompliant(False)>
    Public Shared Function Transpose(ByRef Measurement As Measurement) As Measurement
        Dim NewX As Short(,) = Nothing
        Dim NewY As Short(,) = Nothing
        Dim NewZ As Short(,) = Nothing
        NewY = ImageProcessUnSafe.Transpose(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY))
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            NewX = ImageProcessUnSafe.Transpose(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX))
            NewZ = ImageProcessUnSafe.Transpose(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ))
        End If
        Dim Result As Measurement = Measurement.CloneBase()
        Result.CenterCol = Measurement.CenterRow
        Result.CenterRow = Measurement.CenterCol
        Result(MeasurementBase.TristimlusType.TrisX) = NewX
        Result(MeasurementBase.TristimlusType.TrisY) = NewY
        Result(MeasurementBase.TristimlusType.TrisZ) = NewZ
        Return Result
    End Function

    ''' <summary>
    ''' Brightness correction.
    ''' </summary>
    ''' <param name="Measurement">Measurement on which brightness correction will be applied</param>
    ''' <param name="TristimType">Which tristimulus to correct.</param>
    ''' <param name="Scale">How the scale will be calculated: AvgBased, StdBased, StdAroundMidPoint, UserDefined</param>
    ''' <param name="MinValue">The minimum value of the scale</param>
    ''' <param name="MaxValue">The maximum value of the scale</param>
    ''' <param name="LogScale">True = log scale</param>
    ''' <param name="Rect">Brightness correction will only be applied within the given rectangle.</param>
    <CLSCompliant(False)>
    Public Shared Function BrightnessCorrection(ByRef Measurement As MeasurementF, TristimType As TristimType, Scale As BrightnessScales, MinValue As Single, MaxValue As Single, LogScale As Boolean, Rect As Rectangle) As MeasurementF
        ' All three channels are read up front, so channels that are not corrected are passed
        ' to the result as read rather than as Nothing.
        Dim NewX As Single(,) = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
        Dim NewY As Single(,) = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        Dim NewZ As Single(,) = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
        Dim AvgLow As Single, AvgHigh As Single, Avg As Single, StdDev As Single, Counter As Single
        ' An empty Rect means the whole image. The fallback starts at 0, 0 with width NbrCols
        ' - 1 and height NbrRows - 1.
        If Rect = New Rectangle Then Rect = New Rectangle(0, 0, Measurement.NbrCols - 1, Measurement.NbrRows - 1)
        Select Case Scale
            Case BrightnessScales.AvgBased
                AvgHigh = SybeRioCS.UnSafe.GetBlockAvg(NewY, Rect, MinValue, MaxValue)
                ' In this mode the scale starts at zero, and MaxValue keeps the value passed
                ' in.
                MinValue = 0
            Case BrightnessScales.StdBased
                AvgLow = SybeRioCS.UnSafe.GetBlockAvg(NewY, Rect, MinValue, MaxValue)
            Case BrightnessScales.StdAroundMidPoint
                StdDev = SybeRioCS.UnSafe.CalcStdDev(NewY, Rect, Avg)
                ' The scale spans two standard deviations on each side of Avg. With Avg 100
                ' and StdDev 15, it runs from 70 to 130.
                MinValue = Avg - 2 * StdDev
                MaxValue = Avg + 2 * StdDev
            Case BrightnessScales.UserDefined
                If MaxValue <= MinValue Then
                    Counter = SybeRioCS.UnSafe.GetBlockAvg(NewY, Rect, MinValue, MaxValue)
                End If
        End Select
        ' The addition is done in Double and converted back with CSng. For a large MinValue
        ' the 0.000001 can be lost in that conversion, leaving MaxValue equal to MinValue, so
        ' the next line checks the order again.
        MaxValue = CSng(Math.Max(MaxValue, MinValue + 0.000001))
        ' And binds tighter than Or, so this reads as MinValue >= MaxValue Or (LogScale And
        ' MinValue <= 0). Either case moves MinValue to a ten-thousandth of MaxValue; with
        ' MaxValue 500 that gives 0.05, a positive lower bound the log scale can use.
        If MinValue >= MaxValue Or LogScale And MinValue <= 0 Then MinValue = MaxValue / 10000

        ' Y is corrected for Y or All. X and Z are only touched for TriStimulus content, so
        ' asking for X or Z on other content changes nothing.
        If TristimType = TristimType.Y Or TristimType = TristimType.All Then NewY = SybeRioCS.ImageProcessUnSafe.BrightnessCorrection(NewY, MinValue, MaxValue, LogScale, Rect)
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.X Or TristimType = TristimType.All Then NewX = SybeRioCS.ImageProcessUnSafe.BrightnessCorrection(NewX, MinValue, MaxValue, LogScale, Rect)
            If TristimType = TristimType.Z Or TristimType = TristimType.All Then NewZ = SybeRioCS.ImageProcessUnSafe.BrightnessCorrection(NewZ, MinValue, MaxValue, LogScale, Rect)
        End If

        Dim Result As MeasurementF = Measurement.CloneBase()

        Result(MeasurementBase.TristimlusType.TrisX) = NewX
        Result(MeasurementBase.TristimlusType.TrisY) = NewY
        Result(MeasurementBase.TristimlusType.TrisZ) = NewZ
        Return Result
    End Function

    ''' <summary>
    ''' Vector dispersion.
    ''' </summary>
    ''' <param name="Measurement">Measurement on which vector dispersion will be applied</param>
    ''' <param name="TristimType">Which tristimulus to correct.</param>
    ''' <param name="BlockSize">The block size where sor/max is computed.</param>
    ''' <param name="RegionSize">Defines the region where sor and max will be computed</param>
    <CLSCompliant(False)>
    Public Shared Function VectorDispersion(ByRef Measurement As MeasurementF, TristimType As TristimType, BlockSize As Size, RegionSize As Size) As MeasurementF
        Dim NewX As Single(,) = Nothing
        Dim NewY As Single(,) = Nothing
        Dim NewZ As Single(,) = Nothing
        ' Y is processed for Y or All. X and Z only run for TriStimulus content, and skipped
        ' channels stay Nothing.
        If TristimType = TristimType.Y Or TristimType = TristimType.All Then NewY = ImageProcessUnSafe.VectorDispersion(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), BlockSize, RegionSize)
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.X Or TristimType = TristimType.All Then NewX = ImageProcessUnSafe.VectorDispersion(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), BlockSize, RegionSize)
            If TristimType = TristimType.Z Or TristimType = TristimType.All Then NewZ = ImageProcessUnSafe.VectorDispersion(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), BlockSize, RegionSize)
        End If

        ' The result is built from the arrays alone. The centre and other base properties of
        ' the source are not copied over, and channels that were not selected stay Nothing.
        Return New MeasurementF(NewX, NewY, NewZ)
    End Function

    ''' <summary>
    ''' Applies a factor to measurement.
    ''' </summary>
    ''' <param name="Measurement">Measurement, on which to apply the factor.</param>
    ''' <param name="TristimType">Tristimulus.</param>
    ''' <param name="ScaleFactor">The scale factor.</param>
    ''' <returns>The measurement data multiplied by the factor.</returns>
    <CLSCompliant(False)>
    Public Shared Function ApplyScaleFactor(ByRef Measurement As MeasurementF, TristimType As TristimType, ScaleFactor As Single) As MeasurementF
        Dim NewX As Single(,) = Nothing
        Dim NewY As Single(,) = Nothing
        Dim NewZ As Single(,) = Nothing
        If TristimType = TristimType.Y Or TristimType = TristimType.All Then NewY = ImageProcessUnSafe.ApplyScaleFactor(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), ScaleFactor)
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.X Or TristimType = TristimType.All Then NewX = ImageProcessUnSafe.ApplyScaleFactor(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), ScaleFactor)
            If TristimType = TristimType.Z Or TristimType = TristimType.All Then NewZ = ImageProcessUnSafe.ApplyScaleFactor(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), ScaleFactor)
        End If
        ' The result is built from the arrays alone. The centre and other base properties of
        ' the source are not copied over, and channels that were not selected stay Nothing.
        Return New MeasurementF(NewX, NewY, NewZ)
    End Function

    ''' <summary>
    ''' Applies a factor to measurement.
    ''' </summary>
    ''' <param name="Measurement">Measurement, on which to apply the factor.</param>
    ''' <param name="TristimType">Tristimulus.</param>
    ''' <param name="ScaleFactor">The scale factor.</param>
    ''' <returns>The measurement data multiplied by the factor.</returns>
    <CLSCompliant(False)>
    Public Shared Function ApplyScaleFactor(ByRef Measurement As Measurement, TristimType As TristimType, ScaleFactor As Single) As Measurement
        Dim NewX As Short(,) = Nothing
        Dim NewY As Short(,) = Nothing
        Dim NewZ As Short(,) = Nothing
        If TristimType = TristimType.Y Or TristimType = TristimType.All Then NewY = ImageProcessUnSafe.ApplyScaleFactor(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), ScaleFactor)
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.X Or TristimType = TristimType.All Then NewX = ImageProcessUnSafe.ApplyScaleFactor(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), ScaleFactor)
            If TristimType = TristimType.Z Or TristimType = TristimType.All Then NewZ = ImageProcessUnSafe.ApplyScaleFactor(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), ScaleFactor)
        End If
        ' Channels that were not selected stay Nothing. The source TrisScaleFactor is passed
        ' so the multiplied Short values use the same scaling.
        Return New Measurement(NewX, NewY, NewZ, Measurement.TrisScaleFactor)
    End Function

    ''' <summary>
    ''' Applies the absolute value to a measurement.
    ''' </summary>
    ''' <param name="Measurement">The measurement.</param>
    ''' <param name="TristimType">Which tristimulus to use: X, Y, Z or All.</param>
    Public Shared Function Abs(Measurement As MeasurementBase, TristimType As SybeRioCS.TristimType) As MeasurementBase
        ' This dispatches on the runtime type. A Nothing argument or any other MeasurementBase
        ' subtype returns Nothing.
        If TypeOf Measurement Is Measurement Then
            Dim Meas As Measurement = DirectCast(Measurement, Measurement)
            ' Meas has the concrete type, so overload resolution picks the typed overload
            ' rather than calling this one again.
            Return Abs(Meas, TristimType)
        ElseIf TypeOf Measurement Is MeasurementF Then
            Dim Meas As MeasurementF = DirectCast(Measurement, MeasurementF)
            Return Abs(Meas, TristimType)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Applies the absolute value to a measurement.
    ''' </summary>
    ''' <param name="Measurement">The measurement.</param>
    ''' <param name="TristimType">Which tristimulus to use: X, Y, Z or All.</param>
    ''' <param name="Rect">To apply to a region of interest.</param>
    Public Shared Function Abs(Measurement As MeasurementBase, TristimType As SybeRioCS.TristimType, Rect As Rectangle) As MeasurementBase
        ' This dispatches on the runtime type. A Nothing argument or any other MeasurementBase
        ' subtype returns Nothing.
        If TypeOf Measurement Is Measurement Then
            Dim Meas As Measurement = DirectCast(Measurement, Measurement)
            ' Meas has the concrete type, so overload resolution picks the typed overload
            ' rather than calling this one again.
            Return Abs(Meas, TristimType, Rect)
        ElseIf TypeOf Measurement Is MeasurementF Then
            Dim Meas As MeasurementF = DirectCast(Measurement, MeasurementF)
            Return Abs(Meas, TristimType, Rect)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Applies the absolute value to a measurement.
    ''' </summary>
    ''' <param name="Measurement">The measurement.</param>
    ''' <param name="TristimType">Which tristimulus to use: X, Y, Z or All.</param>
    <CLSCompliant(False)>
    Public Shared Function Abs(ByRef Measurement As Measurement, TristimType As SybeRioCS.TristimType) As Measurement
        ' The channels are changed in place through the indexer, so the work is done on
        ' Result, a Clone, and not on Measurement.
        Dim Result As Measurement = Measurement.Clone
        If TristimType = TristimType.Y Or TristimType = TristimType.All Then ImageProcessUnSafe.Abs(Result(MeasurementBase.TristimlusType.TrisY))
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.X Or TristimType = TristimType.All Then ImageProcessUnSafe.Abs(Result(MeasurementBase.TristimlusType.TrisX))
            If TristimType = TristimType.Z Or TristimType = TristimType.All Then ImageProcessUnSafe.Abs(Result(MeasurementBase.TristimlusType.TrisZ))
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Applies the absolute value to a measurement.
    ''' </summary>
    ''' <param name="Measurement">The measurement.</param>
    ''' <param name="TristimType">Which tristimulus to use: X, Y, Z or All.</param>
    <CLSCompliant(False)>
    Public Shared Function Abs(ByRef Measurement As MeasurementF, TristimType As SybeRioCS.TristimType) As MeasurementF
        ' The channels are changed in place through the indexer, so the work is done on
        ' Result, a Clone, and not on Measurement.
        Dim Result As MeasurementF = Measurement.Clone
        If TristimType = TristimType.Y Or TristimType = TristimType.All Then ImageProcessUnSafe.Abs(Result(MeasurementBase.TristimlusType.TrisY))
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.X Or TristimType = TristimType.All Then ImageProcessUnSafe.Abs(Result(MeasurementBase.TristimlusType.TrisX))
            If TristimType = TristimType.Z Or TristimType = TristimType.All Then ImageProcessUnSafe.Abs(Result(MeasurementBase.TristimlusType.TrisZ))
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Applies the absolute value to a measurement.
    ''' </summary>
    ''' <param name="Measurement">The measurement.</param>
    ''' <param name="TristimType">Which tristimulus to use: X, Y, Z or All.</param>
    ''' <param name="Rect">To apply to a region of interest.</param>
    <CLSCompliant(False)>
    Public Shared Function Abs(ByRef Measurement As Measurement, TristimType As SybeRioCS.TristimType, Rect As Rectangle) As Measurement
        ' Only the part of each selected channel inside Rect is changed, and it is changed in
        ' place on the clone.
        Dim Result As Measurement = Measurement.Clone
        If TristimType = TristimType.Y Or TristimType = TristimType.All Then ImageProcessUnSafe.Abs(Result(MeasurementBase.TristimlusType.TrisY), Rect)
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.X Or TristimType = TristimType.All Then ImageProcessUnSafe.Abs(Result(MeasurementBase.TristimlusType.TrisX), Rect)
            If TristimType = TristimType.Z Or TristimType = TristimType.All Then ImageProcessUnSafe.Abs(Result(MeasurementBase.TristimlusType.TrisZ), Rect)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Applies the absolute value to a measurement.
    ''' </summary>
    ''' <param name="Measurement">The measurement.</param>
    ''' <param name="TristimType">Which tristimulus to use: X, Y, Z or All.</param>
    ''' <param name="Rect">To apply to a region of interest.</param>
    <CLSCompliant(False)>
    Public Shared Function Abs(ByRef Measurement As MeasurementF, TristimType As SybeRioCS.TristimType, Rect As Rectangle) As MeasurementF
        Dim Result As MeasurementF = Measurement.Clone
        If TristimType = TristimType.Y Or TristimType = TristimType.All Then ImageProcessUnSafe.Abs(Result(MeasurementBase.TristimlusType.TrisY), Rect)
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.X Or TristimType = TristimType.All Then ImageProcessUnSafe.Abs(Result(MeasurementBase.TristimlusType.TrisX), Rect)
            If TristimType = TristimType.Z Or TristimType = TristimType.All Then ImageProcessUnSafe.Abs(Result(MeasurementBase.TristimlusType.TrisZ), Rect)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Inverts measurement.
    ''' </summary>
    ''' <param name="Measurement">Measurement, which will be inverted.</param>
    ''' <param name="Rect">Inversion will be done only inside rectangle.</param>
    Public Shared Function Invert(ByRef Measurement As Measurement, TristimType As SybeRioCS.TristimType, Rect As Rectangle) As Measurement
        ' InvertImage works in place on the clone's channels, limited to Rect. Unselected
        ' channels keep the cloned values.
        Dim Result As Measurement = Measurement.Clone
        If TristimType = TristimType.Y Or TristimType = TristimType.All Then ImageProcessUnSafe.InvertImage(Result(MeasurementBase.TristimlusType.TrisY), Rect)
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.X Or TristimType = TristimType.All Then ImageProcessUnSafe.InvertImage(Result(MeasurementBase.TristimlusType.TrisX), Rect)
            If TristimType = TristimType.Z Or TristimType = TristimType.All Then ImageProcessUnSafe.InvertImage(Result(MeasurementBase.TristimlusType.TrisZ), Rect)
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Inverts measurement.
    ''' </summary>
    ''' <param name="Measurement">Measurement, which will be inverted.</param>
    ''' <param name="Rect">Inversion will be done only inside rectangle.</param>
    <CLSCompliant(False)>
    Public Shared Function Invert(ByRef Measurement As MeasurementF, TristimType As SybeRioCS.TristimType, Rect As Rectangle) As MeasurementF
        ' InvertImage works in place on the clone's channels, limited to Rect. Unselected
        ' channels keep the cloned values.
        Dim Result As MeasurementF = Measurement.Clone
        If TristimType = TristimType.Y Or TristimType = TristimType.All Then ImageProcessUnSafe.InvertImage(Result(MeasurementBase.TristimlusType.TrisY), Rect)
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.X Or TristimType = TristimType.All Then ImageProcessUnSafe.InvertImage(Result(MeasurementBase.TristimlusType.TrisX), Rect)
            If TristimType = TristimType.Z Or TristimType = TristimType.All Then ImageProcessUnSafe.InvertImage(Result(MeasurementBase.TristimlusType.TrisZ), Rect)
        End If
        Return Result
    End Function

#End Region

End Class
