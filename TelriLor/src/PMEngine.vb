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
        RaiseEvent CalibrationsUpdated(sender, e)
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
            Return mCamera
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
        Using form As New AdjustExposureForm(ExposureTime, NDFilters)
            Dim result As DialogResult = form.ShowDialog()
            If result = DialogResult.OK Then ExposureTime = form.ExposureTimes
            Return result
        End Using
    End Function

    ''' <summary>
    ''' ByRef lets the method hand back a different MeasurementSetup object in the caller's
    ''' variable.
    ''' </summary>
    Public Function ShowAdjustExposureForm(ByRef MeasurementSetup As MeasurementSetup) As DialogResult
        Using form As New AdjustExposureForm(Me, MeasurementSetup)
            Return form.ShowDialog()
        End Using
    End Function


    ''' <summary>
    ''' Each overload takes one or more extra options than the one before it, up to the full set in
    ''' the last overload.
    ''' </summary>
    Public Sub ShowFocusModeForm(ByVal MeasurementSetup As MeasurementSetup)
        ShowFocusModeForm(MeasurementSetup, False)
    End Sub

    Public Sub ShowFocusModeForm(ByVal MeasurementSetup As MeasurementSetup, ByVal StartWithXSection As Boolean)
        ShowFocusModeForm(MeasurementSetup, StartWithXSection, False)
    End Sub

    Public Sub ShowFocusModeForm(ByVal MeasurementSetup As MeasurementSetup, ByVal StartWithXSection As Boolean, ByVal ShowPOIToolStrip As Boolean)
        ShowFocusModeForm(MeasurementSetup, StartWithXSection, ShowPOIToolStrip, False, New Size(MeasurementSetup.BinningX, MeasurementSetup.BinningY))
    End Sub

    Public Sub ShowFocusModeForm(ByVal MeasurementSetup As MeasurementSetup, ByVal StartWithXSection As Boolean, ByVal ShowPOIToolStrip As Boolean, ByVal ShowGradientButton As Boolean, ByVal BinningLevel As System.Drawing.Size)
        RequireCamera()
        If mFocusModeForm IsNot Nothing AndAlso Not mFocusModeForm.IsDisposed Then mFocusModeForm.Close()
        mFocusModeForm = New FocusModeForm(MeasurementSetup, StartWithXSection, ShowPOIToolStrip, ShowGradientButton, BinningLevel)
        FocusMode = True
        mFocusModeForm.Show()
    End Sub

    Private Sub mFocusModeForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles mFocusModeForm.FormClosed
        FocusMode = False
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
        If Not CaptureImages(measurementSetup) Then Return Nothing
        Dim measurement As PMMeasurement = Nothing
        GetCapturedMeasurement(measurement, measurementSetup)
        SetPreliminaryMeasurementInformation(measurement, measurementSetup)
        With measurement
            .Name = description
            .Description = description
            .Voltage = voltage
            .Current = current
            .Technician = technician
            .Notes = notes
        End With
        If mSpectrometer IsNot Nothing AndAlso measurementSetup.SpectrometerMeasurementSetup IsNot Nothing Then
            measurement.SpectrometerMeasurement = TakeSpectralMeasurement(measurementSetup.SpectrometerMeasurementSetup)
        End If
        mCurrentMeasurement = measurement
        PMMeasurement = measurement
        RaiseEvent MeasurementCompleted(Me, EventArgs.Empty)
        Return measurement
    End Function

    Public Sub TakeMeasurement(ByVal measurementSetup As MeasurementSetup)
        TakeMeasurement(measurementSetup, measurementSetup.Description, 0, 0, "", "")
    End Sub

    ''' <summary>
    ''' Takes one image through each filter the setup captures (adjusting the exposures first when
    ''' the setup asks for it) into Imagesf, indexed by filter number; False when the capture was
    ''' cancelled or failed, or an image is missing.
    ''' </summary>
    Private Function CaptureImages(ByVal MeasurementSetup As MeasurementSetup) As Boolean
        RequireCamera()
        If TakingMeasurement Then Throw New InvalidOperationException("The engine is already taking a measurement.")
        TakingMeasurement = True
        Try
            CurrentMeasurementSetup = MeasurementSetup
            mMeasurementCanceled = False
            mCaptureFailed = False
            If MeasurementSetup.AutoAdjustExposure Then AutoAdjustExposure(MeasurementSetup, Nothing)
            Dim captureInfo As CaptureProperty = Nothing
            Dim filterInfo() As CaptureFilterProperty = Nothing
            SetupCameraSettings(MeasurementSetup, captureInfo, filterInfo)
            ReDim Imagesf(SpectrometerMeasurementSetup.MaxNbrCaptureFilters - 1)
            ReDim ImageStats(SpectrometerMeasurementSetup.MaxNbrCaptureFilters - 1)
            mWaitingforExposure = True
            mCamera.Capture(captureInfo, filterInfo)
            mWaitingforExposure = False
            If mMeasurementCanceled OrElse mCaptureFailed Then Return False
            CheckForMissingImages(MeasurementSetup)
            CheckForErrorImages()
            CheckImagesforOverExposure()
            Return Not mCaptureFailed
        Finally
            TakingMeasurement = False
        End Try
    End Function

    ''' <summary>
    ''' Set when the camera reports a failure or an image is missing or in error during a capture.
    ''' </summary>
    Private mCaptureFailed As Boolean

    ''' <summary>
    ''' Refuses a camera job while the camera is not open (InitializeCamera opens it); the open
    ''' camera, through which every image of the program is taken.
    ''' </summary>
    Friend Function RequireCamera() As CameraBase
        If mCamera Is Nothing Then Throw New InvalidOperationException("The engine's camera is not initialized: InitializeCamera opens it once the engine's licence is granted.")
        Return mCamera
    End Function
#End Region
#Region "System Measurement Routines"
    ''' <summary>
    ''' ByRef array, so the caller receives whatever array the method assigns, possibly a new one of
    ''' a different length.
    ''' </summary>
    Friend Sub TakeImagesForCalibration(ByVal MeasurementSetup As MeasurementSetup, ByRef Images() As RiImageF)
        If CaptureImages(MeasurementSetup) Then
            Images = CType(Imagesf.Clone, RiImageF())
        Else
            Images = Nothing
        End If
    End Sub
#End Region
#Region "Measurement Routines"
    Friend Sub SetPreliminaryMeasurementInformation(ByRef PMMeasurement As PMMeasurement, ByVal MeasurementSetup As MeasurementSetup)
        With PMMeasurement
            .IsNew = True
            .MeasurementSetupDescription = If(MeasurementSetup.Description, "")
            .ModelNumber = If(MeasurementSetup.ModelNumber, "")
            .DigitizingSpeed = CType(MeasurementSetup.DigitizingSpeed, RadiantImaging.Camera.CameraEnumerators.DigitizingSpeed)
            .DUTDistance = MeasurementSetup.DUTDistance
            .DistanceUnit = MeasurementSetup.DistanceUnit
            .PhotometricUnit = MeasurementSetup.PhotometricUnit
            .SpectralResponse = MeasurementSetup.SpectralResponse
            .GoniType = MeasurementSetup.GoniometerType
            .FluxScalingFactor = If(MeasurementSetup.FluxScalingFactor = 0, 1.0F, MeasurementSetup.FluxScalingFactor)
            .SourceRatedFlux = MeasurementSetup.SourceRatedFlux
            .BinLevelCol = CShort(Math.Max(1, MeasurementSetup.BinningX))
            .BinLevelRow = CShort(Math.Max(1, MeasurementSetup.BinningY))
            .NbrAveraged = CShort(Math.Max(1, MeasurementSetup.NbrFramesToAverage))
            .CCDTemperature = CSng(mCamera.TemperatureTarget)
            .MeasurementDateTime = Now
            If MeasurementSetup.ColorCalID > 0 Then .ColorCalibrationName = Calibration.GetColorCalibrationName(MeasurementSetup.ColorCalID)
            If MeasurementSetup.FlatFieldID > 0 Then .FlatFieldCalibrationName = Calibration.GetFlatFieldCalibrationName(MeasurementSetup.FlatFieldID)
        End With
    End Sub

#End Region
#Region "Camera TO"
#Region "Camera Routines"
    Private Sub SetupCameraSettings(ByVal MeasurementSetup As MeasurementSetup, ByRef CaptureInfo As CaptureProperty, ByRef Filterinfo() As CaptureFilterProperty)
        CaptureInfo = New CaptureProperty With {.BinningX = Math.Max(1, MeasurementSetup.BinningX), .BinningY = Math.Max(1, MeasurementSetup.BinningY),
                                                .SubFrame = mCameraInformation.SubFrameRectangleUserToCamera(MeasurementSetup.SubFrameRegion, MeasurementSetup),
                                                .DigitizingSpeed = MeasurementSetup.DigitizingSpeed, .NbrFramesToAverage = Math.Max(1, MeasurementSetup.NbrFramesToAverage)}
        Dim filters As New List(Of CaptureFilterProperty)
        For i As Integer = 0 To SpectrometerMeasurementSetup.MaxNbrCaptureFilters - 1
            If MeasurementSetup(i) Then
                filters.Add(New CaptureFilterProperty With {.ColorFilterPosition = i, .NDFilterPosition = MeasurementSetup.NDFilterPosition(i),
                                                            .ExposureTime = If(MeasurementSetup.UseFixedExposureTimes, MeasurementSetup.FixedExposureTime(i), MeasurementSetup.ExposureTime(i))})
            End If
        Next
        If filters.Count = 0 Then Throw New InvalidOperationException("The measurement setup captures no filter.")
        Filterinfo = filters.ToArray
    End Sub

    Private Sub Camera_AdjustExposureCompleted(ByVal sender As Object, ByVal e As AdjustExposureEventArgs) Handles mCamera.AdjustExposureCompleted
        mAdjustExposureResult = e.Result
    End Sub

    Private Sub Camera_AdjustExposureFailed(ByVal sender As Object, ByVal e As AdjustExposureEventArgs) Handles mCamera.AdjustExposureFailed
        mAdjustExposureResult = e.Result
    End Sub

    Private mAdjustExposureResult As MelbeviaImaging.Camera.Exposure.AdjustExposureResult

    Private mMeasurementCanceled As Boolean

    Private Sub Camera_CaptureCanceled(ByVal sender As Object, ByVal e As System.EventArgs) Handles mCamera.CaptureCanceled
        mMeasurementCanceled = True
        mWaitingforExposure = False
        RaiseEvent MeasurementCancelledEvent(Me, EventArgs.Empty)
    End Sub

    Public ReadOnly Property MeasurementCancelled() As Boolean

        Get
            Return mMeasurementCanceled
        End Get

    End Property

    Private Sub CameraObj_CaptureCompleted(ByVal sender As Object, ByVal e As CaptureCompleteEventArgs) Handles mCamera.CaptureCompleted
        mWaitingforExposure = False
    End Sub

    Private Sub Camera_ExposureCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles mCamera.ExposureCompleted
        RaiseEvent ExposureCompleted(Me, EventArgs.Empty)
    End Sub

    Private Sub Camera_FailureOccurred(ByVal sender As Object, ByVal e As FailureEventArgs) Handles mCamera.FailureOccurred
        mCaptureFailed = True
        mWaitingforExposure = False
        RaiseEvent CameraFailureOccurred(Me, New CameraFailureEventArgs(e.FailureType))
    End Sub

    ''' <summary>
    ''' Keeps each frame as it arrives: the camera's 16-bit counts in UImageArray, with the filter,
    ''' ND filter, exposure and binning it was taken with.
    ''' </summary>
    Private Sub mCamera_ImageCaptureCompleted(ByVal sender As Object, ByVal e As ImageCaptureCompleteEventArgs) Handles mCamera.ImageCaptureCompleted
        Dim image As New RiImage(e.Image.GetLength(0), e.Image.GetLength(1))
        With image
            .UImageArray = e.Image
            .FilterPosition = CShort(e.Filter.ColorFilterPosition + 1)
            .FilterPositionDescr = mCamera.ColorFilterDescription(CType(e.Filter.ColorFilterPosition, RadiantImaging.Camera.CameraEnumerators.FilterPosition))
            .FilterPositionND = CShort(e.Filter.NDFilterPosition)
            .FilterPositionNDDescr = mCameraInformation.NDFilterDescription(Math.Min(e.Filter.NDFilterPosition, mCameraInformation.NbrNDFilters - 1))
            .Exposure = e.Filter.ExposureTime
            .OverExposed = e.OverExposed
            .BinLevelCol = CShort(Math.Max(1, CurrentMeasurementSetup.BinningX))
            .BinLevelRow = CShort(Math.Max(1, CurrentMeasurementSetup.BinningY))
        End With
        SyncLock ProcessImageSyncLock
            ProcessCapturedImage(CurrentMeasurementSetup, image, Imagesf(e.Filter.ColorFilterPosition), ImageStats(e.Filter.ColorFilterPosition))
        End SyncLock
    End Sub
#End Region
#End Region
#Region "Auto Adjust Exposure"
    ''' <summary>
    ''' The overloads differ only in which optional inputs (sub frame, exposure limit, message
    ''' display) they accept. The single-value forms return a Single.
    ''' </summary>
    Public Function AutoAdjustExposure(ByVal ColorFilter As Integer, ByVal NDFilter As Integer, ByVal BinLevel As Point) As Single
        Return AutoAdjustExposure(ColorFilter, NDFilter, BinLevel, ExposureLimitType.Percent, False)
    End Function

    Public Function AutoAdjustExposure(ByVal ColorFilter As Integer, ByVal NDFilter As Integer, ByVal BinLevel As Point, ByVal SubFrame As Rectangle) As Single
        Return AutoAdjustExposureSync(ColorFilter, NDFilter, BinLevel, ExposureLimitType.Percent, SubFrame)
    End Function

    Public Function AutoAdjustExposure(ByVal ColorFilter As Integer, ByVal NDFilter As Integer, ByVal BinLevel As Point, ByVal ExposureLimit As ExposureLimitType, ByVal SubFrameRegion As Rectangle) As Single
        Return AutoAdjustExposureSync(ColorFilter, NDFilter, BinLevel, ExposureLimit, SubFrameRegion)
    End Function

    Public Function AutoAdjustExposure(ByVal ColorFilter As Integer, ByVal NDFilter As Integer, ByVal BinLevel As Point, ByVal ExposureLimit As ExposureLimitType, ByVal ShowMessage As Boolean) As Single
        Dim exposure As Single = AutoAdjustExposureSync(ColorFilter, NDFilter, BinLevel, ExposureLimit, Rectangle.Empty)
        If ShowMessage AndAlso mAdjustExposureResult <> MelbeviaImaging.Camera.Exposure.AdjustExposureResult.Successful Then
            MessageBox.Show("The exposure through filter " & CStr(ColorFilter + 1) & " could not be brought to its limit (" & mAdjustExposureResult.ToString & ").", "Exposure", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Return exposure
    End Function

    ''' <summary>
    ''' Sets, for each filter the setup captures, the exposure that brings its brightest pixel to
    ''' the exposure limit, putting in the next ND filter while even the shortest exposure is over
    ''' it; ExposureResults tells, by filter number, how each one ended. True when all succeeded.
    ''' </summary>
    Public Function AutoAdjustExposure(ByRef MeasurementSetup As MeasurementSetup, ByRef ExposureResults() As CameraInformationCls.AdjustExposureResult) As Boolean
        Dim allSuccessful As Boolean = True
        ReDim ExposureResults(SpectrometerMeasurementSetup.MaxNbrCaptureFilters - 1)
        For i As Integer = 0 To ExposureResults.Length - 1
            ExposureResults(i) = CameraInformationCls.AdjustExposureResult.Unknown
            If Not MeasurementSetup(i) Then Continue For
            Do
                Dim exposure As Single = AutoAdjustExposureSync(i, MeasurementSetup.NDFilterPosition(i), New Point(Math.Max(1, MeasurementSetup.BinningX), Math.Max(1, MeasurementSetup.BinningY)),
                                                                MeasurementSetup.ExposureLimitMethod, MeasurementSetup.SubFrameRegion)
                MeasurementSetup.ExposureTime(i) = exposure
                If mAdjustExposureResult <> MelbeviaImaging.Camera.Exposure.AdjustExposureResult.OverExposed OrElse MeasurementSetup.NDFilterPosition(i) >= mCameraInformation.NbrNDFilters - 1 Then Exit Do
                MeasurementSetup.NDFilterPosition(i) += 1
            Loop
            ExposureResults(i) = CType([Enum].Parse(GetType(CameraInformationCls.AdjustExposureResult), mAdjustExposureResult.ToString), CameraInformationCls.AdjustExposureResult)
            allSuccessful = allSuccessful AndAlso ExposureResults(i) = CameraInformationCls.AdjustExposureResult.Successful
        Next
        Return allSuccessful
    End Function

    ''' <summary>
    ''' Has the camera find, and waits for, the exposure (ms) that brings the brightest pixel of the
    ''' sub frame to the limit: 90 percent of the saturation level, given in percent or in digital
    ''' numbers. The exposure is also kept as the filter's current one.
    ''' </summary>
    Public Function AutoAdjustExposureSync(ByVal ColorFilter As Integer, ByVal NDFilter As Integer, ByVal BinLevel As Point, ByVal ExposureLimit As ExposureLimitType, ByVal SubFrameRegion As Rectangle) As Single
        RequireCamera()
        Dim captureInfo As New CaptureProperty With {.BinningX = Math.Max(1, BinLevel.X), .BinningY = Math.Max(1, BinLevel.Y), .SubFrame = SubFrameRegion}
        Dim limit As Single = If(ExposureLimit = ExposureLimitType.Percent, ExposureLimitPercent, ExposureLimitPercent / 100.0F * mCamera.SaturationLevel)
        Dim exposure As Single
        mAdjustExposureResult = mCamera.AdjustExposure(captureInfo, ColorFilter, NDFilter, ExposureLimit, limit, exposure)
        If ColorFilter >= 0 AndAlso ColorFilter <= gCurrentExposureTimes.GetUpperBound(0) Then gCurrentExposureTimes(ColorFilter) = exposure
        Return exposure
    End Function

    ''' <summary>
    ''' The level, in percent of the camera's saturation level, automatic exposures aim at.
    ''' </summary>
    Private Const ExposureLimitPercent As Single = 90.0F
#End Region
#Region "Measurement Result Processing"
    '----------------------------------------------------

    'worker routine to write measurement to DB.
    Friend WithEvents WriteMeasBackgroundWorker As ExtendedBackgroundWorker

    Private WithEvents ProcessImageBackgroundWorker As ExtendedBackgroundWorker
    Private Imagesf() As RiImageF
    Private ImageStats() As RiImageStats
    Private mWaitingforExposure As Boolean

    ''' <summary>
    ''' The image in physical counts: the camera's full 16-bit values (UImageArray; the Short
    ''' ImageArray of an RiImage stops at 32,767), divided by the setup's flat field calibration,
    ''' with the pixel size of its image scaling calibration, moved onto the reference filter's
    ''' image by its color shift correction, turned as the setup asks, with its statistics.
    ''' </summary>
    Private Sub ProcessCapturedImage(ByVal MeasurementSetup As MeasurementSetup, ByVal image As RiImage, ByRef imagef As RiImageF, ByRef imgStats As RiImageStats)
        Calibration.ApplyScaleFactorstoImage(image, MeasurementSetup)
        imagef = If(MeasurementSetup.FlatFieldID = 0, New RiImageF(CountsToSingles(image.UImageArray)), Calibration.ApplyFlatFieldCalibration(image, MeasurementSetup))
        With imagef
            .FilterPosition = image.FilterPosition
            .FilterPositionDescr = image.FilterPositionDescr
            .FilterPositionND = image.FilterPositionND
            .FilterPositionNDDescr = image.FilterPositionNDDescr
            .Exposure = image.Exposure
            .OverExposed = image.OverExposed
            .IsErrorImage = image.IsErrorImage
            .BinLevelCol = image.BinLevelCol
            .BinLevelRow = image.BinLevelRow
            .CenterCol = mCameraInformation.CCDCenterCol \ Math.Max(1, CInt(image.BinLevelCol))
            .CenterRow = mCameraInformation.CCDCenterRow \ Math.Max(1, CInt(image.BinLevelRow))
            .ScaleFactorCol = image.ScaleFactorCol
            .ScaleFactorRow = image.ScaleFactorRow
        End With
        Calibration.ApplyColorShiftCorrection(imagef, MeasurementSetup)
        If MeasurementSetup.Mirror OrElse MeasurementSetup.Flip OrElse MeasurementSetup.Transpose Then imagef.ModifyOrientation(MeasurementSetup.Mirror, MeasurementSetup.Flip, MeasurementSetup.Transpose)
        imgStats = imagef.ImageStatistics
        imgStats.OverExposed = image.OverExposed
        imgStats.IsErrorImage = image.IsErrorImage
    End Sub

    ''' <summary>
    ''' Warns of images that reached the camera's saturation level when the setup asks for it.
    ''' </summary>
    Private Sub CheckImagesforOverExposure()
        If Not CurrentMeasurementSetup.ExposureShowOverLimitMessage Then Return
        Dim saturated As New List(Of String)
        For Each image As RiImageF In Imagesf
            If image IsNot Nothing AndAlso image.OverExposed Then saturated.Add(image.FilterPositionDescr)
        Next
        If saturated.Count > 0 Then
            MessageBox.Show("The images through " & String.Join(", ", saturated.ToArray) & " reached the camera's saturation level.", "Exposure", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub CheckForErrorImages()
        For Each image As RiImageF In Imagesf
            If image IsNot Nothing AndAlso image.IsErrorImage Then
                mCaptureFailed = True
                RaiseEvent CameraFailureOccurred(Me, New CameraFailureEventArgs(RadiantImaging.Camera.CameraEnumerators.CameraFailureType.CommunicationError))
                If mCameraInformation.WarnOnCommunicationErrorImage Then MessageBox.Show("The camera delivered an image in error through " & image.FilterPositionDescr & ".", "Camera", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Next
    End Sub

    Private Sub CheckForMissingImages(ByVal MeasurementSetup As MeasurementSetup)
        For i As Integer = 0 To Imagesf.Length - 1
            If MeasurementSetup(i) AndAlso Imagesf(i) Is Nothing Then
                mCaptureFailed = True
                RaiseEvent CameraFailureOccurred(Me, New CameraFailureEventArgs(RadiantImaging.Camera.CameraEnumerators.CameraFailureType.MissingImage))
                If mCameraInformation.WarnOnOutofMemoryorMissingImage Then MessageBox.Show("The camera delivered no image through filter " & CStr(i + 1) & ".", "Camera", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Next
    End Sub

    Private Sub ProcessImageBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)

    End Sub

#End Region
#Region "Write Measurement Routines"
    ''' <summary>
    ''' A measurement made from the images just captured (filter number i is image i + 1 of the
    ''' color matrix) with the setup's color calibration (none: the standard color matrix), keeping
    ''' the images it was made from. Each image is first made counts per millisecond of its
    ''' exposure, the quantity the color calibrations' readings are in (Calibrations.DetectorReading),
    ''' so that a measurement does not depend on its exposures; the images keep the statistics of
    ''' the frames as taken (counts, saturation), which the measurement records.
    ''' </summary>
    Private Sub GetCapturedMeasurement(ByRef PMMeasurement As PMMeasurement, ByVal MeasurementSetup As MeasurementSetup)
        PMMeasurement = New PMMeasurement(MeasurementSetup)
        For Each image As RiImageF In Imagesf
            If image IsNot Nothing AndAlso image.Exposure > 0 Then image.ImageArray = (image * CSng(1 / image.Exposure)).ImageArray
        Next
        Dim images(6) As RiImageF
        Array.Copy(Imagesf, 0, images, 1, Math.Min(6, Imagesf.Length))
        Calibration.ApplyColorCalibration(PMMeasurement, MeasurementSetup, images)
        PMMeasurement.KeepImages(Imagesf)
    End Sub

    Private mWritingMeasurement As Boolean
    ''' <summary>
    ''' ByRef, so the caller's variable may end up pointing at a different PMMeasurement object
    ''' after the write.
    ''' </summary>
    Private Sub WriteMeasurementToDatabaseBase(ByRef PMMeasurement As PMMeasurement, ByVal MeasurementInfoOnly As Boolean)
        WriteMeasurementRows(PMMeasurement, MeasurementInfoOnly, gMeasurementTA, gImageStatsTA)
    End Sub

    ''' <summary>
    ''' Writes the measurement (its information, and unless MeasurementInfoOnly its images and
    ''' their statistics) to the measurement database in the background; the measurement gets its
    ''' database ID. The engine's next database job waits for the write and reports its failure.
    ''' </summary>
    Public Sub WriteMeasurementToDatabase(ByRef PMMeasurement As PMMeasurement, ByVal MeasurementInfoOnly As Boolean)
        RequireMeasurementDatabase()
        mWritingMeasurement = True
        WriteMeasBackgroundWorker.RunWorkerAsync(New Object() {PMMeasurement, MeasurementInfoOnly})
    End Sub

    Private Sub WriteMeasBackgroundWorker_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles WriteMeasBackgroundWorker.DoWork
        Dim arguments() As Object = CType(e.Argument, Object())
        Dim measurement As PMMeasurement = CType(arguments(0), PMMeasurement)
        Try
            SyncLock WriteMeasToDBSyncLock
                WriteMeasurementToDatabaseBase(measurement, CBool(arguments(1)))
            End SyncLock
            e.Result = measurement
        Catch ex As Exception
            mWriteError = ex
        Finally
            mWritingMeasurement = False
        End Try
    End Sub

    Private Sub WriteMeasBackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles WriteMeasBackgroundWorker.RunWorkerCompleted
        If e.Result IsNot Nothing Then RaiseEvent MeasurementUpdated(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The failure of the last background write, reported by the next database job.
    ''' </summary>
    Private mWriteError As Exception

    ''' <summary>
    ''' Waits for the background write under way, and reports its failure.
    ''' </summary>
    Private Sub WaitForMeasurementWrite()
        Do While mWritingMeasurement
            Threading.Thread.Sleep(10)
        Loop
        Dim failure As Exception = mWriteError
        mWriteError = Nothing
        If failure IsNot Nothing Then Throw New InvalidOperationException("The measurement could not be written to the database: " & failure.Message, failure)
    End Sub

    ''' <summary>
    ''' Refuses a measurement database job while no measurement database is open.
    ''' </summary>
    Private Sub RequireMeasurementDatabase()
        WaitForMeasurementWrite()
        If gMeasurementTA Is Nothing Then Throw New InvalidOperationException("No measurement database is open: create or open one first.")
    End Sub

    ''' <summary>
    ''' Writes a copy of the measurement, as a new one, to another measurement database (made from
    ''' the template when it does not exist).
    ''' </summary>
    Public Sub CopyMeasurementToDB(ByVal measurement As PMMeasurement, ByVal destinationDBName As String)
        WaitForMeasurementWrite()
        If Not IO.File.Exists(destinationDBName) Then CopyTemplateDatabase(destinationDBName)
        Dim copy As PMMeasurement = measurement.Clone
        copy.Name = measurement.Name
        copy.IsNew = True
        CopyMeasurementInformation(measurement, copy)
        Using destination As New SqlCeConnection(CEPROVIDER & destinationDBName),
              measurementTA As New MeasurementDataSetTableAdapters.MeasurementTableAdapter With {.Connection = destination},
              imageStatsTA As New MeasurementDataSetTableAdapters.ImageStatsTableAdapter With {.Connection = destination}
            WriteMeasurementRows(copy, False, measurementTA, imageStatsTA)
        End Using
    End Sub

    ''' <summary>
    ''' The information a measurement database keeps of a measurement besides its name, description
    ''' and dates: in the Results column, as XML.
    ''' </summary>
    Private Shared Function InformationXml(ByVal Measurement As PMMeasurement) As String
        Return New XElement("PMMeasurement",
            New XAttribute("NbrCols", Measurement.NbrCols), New XAttribute("NbrRows", Measurement.NbrRows),
            New XAttribute("TrisScaleFactor", Measurement.TrisScaleFactor), New XAttribute("Content", CInt(Measurement.Content)),
            New XAttribute("Technician", If(Measurement.Technician, "")), New XAttribute("ModelNumber", If(Measurement.ModelNumber, "")),
            New XAttribute("Notes", If(Measurement.Notes, "")), New XAttribute("Voltage", Measurement.Voltage),
            New XAttribute("Current", Measurement.Current), New XAttribute("MeasurementSetupDescription", If(Measurement.MeasurementSetupDescription, "")),
            New XAttribute("ColorCalibrationName", If(Measurement.ColorCalibrationName, "")), New XAttribute("FlatFieldCalibrationName", If(Measurement.FlatFieldCalibrationName, "")),
            New XAttribute("DigitizingSpeed", CInt(Measurement.DigitizingSpeed)), New XAttribute("DUTDistance", Measurement.DUTDistance),
            New XAttribute("BinLevelCol", Measurement.BinLevelCol), New XAttribute("BinLevelRow", Measurement.BinLevelRow),
            New XAttribute("PhotometricUnit", CInt(Measurement.PhotometricUnit)), New XAttribute("CCDTemperature", Measurement.CCDTemperature),
            New XAttribute("PhotometricTerm", CInt(Measurement.PhotometricTerm)), New XAttribute("SpectralResponse", CInt(Measurement.SpectralResponse)),
            New XAttribute("DistanceUnit", CInt(Measurement.DistanceUnit)), New XAttribute("ScaleFactorCol", Measurement.ScaleFactorCol),
            New XAttribute("ScaleFactorRow", Measurement.ScaleFactorRow), New XAttribute("CenterCol", Measurement.CenterColF), New XAttribute("CenterRow", Measurement.CenterRowF)).ToString
    End Function

    Private Shared Sub ReadInformationXml(ByVal Information As String, ByVal Measurement As PMMeasurement)
        If String.IsNullOrEmpty(Information) Then Return
        Dim info As XElement = XElement.Parse(Information)
        With Measurement
            .Technician = CStr(info.Attribute("Technician"))
            .ModelNumber = CStr(info.Attribute("ModelNumber"))
            .Notes = CStr(info.Attribute("Notes"))
            .Voltage = CSng(info.Attribute("Voltage"))
            .Current = CSng(info.Attribute("Current"))
            .MeasurementSetupDescription = CStr(info.Attribute("MeasurementSetupDescription"))
            .ColorCalibrationName = CStr(info.Attribute("ColorCalibrationName"))
            .FlatFieldCalibrationName = CStr(info.Attribute("FlatFieldCalibrationName"))
            .DigitizingSpeed = CType(CInt(info.Attribute("DigitizingSpeed")), RadiantImaging.Camera.CameraEnumerators.DigitizingSpeed)
            .DUTDistance = CSng(info.Attribute("DUTDistance"))
            .BinLevelCol = CShort(CInt(info.Attribute("BinLevelCol")))
            .BinLevelRow = CShort(CInt(info.Attribute("BinLevelRow")))
            .PhotometricUnit = CType(CInt(info.Attribute("PhotometricUnit")), PhotometricUnitType)
            .CCDTemperature = CSng(info.Attribute("CCDTemperature"))
            If info.Attribute("PhotometricTerm") Is Nothing Then Return
            .PhotometricTerm = CType(CInt(info.Attribute("PhotometricTerm")), PhotometricTermType)
            .SpectralResponse = CType(CInt(info.Attribute("SpectralResponse")), SpectralResponseType)
            .DistanceUnit = CType(CInt(info.Attribute("DistanceUnit")), DistanceUnitType)
            .ScaleFactorCol = CSng(info.Attribute("ScaleFactorCol"))
            .ScaleFactorRow = CSng(info.Attribute("ScaleFactorRow"))
            .CenterColF = CSng(info.Attribute("CenterCol"))
            .CenterRowF = CSng(info.Attribute("CenterRow"))
        End With
    End Sub

    ''' <summary>
    ''' Copies what the database keeps of a measurement's information from Source to Target.
    ''' </summary>
    Private Shared Sub CopyMeasurementInformation(ByVal Source As PMMeasurement, ByVal Target As PMMeasurement)
        ReadInformationXml(InformationXml(Source), Target)
        Target.Description = Source.Description
        Target.MeasurementDateTime = Source.MeasurementDateTime
    End Sub

    ''' <summary>
    ''' Writes a measurement through the given adapters: a new row when it is new (or its row is
    ''' gone), else its row is updated; the tristimulus images (compressed, lossless) and the
    ''' statistics of the images it was made from follow unless InfoOnly.
    ''' </summary>
    Private Shared Sub WriteMeasurementRows(ByVal Measurement As PMMeasurement, ByVal InfoOnly As Boolean,
                                            ByVal MeasurementTA As MeasurementDataSetTableAdapters.MeasurementTableAdapter,
                                            ByVal ImageStatsTA As MeasurementDataSetTableAdapters.ImageStatsTableAdapter)
        Dim table As New MeasurementDataSet.MeasurementDataTable
        Dim row As MeasurementDataSet.MeasurementRow
        If Measurement.IsNew OrElse Measurement.DatabaseID <= 0 OrElse MeasurementTA.FillNoImagesByMeasurementID(table, Measurement.DatabaseID) = 0 Then
            row = CType(table.NewRow, MeasurementDataSet.MeasurementRow)
            row("CreationDate") = If(Measurement.MeasurementDateTime.Year < 1900, Now, Measurement.MeasurementDateTime)
            table.Rows.Add(row)
        Else
            row = table(0)
        End If
        row("Measurement") = If(String.IsNullOrEmpty(Measurement.Name), Measurement.Description, Measurement.Name)
        row("MeasurementDesc") = If(Measurement.Description, "")
        row("ModificationDate") = Now
        row("Size") = Measurement.NbrCols * Measurement.NbrRows
        row("Results") = InformationXml(Measurement)
        MeasurementTA.Update(table)
        Dim id As Integer = CInt(row("ID"))
        If Not InfoOnly Then
            Dim format As CompressedFormat = CompressedFormat.ICSharpShort
            MeasurementTA.UpdateTrisX(Measurement.GetCompressedTristimulusArray(MeasurementBase.TristimlusType.TrisX, format), id)
            MeasurementTA.UpdateTrisY(Measurement.GetCompressedTristimulusArray(MeasurementBase.TristimlusType.TrisY, format), id)
            MeasurementTA.UpdateTrisZ(Measurement.GetCompressedTristimulusArray(MeasurementBase.TristimlusType.TrisZ, format), id)
            ImageStatsTA.DeleteByMeasurementID(id)
            Dim stats As New MeasurementDataSet.ImageStatsDataTable
            For position As Short = 1 To 6
                Dim imageStats As RiImageStats = Measurement.ImageStats(position)
                If imageStats Is Nothing Then Continue For
                Dim statsRow As DataRow = stats.NewRow
                statsRow("MeasurementID") = id
                statsRow("ImageIndex") = position
                statsRow("ExposureMS") = imageStats.ExposureMS
                statsRow("FilterPosition") = imageStats.FilterPosition
                statsRow("FilterPositionDescr") = If(imageStats.FilterPositionDescr, "")
                statsRow("FilterPositionND") = imageStats.FilterPositionND
                statsRow("FilterPositionNDDescr") = If(imageStats.FilterPositionNDDescr, "")
                statsRow("OverExposed") = imageStats.OverExposed
                statsRow("IsErrorImage") = imageStats.IsErrorImage
                If imageStats.GetHistogram IsNot Nothing Then statsRow("Histogram") = imageStats.GetCompressedHistogram
                stats.Rows.Add(statsRow)
            Next
            ImageStatsTA.Update(stats)
        End If
        Measurement.DatabaseID = id
        Measurement.IsNew = False
    End Sub

    ''' <summary>
    ''' The measurement of a row of the Measurement table, with its images when the row holds them,
    ''' and the statistics of the images it was made from.
    ''' </summary>
    Private Function ReadMeasurementRow(ByVal Row As MeasurementDataSet.MeasurementRow) As PMMeasurement
        Dim measurement As New PMMeasurement
        Dim results As String = If(IsDBNull(Row("Results")), "", CStr(Row("Results")))
        If results.Length > 0 Then
            Dim info As XElement = XElement.Parse(results)
            Dim cols As Integer = CInt(info.Attribute("NbrCols"))
            Dim rows As Integer = CInt(info.Attribute("NbrRows"))
            Dim channels() As MeasurementBase.TristimlusType = {MeasurementBase.TristimlusType.TrisX, MeasurementBase.TristimlusType.TrisY, MeasurementBase.TristimlusType.TrisZ}
            Dim columns() As String = {"TrisX", "TrisY", "TrisZ"}
            Dim anyImage As Boolean = False
            For i As Integer = 0 To 2
                If Row.Table.Columns.Contains(columns(i)) AndAlso Not IsDBNull(Row(columns(i))) Then
                    measurement.SetTristimulusArray(channels(i), CompressedFormat.ICSharpShort, CType(Row(columns(i)), Byte()), cols, rows)
                    anyImage = True
                End If
            Next
            If anyImage Then
                measurement.SetTristimulusArrays(measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisX), measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisY),
                                                 measurement.GetTristimulusArray(MeasurementBase.TristimlusType.TrisZ), CSng(info.Attribute("TrisScaleFactor")))
            End If
            ReadInformationXml(results, measurement)
        End If
        With measurement
            .Name = If(IsDBNull(Row("Measurement")), "", CStr(Row("Measurement")))
            .Description = If(IsDBNull(Row("MeasurementDesc")), "", CStr(Row("MeasurementDesc")))
            If Not IsDBNull(Row("CreationDate")) Then .MeasurementDateTime = CDate(Row("CreationDate"))
            .DatabaseID = CInt(Row("ID"))
            .IsNew = False
        End With
        Dim stats As New MeasurementDataSet.ImageStatsDataTable
        gImageStatsTA.FillByMeasurementID(stats, measurement.DatabaseID)
        For Each statsRow As DataRow In stats.Rows
            Dim imageStats As RiImageStats = If(IsDBNull(statsRow("Histogram")), New RiImageStats, New RiImageStats(CType(statsRow("Histogram"), Byte())))
            imageStats.ExposureMS = CDbl(statsRow("ExposureMS"))
            imageStats.FilterPosition = CShort(statsRow("FilterPosition"))
            imageStats.FilterPositionDescr = CStr(statsRow("FilterPositionDescr"))
            imageStats.FilterPositionND = CShort(statsRow("FilterPositionND"))
            imageStats.FilterPositionNDDescr = CStr(statsRow("FilterPositionNDDescr"))
            imageStats.OverExposed = CBool(statsRow("OverExposed"))
            imageStats.IsErrorImage = CBool(statsRow("IsErrorImage"))
            measurement.ImageStats(CShort(statsRow("ImageIndex"))) = imageStats
        Next
        Return measurement
    End Function
#End Region
#Region "Read Measurement Routines"
    ''' <summary>
    ''' The first measurement with the description, or Nothing when none has it.
    ''' </summary>
    Public Function ReadMeasurementByDescription(ByVal Description As String) As PMMeasurement
        RequireMeasurementDatabase()
        Dim table As MeasurementDataSet.MeasurementDataTable = gMeasurementTA.GetMeasurementIDByDescription(Description)
        If table.Count = 0 Then Return Nothing
        Return ReadMeasurementfromDatabase(CInt(table(0)("ID")))
    End Function

    ''' <summary>
    ''' The measurement's information without its images, or Nothing when there is no such measurement.
    ''' </summary>
    Public Function ReadMeasurementInfofromDatabase(ByVal MeasurementID As Integer) As PMMeasurement
        RequireMeasurementDatabase()
        Dim table As MeasurementDataSet.MeasurementDataTable = gMeasurementTA.GetDataNoImagesByMeasurementID(MeasurementID)
        If table.Count = 0 Then Return Nothing
        Return ReadMeasurementRow(table(0))
    End Function

    Public Function ReadMeasurementfromDatabase(ByVal MeasurementID As Integer) As PMMeasurement
        RequireMeasurementDatabase()
        Dim table As MeasurementDataSet.MeasurementDataTable = gMeasurementTA.GetDataRowByMeasurementID(MeasurementID)
        If table.Count = 0 Then Return Nothing
        Return ReadMeasurementRow(table(0))
    End Function

    Public Function ReadMeasurementSetupfromDatabase(ByVal MeasurementSetupID As Integer) As MeasurementSetup
        RequireMeasurementDatabase()
        Dim table As PMSystem_MasterDataSet.MeasurementSetupDataTable = gMeasurementSetupTA.GetMeasurementSetupDataByID(MeasurementSetupID)
        If table.Count = 0 Then Return Nothing
        Return New MeasurementSetup(table(0))
    End Function

    ''' <summary>
    ''' The camera's record in the calibration database: its serial number (the one the camera
    ''' reports), the ID of its record, its color filters (from the camera), and the shifts,
    ''' transmission and names of its ND filters (the camera's record, its color filters, in the
    ''' camera's order, and its ND filters are made the first time the camera is opened).
    ''' </summary>
    Friend Sub ReadCameraInformationfromDatabase(ByRef cameraInfo As CameraInformationCls)
        Dim serialNumber As String = mCamera.SerialNumber
        Using systemTA As New PMSystem_MasterDataSetTableAdapters.PMSystemTableAdapter
            Dim systems As PMSystem_MasterDataSet.PMSystemDataTable = systemTA.GetData
            Dim record As DataRow = systems.Rows.Cast(Of DataRow).FirstOrDefault(Function(r) CStr(If(IsDBNull(r("PMSystemSerialNumber")), "", r("PMSystemSerialNumber"))) = serialNumber)
            If record Is Nothing Then
                systemTA.Insert(cameraInfo.CameraDescription, serialNumber, Nothing, Now, Nothing)
                systems = systemTA.GetData
                record = systems.Rows.Cast(Of DataRow).First(Function(r) CStr(If(IsDBNull(r("PMSystemSerialNumber")), "", r("PMSystemSerialNumber"))) = serialNumber)
            End If
            cameraInfo.CameraID = CInt(record("PMSystemID"))
        End Using
        cameraInfo.SetCameraSerialNumber = serialNumber
        For i As Integer = 0 To cameraInfo.NbrColorFilters - 1
            Dim description As String = mCamera.ColorFilterDescription(CType(i, RadiantImaging.Camera.CameraEnumerators.FilterPosition))
            cameraInfo.ColorFilterInstalled(i) = description.Length > 0
            If [Enum].IsDefined(GetType(FilterType), description) Then cameraInfo.ColorFilterType(i) = CType([Enum].Parse(GetType(FilterType), description), FilterType)
        Next
        Using filterTA As New PMSystem_MasterDataSetTableAdapters.FilterTableAdapter
            Dim filters As PMSystem_MasterDataSet.FilterDataTable = filterTA.GetData
            If filters.Count = 0 Then
                For i As Integer = 0 To cameraInfo.NbrColorFilters - 1
                    Dim filter As DataRow = filters.NewRow
                    filter("BlueType") = (cameraInfo.ColorFilterType(i) = FilterType.Blue OrElse cameraInfo.ColorFilterType(i) = FilterType.XB)
                    filters.Rows.Add(filter)
                Next
                filterTA.Update(filters)
            End If
        End Using
        For i As Integer = 1 To Math.Min(cameraInfo.NbrNDFilters, MelbeviaImaging.Camera.CameraBase.NDTransmissions.Length) - 1
            cameraInfo.NDFilterInstalled(i) = True
            cameraInfo.NDFilterLevel(i) = MelbeviaImaging.Camera.CameraBase.NDTransmissions(i)
        Next
        Using ndTA As New PMSystem_MasterDataSetTableAdapters.FilterNDTableAdapter
            Dim ndFilters As PMSystem_MasterDataSet.FilterNDDataTable = ndTA.GetData
            If ndFilters.Count = 0 Then
                For i As Integer = 1 To Math.Min(cameraInfo.NbrNDFilters, MelbeviaImaging.Camera.CameraBase.NDTransmissions.Length) - 1
                    Dim nd As PMSystem_MasterDataSet.FilterNDRow = CType(ndFilters.NewRow, PMSystem_MasterDataSet.FilterNDRow)
                    nd("FilterDescript") = cameraInfo.NDFilterDescription(i)
                    nd("Position") = i
                    nd.Transmission = cameraInfo.NDFilterLevel(i)
                    nd.XShift = 0
                    nd.YShift = 0
                    ndFilters.Rows.Add(nd)
                Next
                ndTA.Update(ndFilters)
            End If
            For Each nd As PMSystem_MasterDataSet.FilterNDRow In ndFilters
                Dim position As Integer = If(IsDBNull(nd("Position")), -1, CInt(nd("Position")))
                If position < 0 OrElse position >= cameraInfo.NbrNDFilters Then Continue For
                cameraInfo.NDFilterShift(position) = New PointF(nd.XShift, nd.YShift)
                cameraInfo.NDFilterLevel(position) = nd.Transmission
                If Not IsDBNull(nd("FilterDescript")) Then cameraInfo.NDFilterDescription(position) = CStr(nd("FilterDescript"))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' ByRef array used for output, so the caller's array variable can be replaced by the method.
    ''' </summary>
    Public Sub GetMeasurementList(ByRef Measurements() As ListItem, ByVal IncludeMeasSetupinDescription As Boolean)
        GetMeasurementList(Measurements, IncludeMeasSetupinDescription, False, False)
    End Sub

    ''' <summary>
    ''' The three extra flags choose which fields go into each list item's description. The
    ''' two-argument overload passes only the measurement setup flag.
    ''' </summary>
    Public Sub GetMeasurementList(ByRef Measurements() As ListItem, ByVal IncludeMeasSetupinDescription As Boolean, ByVal IncludeModelNbrinDescription As Boolean, ByVal IncludeDateinDescription As Boolean)
        RequireMeasurementDatabase()
        Dim table As MeasurementDataSet.MeasurementDataTable = gMeasurementTA.GetDataNoImage
        ReDim Measurements(table.Count - 1)
        For i As Integer = 0 To table.Count - 1
            Dim measurement As PMMeasurement = ReadMeasurementRow(table(i))
            Dim label As String = If(measurement.Name.Length > 0, measurement.Name, measurement.Description)
            If IncludeMeasSetupinDescription AndAlso measurement.MeasurementSetupDescription.Length > 0 Then label &= " (" & measurement.MeasurementSetupDescription & ")"
            If IncludeModelNbrinDescription AndAlso measurement.ModelNumber.Length > 0 Then label &= " " & measurement.ModelNumber
            If IncludeDateinDescription Then label &= " " & measurement.MeasurementDateTime.ToString("g")
            Measurements(i) = New ListItem(label, Nothing, New Object() {measurement.DatabaseID})
        Next
    End Sub

    Public Sub GetMeasurementSetupList(ByRef MeasurementSetups() As ListItem)
        RequireMeasurementDatabase()
        Dim table As PMSystem_MasterDataSet.MeasurementSetupDataTable = gMeasurementSetupTA.GetMeasurementSetupData
        ReDim MeasurementSetups(table.Count - 1)
        For i As Integer = 0 To table.Count - 1
            MeasurementSetups(i) = New ListItem(If(IsDBNull(table(i)("Description")), "", CStr(table(i)("Description"))), Nothing, New Object() {CInt(table(i)("MeasurementSetupID"))})
        Next
    End Sub
#End Region
#Region "ListView Measurement Procedures"
    ''' <summary>
    ''' The measurements of the database (without their images), for a list to show and edit.
    ''' </summary>
    Public Function MeasurementListDataSet() As MeasurementDataSet
        RequireMeasurementDatabase()
        gMeasurementTA.FillNoImage(CurrentMeasurementDataSet.Measurement)
        Return CurrentMeasurementDataSet
    End Function

    ''' <summary>
    ''' Writes the changes made to MeasurementListDataSet's measurements to the database.
    ''' </summary>
    Public Sub UpdateMeasurementTableAdapter()
        RequireMeasurementDatabase()
        gMeasurementTA.Update(CurrentMeasurementDataSet.Measurement)
    End Sub
#End Region
#Region "Measurement Database"
    ''' <summary>
    ''' Makes a new, empty measurement database from the template and opens it; False when no name
    ''' is given.
    ''' </summary>
    Public Function CreateNewMeasurementDatabase(ByVal DatabaseName As String) As Boolean
        If String.IsNullOrEmpty(DatabaseName) Then Return False
        WaitForMeasurementWrite()
        If String.Equals(DatabaseName, mMeasurementDatabaseName, StringComparison.OrdinalIgnoreCase) AndAlso Connection IsNot Nothing Then Connection.Close()
        CopyTemplateDatabase(DatabaseName)
        MeasurementDatabaseName = DatabaseName
        Return True
    End Function

    ''' <summary>
    ''' Copies the measurement database template (PM_TEMPLETE_DB, beside the engine) to DatabaseName.
    ''' </summary>
    Private Shared Sub CopyTemplateDatabase(ByVal DatabaseName As String)
        Dim folder As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(DatabaseName))
        If Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)
        IO.File.Copy(DLLPath() & "\" & PM_TEMPLETE_DB, DatabaseName, True)
    End Sub

    Private mMeasurementDatabaseName As String
    ''' <summary>
    ''' The measurement database the engine reads and writes. Setting it opens the database; an old
    ''' Access database (not a .pmx) is first converted into one.
    ''' </summary>
    Public Property MeasurementDatabaseName() As String
        Get
            Return mMeasurementDatabaseName
        End Get
        Set(ByVal value As String)
            If String.IsNullOrEmpty(value) Then Return
            If RiOleDbEngine.Sql4MeasurementDB.VersionFromFileName(value) < RiOleDbEngine.Sql4MeasurementDB.CurrentVersion Then
                If Not ConvertAccessMeasurementDatabase(value) Then Return
                value = IO.Path.Combine(IO.Path.GetDirectoryName(value), IO.Path.GetFileNameWithoutExtension(value) & RiOleDbEngine.Sql4MeasurementDB.PrimaryFileExtension)
            End If
            If Not IO.File.Exists(value) Then Throw New IO.FileNotFoundException("There is no measurement database " & value & ".", value)
            RefreshMeasurementDataSet(value)
            mMeasurementDatabaseName = value
        End Set
    End Property

    ''' <summary>
    ''' Converts an old Access measurement database through the conversion form; True when the
    ''' converted database was written.
    ''' </summary>
    Private Function ConvertAccessMeasurementDatabase(ByVal value As String) As Boolean
        Return ConvertMeasurementDB(value)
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

    ''' <summary>
    ''' Opens the measurement database: the engine's connection and table adapters work on it, and
    ''' the list data set holds its measurements.
    ''' </summary>
    Friend Sub RefreshMeasurementDataSet(ByVal MeasurementDatabase As String)
        WaitForMeasurementWrite()
        If Connection IsNot Nothing Then Connection.Close()
        Connection = New SqlCeConnection(CEPROVIDER & MeasurementDatabase)
        gMeasurementTA = New MeasurementDataSetTableAdapters.MeasurementTableAdapter With {.Connection = Connection}
        gImageStatsTA = New MeasurementDataSetTableAdapters.ImageStatsTableAdapter With {.Connection = Connection}
        SetMeasurementTAs(Connection)
        CurrentMeasurementDataSet = New MeasurementDataSet
        gMeasurementTA.FillNoImage(CurrentMeasurementDataSet.Measurement)
    End Sub

    Public Sub ShowExportMeasurementDataForm(ByVal MeasurementIDList As List(Of Integer))
        RequireMeasurementDatabase()
        Using form As New ExportMeasurementDataForm(Me, MeasurementIDList)
            form.ShowDialog()
        End Using
    End Sub

#End Region
#Region "Calibrations"

    Private mCalibrationDatabaseName As String
    Public ReadOnly Property CalibrationDatabaseName() As String
        Get
            Return mCalibrationDatabaseName
        End Get
    End Property

    Private mCalibration As Calibrations
    Public ReadOnly Property Calibration() As Calibrations
        Get
            If mCalibration Is Nothing Then mCalibration = Calibrations.GetInstance()
            Return mCalibration
        End Get
    End Property

    ''' <summary>
    ''' Makes value the calibration database (made from the template when it does not exist yet;
    ''' an old Access database is converted first): the system master adapters read and write it
    ''' from now on.
    ''' </summary>
    Public Sub SetCalibrationDatabase(ByVal value As String)
        If String.IsNullOrEmpty(value) Then Return
        If String.Equals(IO.Path.GetExtension(value), ".mdb", StringComparison.OrdinalIgnoreCase) Then
            ConvertAccessCalibrationDatabase(value)
            value = IO.Path.ChangeExtension(value, ".calx")
            If Not IO.File.Exists(value) Then Return
        End If
        If Not IO.File.Exists(value) Then
            Dim folder As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(value))
            If Not IO.Directory.Exists(folder) Then IO.Directory.CreateDirectory(folder)
            IO.File.Copy(DLLPath() & "\Data\PMCalibration_Master.calx", value)
        End If
        mCalibrationDatabaseName = value
        My.Settings("PMSystem_MasterConnectionString") = CEPROVIDER & value
        SetSystemTAs()
        OnCalibrationUpdated(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Converts an old Access calibration database (into a .calx beside it) through the old
    ''' database conversion.
    ''' </summary>
    Private Sub ConvertAccessCalibrationDatabase(ByVal value As String)
        ConvertOldPMDB(value)
    End Sub
#End Region

#Region "Write Measurement Setup Procedures"
    ''' <summary>
    ''' Deletes the measurement and the statistics of its images; False when there was no such
    ''' measurement.
    ''' </summary>
    Public Function DeleteMeasurement(ByVal MeasurementID As Integer) As Boolean
        RequireMeasurementDatabase()
        gImageStatsTA.DeleteByMeasurementID(MeasurementID)
        Return gMeasurementTA.DeleteByMeasurementID(MeasurementID) > 0
    End Function

    ''' <summary>
    ''' Writes the setup to the measurement database: a new record the first time (the setup gets
    ''' its ID), else its record is updated.
    ''' </summary>
    Public Sub WriteMeasurementSetuptoDatabase(ByRef MeasurementSetup As MeasurementSetup)
        RequireMeasurementDatabase()
        Dim table As New PMSystem_MasterDataSet.MeasurementSetupDataTable
        Dim row As PMSystem_MasterDataSet.MeasurementSetupRow
        If MeasurementSetup.MeasurementSetupID <= 0 OrElse gMeasurementSetupTA.FillMeasurementSetupByID(table, MeasurementSetup.MeasurementSetupID) = 0 Then
            row = CType(table.NewRow, PMSystem_MasterDataSet.MeasurementSetupRow)
            table.Rows.Add(row)
        Else
            row = table(0)
        End If
        MeasurementSetup.LastChangedDate = Now
        MeasurementSetup.WriteTo(row)
        gMeasurementSetupTA.Update(table)
        MeasurementSetup.MeasurementSetupID = CInt(row("MeasurementSetupID"))
    End Sub

    Public Sub DeleteMeasurementSetup(ByVal MeasurementSetupID As Integer)
        RequireMeasurementDatabase()
        gMeasurementSetupTA.DeleteByMeasurementSetupID(MeasurementSetupID)
    End Sub

    Public Sub DeleteMeasurementSetup(ByVal Description As String)
        RequireMeasurementDatabase()
        gMeasurementSetupTA.DeleteByMeasurementSetupDescription(Description)
    End Sub
#End Region


#Region "Database utilities"
    Public Sub CompactAndRepairCalibrationDatabase()
        If String.IsNullOrEmpty(mCalibrationDatabaseName) Then Throw New InvalidOperationException("No calibration database is set.")
        CompactAndRepair(mCalibrationDatabaseName)
    End Sub

    Public Sub CompactAndRepairMeasurementDatabase()
        RequireMeasurementDatabase()
        Connection.Close()
        CompactAndRepair(mMeasurementDatabaseName)
        RefreshMeasurementDataSet(mMeasurementDatabaseName)
    End Sub

    ''' <summary>
    ''' Rewrites the database file from the rows that can be read, without the space deleted rows took.
    ''' </summary>
    Private Shared Sub CompactAndRepair(ByVal DatabaseName As String)
        Dim engine As New SqlCeEngine With {.LocalConnectionString = CEPROVIDER & DatabaseName}
        engine.Repair(Nothing, RepairOption.RecoverCorruptedRows)
        engine.Compact(Nothing)
    End Sub

#End Region
#Region "Initialize and Shutdown"
    ''' <summary>
    ''' The engine of the program (Globals.PMEngine), with the application's settings database.
    ''' </summary>
    Public Sub New()
        ProcessImageSyncLock = New Object
        WriteMeasToDBSyncLock = New Object
        WriteMeasBackgroundWorker = New ExtendedBackgroundWorker
        mDBSettings = If(DBSettings.SharedSettings, New DBSettings)
        mCameraInformation = CameraInformationCls.GetInstance
        EngineObj = Me
    End Sub

    ''' <summary>
    ''' Opens the camera and checks the engine's licence for it: 0 when the camera is ready, else
    ''' the licence check's result (-1 not licensed, -2 or -3 no camera serial number), and the
    ''' camera stays closed.
    ''' </summary>
    Public Function InitializeCamera() As Integer
        OpenCamera()
        SetupEngineSecurity()
        If mLicenceResult <> 0 Then mCamera = Nothing
        Return mLicenceResult
    End Function

    ''' <summary>
    ''' The result of the last licence check (0 licensed).
    ''' </summary>
    Private mLicenceResult As Integer = -1

    ''' <summary>
    ''' Opens the default camera of the camera driver, sets the calibration database of the camera
    ''' (its own file in the calibration data folder unless one is set), reads the camera's
    ''' information from it, and makes the engine's measurement setup one that measures through the
    ''' camera's color filters.
    ''' </summary>
    Friend Sub OpenCamera()
        mCamera = RadiantImaging.Camera.CameraBase.GetDefaultCamera
        If String.IsNullOrEmpty(mCalibrationDatabaseName) Then SetCalibrationDatabase(CommonFunctions.CalDataFolder() & "\" & CommonFunctions.BuildCalibrationDBName(mCamera.SerialNumber))
        ReadCameraInformationfromDatabase(mCameraInformation)
        For i As Integer = 0 To mCameraInformation.NbrColorFilters - 1
            MeasurementSetup(i) = mCameraInformation.ColorFilterInstalled(i)
            MeasurementSetup.ExposureTime(i) = gCurrentExposureTimes(i)
        Next
        MeasurementSetup.BinningX = 1
        MeasurementSetup.BinningY = 1
        MeasurementSetup.NbrFramesToAverage = 1
        MeasurementSetup.AutoAdjustExposure = True
        If String.IsNullOrEmpty(MeasurementSetup.Description) Then MeasurementSetup.Description = "Color filters, automatic exposure"
    End Sub

    ''' <summary>
    ''' Stops the engine: focus mode ends, a write under way finishes, the databases and the camera
    ''' are let go.
    ''' </summary>
    Public Sub Shutdown()
        If mFocusModeForm IsNot Nothing AndAlso Not mFocusModeForm.IsDisposed Then mFocusModeForm.Close()
        Do While mWritingMeasurement
            Threading.Thread.Sleep(10)
        Loop
        If Connection IsNot Nothing Then Connection.Close()
        gMeasurementTA = Nothing
        gImageStatsTA = Nothing
        mCamera = Nothing
        mSpectrometer = Nothing
        If EngineObj Is Me Then EngineObj = Nothing
    End Sub

    ''' <summary>
    ''' The engine's licence check (SybeRio's STYClass with the engine's product code) for the
    ''' serial number of the open camera; a missing or wrong licence code is asked for.
    ''' </summary>
    Private Sub SetupEngineSecurity()
        AppSTY.EngineSTYSetting = New STYSettings With {.ApplicationTitle = "PMEngine", .Version = 1, .ProductCode = CInt(PMEngineProductCode),
                                                       .ParmA = 41231, .ParmB = 1.734F, .ParmC = 0.618F, .ParmD = 1.25F, .ParmE = 2711}
        AppSTY.CameraDBSerialNbr = CInt(Val(mCameraInformation.CameraSerialNumber))
        mLicenceResult = CInt(AppSTY.IsSecurityOK(mDBSettings))
    End Sub

#End Region


#Region "Spectrometer"
    Private mSpectrometer As MelbeviaImaging.Spectrometer.SpectrometerBase

    Public ReadOnly Property Spectrometer As MelbeviaImaging.Spectrometer.SpectrometerBase
        Get
            Return mSpectrometer
        End Get
    End Property

    ''' <summary>
    ''' Opens the spectrometer; the camera information takes its name and connection.
    ''' </summary>
    Public Sub InitializeSpectrometer()
        mSpectrometer = New MelbeviaImaging.Spectrometer.SpectrometerBase
        mCameraInformation.SpectrometerName = mSpectrometer.Name
        mCameraInformation.SpectrometerInstallationType = mSpectrometer.InstallationType
    End Sub

    ''' <summary>
    ''' The spectrometer's calibration: by wavelength, the irradiance one count per millisecond
    ''' stands for (Nothing: counts per millisecond are reported as they are).
    ''' </summary>
    Private mSpectrometerCalibration As SpectrometerMeasurement

    ''' <summary>
    ''' Loads the spectrometer's calibration from a spectral distribution file (wavelength and
    ''' factor per line).
    ''' </summary>
    Public Sub LoadSpectrometerCalibrationFile(ByVal filename As String)
        RequireSpectrometer()
        If Not IO.File.Exists(filename) Then Throw New IO.FileNotFoundException("There is no spectrometer calibration file " & filename & ".", filename)
        mSpectrometerCalibration = New SpectrometerMeasurement(filename)
    End Sub

    Private Sub RequireSpectrometer()
        If mSpectrometer Is Nothing Then Throw New InvalidOperationException("The spectrometer is not initialized: InitializeSpectrometer opens it.")
    End Sub

    ''' <summary>
    ''' ByRef setup, so the caller's variable can come back replaced.
    ''' </summary>
    Private Function TakeSpectralMeasurement(ByRef spSetup As SpectrometerMeasurementSetup) As SpectrometerMeasurement
        RequireSpectrometer()
        If spSetup.ExposureTime <= 0 Then SpectrometerExposureAdjust(spSetup)
        Dim saturated As Boolean
        Dim rates() As Single = SpectrometerRates(spSetup.ExposureTime, saturated)
        For i As Integer = 0 To rates.Length - 1
            If mSpectrometerCalibration IsNot Nothing Then rates(i) *= mSpectrometerCalibration.Intensity(SpectrometerWavelength(i))
        Next
        Dim spectrum As New SpectrometerMeasurement(rates, mSpectrometer.WavelengthBegin, mSpectrometer.WavelengthEnd)
        spectrum.ExposureTime = spSetup.ExposureTime
        spectrum.OverExposed = saturated
        spectrum.SaturationLevel = mSpectrometer.SaturationLevel
        Return spectrum
    End Function

    ''' <summary>
    ''' A reading of the spectrometer in counts per millisecond above its dark level.
    ''' </summary>
    Private Function SpectrometerRates(ByVal ExposureTime As Single, ByRef Saturated As Boolean) As Single()
        Dim counts() As Single = mSpectrometer.Measure(ExposureTime, Saturated)
        For i As Integer = 0 To counts.Length - 1
            counts(i) = (counts(i) - MelbeviaImaging.Spectrometer.SpectrometerBase.DarkOffset) / ExposureTime
        Next
        Return counts
    End Function

    Private Function SpectrometerWavelength(ByVal Index As Integer) As Single
        Return mSpectrometer.WavelengthBegin + Index * (mSpectrometer.WavelengthEnd - mSpectrometer.WavelengthBegin) / (mSpectrometer.NbrWavelengths - 1)
    End Function

    ''' <summary>
    ''' Sets (and returns) the spectrometer exposure, in milliseconds, that brings its highest
    ''' reading to 90 percent of its saturation level.
    ''' </summary>
    Public Function SpectrometerExposureAdjust(ByRef spSetup As SpectrometerMeasurementSetup) As Single
        RequireSpectrometer()
        Dim saturated As Boolean
        Dim peak As Single = SpectrometerRates(1.0F, saturated).Max
        Dim target As Single = ExposureLimitPercent / 100.0F * mSpectrometer.SaturationLevel - MelbeviaImaging.Spectrometer.SpectrometerBase.DarkOffset
        spSetup.ExposureTime = If(peak > 0, Math.Min(target / peak, mSpectrometer.MaximumExposure), mSpectrometer.MaximumExposure)
        Return spSetup.ExposureTime
    End Function

    ''' <summary>
    ''' Calibrates the spectrometer on the standard lamp in front of it (CIE illuminant A, 2856 K):
    ''' each wavelength's factor makes the reading the lamp's relative spectrum, 100 at 560 nm.
    ''' </summary>
    Public Sub SpectrometerCalibration()
        RequireSpectrometer()
        Dim setup As New SpectrometerMeasurementSetup
        SpectrometerExposureAdjust(setup)
        Dim saturated As Boolean
        Dim rates() As Single = SpectrometerRates(setup.ExposureTime, saturated)
        Dim lamp As New SpectrometerMeasurement(StandardLampTemperature, mSpectrometer.WavelengthBegin, mSpectrometer.WavelengthEnd, mSpectrometer.NbrWavelengths)
        Dim scale As Single = 100.0F / lamp.Intensity(560.0F)
        Dim factors(rates.Length - 1) As Single
        For i As Integer = 0 To rates.Length - 1
            factors(i) = If(rates(i) > 0, scale * lamp.Intensity(SpectrometerWavelength(i)) / rates(i), 0)
        Next
        mSpectrometerCalibration = New SpectrometerMeasurement(factors, mSpectrometer.WavelengthBegin, mSpectrometer.WavelengthEnd)
    End Sub

    ''' <summary>
    ''' The colour temperature, in kelvin, of the standard lamp the spectrometer is calibrated on.
    ''' </summary>
    Private Const StandardLampTemperature As Single = 2856.0F

#Region "Private procedures"
    Friend TakingMeasurement As Boolean

#End Region
#End Region


#Region "ShowSubFrameDialog"
    'Shows a sub frame dialog to the user and returns a clipping region that can be applied to a camera.
    Public Sub ShowSubFrameDialog(ByVal MeasurementSetup As MeasurementSetup, ByRef ClippingRegion As Rectangle)
        Dim region As Rectangle = If(ClippingRegion.IsEmpty, New Rectangle(0, 0, mCameraInformation.NbrCols, mCameraInformation.NbrRows), ClippingRegion)
        Using dialog As New SubFrameDialog(region, New Size(mCameraInformation.NbrCols, mCameraInformation.NbrRows))
            If dialog.ShowDialog() = DialogResult.OK Then
                ClippingRegion = dialog.SubFrame
                mCameraInformation.CheckSubFrameDimensions(ClippingRegion, MeasurementSetup.Transpose)
            End If
        End Using
    End Sub
#End Region

#Region "Measurement Forms"
    Public Sub ShowDefinePointsofInterestDialog(ByVal PMMeasurement As PMMeasurement)
        If mPOISetsObj Is Nothing Then mPOISetsObj = New POISets
        mPOISetsObj.ShowDefinePOIForm(PMMeasurement)
    End Sub

    Public Sub ShowMeasurementOperationsForm(ByVal Measurement As PMMeasurement)
        ShowMeasurementOperationsForm(Measurement, False, mDBSettings)
    End Sub

    ''' <summary>
    ''' The operations on a measurement (crop, threshold, and the road lines of a road
    ''' illumination measurement when IncludeRoadIllumination); the result becomes the engine's
    ''' current measurement.
    ''' </summary>
    Public Sub ShowMeasurementOperationsForm(ByVal Measurement As PMMeasurement, ByVal IncludeRoadIllumination As Boolean, ByVal DBSettings As DBSettings)
        Using form As New MeasurementOperationsForm(Measurement, IncludeRoadIllumination, DBSettings)
            If form.ShowDialog() = DialogResult.OK AndAlso form.Result IsNot Nothing Then
                mCurrentMeasurement = form.Result
                PMMeasurement = form.Result
                RaiseEvent MeasurementUpdated(Me, EventArgs.Empty)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' A measurement whose setup asks for it is written to the measurement database as soon as
    ''' it is taken.
    ''' </summary>
    Private Sub PMEngine_MeasurementCompleted(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MeasurementCompleted
        If CurrentMeasurementSetup IsNot Nothing AndAlso CurrentMeasurementSetup.SaveinDatabase AndAlso gMeasurementTA IsNot Nothing Then
            WriteMeasurementToDatabase(mCurrentMeasurement, False)
        End If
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
