Imports SybeRio
Imports PMEngine30.PMEngine

Namespace Calibration

    ''' <summary>
    ''' The live images the color shift correction works on: frames of the setup's filters taken
    ''' with the default camera, kept as taken and, while a correction runs, as corrected.
    ''' </summary>
    Partial Class ColorShiftCorrection

        ''' <summary>
        ''' The frames of the last capture, by filter.
        ''' </summary>
        Public ReadOnly Property OriginalCapturedImagesF As RiImageF()

        ''' <summary>
        ''' The frames with the color shift corrected (Nothing until a correction has run).
        ''' </summary>
        Public ReadOnly Property CorrectedCapturedImagesF As RiImageF()

        ''' <summary>
        ''' The frames of the last capture as RiImages, in capture order (Nothing when none was taken).
        ''' </summary>
        Public ReadOnly Property ColorCapturedImagesRiImages As RiImage()

        ''' <summary>
        ''' The corrected frames as RiImages, in capture order.
        ''' </summary>
        Public ReadOnly Property DisplayedCorrectedImage As RiImage()

        ''' <summary>
        ''' True while the correction runs on the frames.
        ''' </summary>
        Public ReadOnly Property runningcorrection As Boolean

        ''' <summary>
        ''' How strongly color differences are shown (the form's slider value).
        ''' </summary>
        Public Property EnhancedColorSensitivity As Integer

        ''' <summary>
        ''' Sets exposures that bring each filter's brightest pixel near saturation.
        ''' </summary>
        Public Sub FindExposure(ByVal MeasurementSetup As MeasurementSetup)
            MeasurementSetup.SetOptimumExposureSettings(True)
        End Sub

        ''' <summary>
        ''' Takes a new frame of each filter.
        ''' </summary>
        Public Sub RefreshColor(ByVal MeasurementSetup As MeasurementSetup)
            UpdateLiveVideo(MeasurementSetup)
        End Sub

        ''' <summary>
        ''' Starts from no correction and takes the first frames.
        ''' </summary>
        Public Sub StartLiveVideo(ByVal MeasurementSetup As MeasurementSetup)
            ResetColorShiftCorrection()
            UpdateLiveVideo(MeasurementSetup)
        End Sub

        ''' <summary>
        ''' Takes a frame through each filter of the setup (as a calibration takes its images); the
        ''' setup's image list then holds them, named after their filters.
        ''' </summary>
        Public Sub UpdateLiveVideo(ByVal MeasurementSetup As MeasurementSetup)
            Dim saturated() As Boolean = Nothing
            Dim capture As MeasurementSetup = MeasurementSetup.CalibrationCaptureSetup
            _OriginalCapturedImagesF = capture.CaptureImages(capture.Filters, 0, saturated)
            MeasurementSetup.ImageList.Clear()
            Dim captured As New List(Of RiImage)
            For i As Integer = 0 To _OriginalCapturedImagesF.Length - 1
                If _OriginalCapturedImagesF(i) Is Nothing Then Continue For
                Dim name As String = MelbeviaImaging.Camera.CameraBase.ColorFilterNames(Math.Min(i, MelbeviaImaging.Camera.CameraBase.ColorFilterNames.Length - 1))
                MeasurementSetup.ImageList.Add(New LiveImage With {.Name = name, .ColorType = ColorTypeOf(name), .Image = _OriginalCapturedImagesF(i)})
                captured.Add(New RiImage(_OriginalCapturedImagesF(i)))
            Next
            _ColorCapturedImagesRiImages = If(captured.Count = 0, Nothing, captured.ToArray)
        End Sub

        Private Shared Function ColorTypeOf(ByVal FilterName As String) As PMEngineDLL.eColorType
            Select Case FilterName
                Case "Red"
                    Return PMEngineDLL.eColorType.cmRED
                Case "Green"
                    Return PMEngineDLL.eColorType.cmGREEN
                Case "Blue", "XB"
                    Return PMEngineDLL.eColorType.cmBLUE
                Case Else
                    Return PMEngineDLL.eColorType.cmGRAY
            End Select
        End Function

        ''' <summary>
        ''' Fills Images with the frames to show: the corrected ones while a correction runs,
        ''' otherwise those taken.
        ''' </summary>
        Public Sub UpdateVideoDisplay(ByVal Images() As RiImage, ByVal MeasurementSetup As MeasurementSetup)
            Dim shown() As RiImage = If(_runningcorrection AndAlso _DisplayedCorrectedImage IsNot Nothing, _DisplayedCorrectedImage, _ColorCapturedImagesRiImages)
            If shown Is Nothing Then Return
            Array.Copy(shown, Images, Math.Min(shown.Length, Images.Length))
        End Sub

        ''' <summary>
        ''' Runs the color shift correction on the frames of the last capture (Frames names how many
        ''' frames the correction is meant to cover; one capture is corrected).
        ''' </summary>
        Public Sub AnalyzeVideoFrameRGB(ByVal MeasurementSetup As MeasurementSetup, ByVal Frames As Integer)
            If _OriginalCapturedImagesF Is Nothing Then UpdateLiveVideo(MeasurementSetup)
            _runningcorrection = True
            Dim corrected(_OriginalCapturedImagesF.Length - 1) As RiImageF
            Dim shown As New List(Of RiImage)
            For i As Integer = 0 To corrected.Length - 1
                If _OriginalCapturedImagesF(i) Is Nothing Then Continue For
                corrected(i) = _OriginalCapturedImagesF(i).Clone
                CorrectColorShift(corrected(i), MeasurementSetup)
                shown.Add(New RiImage(corrected(i)))
            Next
            _CorrectedCapturedImagesF = corrected
            _DisplayedCorrectedImage = shown.ToArray
        End Sub

        ''' <summary>
        ''' Drops the correction: the frames are shown as taken again.
        ''' </summary>
        Public Sub ResetColorShiftCorrection()
            _runningcorrection = False
            _CorrectedCapturedImagesF = Nothing
            _DisplayedCorrectedImage = Nothing
        End Sub

    End Class

End Namespace
