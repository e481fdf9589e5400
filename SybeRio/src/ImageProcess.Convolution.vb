' Filters the tristimulus channels of a measurement with a kernel or a named mask and returns a
' new measurement, made with CloneBase from the input, that carries the filtered arrays. Most
' overloads take the same path: choose which channels to filter from TristimType and the
' measurement's Content, pass each chosen channel array to ImageProcessUnSafe, then give the three
' results to SetTristimulusArrays in X, Y, Z order, with Nothing for each skipped channel.
' ConvolutionSpecial does the work inline instead: it filters only where a mask is nonzero and
' scales each window by the kernel weights that fall on positive Y samples. The MeasurementF
' overloads work on Single arrays, and the Measurement overloads work on Short arrays with a scale
' factor.
Imports SybeRioCS
Partial Public Class ImageProcess

#Region " Functions Convolution "

    ''' <summary>
    ''' Applies Kernel around each pixel whose MaskArr entry is nonzero and leaves every other pixel
    ''' at its input value. TristimType is never read; X and Z are filtered only when Content is
    ''' TriStimulus. MaskArr is indexed (x, y) like the channel arrays and must cover NbrCols by
    ''' NbrRows. Each output is the window's weighted sum divided by the sum of the weights on
    ''' positive Y samples, so zero padding outside the image and zero Y samples leave the mean
    ''' unchanged.
    ''' </summary>
    Public Shared Function ConvolutionSpecial(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Kernel As Single(,), ByVal MaskArr As Short(,)) As MeasurementF

        Dim y As Integer
        Dim x As Integer

        ' NbrCols is the extent of the first index (x) and NbrRows the extent of the second index
        ' (y) of every channel array read below.
        Dim MeasureWidth As Integer = Measurement.NbrCols
        Dim MeasureHeight As Integer = Measurement.NbrRows

        ' Kernel(i, j) is read with i along x, so GetUpperBound(0) gives the width; a kernel
        ' declared (4, 2) is 5 wide and 3 high.
        Dim KernelSize As Size = New Size(Kernel.GetUpperBound(0) + 1, Kernel.GetUpperBound(1) + 1)

        Dim X1 As Integer
        Dim X2 As Integer
        Dim Y1 As Integer
        Dim Y2 As Integer

        ' Splits the kernel around the pixel. For Width 3, KernelCenterX is 1 and
        ' KernelRightOffset is 1, so the window spans x-1 to x+1. For an even Width 4,
        ' KernelCenterX is 2 and KernelRightOffset is 1, so the window spans x-2 to x+1, with one
        ' extra column on the left.
        Dim KernelCenterX As Integer = KernelSize.Width \ 2
        Dim KernelRightOffset As Integer = KernelSize.Width - KernelCenterX - 1
        ' The vertical split works the same way, so an even Height puts one more row above the
        ' pixel than below it.
        Dim KernelCenterY As Integer = KernelSize.Height \ 2
        Dim KernelBottomOffset As Integer = KernelSize.Height - KernelCenterY - 1

        Dim startX As Integer = MeasureWidth - 1 - KernelRightOffset
        Dim startY As Integer = MeasureHeight - 1 - KernelBottomOffset

        'Define Arrays
        Dim KernelRegion As Single(,) = New Single(KernelSize.Width - 1, KernelSize.Height - 1) {}
        ' KernelRegion holds the Y window and also decides which weights count in the divider.
        ' KernelImageX and KernelImageZ hold the X and Z windows and are filled only for
        ' TriStimulus content. All three are allocated once and reused for every masked pixel.
        Dim KernelImageX As Single(,) = New Single(KernelSize.Width - 1, KernelSize.Height - 1) {}
        Dim KernelImageZ As Single(,) = New Single(KernelSize.Width - 1, KernelSize.Height - 1) {}

        ' Running weighted sums for the current pixel's Y, X and Z outputs.
        Dim sumY As Single
        Dim sumX As Single
        Dim sumZ As Single

        Dim FilteredXArr As Single(,) = Nothing
        Dim FilteredYArr As Single(,) = Nothing
        Dim FilteredZArr As Single(,) = Nothing

        'Tristimulus value of X
        Dim ArrX As Single(,) = Nothing
        'Tristimulus value of Y
        Dim ArrY As Single(,) = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY)
        'Tristimulus value of Z
        Dim ArrZ As Single(,) = Nothing

        ' FilteredArrX receives the filtered Y channel, not X. It starts as a copy of ArrY so that
        ' pixels skipped by the mask keep their input Y value.
        Dim FilteredArrX As Single(,) = New Single(MeasureWidth - 1, MeasureHeight - 1) {}
        ' Array.Copy treats both arrays as flat storage, so with equal shapes every (x, y) keeps
        ' its position in the copy.
        Array.Copy(ArrY, FilteredArrX, ArrY.Length)
        ' These stay Nothing for Monochromatic content and then reach SetTristimulusArrays as the
        ' X and Z arguments.
        Dim FilteredArrY As Single(,) = Nothing
        Dim FilteredArrZ As Single(,) = Nothing

        ' For TriStimulus content, FilteredArrY receives the filtered X channel and FilteredArrZ
        ' the filtered Z channel. Each is seeded with the input values, like the Y copy above.
        If (Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus) Then
            ArrX = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX)
            ArrZ = Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ)
            FilteredArrY = New Single(MeasureWidth - 1, MeasureHeight - 1) {}
            Array.Copy(ArrX, FilteredArrY, ArrX.Length)
            FilteredArrZ = New Single(MeasureWidth - 1, MeasureHeight - 1) {}
            Array.Copy(ArrZ, FilteredArrZ, ArrZ.Length)
        End If

        sumY = 0
        sumX = 0
        sumZ = 0

        ' Each output reads only the input arrays, never an earlier output, so the order in which
        ' pixels are visited does not change the result.
        For y = 0 To MeasureHeight - 1
            For x = 0 To MeasureWidth - 1
                ' A zero mask entry skips the pixel, which leaves the copied input value in every
                ' output array.
                If (MaskArr(x, y) = 0) Then
                    Continue For
                End If
                'Left
                X1 = x - KernelCenterX
                'Right
                X2 = x + KernelRightOffset
                'Top
                Y1 = y - KernelCenterY
                'Bottom
                Y2 = y + KernelBottomOffset

                'Initialize Kernel Region
                sumY = 0
                ' The sums grow with +=, so they are reset for each pixel; otherwise one pixel's
                ' total would carry into the next.
                sumX = 0
                sumZ = 0

                ' The window buffers are reused, so they are cleared to 0 first. Without this,
                ' window cells that fall outside the image would keep samples from the previous
                ' pixel.
                UnSafe.InitializeImage(KernelRegion, 0)
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    UnSafe.InitializeImage(KernelImageX, 0)
                    UnSafe.InitializeImage(KernelImageZ, 0)
                End If

                ' Copies the window into the buffers, mapping image (xi, yi) to buffer (xi - X1,
                ' yi - Y1); cells outside the image stay 0. Example: at pixel (0, 0) with a 3 by 3
                ' kernel, X1 and Y1 are -1, so only buffer cells (1..2, 1..2) are filled.
                For yi As Integer = Y1 To Y2
                    For xi As Integer = X1 To X2
                        If xi >= 0 And xi < MeasureWidth Then
                            If yi >= 0 And yi < MeasureHeight Then
                                KernelRegion(xi - X1, yi - Y1) = ArrY(xi, yi)

                                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                                    KernelImageX(xi - X1, yi - Y1) = ArrX(xi, yi)
                                    KernelImageZ(xi - X1, yi - Y1) = ArrZ(xi, yi)
                                End If
                            End If
                        End If
                    Next
                Next
                'Initialize DeviderSum
                Dim DeviderSum As Single = 0
                ' Adds the kernel weight of every window cell whose Y sample is above 0, so padded
                ' cells and zero or negative Y samples are left out. Example: a 3 by 3 kernel of
                ' all 1s at a corner pixel with four positive Y samples gives DeviderSum 4, so the
                ' result below is the plain mean of those four.
                For yi As Integer = 0 To KernelSize.Height - 1
                    For xi As Integer = 0 To KernelSize.Width - 1
                        If KernelRegion(xi, yi) > 0 Then
                            DeviderSum += Kernel(xi, yi)
                        End If
                    Next
                Next

                'When the divider sum is 0, it will not take this pixel
                If DeviderSum > 0 Then
                    'Only calculate the convolution when the sum of the mask is different of 0
                    For yi As Integer = 0 To KernelSize.Height - 1
                        ' Every window cell is weighted here, not only the counted ones. Zero
                        ' cells add nothing, but a negative Y sample still lowers sumY.
                        For xi As Integer = 0 To KernelSize.Width - 1
                            ' Example with a 3 by 1 kernel of weights 1, 2, 1 over Y samples 4, 0,
                            ' 6: DeviderSum is 2 (the weights on 4 and 6), so sumY is 4*1/2 +
                            ' 0*2/2 + 6*1/2 = 5.
                            sumY += KernelRegion(xi, yi) * Kernel(xi, yi) / DeviderSum
                            If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                                ' X and Z share the divider taken from Y, so their samples still
                                ' count at cells where the Y sample was 0 or negative.
                                sumX += KernelImageX(xi, yi) * Kernel(xi, yi) / DeviderSum
                                sumZ += KernelImageZ(xi, yi) * Kernel(xi, yi) / DeviderSum
                            End If
                        Next
                    Next
                End If

                'Store result
                FilteredArrX(x, y) = sumY

                ' When DeviderSum was not above 0 the sums are still 0, so that masked pixel gets
                ' 0 in every channel rather than its input value. sumX goes into FilteredArrY and
                ' sumZ into FilteredArrZ.
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    FilteredArrY(x, y) = sumX
                    FilteredArrZ(x, y) = sumZ
                End If
            Next x
        Next y

        'Finalize, within function
        Dim FilteredMeasurement As MeasurementF = Measurement.CloneBase()
        ' The arrays are passed in X, Y, Z order: FilteredArrY carries the X result and
        ' FilteredArrX the Y result, and X and Z are Nothing for Monochromatic content.
        FilteredMeasurement.SetTristimulusArrays(FilteredArrY, FilteredArrX, FilteredArrZ)

        Return FilteredMeasurement

    End Function

    ''' <summary>
    ''' Filters the chosen channels with any Kernel. A 3 by 3 kernel goes to
    ''' ImageProcessUnSafe.Convolution3x3 and any other size goes to the general
    ''' ImageProcessUnSafe.Convolution with no second mask. Y is filtered when TristimType is TrisY
    ''' or TrisXYZ, and also for Monochromatic content whatever TristimType is.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Kernel As Single(,)) As MeasurementF

        Dim FilteredXArr As Single(,) = Nothing
        Dim FilteredYArr As Single(,) = Nothing
        Dim FilteredZArr As Single(,) = Nothing

        ' GetUpperBound returns the last index, so 2 in both dimensions means 3 by 3; a 3 by 5
        ' kernel takes the general branch.
        If (Kernel.GetUpperBound(0) = 2) And (Kernel.GetUpperBound(1) = 2) Then
            ' This mask size is 3 x 3
            'Tristimulus value of Y
            If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                FilteredYArr = ImageProcessUnSafe.Convolution3x3(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), Kernel)
            End If

            ' X and Z exist only for TriStimulus content, so for Monochromatic content they stay
            ' Nothing even when TristimType is TrisX, TrisZ or TrisXYZ.
            If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                'Tristimulus value of X
                If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                    FilteredXArr = ImageProcessUnSafe.Convolution3x3(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), Kernel)
                End If
                'Tristimulus value of Z
                If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                    FilteredZArr = ImageProcessUnSafe.Convolution3x3(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), Kernel)
                End If
            End If

        Else
            'Tristimulus value of Y
            If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                ' Nothing fills the slot that the two-mask overloads use for their second mask
                ' array.
                FilteredYArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), Kernel, Nothing)
            End If

            If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                'Tristimulus value of X
                If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                    FilteredXArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), Kernel, Nothing)
                End If
                'Tristimulus value of Z
                If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                    FilteredZArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), Kernel, Nothing)
                End If
            End If
        End If

        ' Example: TristimType TrisX on TriStimulus content sets only FilteredXArr, so Y and Z are
        ' passed to SetTristimulusArrays as Nothing.
        Dim FilteredMeasurement As MeasurementF = Measurement.CloneBase
        FilteredMeasurement.SetTristimulusArrays(FilteredXArr, FilteredYArr, FilteredZArr)
        Return FilteredMeasurement

    End Function

    ''' <summary>
    ''' Same channel selection as above, but the kernel comes from the named FilterMask through
    ''' GetMaskArray, and every mask goes to the general ImageProcessUnSafe.Convolution with no 3 by
    ''' 3 branch.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.FilterMask) As MeasurementF

        Dim FilteredXArr As Single(,) = Nothing
        Dim FilteredYArr As Single(,) = Nothing
        Dim FilteredZArr As Single(,) = Nothing

        'Tristimulus value of Y
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            ' GetMaskArray is called once per filtered channel, so TrisXYZ builds the mask array
            ' three times.
            FilteredYArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), ImageProcessUnSafe.GetMaskArray(Mask), Nothing)
        End If

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Tristimulus value of X
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                FilteredXArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), ImageProcessUnSafe.GetMaskArray(Mask), Nothing)
            End If
            'Tristimulus value of Z
            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                FilteredZArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), ImageProcessUnSafe.GetMaskArray(Mask), Nothing)
            End If
        End If

        Dim FilteredMeasurement As MeasurementF = Measurement.CloneBase
        FilteredMeasurement.SetTristimulusArrays(FilteredXArr, FilteredYArr, FilteredZArr)
        Return FilteredMeasurement

    End Function

    ''' <summary>
    ''' Same as the FilterMask overload, with BlockSize passed unchanged to
    ''' ImageProcessUnSafe.Convolution as the fourth argument for every filtered channel.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.FilterMask, ByVal BlockSize As Size) As MeasurementF

        Dim FilteredXArr As Single(,) = Nothing
        Dim FilteredYArr As Single(,) = Nothing
        Dim FilteredZArr As Single(,) = Nothing

        'Tristimulus value of Y
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            FilteredYArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), ImageProcessUnSafe.GetMaskArray(Mask), Nothing, BlockSize)
        End If

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Tristimulus value of X
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                FilteredXArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), ImageProcessUnSafe.GetMaskArray(Mask), Nothing, BlockSize)
            End If
            'Tristimulus value of Z
            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                FilteredZArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), ImageProcessUnSafe.GetMaskArray(Mask), Nothing, BlockSize)
            End If
        End If

        Dim FilteredMeasurement As MeasurementF = Measurement.CloneBase
        FilteredMeasurement.SetTristimulusArrays(FilteredXArr, FilteredYArr, FilteredZArr)
        Return FilteredMeasurement

    End Function

    ''' <summary>
    ''' Takes the kernel as a ready Single array instead of a FilterMask and passes it, with
    ''' BlockSize, unchanged for every filtered channel.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal MaskArr As Single(,), ByVal BlockSize As Size) As MeasurementF

        Dim FilteredXArr As Single(,) = Nothing
        Dim FilteredYArr As Single(,) = Nothing
        Dim FilteredZArr As Single(,) = Nothing

        'Tristimulus value of Y
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            FilteredYArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), MaskArr, Nothing, BlockSize)
        End If

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Tristimulus value of X
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                FilteredXArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), MaskArr, Nothing, BlockSize)
            End If
            'Tristimulus value of Z
            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                FilteredZArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), MaskArr, Nothing, BlockSize)
            End If
        End If

        Dim FilteredMeasurement As MeasurementF = Measurement.CloneBase
        FilteredMeasurement.SetTristimulusArrays(FilteredXArr, FilteredYArr, FilteredZArr)
        Return FilteredMeasurement

    End Function

    ''' <summary>
    ''' Filters with two named masks, converted by GetMaskArray and passed as the first and second
    ''' mask arrays in that order; swapping Mask1 and Mask2 swaps their slots.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Mask1 As ImageProcessUnSafe.FilterMask, ByVal Mask2 As ImageProcessUnSafe.FilterMask) As MeasurementF

        Dim FilteredXArr As Single(,) = Nothing
        Dim FilteredYArr As Single(,) = Nothing
        Dim FilteredZArr As Single(,) = Nothing

        'Tristimulus value of Y
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            FilteredYArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), ImageProcessUnSafe.GetMaskArray(Mask1), ImageProcessUnSafe.GetMaskArray(Mask2))
        End If

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Tristimulus value of X
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                FilteredXArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), ImageProcessUnSafe.GetMaskArray(Mask1), ImageProcessUnSafe.GetMaskArray(Mask2))
            End If
            'Tristimulus value of Z
            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                FilteredZArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), ImageProcessUnSafe.GetMaskArray(Mask1), ImageProcessUnSafe.GetMaskArray(Mask2))
            End If
        End If

        Dim FilteredMeasurement As MeasurementF = Measurement.CloneBase
        FilteredMeasurement.SetTristimulusArrays(FilteredXArr, FilteredYArr, FilteredZArr)
        Return FilteredMeasurement

    End Function

    ''' <summary>
    ''' Builds the kernel from SmoothingFilter and BlockSize with GetMaskArray and passes Threshold
    ''' and Rect unchanged to ImageProcessUnSafe.Convolution with no second mask. Unlike the other
    ''' BlockSize overloads, this one gives BlockSize only to GetMaskArray.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal SmoothingFilter As ImageProcessUnSafe.SmoothingFilter, ByVal BlockSize As Size, ByVal Threshold As Single, ByVal Rect As Rectangle) As MeasurementF

        Dim FilteredXArr As Single(,) = Nothing
        Dim FilteredYArr As Single(,) = Nothing
        Dim FilteredZArr As Single(,) = Nothing

        'Tristimulus value of Y
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            ' The kernel is rebuilt from the same SmoothingFilter and BlockSize for each filtered
            ' channel, so all three channels use identical kernels.
            FilteredYArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), ImageProcessUnSafe.GetMaskArray(SmoothingFilter, BlockSize), Nothing, Threshold, Rect)
        End If

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Tristimulus value of X
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                FilteredXArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), ImageProcessUnSafe.GetMaskArray(SmoothingFilter, BlockSize), Nothing, Threshold, Rect)
            End If
            'Tristimulus value of Z
            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                FilteredZArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), ImageProcessUnSafe.GetMaskArray(SmoothingFilter, BlockSize), Nothing, Threshold, Rect)
            End If
        End If

        Dim FilteredMeasurement As MeasurementF = Measurement.CloneBase
        FilteredMeasurement.SetTristimulusArrays(FilteredXArr, FilteredYArr, FilteredZArr)
        Return FilteredMeasurement

    End Function

    ''' <summary>
    ''' Two named masks plus BlockSize, all passed to the four-argument
    ''' ImageProcessUnSafe.Convolution in the order Mask1, Mask2, BlockSize.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal Mask1 As ImageProcessUnSafe.FilterMask, ByVal Mask2 As ImageProcessUnSafe.FilterMask, ByVal BlockSize As Size) As MeasurementF

        Dim FilteredXArr As Single(,) = Nothing
        Dim FilteredYArr As Single(,) = Nothing
        Dim FilteredZArr As Single(,) = Nothing

        'Tristimulus value of Y
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            FilteredYArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), ImageProcessUnSafe.GetMaskArray(Mask1), ImageProcessUnSafe.GetMaskArray(Mask2), BlockSize)
        End If

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Tristimulus value of X
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                FilteredXArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), ImageProcessUnSafe.GetMaskArray(Mask1), ImageProcessUnSafe.GetMaskArray(Mask2), BlockSize)
            End If
            'Tristimulus value of Z
            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                FilteredZArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), ImageProcessUnSafe.GetMaskArray(Mask1), ImageProcessUnSafe.GetMaskArray(Mask2), BlockSize)
            End If
        End If

        Dim FilteredMeasurement As MeasurementF = Measurement.CloneBase
        FilteredMeasurement.SetTristimulusArrays(FilteredXArr, FilteredYArr, FilteredZArr)
        Return FilteredMeasurement

    End Function

    ''' <summary>
    ''' Array form of the previous overload: MaskArr1 and MaskArr2 go through unchanged, and the
    ''' same pair is used for every filtered channel.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As MeasurementF, ByVal TristimType As TristimType, ByVal MaskArr1 As Single(,), ByVal MaskArr2 As Single(,), ByVal BlockSize As Size) As MeasurementF

        Dim FilteredXArr As Single(,) = Nothing
        Dim FilteredYArr As Single(,) = Nothing
        Dim FilteredZArr As Single(,) = Nothing

        'Tristimulus value of Y
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            FilteredYArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), MaskArr1, MaskArr2, BlockSize)
        End If


        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Tristimulus value of X
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                FilteredXArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), MaskArr1, MaskArr2, BlockSize)
            End If
            'Tristimulus value of Z
            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                FilteredZArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), MaskArr1, MaskArr2, BlockSize)
            End If
        End If

        ' Measurement is ByRef but is never reassigned in this file, so the caller's variable
        ' still refers to the input measurement after the call.
        Dim FilteredMeasurement As MeasurementF = Measurement.CloneBase
        FilteredMeasurement.SetTristimulusArrays(FilteredXArr, FilteredYArr, FilteredZArr)
        Return FilteredMeasurement

    End Function

    ''' <summary>
    ''' Short-array counterpart of the FilterMask overload. It takes and returns a Measurement, and
    ''' the filtered channel arrays are Short. Channel selection is the same as in the Single
    ''' overloads.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.FilterMask) As Measurement

        Dim FilteredXArr As Short(,) = Nothing
        Dim FilteredYArr As Short(,) = Nothing
        Dim FilteredZArr As Short(,) = Nothing

        'Tristimulus value of Y
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            FilteredYArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), ImageProcessUnSafe.GetMaskArray(Mask), Nothing)
        End If

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Tristimulus value of X
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                FilteredXArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), ImageProcessUnSafe.GetMaskArray(Mask), Nothing)
            End If
            'Tristimulus value of Z
            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                FilteredZArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), ImageProcessUnSafe.GetMaskArray(Mask), Nothing)
            End If
        End If

        Dim FilteredMeasurement As Measurement = Measurement.CloneBase
        ' Unlike the MeasurementF overloads, SetTristimulusArrays here takes a fourth argument, the
        ' scale factor; the filtered counts keep Measurement's scale, so every Short overload keeps it.
        FilteredMeasurement.SetTristimulusArrays(FilteredXArr, FilteredYArr, FilteredZArr, Measurement.TrisScaleFactor)
        Return FilteredMeasurement

    End Function

    ''' <summary>
    ''' Short-array counterpart of the FilterMask and BlockSize overload; BlockSize goes unchanged
    ''' to ImageProcessUnSafe.Convolution for each filtered channel.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mask As ImageProcessUnSafe.FilterMask, ByVal BlockSize As Size) As Measurement

        Dim FilteredXArr As Short(,) = Nothing
        Dim FilteredYArr As Short(,) = Nothing
        Dim FilteredZArr As Short(,) = Nothing

        'Tristimulus value of Y
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            FilteredYArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), ImageProcessUnSafe.GetMaskArray(Mask), Nothing, BlockSize)
        End If

        ' As in every overload, Monochromatic content leaves X and Z as Nothing regardless of
        ' TristimType.
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Tristimulus value of X
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                FilteredXArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), ImageProcessUnSafe.GetMaskArray(Mask), Nothing, BlockSize)
            End If
            'Tristimulus value of Z
            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                FilteredZArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), ImageProcessUnSafe.GetMaskArray(Mask), Nothing, BlockSize)
            End If
        End If

        Dim FilteredMeasurement As Measurement = Measurement.CloneBase
        FilteredMeasurement.SetTristimulusArrays(FilteredXArr, FilteredYArr, FilteredZArr, Measurement.TrisScaleFactor)
        Return FilteredMeasurement

    End Function

    ''' <summary>
    ''' Short-array counterpart of the two-mask overload, with Mask1 and Mask2 converted by
    ''' GetMaskArray for each filtered channel.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mask1 As ImageProcessUnSafe.FilterMask, ByVal Mask2 As ImageProcessUnSafe.FilterMask) As Measurement

        Dim FilteredXArr As Short(,) = Nothing
        Dim FilteredYArr As Short(,) = Nothing
        Dim FilteredZArr As Short(,) = Nothing

        'Tristimulus value of Y
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            FilteredYArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), ImageProcessUnSafe.GetMaskArray(Mask1), ImageProcessUnSafe.GetMaskArray(Mask2))
        End If

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Tristimulus value of X
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                FilteredXArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), ImageProcessUnSafe.GetMaskArray(Mask1), ImageProcessUnSafe.GetMaskArray(Mask2))
            End If
            'Tristimulus value of Z
            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                FilteredZArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), ImageProcessUnSafe.GetMaskArray(Mask1), ImageProcessUnSafe.GetMaskArray(Mask2))
            End If
        End If

        Dim FilteredMeasurement As Measurement = Measurement.CloneBase
        FilteredMeasurement.SetTristimulusArrays(FilteredXArr, FilteredYArr, FilteredZArr, Measurement.TrisScaleFactor)
        Return FilteredMeasurement

    End Function

    ''' <summary>
    ''' Short-array counterpart of the two-mask overload with BlockSize, which is passed unchanged
    ''' after the two mask arrays.
    ''' </summary>
    Public Shared Function Convolution(ByRef Measurement As Measurement, ByVal TristimType As TristimType, ByVal Mask1 As ImageProcessUnSafe.FilterMask, ByVal Mask2 As ImageProcessUnSafe.FilterMask, ByVal BlockSize As Size) As Measurement

        Dim FilteredXArr As Short(,) = Nothing
        Dim FilteredYArr As Short(,) = Nothing
        Dim FilteredZArr As Short(,) = Nothing

        'Tristimulus value of Y
        If TristimType = TristimType.TrisY Or TristimType = TristimType.TrisXYZ Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            FilteredYArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), ImageProcessUnSafe.GetMaskArray(Mask1), ImageProcessUnSafe.GetMaskArray(Mask2), BlockSize)
        End If

        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            'Tristimulus value of X
            If TristimType = TristimType.TrisX Or TristimType = TristimType.TrisXYZ Then
                FilteredXArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), ImageProcessUnSafe.GetMaskArray(Mask1), ImageProcessUnSafe.GetMaskArray(Mask2), BlockSize)
            End If
            'Tristimulus value of Z
            If TristimType = TristimType.TrisZ Or TristimType = TristimType.TrisXYZ Then
                FilteredZArr = ImageProcessUnSafe.Convolution(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), ImageProcessUnSafe.GetMaskArray(Mask1), ImageProcessUnSafe.GetMaskArray(Mask2), BlockSize)
            End If
        End If

        ' The clone receives the filtered Short arrays, with Nothing for each channel that was not
        ' selected.
        Dim FilteredMeasurement As Measurement = Measurement.CloneBase
        FilteredMeasurement.SetTristimulusArrays(FilteredXArr, FilteredYArr, FilteredZArr, Measurement.TrisScaleFactor)
        Return FilteredMeasurement

    End Function

#End Region


End Class
