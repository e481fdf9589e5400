Imports SybeRio

''' <summary>
''' What the calibration forms set on a measurement setup: the detector a reference is measured
''' on, the filters taken (on or off, with or without ND filter), how many filter positions are
''' used, the reference photometer's distance, and the search for exposures that do not saturate.
''' </summary>
Partial Public Class MeasurementSetup
    Implements IColorFilterSetup

    Private mDetector As New Detector
    Private mNumFilters As Integer = MelbeviaImaging.Spectrometer.SpectrometerMeasurementSetup.MaxNbrCaptureFilters

    Public Property Detector As Detector
        Get
            Return mDetector
        End Get
        Set(ByVal value As Detector)
            mDetector = value
        End Set
    End Property

    ''' <summary>
    ''' True when the image through the filter is taken with an ND filter (ND filter position 1
    ''' unless another one is set).
    ''' </summary>
    Public Property UseNDfilter(ByVal FilterNumber As Integer) As Boolean
        Get
            Return mNDFilterPosition(FilterNumber) > 0
        End Get
        Set(ByVal value As Boolean)
            mNDFilterPosition(FilterNumber) = If(value, Math.Max(1, mNDFilterPosition(FilterNumber)), 0)
        End Set
    End Property

    ''' <summary>
    ''' Whether an image is taken through the filter (EnumRiResourceState).
    ''' </summary>
    Public Property FilterState(ByVal FilterNumber As Integer) As Integer
        Get
            Return If(mCaptureFilter(FilterNumber), EnumRiResourceState.rs_enabled, EnumRiResourceState.rs_disabled)
        End Get
        Set(ByVal value As Integer)
            mCaptureFilter(FilterNumber) = (value = EnumRiResourceState.rs_enabled)
        End Set
    End Property

    ''' <summary>
    ''' The number of filter positions, from the first, the setup takes images through.
    ''' </summary>
    Public Property NumFilters As Integer
        Get
            Return mNumFilters
        End Get
        Set(ByVal value As Integer)
            mNumFilters = Math.Max(0, Math.Min(value, mCaptureFilter.Length))
        End Set
    End Property

    ''' <summary>
    ''' The distance of the reference photometer from the device under test.
    ''' </summary>
    Public Property PhotometerDistance As Single

    ''' <summary>
    ''' True when a saturated image is accepted.
    ''' </summary>
    Public Property IgnoreSaturation As Boolean

    ''' <summary>
    ''' True when the detector's size is used as set rather than taken from the reference.
    ''' </summary>
    Public Property UseSizedDetector As Boolean

    ''' <summary>
    ''' The exposure times of all filters, in milliseconds (a copy).
    ''' </summary>
    Public Property Exposure As Single()
        Get
            Return CType(mExposureTime.Clone, Single())
        End Get
        Set(ByVal value As Single())
            Array.Copy(value, mExposureTime, Math.Min(value.Length, mExposureTime.Length))
        End Set
    End Property

    ''' <summary>
    ''' DoColor when the setup takes more than one filter (a color measurement), otherwise DoImage.
    ''' </summary>
    Public ReadOnly Property State As EnumMeasurementState
        Get
            Return If(Colorimetric, EnumMeasurementState.DoColor, EnumMeasurementState.DoImage)
        End Get
    End Property

    Private Function FilterUsed(ByVal FilterNumber As Integer) As Boolean
        Return FilterNumber < mNumFilters AndAlso mCaptureFilter(FilterNumber)
    End Function

    ''' <summary>
    ''' True when any filter taken is taken with an ND filter.
    ''' </summary>
    Public Function AreAnyNDFilters() As Boolean
        For i As Integer = 0 To mCaptureFilter.Length - 1
            If FilterUsed(i) AndAlso mNDFilterPosition(i) > 0 Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Sets, for each filter taken, the exposure that brings the brightest pixel to 90% of the
    ''' camera's saturation level, putting in the next ND filter while even the shortest exposure
    ''' saturates. With ShowMessage, a filter that cannot reach the level is reported.
    ''' </summary>
    Public Sub SetOptimumExposureSettings(ByVal ShowMessage As Boolean)
        Dim camera As RadiantImaging.Camera.CameraBase = EngineCamera()
        Dim capture As New MelbeviaImaging.Camera.CaptureProperty With {.BinningX = Math.Max(1, BinningX), .BinningY = Math.Max(1, BinningY), .SubFrame = SubFrameRegion}
        For i As Integer = 0 To mCaptureFilter.Length - 1
            If Not FilterUsed(i) Then Continue For
            Dim exposureTime As Single
            Dim result As MelbeviaImaging.Camera.Exposure.AdjustExposureResult
            Dim nd As Integer = mNDFilterPosition(i)
            Do
                result = camera.AdjustExposure(capture, i, nd, MelbeviaImaging.Camera.CameraEnumerators.ExposureLimitType.Percent, 90.0F, exposureTime)
                If result <> MelbeviaImaging.Camera.Exposure.AdjustExposureResult.OverExposed OrElse nd >= MelbeviaImaging.Camera.CameraBase.NDTransmissions.Length - 1 Then Exit Do
                nd += 1
            Loop
            mNDFilterPosition(i) = nd
            mExposureTime(i) = exposureTime
            If ShowMessage AndAlso result <> MelbeviaImaging.Camera.Exposure.AdjustExposureResult.Successful Then
                MessageBox.Show("The exposure of filter " & CStr(i + 1) & " could not be brought to 90% of saturation (" & result.ToString & ").", "Exposure", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The setup a calibration takes its images with: this one or, when it takes no filter, a copy
    ''' taking the camera's green, red and blue filters; exposures that bring the brightest pixels
    ''' near saturation are set when the setup adjusts them itself or has none for a filter taken.
    ''' </summary>
    Friend Function CalibrationCaptureSetup() As MeasurementSetup
        Dim setup As MeasurementSetup = Me
        If Not Enumerable.Range(0, mCaptureFilter.Length).Any(AddressOf FilterUsed) Then
            setup = Clone()
            Dim camera As CameraInformationCls = CameraInformationCls.GetInstance
            For Each position As Integer In {camera.GreenFilterPosition, camera.RedFilterPosition, camera.BlueFilterPosition}
                If position < 0 OrElse position >= mCaptureFilter.Length Then Continue For
                setup.mCaptureFilter(position) = True
                setup.mNumFilters = Math.Max(setup.mNumFilters, position + 1)
            Next
        End If
        If setup.AutoAdjustExposure OrElse Enumerable.Range(0, mCaptureFilter.Length).Any(Function(i) setup.FilterUsed(i) AndAlso setup.mExposureTime(i) <= 0) Then setup.SetOptimumExposureSettings(False)
        Return setup
    End Function

    ''' <summary>
    ''' The filters taken, numbered from 1 as color calibrations number them.
    ''' </summary>
    Private Function ColorFilterArray() As Boolean() Implements IColorFilterSetup.ColorFilterArray
        Dim used(mCaptureFilter.Length) As Boolean
        For i As Integer = 0 To mCaptureFilter.Length - 1
            used(i + 1) = FilterUsed(i)
        Next
        Return used
    End Function

    Private Function FilterND(ByVal Position As Integer) As Integer Implements IColorFilterSetup.FilterND
        Return mNDFilterPosition(Position - 1)
    End Function

    Private Function ColorMatrixKey() As String Implements IColorFilterSetup.ColorMatrixKey
        ' Filter position n of a color calibration (as ColorCalBase's ColorFilters) is filter n - 1.
        Return SybeRio.ColorCalibration.ColorMatrixKey(Function(position) If(position <= mCaptureFilter.Length AndAlso FilterUsed(position - 1), mNDFilterPosition(position - 1), -1))
    End Function

    ''' <summary>
    ''' Copies the calibration settings into a clone (Clone copies the per-filter values).
    ''' </summary>
    Private Sub CloneCalibrationMembers(ByVal MyClone As MeasurementSetup)
        MyClone.mDetector = mDetector.Clone
        MyClone.mNumFilters = mNumFilters
        MyClone.PhotometerDistance = PhotometerDistance
        MyClone.IgnoreSaturation = IgnoreSaturation
        MyClone.UseSizedDetector = UseSizedDetector
    End Sub

End Class

''' <summary>
''' Whether a filter is taken.
''' </summary>
Public Enum EnumRiResourceState
    rs_disabled
    rs_enabled
End Enum

''' <summary>
''' What a measurement setup measures: color (several filters) or an image (one filter).
''' </summary>
Public Enum EnumMeasurementState
    DoImage
    DoColor
End Enum
