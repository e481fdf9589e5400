' Runs a calibration dialog that shows live camera frames with the current color shift correction
' applied, lets the user find exposure and refresh color, and saves a correction when the dialog
' closes. The work goes to one ColorShiftCorrection object, which holds the live video, the
' captured and corrected frames and the saved ID. The form passes that object the MeasurementSetup
' given to the constructor and draws the images it returns. The constructor starts
' UpdateBitmapTimer and Load starts live video; each tick then draws the latest corrected frames
' until the object reports a running correction. Closing stops the timer and, if at least three
' captured frames exist, measures them and writes the result, whose ID NewCalibrationID exposes.
Imports TelriLor.PMEngine30.PMEngine
Imports TelriLor.ImageViewerControl.ImageViewer
Imports TelriLor.DirectShow
Imports SybeRio
Imports System.Threading.Thread
Imports SybeRioCS
Imports PMEngine30.PMEngine
Imports PMEngine30.TelriLor.Spectrometer30
Imports System.ComponentModel
Imports TelriLor.MeasurementOptions


Namespace Calibration
Friend Class ColorShiftCorrectionForm

    Public Sub New(ByVal MeasurementSetup As MeasurementSetup)
        InitializeComponent()

        'camera commands to light box need to be ignored so that dialog does not open up
        GlobalSettings.LightBoxCommands.Clear()

        mMeasurementSetup = MeasurementSetup

        RiBitmapCtl1.LowPercent = 0
        RiBitmapCtl1.HighPercent = 1

        FlowLayoutPanel1.Controls.Remove(FocusModeButton)
        FlowLayoutPanel1.Controls.Remove(Button3)

        Dim FourColumnRowStyle As New RowStyle
        FourColumnRowStyle.Height = 100 / 3
        FourColumnRowStyle.SizeType = SizeType.Percent


        Me.Controls.Add(FlowLayoutPanel1)

        ' The timer starts before Load starts live video. Early ticks find
        ' ColorCapturedImagesRiImages still Nothing and return without drawing.
        UpdateBitmapTimer.Start()
    End Sub

    Private mMeasurementSetup As MeasurementSetup
    Private mImagesHavebeenCaptured As Boolean
    Private ImagesforDisplay() As RiImage
    Private CapturedImagesF() As RiImageF
    Private NewColorMatrix(,) As Single
    Private mDefectArray As New List(Of Defect)
    Private stillloading As Boolean
    ''' <summary>
    ''' Index into the images built by DisplayUnAnalyzedMeasurement. It must stay below
    ''' ImageList.Count or the lookup there goes out of range.
    ''' </summary>
    Private mSelectedRefImage As Integer

    'this is used to control access between video threads and adjust exposure thread
    Private ColorShiftCorrectionObj As New ColorShiftCorrection

    Private Sub AdjustExposureButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AdjustExposureButton.Click
        ColorShiftCorrectionObj.FindExposure(mMeasurementSetup)
    End Sub


    Private Sub RefreshColorButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshColorButton.Click
        ColorShiftCorrectionObj.RefreshColor(mMeasurementSetup)
    End Sub


#Region "Display Measurements"

    ''' <summary>
    ''' Builds one RiImage per ImageList entry and shows the entry at mSelectedRefImage, which no
    ''' shown code assigns, so it stays 0 and the first image is shown. Before the setup is given
    ''' (the designer checks ImageCheckBox1 during InitializeComponent) or while ImageList is empty
    ''' there is nothing to show.
    ''' </summary>
    Private Sub DisplayUnAnalyzedMeasurement()
        'Displays one of the images from the camera if analysis did not take place
        If mMeasurementSetup Is Nothing OrElse mMeasurementSetup.ImageList.Count = 0 Then Exit Sub

        Dim GrayScale As Integer
        ' ColorImage gets 1 when ColorCheckBox is checked and 0 otherwise, the same for every
        ' image in the list.
        If ColorCheckBox.Checked Then
            GrayScale = 1
        Else : GrayScale = 0
        End If

        Dim DisplayImages(mMeasurementSetup.ImageList.Count - 1) As RiImage

        Dim Currimage As RiImageF
        Dim i As Integer
        For i = 0 To mMeasurementSetup.ImageList.Count - 1

            Currimage = CameraImageToRiImageF(mMeasurementSetup.ImageList(i))
            DisplayImages(i) = RiImageFToVBRiImage(Currimage, False)

            DisplayImages(i).ColorImage = GrayScale
            DisplayImages(i).Description = " "

            ' Select Case True takes the first case whose test is True. Only gray images get a
            ' label: Ref= for the first entry and Meas= for the rest. A color type matching no
            ' case keeps its default color option and the blank description.
            Select Case True


                Case mMeasurementSetup.ImageList(i).ColorType = PMEngineDLL.eColorType.cmGRAY
                    DisplayImages(i).DefaultColorOption = Radiant.eColorOption.Gray
                    If i = 0 Then
                        DisplayImages(i).Description = "Ref=" & mMeasurementSetup.ImageList(i).Name
                    Else
                        DisplayImages(i).Description = "Meas=" & mMeasurementSetup.ImageList(i).Name
                    End If

                    Currimage = CameraImageToRiImageF(mMeasurementSetup.ImageList(i), 1)

                Case mMeasurementSetup.ImageList(i).ColorType = PMEngineDLL.eColorType.cmRED
                    DisplayImages(i).DefaultColorOption = Radiant.eColorOption.Red
                    Currimage = CameraImageToRiImageF(mMeasurementSetup.ImageList(i), 2)

                Case mMeasurementSetup.ImageList(i).ColorType = PMEngineDLL.eColorType.cmGREEN
                    DisplayImages(i).DefaultColorOption = Radiant.eColorOption.Green
                    Currimage = CameraImageToRiImageF(mMeasurementSetup.ImageList(i), 4)

                Case mMeasurementSetup.ImageList(i).ColorType = PMEngineDLL.eColorType.cmBLUE
                    DisplayImages(i).DefaultColorOption = Radiant.eColorOption.Blue
                    Currimage = CameraImageToRiImageF(mMeasurementSetup.ImageList(i), 4)

            End Select
        Next

        Me.RiBitmapCtl1.DoImage(DisplayImages(mSelectedRefImage))

    End Sub

    ''' <summary>
    ''' Shows the first two originally captured frames, so OriginalCapturedImagesF must hold entries
    ''' 0 and 1, and ImageList must have at least two images to size the array.
    ''' </summary>
    Private Sub DisplayMeasurement()
        Dim i As Integer = 0
        Dim DisplayImages(mMeasurementSetup.ImageList.Count - 1) As RiImage

        DisplayImages(0) = RiImageFToVBRiImage(ColorShiftCorrectionObj.OriginalCapturedImagesF(0), 0)
        DisplayImages(1) = RiImageFToVBRiImage(ColorShiftCorrectionObj.OriginalCapturedImagesF(1), 0)

        RiBitmapCtl1.RiDisplay(DisplayImages)

    End Sub

    Public Sub GetNewImages()

        ' The flag is set before drawing, so it is True even when the setup holds no images and
        ' nothing is drawn.
        mImagesHavebeenCaptured = True
        DisplayUnAnalyzedMeasurement()
    End Sub

    Private Sub SetupMeasurementSetup()
        ' After this, DisplayUnAnalyzedMeasurement exits early and each timer tick builds a
        ' zero-length array for UpdateVideoDisplay.
        mMeasurementSetup.ImageList.Clear()
    End Sub


#End Region

    ''' <summary>
    ''' Stops refreshes so no tick runs against the closed form's controls, and saves the
    ''' correction.
    ''' </summary>
    Private Sub ColorShiftCorrectionForm_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed


        UpdateBitmapTimer.Stop()

        ' Leaving the form saves the correction measured on the frames last taken.
        Dim frames() As RiImageF = ColorShiftCorrectionObj.OriginalCapturedImagesF
        ' Example: frames {a, Nothing, b, c} have three non-null entries, so the correction is
        ' saved. With {a, Nothing, b} nothing is written.
        If frames IsNot Nothing AndAlso frames.Count(Function(frame) frame IsNot Nothing) >= 3 Then
            ColorShiftCorrectionObj.Description = DescriptionTextBox.Text
            ' Description is set and MeasureDots runs on the frames before WritetoDatabase is
            ' called.
            ColorShiftCorrectionObj.MeasureDots(frames)
            ColorShiftCorrectionObj.WritetoDatabase()
        End If

    End Sub


    Private Sub FilterDistortionForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        SetupFilters()

        ' Live video starts here, after the constructor has already started the timer.
        ' UpdateMSetup then passes the same setup to UpdateLiveVideo.
        ColorShiftCorrectionObj.StartLiveVideo(mMeasurementSetup)
        UpdateMSetup()


    End Sub


    Private Sub SetupFilters()

    End Sub


    Private Sub SetExposureTimestoMSetup()

        Dim GainNum As Integer


        GainNum = 0

    End Sub

    ''' <summary>
    ''' The getter returns the list instance itself, so a caller that changes it changes
    ''' mDefectArray directly. The setter replaces the list.
    ''' </summary>
    Private Property DefectArray As System.Collections.Generic.List(Of SybeRioCS.Defect)
        Get
            Return mDefectArray
        End Get
        Set(value As System.Collections.Generic.List(Of SybeRioCS.Defect))
            mDefectArray = value
        End Set
    End Property

    ''' <summary>
    ''' One ROI per defect in the bitmap control: the defect's bounding box.
    ''' </summary>
    Private ReadOnly Property BitmapROIArray As RegionOfInterest()
        Get
            ' With an empty DefectList the upper bound is -1, which gives a zero-length array and
            ' skips the loop.
            Dim ROIarray(RiBitmapCtl1.DefectList.Count - 1) As RegionOfInterest
            Dim i As Integer = 0

            For i = 0 To ROIarray.Length - 1
                ROIarray(i) = New ROIRectangle(RiBitmapCtl1.DefectList(i).BoundingBox)
            Next

            Return ROIarray

        End Get
    End Property

    Private Sub DisplayCorrectedMeasurement()
        Dim i As Integer = 0

        Dim DisplayImages(mMeasurementSetup.CalImageList.Count - 1) As RiImage

        ' Nothing is drawn until corrected frames exist. After that, entries 0 and 1 must both be
        ' present.
        If ColorShiftCorrectionObj.CorrectedCapturedImagesF Is Nothing Then
            Exit Sub
        End If

        DisplayImages(0) = RiImageFToVBRiImage(ColorShiftCorrectionObj.CorrectedCapturedImagesF(0).Clone, 0)

        DisplayImages(1) = RiImageFToVBRiImage(ColorShiftCorrectionObj.CorrectedCapturedImagesF(1).Clone, 0)

        ' When checked, this shows the object's single DisplayedCorrectedImage. When unchecked, it
        ' shows the first two corrected frames.
        If RadioButton1.Checked = True Then
            RiBitmapCtl1.RiDisplay(ColorShiftCorrectionObj.DisplayedCorrectedImage)
        Else : RiBitmapCtl1.RiDisplay(DisplayImages)
        End If
        RiBitmapCtl1.UpdateBitmap()

    End Sub




    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        ' The reset runs first, and then the original frames are drawn. DisplayMeasurement reads
        ' OriginalCapturedImagesF, so it still needs two frames there after the reset.
        ColorShiftCorrectionObj.ResetColorShiftCorrection()
        DisplayMeasurement()

    End Sub

    Private Sub UpdateBitmapTimer_Tick(sender As System.Object, e As System.EventArgs) Handles UpdateBitmapTimer.Tick

        ' Once a correction is running, the timer stops itself. No shown code starts it again, so
        ' the live view stays on its last frame from then on.
        If ColorShiftCorrectionObj.runningcorrection = True Then
            UpdateBitmapTimer.Stop()
            Exit Sub
        End If


        If ColorShiftCorrectionObj.ColorCapturedImagesRiImages Is Nothing Then
            Exit Sub
        End If


        If ColorShiftCorrectionObj.ColorCapturedImagesRiImages(0) Is Nothing Then
            Exit Sub
        End If

        ' One slot per setup image, filled by UpdateVideoDisplay. For example, three images give
        ' bounds 0 To 2.
        Dim DisplayImages(0 To mMeasurementSetup.ImageList.Count - 1) As RiImage

        'applies current color correction
        ColorShiftCorrectionObj.UpdateVideoDisplay(DisplayImages, mMeasurementSetup)


        RiBitmapCtl1.RiDisplay(DisplayImages)
        RiBitmapCtl1.UpdateBitmap()


    End Sub

    Private Function CapturethisFilter(ByVal FilterNbr As Integer) As Boolean

        Return True

    End Function


    Private Sub CaptureFilter1CheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub UpdateMSetup()

        ColorShiftCorrectionObj.UpdateLiveVideo(mMeasurementSetup)


    End Sub

    Private Sub Level1NumericUpDown_ValueChanged(sender As System.Object, e As System.EventArgs)
        SetExposureTimestoMSetup()
    End Sub


    Private Sub ImageCheckBox1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ImageCheckBox1.CheckedChanged

        DisplayUnAnalyzedMeasurement()


    End Sub

    Private Sub DisplayUnanalyzedButton_Click(sender As System.Object, e As System.EventArgs) Handles DisplayUnanalyzedButton.Click

        DisplayUnAnalyzedMeasurement()

    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both check and uncheck, so switching the option either way redraws
    ''' the corrected view.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(sender As Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged


        DisplayCorrectedMeasurement()


    End Sub


    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click

        ' Unlike AdjustExposureButton, this also calls UpdateMSetup afterwards, so the live video
        ' picks up the setup after exposure is found.
        ColorShiftCorrectionObj.FindExposure(mMeasurementSetup)

        UpdateMSetup()

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs)

        ColorShiftCorrectionObj.AnalyzeVideoFrameRGB(mMeasurementSetup, 15)


    End Sub

    ''' <summary>
    ''' The ID of the correction saved when the form closed, or 0.
    ''' </summary>
    Public ReadOnly Property NewCalibrationID As Integer
        Get
            Return ColorShiftCorrectionObj.ID
        End Get
    End Property

    Private Sub FocusModeButton_Click(sender As System.Object, e As System.EventArgs)


    End Sub


    Private Sub RedisplayAnalyzedButton_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub EnhanceColorTrackBar_Scroll(sender As System.Object, e As System.EventArgs)

        ' The sensitivity is stored before redrawing, so the corrected view reflects the new
        ' trackbar value at once.
        ColorShiftCorrectionObj.EnhancedColorSensitivity = EnhanceColorTrackBar.Value

        DisplayCorrectedMeasurement()

    End Sub

    Private Sub GroupBox3_Enter(sender As System.Object, e As System.EventArgs) Handles GroupBox3.Enter

    End Sub
End Class

End Namespace
