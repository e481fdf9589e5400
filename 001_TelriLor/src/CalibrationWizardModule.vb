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
        ' This always returns Nothing, not an empty list, so callers must check for Nothing before
        ' use.
        Return Nothing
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
        ' This always returns Nothing, not an empty list.
        Return Nothing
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
        ' CalibrationList is ByRef, so this function may replace the caller's list variable. It
        ' always returns Nothing.
        Return Nothing
    End Function

    ''' <summary>
    ''' This overload has no PictureBox argument. Neither overload changes tb or pb.
    ''' </summary>
    Friend Sub GetStepFieldImage(ByVal StepID As CalibrationStepType, ByVal StepFieldName As String, ByVal tb As RichTextBox)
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
        ' This returns Nothing for every StepID and StepFieldName, so callers must handle a
        ' missing record.
        Return Nothing
    End Function

    Private Sub SetImage(ByVal Buffer() As Byte, ByVal pb As PictureBox)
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
