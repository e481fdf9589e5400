Friend Class cwRecordCalibrationImage

    Private mButtonPressed As Boolean
    Public Event RecordCalibrationImage()
    Public Event EntryField(ByVal Text As String, ByVal FieldValidator As EntryFieldValidator, ByVal Success As Boolean)
    Public Event UpdateData(ByVal NewData As Boolean)

    Private mAdjustmentImage As SybeRio.Measurement

    Public Sub GetData()
        ResizeMe()
    End Sub


    Private Sub butRecordImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles butRecordImage.Click
        RaiseEvent RecordCalibrationImage() 'Pass it up--this will read the image, place it in the AdjustmentImage property.
        ' RaiseEvent runs the handlers synchronously, so a handler must assign AdjustmentImage
        ' before returning; if none does, AdjustmentImage is Nothing here.
        RiBitmapCtl1.Measurement = AdjustmentImage
    End Sub

    Public Property AdjustmentImage() As SybeRio.Measurement
        Get
            AdjustmentImage = mAdjustmentImage
        End Get
        Set(ByVal Value As SybeRio.Measurement)
            mAdjustmentImage = Value
        End Set
    End Property

    Public ReadOnly Property PauseBetweenNDs() As Boolean
        Get
            'RI cameras take two self triggered exposures (unless the tone curve is disabled) and
            'therefore don't need to be paused between NDs.
            Return (CameraFactory.Instance(cwGlobal.g_SelectedCameraFamily, Equipment.Camera).Family.Manufacturer = CameraHardwareManufacturer.RadiantImaging) OrElse Not cwUserSettings.PauseBetweenNDs
        End Get
    End Property

    Public Function IsDataValid() As Boolean
        Return True
    End Function

    Private Sub cwRecordCalibrationImage_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        butRecordImage.Text = "Record image"
        PauseCheckBox.Text = "Pause between ND filters"
        PauseCheckBox.Checked = cwUserSettings.PauseBetweenNDs
        Panel1.Visible = True
    End Sub

    Private Sub cwRecordCalibrationImage_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Resize
        ResizeMe()
    End Sub

    Private Sub cwRecordCalibrationImage_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.VisibleChanged
        ' Runs on both show and hide, so the check box state reaches cwUserSettings when the step
        ' is left. Each showing first loads the check box from cwUserSettings.
        If Visible Then PauseCheckBox.Checked = cwUserSettings.PauseBetweenNDs
        cwUserSettings.PauseBetweenNDs = PauseCheckBox.Checked
        ResizeMe()
    End Sub

    ''' <summary>
    ''' Same bottom-pinned layout as cwPushButton, with Panel1 (record button and preview) in place
    ''' of the button. Panel1 is positioned even while it is hidden.
    ''' </summary>
    Private Sub ResizeMe()

        Panel1.Left = StepRichTextBox.Left
        Panel1.Top = Panel1.Parent.Height - Panel1.Height - Panel1.Left - 1
        Panel1.Width = Panel1.Parent.Width - (2 * Panel1.Left)
        StepRichTextBox.Height = Panel1.Top - (2 * Panel1.Left) - 15

        SplitContainer1.SplitterDistance = StepPictureBox.Height + 1

    End Sub

End Class
