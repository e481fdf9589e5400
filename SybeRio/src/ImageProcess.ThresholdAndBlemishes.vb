' Thresholding, blemish detection, neighbour-defect search and smoothness evaluation on the
' tristimulus planes of a measurement, as part of ImageProcess. The Threshold overloads turn a
' requested level into an actual level per plane and pass the planes to ImageProcessUnSafe. Each
' FindBlemishes variant first builds a derived image: a filtered image, a colour/luminance
' difference, a smoothness map or a local standard deviation. It thresholds that image, then
' repeats smoothing followed by re-thresholding at the same levels. The dark/bright defect finders
' convert a photometric threshold into raw counts, compute neighbour contrast and wrap the defects
' found as ROIDefect objects. Throughout, X and Z are touched only for tristimulus content; the
' Short-based Measurement versions mirror the Single-based MeasurementF ones and clamp levels to
' the Short range.
#If DEBUG THen
#Const DEBUG_IMAGEPROCESS = True
#End If

Imports SybeRioCS
Imports SybeRioCS.ImageProcessUnSafe
Imports System.Math
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic

#If DEBUG_IMAGEPROCESS Then
Imports CommonDialogs = System.Windows.Forms
#End If

Partial Public Class ImageProcess
#Region " Threshold Code "
    ''' <summary>
    ''' Thresholds the selected planes of a clone, so the caller's measurement keeps its data even
    ''' though it is passed ByRef. ThresholdValue is read per ThresholdMethod: as an absolute level,
    ''' or as a percentage of the centre average, of the 3x3 maximum or of the plane average. With
    ''' MaskImages set, the other planes are masked by each thresholded plane.
    ''' </summary>
    Public Shared Function Threshold(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal ThresholdMethod As ThresholdMethod, ByVal ThresholdValue As Single, ByVal MaskImages As Boolean, ByVal Rect As Rectangle) As MeasurementF
        ' A monochromatic measurement only has a meaningful Y plane, so any other selection is
        ' redirected to Y.
        If Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic THen
            TristimType = TristimType.Y
        End If

        Dim Meas As MeasurementF
        ' All later changes go to this copy's arrays, which are written back into it at the end.
        Meas = Measurement.Clone()

        Dim TrisX(,) As Single = Nothing
        Dim TrisY(,) As Single = Nothing
        Dim TrisZ(,) As Single = Nothing
        TrisX = Meas.TristimulusArray(MeasurementBase.TristimlusType.TrisX)
        TrisY = Meas.TristimulusArray(MeasurementBase.TristimlusType.TrisY)
        TrisZ = Meas.TristimulusArray(MeasurementBase.TristimlusType.TrisZ)

        ' Sel is indexed by TristimlusType. The loop runs X, then Y, then Z, so with masking a
        ' later plane is thresholded after it may already have been masked by an earlier one.
        Dim Sel() As Boolean = TriStimSelected(TristimType)
        Dim TrisType As MeasurementBase.TristimlusType

        For TrisType = MeasurementBase.TristimlusType.TrisX To MeasurementBase.TristimlusType.TrisZ
            If Sel(TrisType) Then
                Dim ThresholdValue_Actual As Single
                Select Case ThresholdMethod
                    Case ImageProcess.ThresholdMethod.Absolute
                        ThresholdValue_Actual = ThresholdValue
                    Case ImageProcess.ThresholdMethod.AvgPercent
                        ' The reference colour comes from a circle given 10 in pixels and placed
                        ' at relative position (0.5, 0.5), the centre of the image.
                        Dim ROI As ROICircle
                        ROI = New ROICircle(DistanceScaleType.Pixels, 10)
                        ROI.LocationDistanceScale = DistanceScaleType.Relative
                        ROI.Center(Measurement) = New PointF(0.5, 0.5)
                        Dim Color As CIEColor
                        Dim ColorValue As Single
                        ' The colour is read from the original Measurement, not from the clone, so
                        ' masking done on earlier planes does not shift the reference.
                        Color = Measurement.GetColor(ROI)
                        Select Case TrisType
                            Case MeasurementBase.TristimlusType.TrisX
                                ColorValue = Color.X
                            Case MeasurementBase.TristimlusType.TrisY
                                ColorValue = Color.Y
                            Case MeasurementBase.TristimlusType.TrisZ
                                ColorValue = Color.Z
                        End Select
                        ' Example: a centre Y of 150 and ThresholdValue 20 give an actual level of
                        ' 150 * 20 / 100 = 30.
                        ThresholdValue_Actual = CSng(ColorValue * ThresholdValue / 100.0)
                    Case ImageProcess.ThresholdMethod.PercentMax
                        Dim MaxValue As Single
                        Dim MaxLoc, MinLoc As Point
                        Dim MinValue As Single
                        ' The maximum is taken with a 3x3 size on the original plane; the minimum
                        ' outputs are filled but not needed. Example: MaxValue 4000 at 50 percent
                        ' gives 2000.
                        Measurement.FindMinMax(TrisType, New Size(3, 3), Nothing, MaxValue, MaxLoc, MinValue, MinLoc)
                        ThresholdValue_Actual = CSng(MaxValue * ThresholdValue / 100.0)
                    Case ImageProcess.ThresholdMethod.StdDevFromAvg
                        Dim AvgX, SigmaY, AvgY As Single
                        ' The level is ThresholdValue percent of the plane average returned by
                        ' GetAvgValue. Example: an average of 800 at 150 gives 1200. The sigma and
                        ' second average outputs are not used.
                        AvgX = CSng(UnSafe.GetAvgValue(Measurement.GetTristimulusArray(TrisType), SigmaY, AvgY))
                        ThresholdValue_Actual = CSng(AvgX * ThresholdValue / 100.0)
                End Select

                Select Case TrisType
                    Case MeasurementBase.TristimlusType.TrisX
                        ' ThresholdNewImage returns a new array that replaces TrisX; when masking,
                        ' that thresholded X plane becomes the mask for Y and Z.
                        TrisX = ImageProcessUnSafe.ThresholdNewImage(TrisX, ThresholdValue_Actual, 0.0F, Rect)
                        If MaskImages THen
                            TrisY = ImageProcessUnSafe.MaskImage(TrisY, TrisX, Rect, False)
                            TrisZ = ImageProcessUnSafe.MaskImage(TrisZ, TrisX, Rect, False)
                        End If
                    Case MeasurementBase.TristimlusType.TrisY
                        TrisY = ImageProcessUnSafe.ThresholdNewImage(TrisY, ThresholdValue_Actual, 0.0F, Rect)
                        ' Y masking also checks for tristimulus content, because Y can be selected
                        ' on a monochromatic measurement. The X and Z branches need no check,
                        ' since monochromatic input was forced to Y above.
                        If MaskImages And (Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus) Then
                            TrisX = ImageProcessUnSafe.MaskImage(TrisX, TrisY, Rect, False)
                            TrisZ = ImageProcessUnSafe.MaskImage(TrisZ, TrisY, Rect, False)
                        End If
                    Case MeasurementBase.TristimlusType.TrisZ
                        TrisZ = ImageProcessUnSafe.ThresholdNewImage(TrisZ, ThresholdValue_Actual, 0.0F, Rect)
                        If MaskImages THen
                            TrisX = ImageProcessUnSafe.MaskImage(TrisX, TrisZ, Rect, False)
                            TrisY = ImageProcessUnSafe.MaskImage(TrisY, TrisZ, Rect, False)
                        End If
                End Select

            End If

        Next

        ' The arrays may have been replaced by new ones, so all three are stored back into the
        ' clone.
        Meas.TristimulusArray(MeasurementBase.TristimlusType.TrisX) = TrisX
        Meas.TristimulusArray(MeasurementBase.TristimlusType.TrisY) = TrisY
        Meas.TristimulusArray(MeasurementBase.TristimlusType.TrisZ) = TrisZ

        Return Meas
    End Function

    ''' <summary>
    ''' Delegates to the ThresholdF object, which works only inside Rect.
    ''' </summary>
    Public Shared Function Threshold(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal ThresholdF As ThresholdF, ByVal Rect As Rectangle) As MeasurementF
        Return ThresholdF.Threshold(Measurement, TristimType, Rect, ImageProcess.ThresholdRegion.Inside_Rect)
    End Function

    ''' <summary>
    ''' Short-based counterpart that delegates to a Threshold object, also restricted to the inside
    ''' of Rect.
    ''' </summary>
    Public Shared Function Threshold(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal ThresholdS As Threshold, ByVal Rect As Rectangle) As Measurement
        Return ThresholdS.Threshold(Measurement, TristimType, Rect, ImageProcess.ThresholdRegion.Inside_Rect)
    End Function

    ''' <summary>
    ''' Thresholds a Short plane in place through ImageProcessUnSafe.ThresholdImage, passing 0 as
    ''' the third argument; the Short FindBlemishes overload relies on it.
    ''' </summary>
    Public Shared Sub Threshold(ByRef ImgArr(,) As Short, ByVal ThresholdValue As Short,  ByVal Rect As Rectangle)
        ImageProcessUnSafe.ThresholdImage(ImgArr, ThresholdValue, 0S,   Rect)
    End Sub


    ''' <summary>
    ''' Single counterpart used by the MeasurementF FindBlemishes overloads, working in place on the
    ''' given array.
    ''' </summary>
    Public Shared Sub Threshold(ByRef ImgArr(,) As Single, ByVal ThresholdValue As Single,  ByVal Rect As Rectangle)
        ImageProcessUnSafe.ThresholdImage(ImgArr, ThresholdValue, 0.0F,   Rect)
    End Sub


#End Region
    

#Region " Find Blemishes "


    ''' <summary>
    ''' Filters a clone or a crop of the measurement and thresholds each plane at Threshold times
    ''' that plane's average. It then alternates smoothing and re-thresholding NbrSmooths times.
    ''' Example: Threshold 3 on a filtered Y average of 40 keeps the level at 120 for every pass.
    ''' </summary>
    Public Shared Function FindBlemishes(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType,
                            ByVal Mask1 As FilterMask, ByVal Mask2 As FilterMask, ByVal BlockSize As Size, ByVal Threshold As Single, ByVal NbrSmooths As Integer, ByVal SmoothBlockSize As Size, ByVal Rect As Rectangle) As MeasurementF
        Dim Meas2 As MeasurementF
        ' An empty Rect means the whole image; otherwise the crop is processed, so the result has
        ' the size of Rect.
        If Rect = System.Drawing.Rectangle.Empty Then
            Meas2 = Measurement.Clone()
        Else
            Meas2 = Measurement.CropOut(Rect)
        End If

        ' An empty rectangle is passed to every threshold and smooth call below.
        Dim Smooth_Rect As Rectangle = New Rectangle()

        ' When both masks are cone or Gaussian masks, the pair picks a Sobel direction instead of
        ' a convolution, in either order: Lower+Upper cone gives Horizontal, LowerCone+Gaussian
        ' gives Vertical, and UpperCone+Gaussian gives Diagonal.
        If (Mask1 = FilterMask.LowerCone Or Mask1 = FilterMask.UpperCone Or Mask1 = FilterMask.Gaussian) And (Mask2 = FilterMask.LowerCone Or Mask2 = FilterMask.UpperCone Or Mask2 = FilterMask.Gaussian) Then
            Dim SobelMaskType As SobelMask
            If (Mask1 = FilterMask.LowerCone And Mask2 = FilterMask.UpperCone) Or (Mask1 = FilterMask.UpperCone And Mask2 = FilterMask.LowerCone) Then
                SobelMaskType = SobelMask.Horizontal
            ElseIf (Mask1 = FilterMask.LowerCone And Mask2 = FilterMask.Gaussian) Or (Mask1 = FilterMask.Gaussian And Mask2 = FilterMask.LowerCone) Then
                SobelMaskType = SobelMask.Vertical
            ElseIf (Mask1 = FilterMask.UpperCone And Mask2 = FilterMask.Gaussian) Or (Mask1 = FilterMask.Gaussian And Mask2 = FilterMask.UpperCone) Then
                SobelMaskType = SobelMask.Diagonal
            End If
            Meas2 = Sobel(Meas2, TristimType, SobelMaskType, False)
        Else
            ' Any other mask pair is applied as a convolution with BlockSize.
            Meas2 = Convolution(Meas2, TristimType, Mask1, Mask2, BlockSize)
        END IF

        ' AvgX and AvgZ stay 0 for monochromatic content; they are read only inside the
        ' tristimulus branches.
        Dim AvgX, AvgY, AvgZ As Single
        Dim SigmaOut, AvgOut As Single
        AvgX = 0
        AvgZ = 0

            AvgY = CSng(Threshold * UnSafe.GetAvgValue(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisY), -1.0F, SigmaOut, AvgOut))
        
        ' Written as ImageProcess.Threshold because the Threshold parameter hides the method name
        ' inside this function.
        ImageProcess.Threshold(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisY), AvgY, Smooth_Rect)
        If (Meas2.Content = MeasurementBase.MeasurementContentType.TriStimulus) Then
            
                AvgX = CSng(Threshold * UnSafe.GetAvgValue(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisX), -1.0F, SigmaOut, AvgOut))
            
            
                AvgZ = CSng(Threshold * UnSafe.GetAvgValue(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), -1.0F, SigmaOut, AvgOut))
            
            ImageProcess.Threshold(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisX), AvgX, Smooth_Rect)
            ImageProcess.Threshold(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), AvgZ, Smooth_Rect)
        End If

        ' The levels are computed once before the loop, so every smoothing pass is followed by
        ' thresholding at the same levels rather than at levels that drift with the smoothed data.
        If NbrSmooths > 0 Then
            Dim LoopCount As Integer
            For LoopCount = 1 To NbrSmooths
                Meas2 = Smooth(Meas2, TristimType, SmoothBlockSize, 1, Smooth_Rect, -1.0F)
                ImageProcess.Threshold(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisY), AvgY, Smooth_Rect)
                If (Meas2.Content = MeasurementBase.MeasurementContentType.TriStimulus) Then
                    ImageProcess.Threshold(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisX), AvgX, Smooth_Rect)
                    ImageProcess.Threshold(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), AvgZ, Smooth_Rect)
                End If
            Next
        End If



        Return Meas2
    End Function

    ''' <summary>
    ''' Short counterpart of the filter-based search. Each level is capped at Int16.MaxValue before
    ''' CShort, which would otherwise overflow. Example: Threshold 4 on an average of 10000 gives
    ''' 40000, capped to 32767.
    ''' </summary>
    Public Shared Function FindBlemishes(ByRef Measurement As Measurement, ByVal TristimType As TristimType,
                            ByVal Mask1 As FilterMask, ByVal Mask2 As FilterMask, ByVal BlockSize As Size, ByVal Threshold As Single, ByVal NbrSmooths As Integer, ByVal SmoothBlockSize As Size, ByVal Rect As Rectangle) As Measurement
        Dim Meas2 As Measurement
        If Rect = System.Drawing.Rectangle.Empty Then
            Meas2 = Measurement.Clone()
        Else
            Meas2 = Measurement.CropOut(Rect)
        End If

        Dim Smooth_Rect As Rectangle = New Rectangle()

        If (Mask1 = FilterMask.LowerCone Or Mask1 = FilterMask.UpperCone Or Mask1 = FilterMask.Gaussian) And (Mask2 = FilterMask.LowerCone Or Mask2 = FilterMask.UpperCone Or Mask2 = FilterMask.Gaussian) Then
            Dim SobelMaskType As SobelMask
            If (Mask1 = FilterMask.LowerCone And Mask2 = FilterMask.UpperCone) Or (Mask1 = FilterMask.UpperCone And Mask2 = FilterMask.LowerCone) Then
                SobelMaskType = SobelMask.Horizontal
            ElseIf (Mask1 = FilterMask.LowerCone And Mask2 = FilterMask.Gaussian) Or (Mask1 = FilterMask.Gaussian And Mask2 = FilterMask.LowerCone) Then
                SobelMaskType = SobelMask.Vertical
            ElseIf (Mask1 = FilterMask.UpperCone And Mask2 = FilterMask.Gaussian) Or (Mask1 = FilterMask.Gaussian And Mask2 = FilterMask.UpperCone) Then
                SobelMaskType = SobelMask.Diagonal
            End If
            Meas2 = Sobel(Meas2, TristimType, SobelMaskType, False)
        Else
            Meas2 = Convolution(Meas2, TristimType, Mask1, Mask2, BlockSize)
        END IF

        Dim AvgX, AvgY, AvgZ As Single
        Dim SigmaOut, AvgOut As Short
        AvgX = 0
        AvgZ = 0

            AvgY = CSng(Threshold * UnSafe.GetAvgValue(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisY), -1S, SigmaOut, AvgOut))
        ' Without this cap, CShort(AvgY) would raise an overflow for any level above 32767.
        AvgY = Min(AvgY, Int16.MaxValue)
            ImageProcess.Threshold(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisY), CShort(AvgY), Smooth_Rect)
        If (Meas2.Content = MeasurementBase.MeasurementContentType.TriStimulus) Then
            
                AvgX = CSng(Threshold * UnSafe.GetAvgValue(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisX), -1S, SigmaOut, AvgOut))
            
            
                AvgZ = CSng(Threshold * UnSafe.GetAvgValue(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), -1S, SigmaOut, AvgOut))
            ' The same cap for X and Z, applied before the CShort conversions below and in the
            ' smoothing loop.
            AvgX = Min(AvgX, Int16.MaxValue)
            AvgZ = Min(AvgZ, Int16.MaxValue)
            ImageProcess.Threshold(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisX), CShort(AvgX), Smooth_Rect)
            ImageProcess.Threshold(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), CShort(AvgZ), Smooth_Rect)
        End If

        If NbrSmooths > 0 Then
            Dim LoopCount As Integer
            For LoopCount = 1 To NbrSmooths
                Meas2 = Smooth(Meas2, TristimType, SmoothBlockSize, 1, Smooth_Rect, -1)
                ImageProcess.Threshold(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisY), CShort(AvgY), Smooth_Rect)
                If (Meas2.Content = MeasurementBase.MeasurementContentType.TriStimulus) Then
                    ImageProcess.Threshold(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisX), CShort(AvgX), Smooth_Rect)
                    ImageProcess.Threshold(Meas2.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), CShort(AvgZ), Smooth_Rect)
                End If
            Next
        End If



        Return Meas2
    End Function

    Public Shared Function FindBlemishes(ByRef Measurement As MeasurementF, ByVal Params As ColorLuminanceDifferenceParams, ByVal Threshold As Single, ByVal NbrSmooths As Integer, ByVal SmoothBlockSize As Size, ByVal Rect As Rectangle) As MeasurementF
        ' Works on the colour/luminance difference image over Rect. Only its Y plane is
        ' thresholded, at Threshold times the average Y; for example, 2.5 times 0.8 gives a level
        ' of 2.
        Dim Measurement_ColorLumDiff As MeasurementF = ColorLuminanceDifference(Measurement, Params, Rect)
        Dim Smooth_Rect As Rectangle = New Rectangle()
        Dim AvgColor As CIEColor = Measurement_ColorLumDiff.GetAverageColor()
        Dim AvgY As Single
        AvgY = Threshold * AvgColor.Y
        ImageProcess.Threshold(Measurement_ColorLumDiff.TristimulusArray(MeasurementBase.TristimlusType.TrisY), AvgY, Smooth_Rect)

        ' Each pass smooths Y only and re-thresholds it at the level fixed above.
        If NbrSmooths > 0 Then
            Dim LoopCount As Integer
            For LoopCount = 1 To NbrSmooths
                Smooth(Measurement_ColorLumDiff, TristimType.Y, SmoothBlockSize, 1, Smooth_Rect, 0)

                ImageProcess.Threshold(Measurement_ColorLumDiff.TristimulusArray(MeasurementBase.TristimlusType.TrisY), AvgY, Smooth_Rect)
            Next
        End If

        Return Measurement_ColorLumDiff
    End Function

    ''' <summary>
    ''' Thresholds the smoothness map from SmoothnessEvaluation. Here Threshold is an absolute level
    ''' on the contrast-ratio values, not a multiple of an average.
    ''' </summary>
    Public Shared Function FindBlemishes(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Params As SmoothnessParams, ByVal Threshold As Single,
                                    ByVal NbrSmooths As Integer, ByVal SmoothBlockSize As Size, ByVal Rect As Rectangle) As MeasurementF
        Dim Smooth_Rect As Rectangle = New Rectangle()
        Dim BestFitMeasurement As MeasurementF = Nothing
        Dim Measurement_Smoothness As MeasurementF = SmoothnessEvaluation(Measurement, TristimType, Params, Rect, BestFitMeasurement)

        ImageProcess.Threshold(Measurement_Smoothness.TristimulusArray(MeasurementBase.TristimlusType.TrisY), Threshold, Smooth_Rect)
        ImageProcess.Threshold(Measurement_Smoothness.TristimulusArray(MeasurementBase.TristimlusType.TrisY), Threshold, Smooth_Rect)
        ' X and Z exist in the smoothness map only when the source was tristimulus.
        If Measurement_Smoothness.Content = MeasurementBase.MeasurementContentType.TriStimulus THen
            ImageProcess.Threshold(Measurement_Smoothness.TristimulusArray(MeasurementBase.TristimlusType.TrisX), Threshold, Smooth_Rect)
            ImageProcess.Threshold(Measurement_Smoothness.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), Threshold, Smooth_Rect)
        End If

        If NbrSmooths > 0 Then
            Dim LoopCount As Integer
            For LoopCount = 1 To NbrSmooths
                Smooth(Measurement_Smoothness, TristimType, SmoothBlockSize, 1, Smooth_Rect, 0)

                ImageProcess.Threshold(Measurement_Smoothness.TristimulusArray(MeasurementBase.TristimlusType.TrisY), Threshold, Smooth_Rect)
                If Measurement_Smoothness.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    ImageProcess.Threshold(Measurement_Smoothness.TristimulusArray(MeasurementBase.TristimlusType.TrisX), Threshold, Smooth_Rect)
                    ImageProcess.Threshold(Measurement_Smoothness.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), Threshold, Smooth_Rect)
                End If
            Next
        End If

        Return Measurement_Smoothness
    End Function

    ''' <summary>
    ''' Thresholds the local standard deviation image computed with BlockSize, on the whole image or
    ''' on the crop given by Rect. NumSigmas is used directly as an absolute level on every plane.
    ''' </summary>
    Public Shared Function FindBlemishes(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal BlockSize As Size, ByVal NumSigmas As Single, 
                                ByVal NbrSmooths As Integer, ByVal SmoothBlockSize As Size,   ByVal Rect As Rectangle) As MeasurementF
        Dim Std As MeasurementF
        If Rect = System.Drawing.Rectangle.Empty Then
            Std = ImageProcess.LocalStdDev(Measurement, TristimType, BlockSize, True)
        Else
            Dim Meas2 As MeasurementF = Measurement.CropOut(Rect)
            Std = ImageProcess.LocalStdDev(Meas2, TristimType, BlockSize, True)
        End If

        Dim Smooth_Rect As Rectangle = New Rectangle() 
        ' With no parameter named Threshold here, the bare name resolves to the Single array
        ' overload above.
        Threshold(Std.TristimulusArray(MeasurementBase.TristimlusType.TrisY), NumSigmas, Smooth_Rect)

        
        
            Threshold(Std.TristimulusArray(MeasurementBase.TristimlusType.TrisY), NumSigmas, Smooth_Rect)
        
        
        If Std.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            Threshold(Std.TristimulusArray(MeasurementBase.TristimlusType.TrisX), NumSigmas, Smooth_Rect)
            Threshold(Std.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), NumSigmas, Smooth_Rect)
        End If

        ' Same smoothing and re-thresholding cycle at the fixed NumSigmas level, with X and Z
        ' included only for tristimulus content.
        If NbrSmooths > 0 Then
            Dim LoopCount As Integer
            For LoopCount = 1 To NbrSmooths
                Smooth(Std, TristimType, SmoothBlockSize, 1, Smooth_Rect, 0)
                
                    Threshold(Std.TristimulusArray(MeasurementBase.TristimlusType.TrisY), NumSigmas, Smooth_Rect)
                
                If Std.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    Threshold(Std.TristimulusArray(MeasurementBase.TristimlusType.TrisX), NumSigmas, Smooth_Rect)
                    Threshold(Std.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), NumSigmas, Smooth_Rect)
                End If
            Next
        End If
        Return Std
    End Function
#End Region

#Region "Dark/Bright Defects"

    ''' <summary>
    ''' Finds pixels darker than all of their neighbours by at least the photometric threshold.
    ''' Returns Nothing when the measurement has no array for TristimType.
    ''' </summary>
    Public Shared Function FindDarkNeighborDefects(ByVal Measurement As Measurement, ByVal LvThresholdValue As Single, ByVal TristimType As MeasurementBase.TristimlusType) As List(Of ROIDefect)
        Dim PhotometricConvFactor As Single = UOM.GetPhotometricConversionFactor(Measurement.SpectralResponse, Measurement.PhotometricTerm, Measurement.PhotometricUnit)
        ' Converts the photometric threshold into raw plane counts, e.g. 50 / (0.01 * 1.0) = 5000,
        ' at most Short.MaxValue: a picture's small scale factor gives far more counts than a Short holds.
        Dim ThresholdValue As Short = CShort(Math.Min(Short.MaxValue, LvThresholdValue / (Measurement.TrisScaleFactor * PhotometricConvFactor)))

        Dim ImageArray(,) As Short = Measurement.GetTristimulusArray(TristimType)
        If ImageArray Is Nothing Then Return Nothing

        ' With Sign -1 the contrast is the pixel less its darkest neighbour, which is negative for
        ' a dark pixel, so the threshold is passed negated. Example: a pixel of 100 whose
        ' neighbours are all at least 400 gives -300, against -250 for a threshold of 250 counts.
        Dim DefectList As List(Of Defect) = ImageProcessUnSafe.GetDarkNeighborDefectList(NeighborContrast(ImageArray, -1), -ThresholdValue, TristimType)
        Return MakeROIDefectListFromDefectList(DefectList, Measurement)
    End Function

    ''' <summary>
    ''' Bright counterpart: it uses the same threshold conversion and the same Nothing result when
    ''' the plane is missing.
    ''' </summary>
    Public Shared Function FindBrightNeighborDefects(ByVal Measurement As Measurement, ByVal LvThresholdValue As Single, ByVal TristimType As MeasurementBase.TristimlusType) As List(Of ROIDefect)
        Dim PhotometricConvFactor As Single = UOM.GetPhotometricConversionFactor(Measurement.SpectralResponse, Measurement.PhotometricTerm, Measurement.PhotometricUnit)
        Dim ThresholdValue As Short = CShort(Math.Min(Short.MaxValue, LvThresholdValue / (Measurement.TrisScaleFactor * PhotometricConvFactor)))

        Dim ImageArray(,) As Short = Measurement.GetTristimulusArray(TristimType)
        If ImageArray Is Nothing Then Return Nothing

        ' With Sign 1 the contrast is the pixel less its brightest neighbour, positive only when
        ' the pixel is brighter than all of them. Example: a pixel of 900 with neighbours at most
        ' 600 gives 300.
        Dim DefectList As List(Of Defect) = ImageProcessUnSafe.GetBrightNeighborDefectList(NeighborContrast(ImageArray, 1), ThresholdValue, TristimType)

        Return MakeROIDefectListFromDefectList(DefectList, Measurement)
    End Function

    ''' <summary>
    ''' How far each pixel stands out from all of its eight neighbours (those inside the image): for
    ''' Sign 1 its value less the brightest neighbour's, for Sign -1 its value less the darkest
    ''' neighbour's, within the Short range. The neighbour defect searches group the pixels where this
    ''' passes the threshold, so a pixel defect is found and a dot, an edge or a ripple is not.
    ''' </summary>
    Private Shared Function NeighborContrast(ByVal ImageArray(,) As Short, ByVal Sign As Integer) As Short(,)
        ' Dimension 0 is walked as x (columns) and dimension 1 as y (rows), matching the
        ' ImageArray(x, y) indexing below.
        Dim LastCol As Integer = ImageArray.GetUpperBound(0), LastRow As Integer = ImageArray.GetUpperBound(1)
        Dim Contrast(LastCol, LastRow) As Short
        For y As Integer = 0 To LastRow
            For x As Integer = 0 To LastCol
                ' Least keeps Integer.MaxValue only when there are no neighbours, which happens in
                ' a 1x1 image; that pixel's contrast then stays 0.
                Dim Least As Integer = Integer.MaxValue
                For yy As Integer = Math.Max(0, y - 1) To Math.Min(LastRow, y + 1)
                    For xx As Integer = Math.Max(0, x - 1) To Math.Min(LastCol, x + 1)
                        ' The CInt widening keeps the difference of two Shorts from overflowing,
                        ' for example 32767 - (-32768) = 65535.
                        If xx <> x Or yy <> y Then Least = Math.Min(Least, Sign * (CInt(ImageArray(x, y)) - ImageArray(xx, yy)))
                    Next
                Next
                ' Least is clamped to plus or minus Short.MaxValue rather than down to
                ' Short.MinValue, so multiplying by either sign stays inside the Short range
                ' before CShort.
                If Least < Integer.MaxValue Then Contrast(x, y) = CShort(Sign * Math.Max(-Short.MaxValue, Math.Min(CInt(Short.MaxValue), Least)))
            Next
        Next
        Return Contrast
    End Function

    ''' <summary>
    ''' Wraps each Defect in an ROIDefect tied to the measurement, keeping the list order; an empty
    ''' list gives an empty list.
    ''' </summary>
    Friend Shared Function MakeROIDefectListFromDefectList(ByVal DefectList As List(Of Defect), ByVal Measurement As MeasurementBase) As List(Of ROIDefect)
        Dim ROIDefectList As List(Of ROIDefect) = New List(Of ROIDefect)
        Dim Defect As Defect
        For Each Defect In DefectList
            ROIDefectList.Add(New ROIDefect(Defect, Measurement))
        Next
        Return ROIDefectList
    End Function

    ''' <summary>
    ''' Replaces SearchValue with ReplaceValue in place in the selected Short planes. Y is changed
    ''' for Y or All; X and Z are changed only when the content is tristimulus.
    ''' </summary>
    Public Shared Sub ReplaceValue(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal SearchValue As Short, ByVal ReplaceValue As Short)
        If TristimType = TristimType.Y Or TristimType = TristimType.All Then
            ImageProcessUnSafe.ReplaceValue(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY), SearchValue, ReplaceValue)
        End If
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.X Or TristimType = TristimType.All THen
                ImageProcessUnSafe.ReplaceValue(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisX), SearchValue, ReplaceValue)
            End If
            If TristimType = TristimType.Z Or TristimType = TristimType.All Then
                ImageProcessUnSafe.ReplaceValue(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), SearchValue, ReplaceValue)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same plane selection for the Single planes of a MeasurementF, with the Short search and
    ''' replace values passed on to ImageProcessUnSafe.ReplaceValue.
    ''' </summary>
    Public Shared Sub ReplaceValue(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal SearchValue As Short, ByVal ReplaceValue As Short)
        If TristimType = TristimType.Y Or TristimType = TristimType.All THen
            ImageProcessUnSafe.ReplaceValue(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisY), SearchValue, ReplaceValue)
        End If
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus THen
            If TristimType = TristimType.X Or TristimType = TristimType.All THen
                ImageProcessUnSafe.ReplaceValue(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisX), SearchValue, ReplaceValue)
            End If
            If TristimType = TristimType.Z Or TristimType = TristimType.All THen
                ImageProcessUnSafe.ReplaceValue(Measurement.TristimulusArray(MeasurementBase.TristimlusType.TrisZ), SearchValue, ReplaceValue)
            End If
        End If
    End Sub


#End Region

#Region " Smoothness "

    ''' <summary>
    ''' Runs CalcSmoothness over Rect on each selected plane and returns the smoothness planes as a
    ''' contrast-ratio measurement. The best-fit planes come back through BestFitMeasurement. Planes
    ''' that are not selected, or that are absent from a monochromatic measurement, stay Nothing in
    ''' both results.
    ''' </summary>
    Public Shared Function SmoothnessEvaluation(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Params As SmoothnessParams, ByVal Rect As Rectangle, ByRef BestFitMeasurement As MeasurementF) As MeasurementF
        Dim Measurement_Smoothness As MeasurementF
        Dim SmoothX(,) As Single = Nothing
        Dim SmoothY(,) As Single = Nothing
        Dim SmoothZ(,) As Single = Nothing
        Dim BestFitX(,) As Single = Nothing
        Dim BestFitY(,) As Single = Nothing
        Dim BestFitZ(,) As Single = Nothing
        Dim TrisArray(,) As Single

        If TristimType = TristimType.Y Or TristimType = TristimType.All Then
            TrisArray = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
            SmoothY = CalcSmoothness(TrisArray, Params, Rect, BestFitY)
        End If
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = TristimType.X Or TristimType = TristimType.All Then
                TrisArray = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
                SmoothX = CalcSmoothness(TrisArray, Params, Rect, BestFitX)
            End If
            If TristimType = TristimType.Z Or TristimType = TristimType.All Then
                TrisArray = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
                SmoothZ = CalcSmoothness(TrisArray, Params, Rect, BestFitZ)
            End If
        End If

        ' BestFitMeasurement starts from CloneBase of the source. It is marked tristimulus only
        ' when all three best-fit planes were produced, so a Y-only selection gives a
        ' monochromatic best fit even for tristimulus input.
        BestFitMeasurement = Measurement.CloneBase()
        If BestFitX Is Nothing Or BestFitY Is Nothing Or BestFitZ Is Nothing Then
            BestFitMeasurement.Content = MeasurementBase.MeasurementContentType.Monochromatic
        Else
            BestFitMeasurement.Content = MeasurementBase.MeasurementContentType.TriStimulus
        End If
        BestFitMeasurement.SetTristimulusArrays(BestFitX, BestFitY, BestFitZ)

        ' The smoothness result is built from the three arrays, any of which may be Nothing, and
        ' the source's centre column and row are copied onto it.
        Measurement_Smoothness = New MeasurementF(SmoothX, SmoothY, SmoothZ)
        Measurement_Smoothness.PhotometricTerm = PhotometricTermType.ContrastRatio
        Measurement_Smoothness.PhotometricUnit = PhotometricUnitType.ContrastRatio
        Measurement_Smoothness.CenterCol = Measurement.CenterCol
        Measurement_Smoothness.CenterRow = Measurement.CenterRow
        Return Measurement_Smoothness
    End Function

#End Region

End Class
