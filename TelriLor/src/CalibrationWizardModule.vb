Imports RadiantCamera
Imports SybeRio

Module CalibrationWizardModule
    Friend CalibrationWizardObj As CalibrationWizardClass

    ''' <summary>
    ''' Both adapters are created once, when the module is first used, and are shared by all
    ''' callers.
    ''' </summary>
    Private StepFieldImageTableAdapter As RiCalibrationDataSetTableAdapters.StepFieldImageTableAdapter = New RiCalibrationDataSetTableAdapters.StepFieldImageTableAdapter
    Private StepFieldTableAdapter As RiCalibrationDataSetTableAdapters.StepFieldTableAdapter = New RiCalibrationDataSetTableAdapters.StepFieldTableAdapter
    Private StepFieldImageDataTable As RiCalibrationDataSet.StepFieldImageDataTable
    Private StepFieldDataTable As RiCalibrationDataSet.StepFieldDataTable

    ''' <summary>
    ''' A module constructor runs once, before first access to any module member. Until filled, both
    ''' step field tables exist but are empty.
    ''' </summary>
    Sub New()
        StepFieldImageDataTable = New RiCalibrationDataSet.StepFieldImageDataTable
        StepFieldDataTable = New RiCalibrationDataSet.StepFieldDataTable
    End Sub

    '#######################################################################
    '
    '  Name:         CreateCalibrationImages()
    '
    '  Inputs:       MeasurementSetup - class containing measurement
    '  Outputs:      Calibration Image List - list of measurement containing calibration images 
    '
    '#######################################################################
    Friend Function CreateCalibrationImages(ByVal PMMeasurementSetup As MeasurementSetup, ByVal PauseBetweenNDs As Boolean) As List(Of RiImageF)
        ' Each filter the setup takes (the camera's green, red and blue filters when it takes none)
        ' is exposed with its ND filter so its brightest pixel reaches 90% of saturation; the images
        ' come in ND filter order, and with PauseBetweenNDs the user is asked to put in each new ND.
        Dim filters() As Boolean = PMMeasurementSetup.Filters
        For filter As Integer = PMMeasurementSetup.NumFilters To filters.Length - 1
            filters(filter) = False
        Next
        If Not filters.Contains(True) Then
            Dim camera As CameraInformationCls = CameraInformationCls.GetInstance
            For Each position As Integer In {camera.GreenFilterPosition, camera.RedFilterPosition, camera.BlueFilterPosition}
                If position >= 0 AndAlso position < filters.Length Then filters(position) = True
            Next
        End If
        Dim images As New List(Of RiImageF)
        Dim lastND As Integer = -1
        For Each filter As Integer In Enumerable.Range(0, filters.Length).Where(Function(i) filters(i)).OrderBy(Function(i) PMMeasurementSetup.NDFilterPosition(i))
            Dim one As MeasurementSetup = PMMeasurementSetup.Clone
            one.NumFilters = filter + 1
            one.CaptureFilter(filter) = True
            one.NDFilterPosition(filter) = PMMeasurementSetup.NDFilterPosition(filter)
            If PauseBetweenNDs AndAlso lastND <> -1 AndAlso one.NDFilterPosition(filter) <> lastND Then
                MessageBox.Show("Put in ND filter " & CStr(one.NDFilterPosition(filter)) & ", then press OK.", My.Resources.CalibrationWizardTitle)
            End If
            lastND = one.NDFilterPosition(filter)
            one.SetOptimumExposureSettings(False)
            Dim only(filters.Length - 1) As Boolean
            only(filter) = True
            Dim saturated() As Boolean = Nothing
            Dim frames As Integer = Math.Max(1, PMMeasurementSetup.NbrFramesToAverage)
            Dim image As RiImageF = one.CaptureImages(only, filter, saturated)(filter)
            For frame As Integer = 2 To frames
                image = image + one.CaptureImages(only, filter, saturated)(filter)
            Next
            If frames > 1 Then image = image * (1.0F / frames)
            image.FilterPosition = CShort(filter + 1)
            image.FilterPositionND = CShort(one.NDFilterPosition(filter))
            image.Exposure = one.Exposure(filter)
            images.Add(image)
        Next
        Return images
    End Function

    '#######################################################################
    '
    '  Name:         CreateNoSourceCalibrationImages()
    '
    '  Inputs:       MeasurementSetup - class containing measurement
    '                CameraDistance   - camera distance to measure
    '  Outputs:      Calibration Image List - list of measurement containing calibration images 
    '
    '#######################################################################
    Public Function CreateNoSourceCalibrationImages(ByVal PMMeasurementSetup As MeasurementSetup, ByVal CameraDistance As Single) As List(Of RiImageF)
        ' Without a calibration source the device itself lights the camera at CameraDistance; its
        ' images are taken the same way, without pausing between ND filters.
        Return CreateCalibrationImages(PMMeasurementSetup, False)
    End Function
    '#######################################################################
    '
    '  Name:         CreateMeasurementFromImageList()
    '
    '  Inputs:       FilterPosition   - the filter position
    '                FilterPositionND - the ND filter position
    '                CalibrationList  - list of calibration images to insert into the measurement
    '                mMeasurementSetup - class containing measurement
    '  Outputs:      PhotometricMeasurement
    '
    '#######################################################################
    Public Function CreateMeasurementFromImageList(ByVal FilterPosition As Integer, ByVal FilterPositionND As Integer, ByRef CalibrationList As List(Of RiImageF), ByVal mMeasurementSetup As MeasurementSetup) As Measurement
        Dim image As RiImageF = CalibrationList.FirstOrDefault(Function(taken) taken.FilterPosition = FilterPosition AndAlso taken.FilterPositionND = FilterPositionND)
        If image Is Nothing Then Return Nothing
        Dim images(6) As RiImageF
        images(Math.Max(1, Math.Min(6, FilterPosition))) = image
        Dim result As New Measurement
        result.CreateMeasurement(images, New ColorMatrix().Matrix)
        Return result
    End Function

    ''' <summary>
    ''' This overload has no PictureBox argument. Neither overload changes tb or pb.
    ''' </summary>
    Friend Sub GetStepFieldImage(ByVal StepID As CalibrationStepType, ByVal StepFieldName As String, ByVal tb As RichTextBox)
        Dim record As RiCalibrationDataSet.StepFieldRow = GetCalibrationHelpRecord(StepID, StepFieldName)
        If record IsNot Nothing AndAlso Not IsDBNull(record("HelpText")) Then tb.Text = CStr(record("HelpText"))
    End Sub
    '================================================================================================
    '   Name:       GetStepFieldImage()
    '   Inputs:     StepID -        Primary key
    '               StepFieldName - Primary key
    '   Assumes:    None
    '   Returns:    None
    '   Calls:      None
    '================================================================================================
    Friend Sub GetStepFieldImage(ByVal StepID As CalibrationStepType, ByVal StepFieldName As String, ByVal tb As RichTextBox, ByVal pb As PictureBox)
        GetStepFieldImage(StepID, StepFieldName, tb)
        StepFieldImageDataTable = StepFieldImageTableAdapter.GetData()
        Dim record As DataRow = StepFieldImageDataTable.Rows.Find(New Object() {CInt(StepID), StepFieldName})
        If record IsNot Nothing AndAlso Not IsDBNull(record("Image")) Then SetImage(CType(record("Image"), Byte()), pb)
    End Sub

    '================================================================================================
    '   Name:       GetCalibrationHelpRecord()
    '   Inputs:     StepID -        Primary key
    '               StepFieldName - Primary key
    '   Assumes:    None
    '   Returns:    The step field record object
    '   Outputs:    none
    '   Calls:      None
    '================================================================================================
    Private Function GetCalibrationHelpRecord(ByVal StepID As CalibrationStepType, ByVal StepFieldName As String) As RiCalibrationDataSet.StepFieldRow
        StepFieldDataTable = StepFieldTableAdapter.GetData()
        Return CType(StepFieldDataTable.Rows.Find(New Object() {CInt(StepID), StepFieldName}), RiCalibrationDataSet.StepFieldRow)
    End Function

    Private Sub SetImage(ByVal Buffer() As Byte, ByVal pb As PictureBox)
        Using stream As New IO.MemoryStream(Buffer)
            pb.Image = New Bitmap(Image.FromStream(stream))
        End Using
    End Sub

    '================================================================================================
    '   Name:       CalibrationStepType()
    '   Inputs:     None
    '   Assumes:    None
    '   Returns:    StepNumber - The primary key and name of this step
    '   Outputs:    none
    '   Calls:      None
    '   Description: Tracks the index in the Step table, and, hence, the actual step number.
    '================================================================================================
    Public Enum CalibrationStepType As Integer
        ''' <summary>
        ''' The values are not consecutive. An integer such as 2 casts to a CalibrationStepType with
        ''' no name, and changing a value breaks the match with existing Step table keys.
        ''' </summary>
        Geomerty = 1
        LensSet = 4
        Exposure = 9
        RecordCalImage = 10
        Finish = 14
        FinishNoSource = 20
        SetupEquipment = 21
        SetupEquipmentNoSource = 23
        SetupCameraULS = 24
        SetupCameraDUT = 25
    End Enum

End Module
