Imports System.Drawing
Imports SybeRioCS.ImageProcessUnSafe

Partial Public Class ImageProcess

    ''' <summary>
    ''' Computes the negative of an existing image
    ''' </summary>
    ''' <param name="Measurement">Measurement</param>
    ''' <param name="Rect">Rectangle</param>
    ''' <returns>the negative</returns>
    ''' <remarks></remarks>
    Public Shared Function Negate(ByRef Measurement As Measurement, ByVal TristimType As SybeRioCS.TristimType, ByVal Rect As Rectangle) As Measurement
        ' Negation is applied to Result, the value returned by Clone, not to Measurement itself.
        Dim Result As Measurement = Measurement.Clone

        ' Luminance or All negates Y. X and Z are negated only when the content is TriStimulus, so
        ' a monochromatic image is negated in Y alone.
        If TristimType = SybeRioCS.TristimType.Luminance Or TristimType = SybeRioCS.TristimType.All Then
            Call SybeRioCS.ImageProcessUnSafe.Negate(Result(MeasurementBase.TristimlusType.TrisY), Rect)
        End If

        ' Without TriStimulus content, Chromaticity and ChromaticityZ requests leave Result as
        ' cloned.
        If Measurement.Content = SybeRio.MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = SybeRioCS.TristimType.Chromaticity Or TristimType = SybeRioCS.TristimType.All Then
                Call SybeRioCS.ImageProcessUnSafe.Negate(Result(MeasurementBase.TristimlusType.TrisX), Rect)
            End If

            If TristimType = SybeRioCS.TristimType.ChromaticityZ Or TristimType = SybeRioCS.TristimType.All Then
                Call SybeRioCS.ImageProcessUnSafe.Negate(Result(MeasurementBase.TristimlusType.TrisZ), Rect)
            End If
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Computes the negative of an existing image
    ''' </summary>
    ''' <param name="Measurement">Measurement</param>
    ''' <param name="Rect">Rectangle</param>
    ''' <returns>the negative</returns>
    ''' <remarks></remarks>
    Public Shared Function Negate(ByRef Measurement As MeasurementF, ByVal TristimType As SybeRioCS.TristimType, ByVal Rect As Rectangle) As MeasurementF
        ' Negation is applied to Result, the value returned by Clone, not to Measurement itself.
        Dim Result As MeasurementF = Measurement.Clone

        ' Luminance or All negates Y. X and Z are negated only when the content is TriStimulus.
        If TristimType = SybeRioCS.TristimType.Luminance Or TristimType = SybeRioCS.TristimType.All Then
            Call SybeRioCS.ImageProcessUnSafe.Negate(Result(MeasurementBase.TristimlusType.TrisY), Rect)
        End If

        ' Without TriStimulus content, Chromaticity and ChromaticityZ requests leave Result as
        ' cloned.
        If Measurement.Content = SybeRio.MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = SybeRioCS.TristimType.Chromaticity Or TristimType = SybeRioCS.TristimType.All Then
                Call SybeRioCS.ImageProcessUnSafe.Negate(Result(MeasurementBase.TristimlusType.TrisX), Rect)
            End If

            If TristimType = SybeRioCS.TristimType.ChromaticityZ Or TristimType = SybeRioCS.TristimType.All Then
                Call SybeRioCS.ImageProcessUnSafe.Negate(Result(MeasurementBase.TristimlusType.TrisZ), Rect)
            End If
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Measure the MURA content of an image, eventually limited to a 'TristimType' type.
    ''' </summary>
    ''' <param name="Measurement">Measurement to measure</param>
    ''' <param name="TristimType">Eventually limits the retuned image to that type.</param>
    ''' <param name="PolynomialDegree">Degree of the polynomial to use</param>
    ''' <param name="BlockSize">Block size to use for the fit (in pixels).</param>
    ''' <param name="StepSize">Step of the fit window (in pixels).</param>
    ''' <returns>The measured MURA.</returns>
    ''' <remarks></remarks>
    Public Shared Function Mura(ByRef Measurement As MeasurementF, ByVal TristimType As SybeRioCS.TristimType, ByVal PolynomialDegree As Integer, ByVal BlockSize As Size, ByVal StepSize As Size) As MeasurementF
        ' Fit locally the measurement
        Dim Fit As MeasurementF = PolynomialLeastSquaresFit(Measurement, TristimType, PolynomialDegree, BlockSize, StepSize)
        ' Compute MURA
        Dim Result As MeasurementF = MeasureDeviation(Measurement, Fit, TristimType)
        ' This can be Nothing when a requested channel is missing in the measurement or the fit.
        ' For monochromatic input with All, both the fit and the deviation fall back to Y only.
        Return Result
    End Function

    ''' <summary>
    ''' Measure the local contrast of an image using a specified mask, and
    ''' keeps only the spatial and TristimType content of the original measurement,
    ''' other value will be modified.
    ''' </summary>
    ''' <param name="Measurement">Measurement to measure</param>
    ''' <param name="TristimType">Eventually limits the retuned image to that type.</param>
    ''' <param name="Mask">Measuring mask</param>
    ''' <param name="BlockSize">Block size to use for the fit (in pixels).</param>
    ''' <returns>The measured constrat.</returns>
    ''' <remarks></remarks>
    Public Shared Function LocalContrast(ByRef Measurement As MeasurementF, ByVal TristimType As SybeRioCS.TristimType,
                                         ByVal Mask As LocalContrastMask, ByVal BlockSize As Size) As MeasurementF
        ' get the array for the mask
        Dim ArrayMask As Single(,) = SybeRioCS.ImageProcessUnSafe.GetMaskArray(Mask)
        ' Fit locally the measurement
        Dim Fit As MeasurementF = Convolution(Measurement, TristimType, ArrayMask, BlockSize)
        ' Compute local contrast
        Dim Result As MeasurementF = MeasureDeviation(Measurement, Fit, TristimType)
        ' MeasureDeviation returns Nothing when a requested channel is missing, so the properties
        ' are set only on a real result.
        If Result IsNot Nothing Then
            ' The spatial calibration and centre of the input and the contrast-ratio units are
            ' reapplied to the result, so it is positioned and labelled like the input.
            Result.ScaleFactorCol = Measurement.ScaleFactorCol
            Result.ScaleFactorRow = Measurement.ScaleFactorRow
            Result.CenterCol = Measurement.CenterCol
            Result.CenterRow = Measurement.CenterRow
            Result.PhotometricTerm = PhotometricTermType.ContrastRatio
            Result.PhotometricUnit = PhotometricUnitType.ContrastRatio
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Standard deviation of bloc of image.
    ''' </summary>
    ''' <param name="Measurement">Measurement to get standard deviation</param>
    ''' <param name="TristimType">Eventually limits the fit to that type.</param>
    ''' <param name="BlockSize">Block size to use for the fit (in pixels).</param>
    ''' <param name="NormalizeToLocalAvg">Normalize to local average to obtain equivalent of local contrast.</param>
    ''' <returns>The measured standard deviation image.</returns>
    Public Shared Function LocalStdDev(ByRef Measurement As MeasurementF, ByVal TristimType As SybeRioCS.TristimType,
                                         ByVal BlockSize As Size, ByVal NormalizeToLocalAvg As Boolean) As MeasurementF

        Dim X As Single(,) = Nothing
        Dim Y As Single(,) = Nothing
        Dim Z As Single(,) = Nothing
        ' Monochromatic content always yields Y, whatever TristimType asks for.
        If TristimType = SybeRioCS.TristimType.Luminance Or TristimType = SybeRioCS.TristimType.All Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            Y = SybeRioCS.ImageProcessUnSafe.CalcLocalStdDev(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), BlockSize, NormalizeToLocalAvg)
        End If
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            If TristimType = SybeRioCS.TristimType.Chromaticity Or TristimType = SybeRioCS.TristimType.All Then
                X = SybeRioCS.ImageProcessUnSafe.CalcLocalStdDev(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), BlockSize, NormalizeToLocalAvg)
            End If
            If TristimType = SybeRioCS.TristimType.ChromaticityZ Or TristimType = SybeRioCS.TristimType.All Then
                Z = SybeRioCS.ImageProcessUnSafe.CalcLocalStdDev(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), BlockSize, NormalizeToLocalAvg)
            End If
        End If

        ' The output starts from CloneBase of the input and receives only the computed channels.
        ' The others are set to Nothing.
        Dim Result As MeasurementF = Measurement.CloneBase
        Result.SetTristimulusArrays(X, Y, Z)
        ' Only the normalised form is a contrast ratio. Without normalisation the result keeps the
        ' term and unit taken from CloneBase.
        If NormalizeToLocalAvg Then
            Result.PhotometricTerm = PhotometricTermType.ContrastRatio
            Result.PhotometricUnit = PhotometricUnitType.ContrastRatio
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Measure deviation of an existing image relative to a reference one
    ''' </summary>
    ''' <param name="Measurement">Measurement to measure</param>
    ''' <param name="Reference">Reference to compare to</param>
    ''' <param name="TristimType">Eventually limits the retuned image to that type.</param>
    ''' <returns>The deviation</returns>
    ''' <remarks></remarks>
    Public Shared Function MeasureDeviation(ByRef Measurement As MeasurementF, ByRef Reference As MeasurementF, ByVal TristimType As SybeRioCS.TristimType) As MeasurementF
        Dim X As Single(,) = Nothing
        Dim Y As Single(,) = Nothing
        Dim Z As Single(,) = Nothing
        ' A monochromatic image has no X or Z, so All is narrowed to Luminance here. Otherwise the
        ' X branch would find no array and return Nothing. This reassigns only the local copy,
        ' because TristimType is passed ByVal.
        If TristimType = SybeRioCS.TristimType.All AndAlso (Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Or Reference.Content = MeasurementBase.MeasurementContentType.Monochromatic) Then
            TristimType = SybeRioCS.TristimType.Luminance
        End If
        If TristimType = SybeRioCS.TristimType.Chromaticity Or TristimType = SybeRioCS.TristimType.All Then
            Dim Xa As Single(,) = Measurement(MeasurementBase.TristimlusType.TrisX)
            Dim Xb As Single(,) = Reference(MeasurementBase.TristimlusType.TrisX)
            If (Not Xa Is Nothing) And (Not Xb Is Nothing) Then
                X = SybeRioCS.ImageProcessUnSafe.MeasureDeviation(Xa, Xb)
            Else
                ' If any requested channel is missing in either image, the whole result is Nothing
                ' rather than a partial result. Callers must test for Nothing.
                Return Nothing
            End If
        End If

        If TristimType = SybeRioCS.TristimType.Luminance Or TristimType = SybeRioCS.TristimType.All Then
            Dim Ya As Single(,) = Measurement(MeasurementBase.TristimlusType.TrisY)
            Dim Yb As Single(,) = Reference(MeasurementBase.TristimlusType.TrisY)
            If (Not Ya Is Nothing) And (Not Yb Is Nothing) Then
                Y = SybeRioCS.ImageProcessUnSafe.MeasureDeviation(Ya, Yb)
            Else
                Return Nothing
            End If
        End If

        If TristimType = SybeRioCS.TristimType.ChromaticityZ Or TristimType = SybeRioCS.TristimType.All Then
            Dim Za As Single(,) = Measurement(MeasurementBase.TristimlusType.TrisZ)
            Dim Zb As Single(,) = Reference(MeasurementBase.TristimlusType.TrisZ)
            If (Not Za Is Nothing) And (Not Zb Is Nothing) Then
                Z = SybeRioCS.ImageProcessUnSafe.MeasureDeviation(Za, Zb)
            Else
                Return Nothing
            End If
        End If

        ' The deviation is always labelled as a contrast ratio. Channels that were not requested
        ' stay Nothing in the result.
        Dim Result As MeasurementF = Measurement.CloneBase
        Result.PhotometricTerm = PhotometricTermType.ContrastRatio
        Result.PhotometricUnit = PhotometricUnitType.ContrastRatio
        Result.SetTristimulusArrays(X, Y, Z)
        Return Result
    End Function

    ''' <summary>
    ''' Least squares fit using polynomes of degree n.
    ''' </summary>
    ''' <param name="Measurement">Measurement to fit</param>
    ''' <param name="TristimType">Eventually limits the fit to that type.</param>
    ''' <param name="Degree">Degree of the polynomial to use.</param>
    ''' <param name="BlockSize">Block size to use for the fit (in pixels).</param>
    ''' <param name="StepSize">Step of the fit window (in pixels).</param>
    ''' <returns>The fitted image.</returns>
    ''' <remarks></remarks>
    Public Shared Function PolynomialLeastSquaresFit(ByRef Measurement As MeasurementF, ByVal TristimType As SybeRioCS.TristimType, ByVal Degree As Integer, ByVal BlockSize As Size, ByVal StepSize As Size) As MeasurementF
        Dim X As Single(,) = Nothing
        Dim Y As Single(,) = Nothing
        Dim Z As Single(,) = Nothing
        ' One fitter of the requested degree is shared by every channel fitted below.
        Dim fit As New SybeRio.Interpolation.PolynomialLeastSquaresFit(Degree)
        ' TriStimulus with All fits all three channels, and TriStimulus with a single type fits
        ' only that one. Monochromatic content fits Y regardless of TristimType. Any other content
        ' leaves all three channels Nothing.
        If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus And TristimType = SybeRioCS.TristimType.All Then
            X = fit.BestFitImage(Measurement(MeasurementBase.TristimlusType.TrisX), BlockSize, StepSize)
            Y = fit.BestFitImage(Measurement(MeasurementBase.TristimlusType.TrisY), BlockSize, StepSize)
            Z = fit.BestFitImage(Measurement(MeasurementBase.TristimlusType.TrisZ), BlockSize, StepSize)
        ElseIf Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            Select Case TristimType
                Case SybeRioCS.TristimType.Chromaticity
                    X = fit.BestFitImage(Measurement(MeasurementBase.TristimlusType.TrisX), BlockSize, StepSize)
                Case SybeRioCS.TristimType.Luminance
                    Y = fit.BestFitImage(Measurement(MeasurementBase.TristimlusType.TrisY), BlockSize, StepSize)
                Case SybeRioCS.TristimType.ChromaticityZ
                    Z = fit.BestFitImage(Measurement(MeasurementBase.TristimlusType.TrisZ), BlockSize, StepSize)
            End Select
        ElseIf Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
            Y = fit.BestFitImage(Measurement(MeasurementBase.TristimlusType.TrisY), BlockSize, StepSize)
        End If

        ' Unfitted channels are set to Nothing, so the result holds only what was fitted.
        Dim Result As MeasurementF = Measurement.CloneBase
        Result.SetTristimulusArrays(X, Y, Z)
        Return Result
    End Function

    ''' <summary>
    ''' Zooms a measurement
    ''' </summary>
    ''' <param name="Measurement">Measurement to zoom</param>
    ''' <param name="TristimType">Fields to zoom</param>
    ''' <param name="InterpolationMethod">Interpolation method to use.</param>
    ''' <param name="Rect">Rectangle to zoom.</param>
    ''' <returns>A new measurement of the zoomed measurement.</returns>
    ''' <remarks></remarks>
    Public Shared Function Zoom(ByRef Measurement As MeasurementF, ByVal TristimType As SybeRioCS.TristimType, ByVal InterpolationMethod As InterpolationMethod, ByVal Rect As Rectangle) As MeasurementF
        ' An empty Rect means no zoom and gives an unzoomed copy rather than Nothing.
        If Rect = New Rectangle Then
            Return Measurement.Clone
        ElseIf Rect.Width = 0 Or Rect.Height = 0 Then
            Return Measurement.Clone
        End If

        ' the result
        Dim X As Single(,) = Nothing
        Dim Y As Single(,) = Nothing
        Dim Z As Single(,) = Nothing

        ' crop the measurement to the rect
        Dim MeasurementF As MeasurementF = Measurement.Clone
        ' Crop changes only the copy. The interpolators below read from the cropped copy, while
        ' NbrCols, NbrRows and Content are still taken from the uncropped Measurement.
        Call MeasurementF.Crop(Rect)

        ' Base on 1 pixel is 1 unit the number of col and row for a normal zoom
        ' this will be narrowed later on
        Dim NbrCols As Integer = 0 ' number of cols
        Dim NbrRows As Integer = 0 ' number of rows
        ' defines the ratio for the zoom
        Dim Ratio As Double = Rect.Width / Rect.Height
        ' The output keeps the source's full pixel count along the longer side of Rect and derives
        ' the other side from Rect's aspect. For example, with a 200x100 Rect on a 640-column
        ' source, Ratio is 2.0, so NbrCols is 640 and NbrRows is 320. A square Rect (Ratio 1.0)
        ' takes the else branch and keeps the source row count.
        If Ratio > 1.0 Then
            NbrCols = Measurement.NbrCols
            ' Math.Round rounds halves to even, so a result of 160.5 gives 160, not 161.
            NbrRows = Math.Round(NbrCols / Ratio)
        Else
            NbrRows = Measurement.NbrRows
            NbrCols = Math.Round(NbrRows * Ratio)
        End If

        ' The interpolators take the number of intervals rather than the number of points, hence
        ' the minus one. A 640x320 target is passed as 639x319.
        Dim NewSize As New Size(NbrCols - 1, NbrRows - 1)

        Select Case InterpolationMethod

            Case ImageProcess.InterpolationMethod.Linear
                Dim Interpol As New SybeRio.Interpolation.Linear
                ' Monochromatic content always produces Y, whatever TristimType asks for. X and Z
                ' are produced only for TriStimulus content.
                If TristimType = SybeRioCS.TristimType.Luminance Or TristimType = SybeRioCS.TristimType.All Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = Interpol.Interpolate(MeasurementF.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = SybeRioCS.TristimType.Chromaticity Or TristimType = SybeRioCS.TristimType.All Then
                        X = Interpol.Interpolate(MeasurementF.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = SybeRioCS.TristimType.ChromaticityZ Or TristimType = SybeRioCS.TristimType.All Then
                        Z = Interpol.Interpolate(MeasurementF.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If

            Case ImageProcess.InterpolationMethod.CubicSpline
                Dim Interpol As New SybeRio.Interpolation.CubicSpline
                If TristimType = SybeRioCS.TristimType.Luminance Or TristimType = SybeRioCS.TristimType.All Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = Interpol.Interpolate(MeasurementF.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = SybeRioCS.TristimType.Chromaticity Or TristimType = SybeRioCS.TristimType.All Then
                        X = Interpol.Interpolate(MeasurementF.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = SybeRioCS.TristimType.ChromaticityZ Or TristimType = SybeRioCS.TristimType.All Then
                        Z = Interpol.Interpolate(MeasurementF.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If

            Case ImageProcess.InterpolationMethod.Bezier
                Dim Interpol As New SybeRio.Interpolation.Bezier
                If TristimType = SybeRioCS.TristimType.Luminance Or TristimType = SybeRioCS.TristimType.All Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = Interpol.Interpolate(MeasurementF.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = SybeRioCS.TristimType.Chromaticity Or TristimType = SybeRioCS.TristimType.All Then
                        X = Interpol.Interpolate(MeasurementF.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = SybeRioCS.TristimType.ChromaticityZ Or TristimType = SybeRioCS.TristimType.All Then
                        Z = Interpol.Interpolate(MeasurementF.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If

        End Select

        ' Channels not selected by TristimType are set to Nothing here, so the zoomed result holds
        ' only the requested fields.
        Call MeasurementF.SetTristimulusArrays(X, Y, Z)

        Return MeasurementF
    End Function

    ''' <summary>
    ''' Zooms a measurement
    ''' </summary>
    ''' <param name="Measurement">Measurement to zoom</param>
    ''' <param name="TristimType">Fields to zoom</param>
    ''' <param name="InterpolationMethod">Interpolation method to use.</param>
    ''' <param name="Rect">Rectangle to zoom.</param>
    ''' <returns>A new measurement of the zoomed measurement.</returns>
    ''' <remarks></remarks>
    Public Shared Function Zoom(ByRef Measurement As Measurement, ByVal TristimType As SybeRioCS.TristimType, ByVal InterpolationMethod As InterpolationMethod, ByVal Rect As Rectangle) As Measurement
        ' An empty Rect means no zoom and gives an unzoomed copy rather than Nothing.
        If Rect = New Rectangle Then
            Return Measurement.Clone
        ElseIf Rect.Width = 0 Or Rect.Height = 0 Then
            Return Measurement.Clone
        End If

        ' the result
        Dim X As Short(,) = Nothing
        Dim Y As Short(,) = Nothing
        Dim Z As Short(,) = Nothing

        ' crop the measurement to the rect
        Dim Measurement2 As Measurement = Measurement.Clone
        ' Crop changes only the copy. The interpolators below read from the cropped copy, while
        ' NbrCols, NbrRows and Content are still taken from the uncropped Measurement.
        Call Measurement2.Crop(Rect)

        ' Base on 1 pixel is 1 unit the number of col and row for a normal zoom
        ' this will be narrowed later on
        Dim NbrCols As Integer = 0 ' number of cols
        Dim NbrRows As Integer = 0 ' number of rows
        ' defines the ratio for the zoom
        Dim Ratio As Double = Rect.Width / Rect.Height
        ' Same sizing rule as the MeasurementF overload. The longer side of Rect keeps the source
        ' pixel count, and the other side follows the aspect ratio, rounded half to even.
        If Ratio > 1.0 Then
            NbrCols = Measurement.NbrCols
            NbrRows = Math.Round(NbrCols / Ratio)
        Else
            NbrRows = Measurement.NbrRows
            NbrCols = Math.Round(NbrRows * Ratio)
        End If

        Dim NewSize As New Size(NbrCols - 1, NbrRows - 1)

        Select Case InterpolationMethod

            Case ImageProcess.InterpolationMethod.Linear
                Dim Interpol As New SybeRio.Interpolation.Linear
                If TristimType = SybeRioCS.TristimType.Luminance Or TristimType = SybeRioCS.TristimType.All Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = Interpol.Interpolate(Measurement2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = SybeRioCS.TristimType.Chromaticity Or TristimType = SybeRioCS.TristimType.All Then
                        X = Interpol.Interpolate(Measurement2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = SybeRioCS.TristimType.ChromaticityZ Or TristimType = SybeRioCS.TristimType.All Then
                        Z = Interpol.Interpolate(Measurement2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If

            Case ImageProcess.InterpolationMethod.CubicSpline
                Dim Interpol As New SybeRio.Interpolation.CubicSpline
                If TristimType = SybeRioCS.TristimType.Luminance Or TristimType = SybeRioCS.TristimType.All Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = Interpol.Interpolate(Measurement2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = SybeRioCS.TristimType.Chromaticity Or TristimType = SybeRioCS.TristimType.All Then
                        X = Interpol.Interpolate(Measurement2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = SybeRioCS.TristimType.ChromaticityZ Or TristimType = SybeRioCS.TristimType.All Then
                        Z = Interpol.Interpolate(Measurement2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If

            Case ImageProcess.InterpolationMethod.Bezier
                Dim Interpol As New SybeRio.Interpolation.Bezier
                If TristimType = SybeRioCS.TristimType.Luminance Or TristimType = SybeRioCS.TristimType.All Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = Interpol.Interpolate(Measurement2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = SybeRioCS.TristimType.Chromaticity Or TristimType = SybeRioCS.TristimType.All Then
                        X = Interpol.Interpolate(Measurement2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = SybeRioCS.TristimType.ChromaticityZ Or TristimType = SybeRioCS.TristimType.All Then
                        Z = Interpol.Interpolate(Measurement2.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If

        End Select

        ' This overload passes the source TrisScaleFactor along with the Short arrays. The
        ' MeasurementF overload sets its Single arrays without one.
        Call Measurement2.SetTristimulusArrays(X, Y, Z, Measurement.TrisScaleFactor)

        Return Measurement2
    End Function

    ''' <summary>
    ''' Interpolates a measurement.
    ''' </summary>
    ''' <param name="Measurement">Measurement to interpolate.</param>
    ''' <param name="TristimType">Fields to interpolate.</param>
    ''' <param name="NewSize">New image size.</param>
    ''' <param name="InterpolationMethod">Interpolation method to use.</param>
    ''' <returns>A new measurement of the Interpolated measurement.</returns>
    ''' <remarks></remarks>
    Public Shared Function Interpolate(ByRef Measurement As Measurement, ByVal TristimType As SybeRioCS.TristimType, ByVal NewSize As Size, ByVal InterpolationMethod As InterpolationMethod) As Measurement
        ' An all-zero size gives Nothing, and a 1x1 size gives an unchanged copy. Both are
        ' returned before the minus-one below could produce a zero or negative interval count.
        If NewSize = New Size Then
            Return Nothing
        ElseIf NewSize = New Size(1, 1) Then
            Return Measurement.Clone
        End If

        ' Size used by Inerple() is NewSize-1, because Size is the number 
        ' of points and not the delta, so 3x3 size represent 2x2 space, so
        ' its actual size is size 2x2, but the represent 3x3 points.

        NewSize = New Size(NewSize.Width - 1, NewSize.Height - 1)

        ' Compute scale factor.
        Dim ColScale As Single = (NewSize.Width + 1) / Measurement.NbrCols
        ' The scales compare the requested size with the source pixel count. For example, NewSize
        ' 1280 over 640 columns gives 1280 / 640 = 2.0.
        Dim RowScale As Single = (NewSize.Height + 1) / Measurement.NbrRows

        Dim X As Short(,) = Nothing
        Dim Y As Short(,) = Nothing
        Dim Z As Short(,) = Nothing

        Select Case InterpolationMethod

            Case ImageProcess.InterpolationMethod.Linear
                Dim Interpol As New SybeRio.Interpolation.Linear
                If TristimType = SybeRioCS.TristimType.Luminance Or TristimType = SybeRioCS.TristimType.All Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = Interpol.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = SybeRioCS.TristimType.Chromaticity Or TristimType = SybeRioCS.TristimType.All Then
                        X = Interpol.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = SybeRioCS.TristimType.ChromaticityZ Or TristimType = SybeRioCS.TristimType.All Then
                        Z = Interpol.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If

            Case ImageProcess.InterpolationMethod.CubicSpline
                Dim Interpol As New SybeRio.Interpolation.CubicSpline
                If TristimType = SybeRioCS.TristimType.Luminance Or TristimType = SybeRioCS.TristimType.All Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = Interpol.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = SybeRioCS.TristimType.Chromaticity Or TristimType = SybeRioCS.TristimType.All Then
                        X = Interpol.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = SybeRioCS.TristimType.ChromaticityZ Or TristimType = SybeRioCS.TristimType.All Then
                        Z = Interpol.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If

            Case ImageProcess.InterpolationMethod.Bezier
                Dim Interpol As New SybeRio.Interpolation.Bezier
                If TristimType = SybeRioCS.TristimType.Luminance Or TristimType = SybeRioCS.TristimType.All Or Measurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    Y = Interpol.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY), NewSize)
                End If
                If Measurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
                    If TristimType = SybeRioCS.TristimType.Chromaticity Or TristimType = SybeRioCS.TristimType.All Then
                        X = Interpol.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), NewSize)
                    End If
                    If TristimType = SybeRioCS.TristimType.ChromaticityZ Or TristimType = SybeRioCS.TristimType.All Then
                        Z = Interpol.Interpolate(Measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), NewSize)
                    End If
                End If

        End Select

        ' The result is built from CloneBase of the source, so the interpolated arrays replace all
        ' three channels. Unrequested channels become Nothing.
        Dim Result As Measurement = Measurement.CloneBase
        ' The centre is moved into the new pixel grid and the per-pixel scale is divided by the
        ' same factor. With ColScale 2.0, CenterCol 320 becomes 640 and ScaleFactorCol halves, so
        ' positions map to the same physical point.
        Result.CenterCol *= ColScale
        Result.CenterRow *= RowScale
        Result.ScaleFactorCol /= ColScale
        Result.ScaleFactorRow /= RowScale
        Result.SetTristimulusArrays(X, Y, Z, Measurement.TrisScaleFactor)
        Return Result
    End Function

End Class
