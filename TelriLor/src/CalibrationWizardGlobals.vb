''' <summary>
''' State the calibration wizard's steps share: the wizard dialog and the camera family picked.
''' </summary>
Module cwGlobal

    ''' <summary>
    ''' The wizard dialog the steps are shown in.
    ''' </summary>
    Friend MainDialog As CalibrationWizardDialog

    ''' <summary>
    ''' The camera family picked for the calibration.
    ''' </summary>
    Friend g_SelectedCameraFamily As Integer

End Module

''' <summary>
''' The user's choices the calibration wizard remembers between steps.
''' </summary>
Module cwUserSettings

    ''' <summary>
    ''' Whether the wizard waits for the user between the exposures of two ND filters.
    ''' </summary>
    Friend PauseBetweenNDs As Boolean = True

End Module

''' <summary>
''' The window the calibration wizard's steps are shown in, one at a time (Next moves on once a
''' step's data is valid): setting up the equipment, recording the calibration images, and
''' finishing, which makes the flat field calibration of the images. Its yes/no box takes the
''' focus from a step's check boxes so they are only changed on purpose.
''' </summary>
Friend Class CalibrationWizardDialog
    Inherits Form

    Friend ReadOnly txtYesNo As New TextBox With {.ReadOnly = True, .Dock = DockStyle.Bottom}
    Private WithEvents mNext As New Button With {.Text = "Next >", .Dock = DockStyle.Bottom, .Name = "NextButton"}
    Private WithEvents mSetupEquipment As New cwSetupEquipment With {.Dock = DockStyle.Fill}
    Private WithEvents mRecord As New cwRecordCalibrationImage With {.Dock = DockStyle.Fill}
    Private WithEvents mFinish As New cwPushButton With {.Dock = DockStyle.Fill}
    Private ReadOnly mSetup As MeasurementSetup
    Private mImages As List(Of SybeRio.RiImageF)
    Private mStep As Integer

    ''' <summary>
    ''' The calibration made, Nothing until the wizard is finished.
    ''' </summary>
    Friend Property Calibration As CalibrationWizardClass

    Public Sub New(ByVal MeasurementSetup As MeasurementSetup)
        mSetup = MeasurementSetup
        Text = My.Resources.CalibrationWizardTitle
        ClientSize = New Size(760, 560)
        mRecord.StepRichTextBox.Text = "Point the camera at the uniform calibration source and record its images."
        mFinish.StepRichTextBox.Text = "Make the flat field calibration of the images recorded."
        mFinish.PushButtonText = "Finish"
        GetStepFieldImage(CalibrationStepType.SetupEquipment, "Step", mSetupEquipment.StepRichTextBox, mSetupEquipment.StepPictureBox)
        GetStepFieldImage(CalibrationStepType.RecordCalImage, "Step", mRecord.StepRichTextBox, mRecord.StepPictureBox)
        GetStepFieldImage(CalibrationStepType.Finish, "Step", mFinish.StepRichTextBox, mFinish.StepPictureBox)
        For Each stepControl As Control In {mFinish, mRecord, mSetupEquipment}
            stepControl.Visible = False
            Controls.Add(stepControl)
        Next
        Controls.Add(mNext)
        Controls.Add(txtYesNo)
        ShowStep(0)
    End Sub

    Private Function Steps() As Control()
        Return New Control() {mSetupEquipment, mRecord, mFinish}
    End Function

    Private Sub ShowStep(ByVal StepIndex As Integer)
        mStep = StepIndex
        For i As Integer = 0 To Steps.Length - 1
            Steps(i).Visible = (i = StepIndex)
        Next
        mNext.Enabled = StepIndex < Steps.Length - 1
    End Sub

    Private Sub mNext_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mNext.Click
        Dim valid As Boolean = If(mStep = 0, mSetupEquipment.IsDataValid, mRecord.IsDataValid AndAlso mImages IsNot Nothing)
        If valid Then ShowStep(mStep + 1)
    End Sub

    Private Sub mRecord_RecordCalibrationImage() Handles mRecord.RecordCalibrationImage
        mImages = CreateCalibrationImages(mSetup, mRecord.PauseBetweenNDs AndAlso mRecord.PauseCheckBox.Checked)
        If mImages.Count > 0 Then mRecord.AdjustmentImage = CreateMeasurementFromImageList(mImages(0).FilterPosition, mImages(0).FilterPositionND, mImages, mSetup)
    End Sub

    ''' <summary>
    ''' Makes the flat field calibration of the images, with the setup's binning and distance.
    ''' </summary>
    Private Sub mFinish_ButtonPressed() Handles mFinish.ButtonPressed
        Calibration = New CalibrationWizardClass With {.CalibrationDesc = "Flat field " & Format(Now, "yyyy.MM.dd.HH.mm.ss"),
                                                      .HorzBinLevel = Math.Max(1, mSetup.BinningX), .VertBinLevel = Math.Max(1, mSetup.BinningY),
                                                      .DUTDistance = mSetup.DUTDistance, .DistanceUnit = mSetup.DistanceUnit,
                                                      .CameraID = CameraInformationCls.GetInstance.CameraID, .NbrAveraged = Math.Max(1, mSetup.NbrFramesToAverage),
                                                      .LensDistortionID = mSetup.LensDistortionID, .CalibrationNotes = ""}
        Calibration.LoadCalibrationList(mImages)
        DialogResult = DialogResult.OK
    End Sub

End Class

''' <summary>
''' How a wizard step checks the text typed into one of its fields; the steps pass it on with the
''' text when they report an entry.
''' </summary>
Public Class EntryFieldValidator
End Class
