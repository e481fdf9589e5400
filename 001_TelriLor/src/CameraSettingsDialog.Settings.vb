''' <summary>
''' The camera settings dialog's own state: which measuring position and camera it edits, the
''' configuration group they are kept under, and its copy of the system master database.
''' </summary>
Partial Friend Class CameraSettingsDialog

    Private Const mCameraSettingsTransferIniFileSectionName As String = "CameraSettingsTransfer_"
    Private Const mMULTIPLIER_FOR_SECONDS_TO_MILLISECONDS As Double = 0.001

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
