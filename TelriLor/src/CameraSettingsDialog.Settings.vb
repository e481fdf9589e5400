''' <summary>
''' The camera settings dialog's own state: which measuring position and camera it edits, the
''' configuration group they are kept under, and its copy of the system master database.
''' </summary>
Partial Friend Class CameraSettingsDialog

    Private Const mCameraSettingsTransferIniFileSectionName As String = "CameraSettingsTransfer_"
    Private Const mMULTIPLIER_FOR_SECONDS_TO_MILLISECONDS As Double = 0.001
    Private Const AbsoluteZeroCelsius As Double = -273.15

    ''' <summary>
    ''' The measuring position and the camera (row of the Camera table) the dialog edits.
    ''' </summary>
    Private mPMIndex As Integer
    Private mCamIndex As Integer

    ''' <summary>
    ''' The dialog itself, kept by Load for the spectrometer list handler.
    ''' </summary>
    Private sender_ As Object

    Private ReadOnly TableAdapterManager20 As New PMSystem_MasterDataSetTableAdapters.TableAdapterManager

    ''' <summary>
    ''' The name of the controller's camera type, as the ini file's sections use it.
    ''' </summary>
    Private ReadOnly Property cam_type_name_ As String
        Get
            Return TheController.CameraType
        End Get
    End Property

    ''' <summary>
    ''' The configuration group of the camera the dialog edits.
    ''' </summary>
    Private ReadOnly Property mCameraConfigGroup As String
        Get
            Return "Camera" & CStr(mCamIndex)
        End Get
    End Property

    ''' <summary>
    ''' Fills the dialog's copy of the system master database from the calibration database (the
    ''' cameras, with the camera in use when the database lists none, and the color and ND
    ''' filters) and shows the filters in the grids, each color filter with the type and name the
    ''' camera gives the filter of its position (the engine records them in the camera's order).
    ''' </summary>
    Private Sub LoadMasterDataSet()
        PMSystem_MasterDataSet.Filter.Columns.Add("FilterTypeValue", GetType(Integer))
        PMSystem_MasterDataSet.Filter.Columns.Add("FilterTypeDescript", GetType(String))
        Using connection As New System.Data.SqlServerCe.SqlCeConnection(My.Settings.PMSystem_MasterConnectionString),
              cameras As New System.Data.SqlServerCe.SqlCeDataAdapter With {.SelectCommand = Command("SELECT * FROM [Camera]", connection, PMSystem_MasterDataSet.Camera)},
              filters As New System.Data.SqlServerCe.SqlCeDataAdapter With {.SelectCommand = Command("SELECT * FROM [Filter]", connection, PMSystem_MasterDataSet.Filter)},
              ndFilters As New PMSystem_MasterDataSetTableAdapters.FilterNDTableAdapter
            cameras.Fill(PMSystem_MasterDataSet.Camera)
            filters.Fill(PMSystem_MasterDataSet.Filter)
            ndFilters.Fill(PMSystem_MasterDataSet.FilterND)
        End Using
        Dim cameraInfo As CameraInformationCls = CameraInformationCls.GetInstance
        For position As Integer = 0 To Math.Min(PMSystem_MasterDataSet.Filter.Count, cameraInfo.NbrColorFilters) - 1
            PMSystem_MasterDataSet.Filter(position)("FilterTypeValue") = CInt(cameraInfo.ColorFilterType(position))
            PMSystem_MasterDataSet.Filter(position)("FilterTypeDescript") = cameraInfo.ColorFilterDescription(position)
        Next
        If PMSystem_MasterDataSet.Camera.Count = 0 Then
            Dim camera As PMSystem_MasterDataSet.CameraRow = CType(PMSystem_MasterDataSet.Camera.NewRow, PMSystem_MasterDataSet.CameraRow)
            camera.CameraType = CameraInformationCls.GetInstance.CameraDescription
            PMSystem_MasterDataSet.Camera.Rows.Add(camera)
        End If
        FilterBindingSource.DataSource = PMSystem_MasterDataSet
        FilterBindingSource.DataMember = "Filter"
        FilterDataGridView.DataSource = FilterBindingSource
        FilterNDBindingSource.DataSource = PMSystem_MasterDataSet
        FilterNDBindingSource.DataMember = "FilterND"
        FilterNDDataGridView.DataSource = FilterNDBindingSource
    End Sub

    ''' <summary>
    ''' Shows the settings of the camera in use: its serial number, cooler target, exposure,
    ''' saturation and hot pixel limits, discarded rows and columns and warnings.
    ''' </summary>
    Private Sub ShowCameraValues()
        Dim camera As CameraInformationCls = CameraInformationCls.GetInstance
        CameraSerialNumberTextBox.Text = camera.Camera.SerialNumber
        DatabaseSerialNumberTextBox.Text = camera.CameraSerialNumber
        ' A cooler's set point lies below 0 °C; the box's lowest value is 0 until it is given one.
        CameraSetTempRiDouble.Minimum = AbsoluteZeroCelsius
        CameraSetTempRiDouble.DBValue = camera.TemperatureTarget
        MaximumExposureRiDouble.DBValue = camera.MaximumExposure
        SaturationLevelRiDouble.DBValue = camera.SaturationLevel
        PercentHotPixelsLimitRiDouble.DBValue = camera.PercentHotPixelsLimit
        DiscardedTopRowsRiInt.DBValue = camera.DiscardedTopRows
        DiscardedBottomRowsRiInt.DBValue = camera.DiscardedBottomRows
        DiscardedLeftColsRiInt.DBValue = camera.DiscardedLeftCols
        DiscardedRightColsRiInt.DBValue = camera.DiscardedRightCols
        WarnonerrorCheckBox.Checked = camera.WarnOnCommunicationErrorImage
        WarnonMissingCheckBox.Checked = camera.WarnOnOutofMemoryorMissingImage
        SoftwareFocusControlCapableCheckBox.Checked = camera.SoftwareFocusControlCapable
    End Sub

    ''' <summary>
    ''' Lists the calibrations of the spectrometer SpectrometerID: the spectrometers of the device
    ''' manager database with that ID, by name.
    ''' </summary>
    Public Sub FillSpectrometerCalSerNumComboBox(ByVal SpectrometerID As Integer)
        SpectrometerInstallComboBox.Items.Clear()
        Using adapter As New DeviceManagerDataSetTableAdapters.SpectrometersTableAdapter
            For Each spectrometer As DeviceManagerDataSet.SpectrometersRow In adapter.GetData()
                If spectrometer.SpectrometerID = SpectrometerID Then SpectrometerInstallComboBox.Items.Add(spectrometer.SpectrometerName)
            Next
        End Using
    End Sub

End Class
