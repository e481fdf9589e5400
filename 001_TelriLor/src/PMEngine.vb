Imports System.Data.SqlClient
Imports MelbeviaImaging
Imports MelbeviaImaging.Camera.CameraEnumerators
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports SybeRio
Imports SybeRio.RGCSecurity
Imports SybeRio.Exceptions
Imports MelbeviaImaging.Camera
Imports System.Data.SqlServerCe
Imports MelbeviaImaging.Spectrometer
Imports SybeRio.UserControls
Imports MelbeviaImaging.Colorimetry
Imports System.Xml.Serialization
Imports System.Data.Common
Imports System.Data.OleDb

Public Class PMEngine


#Region "Event Handlers"
    ''' <summary>
    ''' These events carry plain EventArgs, so handlers get no result data and must read engine
    ''' state such as CurrentMeasurement instead.
    ''' </summary>
    Public Event ExposureCompleted As EventHandler
    Public Event MeasurementCompleted As EventHandler
    Public Event MeasurementUpdated As EventHandler
    Public Event MeasurementCancelledEvent As EventHandler

    ''' <summary>
    ''' Unlike the events above, a camera failure passes its details in CameraFailureEventArgs.
    ''' </summary>
    Public Event CameraFailureOccurred As EventHandler(Of CameraFailureEventArgs)

    ''' <summary>
    ''' Friend, so only code in this assembly can subscribe.
    ''' </summary>
    Friend Event CalibrationsUpdated As EventHandler
    Friend Sub OnCalibrationUpdated(sender As Object, e As EventArgs)
    End Sub
#End Region

#Region "Public Properties"
    Private mCurrentMeasurement As PMMeasurement
    ''' <summary>
    ''' Read-only to callers, so only the engine can replace the current measurement.
    ''' </summary>
    Public ReadOnly Property CurrentMeasurement As PMMeasurement
        Get
            Return mCurrentMeasurement
        End Get
    End Property

    Private mCameraInformation As CameraInformationCls
    Public ReadOnly Property CameraInformation As CameraInformationCls
        Get
            Return mCameraInformation
        End Get
    End Property

    Private mDBSettings As DBSettings
    Public ReadOnly Property DBSettings As DBSettings
        Get
            Return mDBSettings
        End Get
    End Property

    Private mPOISetsObj As POISets
    Public ReadOnly Property POISetsObj As POISets
        Get
            Return mPOISetsObj
        End Get
    End Property

#End Region

    ''' <summary>
    ''' A relative path, so it resolves against the process's current directory, not the
    ''' executable's folder. Changing the working directory changes which file is found.
    ''' </summary>
    Friend Const PM_TEMPLETE_DB As String = "Data\PMMeasurement_Master.pmx"

    ''' <summary>
    ''' Declared WithEvents so Handles clauses can attach to the camera. Assigning a new instance
    ''' detaches those handlers from the old camera and attaches them to the new one, so the field
    ''' is the only place the subscription lives.
    ''' </summary>
    Private WithEvents mCamera As CameraBase
    Friend ReadOnly Property Camera As CameraBase
        Get
        End Get
    End Property

    Private CurrentMeasurementSetup As MeasurementSetup
    Private CurrentMeasurementDataSet As MeasurementDataSet
    Private CurrentPMSystemDataSet As PMSystem_MasterDataSet
    Private Const PMEngineProductCode As Long = 94002
    Private FocusMode As Boolean

#Region "Functions and Class Subs"
    ''' <summary>
    ''' ExposureTime is ByRef, so the method may replace the caller's array, not just its elements.
    ''' NDFilters is ByVal, but the array reference is still shared, so its elements can be changed
    ''' too.
    ''' </summary>
    Public Function ShowAdjustExposureForm(ByRef ExposureTime() As Single, ByVal NDFilters() As Integer) As DialogResult

    End Function

    ''' <summary>
    ''' ByRef lets the method hand back a different MeasurementSetup object in the caller's
    ''' variable.
    ''' </summary>
    Public Function ShowAdjustExposureForm(ByRef MeasurementSetup As MeasurementSetup) As DialogResult

    End Function


    ''' <summary>
    ''' Each overload takes one or more extra options than the one before it, up to the full set in
    ''' the last overload.
    ''' </summary>
    Public Sub ShowFocusModeForm(ByVal MeasurementSetup As MeasurementSetup)

    End Sub

    Public Sub ShowFocusModeForm(ByVal MeasurementSetup As MeasurementSetup, ByVal StartWithXSection As Boolean)

    End Sub

    Public Sub ShowFocusModeForm(ByVal MeasurementSetup As MeasurementSetup, ByVal StartWithXSection As Boolean, ByVal ShowPOIToolStrip As Boolean)

    End Sub

    Public Sub ShowFocusModeForm(ByVal MeasurementSetup As MeasurementSetup, ByVal StartWithXSection As Boolean, ByVal ShowPOIToolStrip As Boolean, ByVal ShowGradientButton As Boolean, ByVal BinningLevel As System.Drawing.Size)

    End Sub

    ''' <summary>
    ''' WithEvents, so reassigning this field also moves any Handles subscriptions to the new form
    ''' instance.
    ''' </summary>
    Private WithEvents mFocusModeForm As FocusModeForm

#End Region

#Region "Measurement Routines"
    ''' <summary>
    ''' This overload returns the measurement. The Sub overload below takes only a setup and returns
    ''' nothing.
    ''' </summary>
    Public Function TakeMeasurement(ByVal measurementSetup As MeasurementSetup, ByVal description As String, ByVal voltage As Single, ByVal current As Single, ByVal technician As String, ByVal notes As String) As PMMeasurement

    End Function

    Public Sub TakeMeasurement(ByVal measurementSetup As MeasurementSetup)

    End Sub
#End Region
#Region "System Measurement Routines"
    ''' <summary>
    ''' ByRef array, so the caller receives whatever array the method assigns, possibly a new one of
    ''' a different length.
    ''' </summary>
    Friend Sub TakeImagesForCalibration(ByVal MeasurementSetup As MeasurementSetup, ByRef Images() As RiImageF)

    End Sub
#End Region
#Region "Measurement Routines"
    Friend Sub SetPreliminaryMeasurementInformation(ByRef PMMeasurement As PMMeasurement, ByVal MeasurementSetup As MeasurementSetup)

    End Sub

#End Region
#Region "Camera TO"
#Region "Camera Routines"
    Private Sub SetupCameraSettings(ByVal MeasurementSetup As MeasurementSetup, ByRef CaptureInfo As CaptureProperty, ByRef Filterinfo() As CaptureFilterProperty)
    End Sub

    Private Sub Camera_AdjustExposureCompleted(ByVal sender As Object, ByVal e As AdjustExposureEventArgs)

    End Sub

    Private Sub Camera_AdjustExposureFailed(ByVal sender As Object, ByVal e As AdjustExposureEventArgs)

    End Sub

    Private mAdjustExposureResult As MelbeviaImaging.Camera.Exposure.AdjustExposureResult

    Private mMeasurementCanceled As Boolean

    Private Sub Camera_CaptureCanceled(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Public ReadOnly Property MeasurementCancelled() As Boolean

        Get
            Return True
        End Get

    End Property

    Private Sub CameraObj_CaptureCompleted(ByVal sender As Object, ByVal e As CaptureCompleteEventArgs)
    End Sub

    Private Sub Camera_ExposureCompleted(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Camera_FailureOccurred(ByVal sender As Object, ByVal e As FailureEventArgs)

    End Sub

    Private Sub mCamera_ImageCaptureCompleted(ByVal sender As Object, ByVal e As ImageCaptureCompleteEventArgs)

    End Sub
#End Region
#End Region
#Region "Auto Adjust Exposure"
    ''' <summary>
    ''' The overloads differ only in which optional inputs (sub frame, exposure limit, message
    ''' display) they accept. The single-value forms return a Single.
    ''' </summary>
    Public Function AutoAdjustExposure(ByVal ColorFilter As Integer, ByVal NDFilter As Integer, ByVal BinLevel As Point) As Single

    End Function

    Public Function AutoAdjustExposure(ByVal ColorFilter As Integer, ByVal NDFilter As Integer, ByVal BinLevel As Point, ByVal SubFrame As Rectangle) As Single

    End Function

    Public Function AutoAdjustExposure(ByVal ColorFilter As Integer, ByVal NDFilter As Integer, ByVal BinLevel As Point, ByVal ExposureLimit As ExposureLimitType, ByVal SubFrameRegion As Rectangle) As Single

    End Function

    Public Function AutoAdjustExposure(ByVal ColorFilter As Integer, ByVal NDFilter As Integer, ByVal BinLevel As Point, ByVal ExposureLimit As ExposureLimitType, ByVal ShowMessage As Boolean) As Single

    End Function

    Public Function AutoAdjustExposure(ByRef MeasurementSetup As MeasurementSetup, ByRef ExposureResults() As CameraInformationCls.AdjustExposureResult) As Boolean
        Return True
    End Function

    Public Function AutoAdjustExposureSync(ByVal ColorFilter As Integer, ByVal NDFilter As Integer, ByVal BinLevel As Point, ByVal ExposureLimit As ExposureLimitType, ByVal SubFrameRegion As Rectangle) As Single

    End Function
#End Region
#Region "Measurement Result Processing"
    '----------------------------------------------------

    'worker routine to write measurement to DB.
    Friend WithEvents WriteMeasBackgroundWorker As ExtendedBackgroundWorker

    Private WithEvents ProcessImageBackgroundWorker As ExtendedBackgroundWorker
    Private Imagesf() As RiImageF
    Private ImageStats() As RiImageStats
    Private mWaitingforExposure As Boolean

    Private Sub ProcessCapturedImage(ByVal MeasurementSetup As MeasurementSetup, ByVal image As RiImage, ByRef imagef As RiImageF, ByRef imgStats As RiImageStats)
    End Sub

    Private Sub CheckImagesforOverExposure()

    End Sub

    Private Sub CheckForErrorImages()

    End Sub

    Private Sub CheckForMissingImages(ByVal MeasurementSetup As MeasurementSetup)


    End Sub

    Private Sub ProcessImageBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)

    End Sub

#End Region
#Region "Write Measurement Routines"
    Private Sub GetCapturedMeasurement(ByRef PMMeasurement As PMMeasurement, ByVal MeasurementSetup As MeasurementSetup)

    End Sub

    Private mWritingMeasurement As Boolean
    ''' <summary>
    ''' ByRef, so the caller's variable may end up pointing at a different PMMeasurement object
    ''' after the write.
    ''' </summary>
    Private Sub WriteMeasurementToDatabaseBase(ByRef PMMeasurement As PMMeasurement, ByVal MeasurementInfoOnly As Boolean)

    End Sub

    Public Sub WriteMeasurementToDatabase(ByRef PMMeasurement As PMMeasurement, ByVal MeasurementInfoOnly As Boolean)

    End Sub

    Private Sub WriteMeasBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)

    End Sub

    Private Sub WriteMeasBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs)

    End Sub

    Public Sub CopyMeasurementToDB(ByVal measurement As PMMeasurement, ByVal destinationDBName As String)

    End Sub
#End Region
#Region "Read Measurement Routines"
    Public Function ReadMeasurementByDescription(ByVal Description As String) As PMMeasurement

    End Function
    Public Function ReadMeasurementInfofromDatabase(ByVal MeasurementID As Integer) As PMMeasurement

    End Function

    Public Function ReadMeasurementfromDatabase(ByVal MeasurementID As Integer) As PMMeasurement

    End Function

    Public Function ReadMeasurementSetupfromDatabase(ByVal MeasurementSetupID As Integer) As MeasurementSetup

    End Function

    Friend Sub ReadCameraInformationfromDatabase(ByRef cameraInfo As CameraInformationCls)

    End Sub

    ''' <summary>
    ''' ByRef array used for output, so the caller's array variable can be replaced by the method.
    ''' </summary>
    Public Sub GetMeasurementList(ByRef Measurements() As ListItem, ByVal IncludeMeasSetupinDescription As Boolean)

    End Sub

    ''' <summary>
    ''' The three extra flags choose which fields go into each list item's description. The
    ''' two-argument overload passes only the measurement setup flag.
    ''' </summary>
    Public Sub GetMeasurementList(ByRef Measurements() As ListItem, ByVal IncludeMeasSetupinDescription As Boolean, ByVal IncludeModelNbrinDescription As Boolean, ByVal IncludeDateinDescription As Boolean)

    End Sub

    Public Sub GetMeasurementSetupList(ByRef MeasurementSetups() As ListItem)

    End Sub
#End Region
#Region "ListView Measurement Procedures"
    Public Function MeasurementListDataSet() As MeasurementDataSet

    End Function
    Public Sub UpdateMeasurementTableAdapter()

    End Sub
#End Region
#Region "Measurement Database"
    Public Function CreateNewMeasurementDatabase(ByVal DatabaseName As String) As Boolean
        Return True
    End Function

    Private mMeasurementDatabaseName As String
    Public Property MeasurementDatabaseName() As String
        Get
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Private Function ConvertAccessMeasurementDatabase(ByVal value As String) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Friend, so any class in the assembly can use this connection. A SqlCeConnection keeps the
    ''' database file open until it is closed or disposed.
    ''' </summary>
    Friend Connection As SqlCeConnection

    ''' <summary>
    ''' Friend table adapters shared across the assembly. They work on the measurement dataset
    ''' tables named by their types.
    ''' </summary>
    Friend gMeasurementTA As MeasurementDataSetTableAdapters.MeasurementTableAdapter
    Friend gImageStatsTA As MeasurementDataSetTableAdapters.ImageStatsTableAdapter

    Friend Sub RefreshMeasurementDataSet(ByVal MeasurementDatabase As String)


    End Sub

    Public Sub ShowExportMeasurementDataForm(ByVal MeasurementIDList As List(Of Integer))

    End Sub

#End Region
#Region "Calibrations"

    Private mCalibrationDatabaseName As String
    Public ReadOnly Property CalibrationDatabaseName() As String
        Get

        End Get
    End Property

    Private mCalibration As Calibrations
    Public ReadOnly Property Calibration() As Calibrations
        Get
            If mCalibration Is Nothing Then mCalibration = Calibrations.GetInstance()
            Return mCalibration
        End Get
    End Property

    Public Sub SetCalibrationDatabase(ByVal value As String)
    End Sub

    Private Sub ConvertAccessCalibrationDatabase(ByVal value As String)

    End Sub
#End Region

#Region "Write Measurement Setup Procedures"
    Public Function DeleteMeasurement(ByVal MeasurementID As Integer) As Boolean
        Return True
    End Function

    Public Sub WriteMeasurementSetuptoDatabase(ByRef MeasurementSetup As MeasurementSetup)

    End Sub

    Public Sub DeleteMeasurementSetup(ByVal MeasurementSetupID As Integer)

    End Sub

    Public Sub DeleteMeasurementSetup(ByVal Description As String)

    End Sub
#End Region


#Region "Database utilities"
    Public Sub CompactAndRepairCalibrationDatabase()

    End Sub
    Public Sub CompactAndRepairMeasurementDatabase()


    End Sub

#End Region
#Region "Initialize and Shutdown"
    Public Sub New()

    End Sub

    Public Function InitializeCamera() As Integer

    End Function

    Public Sub Shutdown()

    End Sub

    Private Sub SetupEngineSecurity()

    End Sub

#End Region


#Region "Spectrometer"
    Private mSpectrometer As MelbeviaImaging.Spectrometer.SpectrometerBase

    Public ReadOnly Property Spectrometer As MelbeviaImaging.Spectrometer.SpectrometerBase
        Get
        End Get
    End Property

    Public Sub InitializeSpectrometer()

    End Sub

    Public Sub LoadSpectrometerCalibrationFile(ByVal filename As String)

    End Sub

    ''' <summary>
    ''' ByRef setup, so the caller's variable can come back replaced.
    ''' </summary>
    Private Function TakeSpectralMeasurement(ByRef spSetup As SpectrometerMeasurementSetup) As SpectrometerMeasurement

    End Function

    Public Function SpectrometerExposureAdjust(ByRef spSetup As SpectrometerMeasurementSetup) As Single

    End Function

    Public Sub SpectrometerCalibration()

    End Sub

#Region "Private procedures"
    Friend TakingMeasurement As Boolean

#End Region
#End Region


#Region "ShowSubFrameDialog"
    'Shows a sub frame dialog to the user and returns a clipping region that can be applied to a camera.
    Public Sub ShowSubFrameDialog(ByVal MeasurementSetup As MeasurementSetup, ByRef ClippingRegion As Rectangle)

    End Sub
#End Region

#Region "Measurement Forms"
    Public Sub ShowDefinePointsofInterestDialog(ByVal PMMeasurement As PMMeasurement)

    End Sub

    Public Sub ShowMeasurementOperationsForm(ByVal Measurement As PMMeasurement)

    End Sub

    Public Sub ShowMeasurementOperationsForm(ByVal Measurement As PMMeasurement, ByVal IncludeRoadIllumination As Boolean, ByVal DBSettings As DBSettings)

    End Sub

    Private Sub PMEngine_MeasurementCompleted(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
#End Region


    ''' <summary>
    ''' SyncLock throws if its lock object is Nothing, so this and WriteMeasToDBSyncLock must be
    ''' assigned an instance before any SyncLock block uses them. Each lock should also always be
    ''' the same instance, or two threads can enter the guarded code together.
    ''' </summary>
    Private ProcessImageSyncLock As Object
    Private WriteMeasToDBSyncLock As Object

    ''' <summary>
    ''' Members take Integer values in declaration order: ProMetric = 0, SIG = 1, and so on up to
    ''' FPMS = 5. Inserting or reordering members changes the numbers of the later ones, which
    ''' matters wherever the value is kept or compared as an Integer.
    ''' </summary>
    Public Enum Application As Integer
        ProMetric
        SIG
        FPMS_LI
        FPMS_VA
        NFMS
        FPMS
    End Enum

End Class
