' Holds one camera measurement setup: capture, exposure, trigger, calibration-reference, display
' and image-orientation settings, plus per-filter arrays for capture flags, ND filter positions,
' thresholds and exposure times. Both constructors run Initialize first, so every per-filter array
' has one slot per possible capture filter before any indexed property is used; the database
' constructor then reads its record. Clone builds a fresh instance and lets CloneBaseMembers copy
' the scalar properties. It then copies the arrays and lens settings itself and shares the
' spectrometer setup object. NbrCaptureFilters reads through SpectrometerMeasurementSetup, so that
' object must be assigned before the count is asked for.
Option Strict On

Imports System.Drawing
Imports SybeRio
Imports MelbeviaImaging.Camera
Imports MelbeviaImaging.Spectrometer

Public Class MeasurementSetup

#Region "Class Members and Properties"

#Region "Fields"

    ''' <summary>
    ''' These are the backing fields for the properties below. Their type defaults (False, 0,
    ''' Nothing) are what a new setup holds, since Initialize sets only the per-filter arrays.
    ''' </summary>
    Private mShutterDoubleSweep As Boolean
    Private mWashMeasurement As Boolean
    Private mAutoAdjustExposure As Boolean
    Private mBinningX As Integer
    Private mBinningY As Integer
    Private mCanCancelCapture As Boolean
    Private mColorCalID As Integer
    Private mColorShiftCorrectionID As Integer
    Private mDarkImageOptions As CameraEnumerators.DarkImageOptions
    Private mDescription As String
    Private mDigitizingSpeed As CameraEnumerators.DigitizingSpeed
    Private mDistanceUnit As DistanceUnitType
    Private mDUTDistance As Single
    ''' <summary>
    ''' Indexed by filter number. It is allocated in Initialize with the other per-filter arrays and
    ''' is copied by Clone.
    ''' </summary>
    Private mExposureTime() As Single
    Private mExposureLimitMethod As CameraEnumerators.ExposureLimitType
    ''' <summary>
    ''' After Initialize this has the same per-filter length as mExposureTime; Clone copies the two
    ''' arrays independently, so they never share storage.
    ''' </summary>
    Private mFixedExposureTime() As Single
    Private mFlatFieldID As Integer
    Private mImageScalingCalibrationID As Integer
    Private mFlip As Boolean
    Private mFluxScalingFactor As Single
    Private mGoniometerType As GoniometerType
    Private mLastChangedDate As Date
    Private mLensDistortionID As Integer
    Private mMakeIntensity As Boolean
    Private mMeasurementSetupID As Integer
    Private mMirror As Boolean
    Private mModelNumber As String
    Private mMultiPointID As Integer
    ''' <summary>
    ''' No property range-checks these frame counts, and a new setup leaves both at 0.
    ''' </summary>
    Private mNbrDarkFramesToAverage As Integer
    Private mNbrFramesToAverage As Integer
    Private mNDFilterPosition() As Integer
    Private mNotes As String
    Private mPhotometricUnit As PhotometricUnitType
    Private mRequestDescription As Boolean
    Private mSaveinDatabase As Boolean
    Private mShow3dPlot As Boolean
    Private mShowAnalysisForm As Boolean
    Private mShowBitmap As Boolean
    Private mShowCIEColorChart As Boolean
    Private mShowCrossSectionGraph As Boolean
    Private mShowHistogram As Boolean
    Private mShowIsometricPlot As Boolean
    Private mShowStatusForm As Boolean
    Private mSourceRatedFlux As Single
    Private mSpectralResponse As SpectralResponseType
    Private mStrayLightID As Integer
    ''' <summary>
    ''' The sub-frame rectangle is kept as four separate integers rather than a Rectangle;
    ''' SubFrameRegion packs and unpacks them.
    ''' </summary>
    Private mSubFrameRegionX As Integer
    Private mSubFrameRegionY As Integer
    Private mSubFrameRegionWidth As Integer
    Private mSubFrameRegionHeight As Integer
    Private mCropThreshhold As Single
    Private mCropThresholdType As ThresholdType
    Private mTranspose As Boolean
    Private mUseFixedExposureTimes As Boolean
    Private mWaitForExternalTrigger As Boolean
    Private mTriggerOut As Boolean
    Private mExposureDelay As Double
    Private mTriggerOutDelay As Double
    Private mExposureShowOverLimitMessage As Boolean
    Private mApplyRADA As Boolean
    Private mRemoveMoire As Boolean
    Private mSpectrometerMeasurementSetup As SpectrometerMeasurementSetup

#End Region 'Fields

#Region "User Configurable Properties (non-local fields)"

    ''' <summary>
    ''' Each property in this region only reads or writes its backing field, with no validation.
    ''' CloneBaseMembers lists them one by one, so a property added here stays at its default on
    ''' clones unless it is added there too.
    ''' </summary>
    Public Property ShutterDoubleSweep As Boolean
        Get
            Return Me.mShutterDoubleSweep
        End Get
        Set(value As Boolean)
            Me.mShutterDoubleSweep = value
        End Set
    End Property

    Public Property WashMeasurement As Boolean
        Get
            Return Me.mWashMeasurement
        End Get
        Set(value As Boolean)
            Me.mWashMeasurement = value
        End Set
    End Property

    Public Property AutoAdjustExposure As Boolean
        Get
            Return Me.mAutoAdjustExposure
        End Get
        Set(value As Boolean)
            Me.mAutoAdjustExposure = value
        End Set
    End Property

    Public Property BinningX As Integer
        Get
            Return Me.mBinningX
        End Get
        Set(value As Integer)
            Me.mBinningX = value
        End Set
    End Property

    Public Property BinningY As Integer
        Get
            Return Me.mBinningY
        End Get
        Set(value As Integer)
            Me.mBinningY = value
        End Set
    End Property

    Public Property CanCancelCapture As Boolean
        Get
            Return Me.mCanCancelCapture
        End Get
        Set(value As Boolean)
            Me.mCanCancelCapture = value
        End Set
    End Property

    ''' <summary>
    ''' This is not derived from the length of mCaptureFilter. It reads the spectrometer setup, so
    ''' it throws NullReferenceException while that property is still Nothing, and its value can
    ''' differ from the number of slots Initialize allocates.
    ''' </summary>
    Public ReadOnly Property NbrCaptureFilters As Integer
        Get
            Return Me.SpectrometerMeasurementSetup.NbrCaptureFilters
        End Get
   End Property

    ''' <summary>
    ''' The (-1) upper bound gives a zero-length array rather than Nothing, so the field is never
    ''' null before Initialize resizes it. SetCaptureFilterArray may later replace it with an array
    ''' of a different length.
    ''' </summary>
    Private mCaptureFilter(-1) As Boolean

    ''' <summary>
    ''' As the class's Default property, setup(n) reads or writes the capture flag of filter n. n
    ''' must lie between 0 and the array's upper bound, otherwise the array access throws
    ''' IndexOutOfRangeException.
    ''' </summary>
    Default Public Property CaptureFilter(FilterNumber As Integer) As Boolean
        Get
            ' Debug.Assert is compiled only into Debug builds, so Release builds skip this check
            ' and go straight to the array access.
            Debug.Assert(Me.mCaptureFilter IsNot Nothing, String.Format("Unexpected NULL value for mCaptureFilter in {0}[FilterNumber={1}]", NameOf(CaptureFilter), FilterNumber))
            Return Me.mCaptureFilter(FilterNumber)
        End Get
        Set(value As Boolean)
            Me.mCaptureFilter(FilterNumber) = value
        End Set
    End Property

    Public Property ColorCalID As Integer
        Get
            Return Me.mColorCalID
        End Get
        Set(value As Integer)
            Me.mColorCalID = value
        End Set
    End Property

    Public Property ColorShiftCorrectionID As Integer
        Get
            Return Me.mColorShiftCorrectionID
        End Get
        Set(value As Integer)
            Me.mColorShiftCorrectionID = value
        End Set
    End Property

    Public Property DarkImageOptions As CameraEnumerators.DarkImageOptions
        Get
            Return Me.mDarkImageOptions
        End Get
        Set(value As CameraEnumerators.DarkImageOptions)
            Me.mDarkImageOptions = value
        End Set
    End Property

    Public Property Description As String
        Get
            Return Me.mDescription
        End Get
        Set(value As String)
            Me.mDescription = value
        End Set
    End Property

    Public Property DigitizingSpeed As CameraEnumerators.DigitizingSpeed
        Get
            Return Me.mDigitizingSpeed
        End Get
        Set(value As CameraEnumerators.DigitizingSpeed)
            Me.mDigitizingSpeed = value
        End Set
    End Property

    Public Property DistanceUnit As DistanceUnitType
        Get
            Return Me.mDistanceUnit
        End Get
        Set(value As DistanceUnitType)
            Me.mDistanceUnit = value
        End Set
    End Property

    Public Property DUTDistance As Single
        Get
            Return Me.mDUTDistance
        End Get
        Set(value As Single)
            Me.mDUTDistance = value
        End Set
    End Property

    ''' <summary>
    ''' A new setup's ChosenLensSettingSource is FFCal, the first member with value 0, because
    ''' neither constructor assigns it.
    ''' </summary>
    Public Enum LensSettingsByChoice
        FFCal
        ColCal
        FocusForm
        UserEntry
    End Enum

    ''' <summary>
    ''' A private auto-property used as the backing store. Clone copies it.
    ''' </summary>
    Private Property mChosenLensSettingSource As LensSettingsByChoice

    ''' <summary>
    ''' CloneBaseMembers does not copy this property or the two lens values below. Clone assigns all
    ''' three itself after calling it, so any other caller of CloneBaseMembers does not get them.
    ''' </summary>
    Public Property ChosenLensSettingSource As LensSettingsByChoice
        Get
            Return Me.mChosenLensSettingSource
        End Get
        Set(value As LensSettingsByChoice)
            Me.mChosenLensSettingSource = value
        End Set
    End Property

    ''' <summary>
    ''' Like the f-stop below, this lens value is copied by Clone.
    ''' </summary>
    Private Property mLensDistance As Single

    Public Property LensDistance As Single
        Get
            Return Me.mLensDistance
        End Get
        Set(value As Single)
            Me.mLensDistance = value
        End Set
    End Property

    Private Property mLensfStop As Single

    Public Property LensfStop As Single
        Get
            Return Me.mLensfStop
        End Get
        Set(value As Single)
            Me.mLensfStop = value
        End Set
    End Property

    ''' <summary>
    ''' Indexed by filter number like CaptureFilter. After Initialize the valid numbers run from 0
    ''' to MaxNbrCaptureFilters - 1, e.g. 0 to 3 if the maximum were 4. SetCaptureFilterArray does
    ''' not resize this array.
    ''' </summary>
    Public Property ExposureTime(FilterNumber As Integer) As Single
        Get
            Return Me.mExposureTime(FilterNumber)
        End Get
        Set(value As Single)
            Me.mExposureTime(FilterNumber) = value
        End Set
    End Property

    Public Property ExposureLimitMethod As CameraEnumerators.ExposureLimitType
        Get
            Return Me.mExposureLimitMethod
        End Get
        Set(value As CameraEnumerators.ExposureLimitType)
            Me.mExposureLimitMethod = value
        End Set
    End Property

    ''' <summary>
    ''' This is a separate array from ExposureTime, so writing one never changes the other for the
    ''' same filter number.
    ''' </summary>
    Public Property FixedExposureTime(FilterNumber As Integer) As Single
        Get
            Return Me.mFixedExposureTime(FilterNumber)
        End Get
        Set(value As Single)
            Me.mFixedExposureTime(FilterNumber) = value
        End Set
    End Property

    Public Property FlatFieldID As Integer
        Get
            Return Me.mFlatFieldID
        End Get
        Set(value As Integer)
            Me.mFlatFieldID = value
        End Set
    End Property

    Public Property ImageScalingCalibrationID As Integer
        Get
            Return Me.mImageScalingCalibrationID
        End Get
        Set(value As Integer)
            Me.mImageScalingCalibrationID = value
        End Set
    End Property

    Public Property Flip As Boolean
        Get
            Return Me.mFlip
        End Get
        Set(value As Boolean)
            Me.mFlip = value
        End Set
    End Property

    Public Property FluxScalingFactor As Single
        Get
            Return Me.mFluxScalingFactor
        End Get
        Set(value As Single)
            Me.mFluxScalingFactor = value
        End Set
    End Property

    Public Property GoniometerType As GoniometerType
        Get
            Return Me.mGoniometerType
        End Get
        Set(value As GoniometerType)
            Me.mGoniometerType = value
        End Set
    End Property

    ''' <summary>
    ''' CloneBaseMembers copies this value as-is, so a clone reports the source's change date rather
    ''' than the moment it was cloned.
    ''' </summary>
    Public Property LastChangedDate As Date
        Get
            Return Me.mLastChangedDate
        End Get
        Set(value As Date)
            Me.mLastChangedDate = value
        End Set
    End Property

    Public Property LensDistortionID As Integer
        Get
            Return Me.mLensDistortionID
        End Get
        Set(value As Integer)
            Me.mLensDistortionID = value
        End Set
    End Property

    Public Property MakeIntensity As Boolean
        Get
            Return Me.mMakeIntensity
        End Get
        Set(value As Boolean)
            Me.mMakeIntensity = value
        End Set
    End Property

    ''' <summary>
    ''' CloneBaseMembers copies the ID too, so a clone carries the same MeasurementSetupID as its
    ''' source until another is assigned.
    ''' </summary>
    Public Property MeasurementSetupID As Integer
        Get
            Return Me.mMeasurementSetupID
        End Get
        Set(value As Integer)
            Me.mMeasurementSetupID = value
        End Set
    End Property

    Public Property Mirror As Boolean
        Get
            Return Me.mMirror
        End Get
        Set(value As Boolean)
            Me.mMirror = value
        End Set
    End Property

    Public Property ModelNumber As String
        Get
            Return Me.mModelNumber
        End Get
        Set(value As String)
            Me.mModelNumber = value
        End Set
    End Property

    Public Property MultiPointID As Integer
        Get
            Return Me.mMultiPointID
        End Get
        Set(value As Integer)
            Me.mMultiPointID = value
        End Set
    End Property

    ''' <summary>
    ''' Friend, so code outside this assembly can neither read nor set the dark-frame count;
    ''' CloneBaseMembers still copies it.
    ''' </summary>
    Friend Property NbrDarkFramesToAverage As Integer
        Get
            Return Me.mNbrDarkFramesToAverage
        End Get
        Set(value As Integer)
            Me.mNbrDarkFramesToAverage = value
        End Set
    End Property

    Public Property NbrFramesToAverage As Integer
        Get
            Return Me.mNbrFramesToAverage
        End Get
        Set(value As Integer)
            Me.mNbrFramesToAverage = value
        End Set
    End Property

    ''' <summary>
    ''' Clone copies this array, so changing a position on a clone leaves the source's positions
    ''' unchanged.
    ''' </summary>
    Public Property NDFilterPosition(FilterNumber As Integer) As Integer
        Get
            Return Me.mNDFilterPosition(FilterNumber)
        End Get
        Set(value As Integer)
            Me.mNDFilterPosition(FilterNumber) = value
        End Set
    End Property

    Public Property Notes As String
        Get
            Return Me.mNotes
        End Get
        Set(value As String)
            Me.mNotes = value
        End Set
    End Property

    Public Property PhotometricUnit As PhotometricUnitType
        Get
            Return Me.mPhotometricUnit
        End Get
        Set(value As PhotometricUnitType)
            Me.mPhotometricUnit = value
        End Set
    End Property

    Public Property RequestDescription As Boolean
        Get
            Return Me.mRequestDescription
        End Get
        Set(value As Boolean)
            Me.mRequestDescription = value
        End Set
    End Property

    Public Property SaveinDatabase As Boolean
        Get
            Return Me.mSaveinDatabase
        End Get
        Set(value As Boolean)
            Me.mSaveinDatabase = value
        End Set
    End Property

    ''' <summary>
    ''' Stores a copy of the argument, so later changes to the caller's array do not reach this
    ''' setup. The argument must not be Nothing, because Clone is called on it. The copy's length
    ''' replaces the old one: passing three flags leaves only indexes 0 to 2 valid for
    ''' CaptureFilter, while the other per-filter arrays keep their size.
    ''' </summary>
    Public Sub SetCaptureFilterArray(ByVal CaptureFilter() As Boolean)
        Me.mCaptureFilter = CType(CaptureFilter.Clone, Boolean())
    End Sub

    Public Property Show3dPlot As Boolean
        Get
            Return Me.mShow3dPlot
        End Get
        Set(value As Boolean)
            Me.mShow3dPlot = value
        End Set
    End Property

    Public Property ShowAnalysisForm As Boolean
        Get
            Return Me.mShowAnalysisForm
        End Get
        Set(value As Boolean)
            Me.mShowAnalysisForm = value
        End Set
    End Property

    Public Property ShowBitmap As Boolean
        Get
            Return Me.mShowBitmap
        End Get
        Set(value As Boolean)
            Me.mShowBitmap = value
        End Set
    End Property

    Public Property ShowCIEColorChart As Boolean
        Get
            Return Me.mShowCIEColorChart
        End Get
        Set(value As Boolean)
            Me.mShowCIEColorChart = value
        End Set
    End Property

    Public Property ShowCrossSectionGraph As Boolean
        Get
            Return Me.mShowCrossSectionGraph
        End Get
        Set(value As Boolean)
            Me.mShowCrossSectionGraph = value
        End Set
    End Property

    Public Property ShowHistogram As Boolean
        Get
            Return Me.mShowHistogram
        End Get
        Set(value As Boolean)
            Me.mShowHistogram = value
        End Set
    End Property

    Public Property ShowIsometricPlot As Boolean
        Get
            Return Me.mShowIsometricPlot
        End Get
        Set(value As Boolean)
            Me.mShowIsometricPlot = value
        End Set
    End Property

    Public Property ShowStatusForm As Boolean
        Get
            Return Me.mShowStatusForm
        End Get
        Set(value As Boolean)
            Me.mShowStatusForm = value
        End Set
    End Property

    Public Property SourceRatedFlux As Single
        Get
            Return Me.mSourceRatedFlux
        End Get
        Set(value As Single)
            Me.mSourceRatedFlux = value
        End Set
    End Property

    Public Property SpectralResponse As SpectralResponseType
        Get
            Return Me.mSpectralResponse
        End Get
        Set(value As SpectralResponseType)
            Me.mSpectralResponse = value
        End Set
    End Property

    Public Property StrayLightID As Integer
        Get
            Return Me.mStrayLightID
        End Get
        Set(value As Integer)
            Me.mStrayLightID = value
        End Set
    End Property

    ''' <summary>
    ''' A new Rectangle is built on every read, and Rectangle is a structure. Changing the returned
    ''' value therefore does not alter the setup; assign a whole Rectangle back instead.
    ''' </summary>
    Public Property SubFrameRegion As Rectangle
        Get
            Return New Rectangle(Me.mSubFrameRegionX, Me.mSubFrameRegionY, Me.mSubFrameRegionWidth, Me.mSubFrameRegionHeight)
        End Get
        Set(value As Rectangle)
            ' The four parts are stored as given, so a zero or negative width or height is kept
            ' unchanged.
            Me.mSubFrameRegionX = value.X
            Me.mSubFrameRegionY = value.Y
            Me.mSubFrameRegionWidth = value.Width
            Me.mSubFrameRegionHeight = value.Height
        End Set
    End Property

    ''' <summary>
    ''' Like mCaptureFilter, this starts as a zero-length array and gets its per-filter size from
    ''' Initialize.
    ''' </summary>
    Private mThresholdFilter(-1) As Single

    ''' <summary>
    ''' Per-filter threshold values. Indexes must lie within the array Initialize sized, or the
    ''' access throws IndexOutOfRangeException.
    ''' </summary>
    Public Property ThresholdFilter(FilterNumber As Integer) As Single
        Get
            Return Me.mThresholdFilter(FilterNumber)
        End Get
        Set(value As Single)
            Me.mThresholdFilter(FilterNumber) = value
        End Set
    End Property

    ''' <summary>
    ''' CropThresholdType takes one of these values; a new setup has PercentOfAbsoluteMaximum, value
    ''' 0.
    ''' </summary>
    Public Enum ThresholdType
        PercentOfAbsoluteMaximum
        PercentOfMeasurementMaximum
        PercentOfLuminanceMaximum
        PercentOfLuminanceMaximumWithMedianFilter
    End Enum


    Public Property CropThreshhold As Single
        Get
            Return Me.mCropThreshhold
        End Get
        Set(value As Single)
            Me.mCropThreshhold = value
        End Set
    End Property

    Public Property CropThresholdType As ThresholdType
        Get
            Return Me.mCropThresholdType
        End Get
        Set(value As ThresholdType)
            Me.mCropThresholdType = value
        End Set
    End Property

    Public Property Transpose As Boolean
        Get
            Return Me.mTranspose
        End Get
        Set(value As Boolean)
            Me.mTranspose = value
        End Set
    End Property

    Public Property UseFixedExposureTimes As Boolean
        Get
            Return Me.mUseFixedExposureTimes
        End Get
        Set(value As Boolean)
            Me.mUseFixedExposureTimes = value
        End Set
    End Property

    Public Property WaitForExternalTrigger As Boolean
        Get
            Return Me.mWaitForExternalTrigger
        End Get
        Set(value As Boolean)
            Me.mWaitForExternalTrigger = value
        End Set
    End Property

    Public Property TriggerOut As Boolean
        Get
            Return Me.mTriggerOut
        End Get
        Set(value As Boolean)
            Me.mTriggerOut = value
        End Set
    End Property

    Public Property ExposureDelay As Double
        Get
            Return Me.mExposureDelay
        End Get
        Set(value As Double)
            Me.mExposureDelay = value
        End Set
    End Property

    Public Property TriggerOutDelay As Double
        Get
            Return Me.mTriggerOutDelay
        End Get
        Set(value As Double)
            Me.mTriggerOutDelay = value
        End Set
    End Property

    Public Property ExposureShowOverLimitMessage As Boolean
        Get
            Return Me.mExposureShowOverLimitMessage
        End Get
        Set(value As Boolean)
            Me.mExposureShowOverLimitMessage = value
        End Set
    End Property

    Public Property ApplyRADA As Boolean
        Get
            Return Me.mApplyRADA
        End Get
        Set(value As Boolean)
            Me.mApplyRADA = value
        End Set
    End Property

    Public Property RemoveMoire As Boolean
        Get
            Return Me.mRemoveMoire
        End Get
        Set(value As Boolean)
            Me.mRemoveMoire = value
        End Set
    End Property


#End Region 'User Configurable Properties (non-local fields)


#End Region 'Class Members and Properties

#Region "Constructors"

    Public Sub New()
        MyBase.New()
        ' Initialize sizes the per-filter arrays. Without it they stay zero-length and every
        ' indexed property throws IndexOutOfRangeException.
        Call Initialize()
    End Sub

    ''' <summary>
    ''' Sizes the per-filter arrays exactly as the parameterless constructor does, then takes the
    ''' setup's values from its database record.
    ''' </summary>
    Friend Sub New(ByVal MeasurementSetupDB As PMSystem_MasterDataSet.MeasurementSetupRow)
        ' Initialize runs first because its ReDim replaces each per-filter array with a fresh
        ' zeroed one; calling it after ReadFrom would wipe any per-filter values already read.
        Call Initialize()
        ReadFrom(MeasurementSetupDB)
    End Sub

    ''' <summary>
    ''' Gives each per-filter array MaxNbrCaptureFilters elements. ReDim takes an upper bound, hence
    ''' the - 1: a maximum of 4 yields indexes 0 to 3. Without Preserve each ReDim replaces the
    ''' array, so all flags start False and all numbers 0.
    ''' </summary>
    Private Sub Initialize()
        ' The size comes from the shared maximum rather than NbrCaptureFilters, because no
        ' spectrometer setup is attached yet when the constructors run.
        Const InitialNbrCaptureFilters As Integer = SpectrometerMeasurementSetup.MaxNbrCaptureFilters
        ReDim Me.mCaptureFilter(InitialNbrCaptureFilters - 1)
        ReDim Me.mNDFilterPosition(InitialNbrCaptureFilters - 1)
        ReDim Me.mThresholdFilter(InitialNbrCaptureFilters - 1)

        ReDim Me.mExposureTime(InitialNbrCaptureFilters - 1)
        ReDim Me.mFixedExposureTime(InitialNbrCaptureFilters - 1)
    End Sub

#End Region 'Constructors

#Region "Public Methods"

    ''' <summary>
    ''' The clone starts from New. It then gets the properties listed in CloneBaseMembers, copies
    ''' of the per-filter arrays, the lens settings and the same SpectrometerMeasurementSetup
    ''' instance.
    ''' </summary>
    Public Function Clone() As MeasurementSetup
        ' New runs Initialize, so the clone briefly holds fresh zeroed arrays. The copies below
        ' replace them, giving the clone the source's array lengths, including a capture-flag
        ' array resized by SetCaptureFilterArray.
        Dim MsClone As New MeasurementSetup

        ' Passes the clone as target and Me as source. CloneBaseMembers copies only the
        ' non-indexed properties and then hands the clone to CloneCalibrationMembers.
        Call Me.CloneBaseMembers(MsClone, Me)
        ' Array.Clone makes new arrays holding the same value-type elements, so later edits to the
        ' clone's per-filter values never reach the source.
        MsClone.mCaptureFilter = CType(Me.mCaptureFilter.Clone, Boolean())
        MsClone.mNDFilterPosition = CType(Me.mNDFilterPosition.Clone, Integer())
        MsClone.mThresholdFilter = CType(Me.mThresholdFilter.Clone, Single())
        MsClone.mExposureTime = CType(Me.mExposureTime.Clone, Single())
        MsClone.mFixedExposureTime = CType(Me.mFixedExposureTime.Clone, Single())
        MsClone.ChosenLensSettingSource = Me.ChosenLensSettingSource
        MsClone.LensDistance = Me.LensDistance
        MsClone.LensfStop = Me.LensfStop
        ' Only the reference is copied, so changes made through either setup's
        ' SpectrometerMeasurementSetup are seen by both, and their NbrCaptureFilters values stay
        ' equal.
        MsClone.SpectrometerMeasurementSetup = Me.SpectrometerMeasurementSetup

        Return MsClone
    End Function

#End Region 'Public Methods

#Region "Protected Methods"

    ''' <summary>
    ''' Copies each non-indexed configurable property through its setter. A Nothing clone makes the
    ''' method do nothing, while a Nothing source with a real clone throws NullReferenceException at
    ''' the first read. MyClone is ByRef but never reassigned, so the caller's variable keeps the
    ''' same object.
    ''' </summary>
    Protected Sub CloneBaseMembers(ByRef MyClone As MeasurementSetup, ByVal MySource As MeasurementSetup)
        If (MyClone IsNot Nothing) Then
            With MyClone
                .ShutterDoubleSweep = MySource.ShutterDoubleSweep
                .WashMeasurement = MySource.WashMeasurement
                .AutoAdjustExposure = MySource.AutoAdjustExposure
                .BinningX = MySource.BinningX
                .BinningY = MySource.BinningY
                .CanCancelCapture = MySource.CanCancelCapture
                .ColorCalID = MySource.ColorCalID
                .ColorShiftCorrectionID = MySource.ColorShiftCorrectionID
                .DarkImageOptions = MySource.DarkImageOptions
                .Description = MySource.Description
                .DigitizingSpeed = MySource.DigitizingSpeed
                .DistanceUnit = MySource.DistanceUnit
                .DUTDistance = MySource.DUTDistance
                .ExposureLimitMethod = MySource.ExposureLimitMethod
                .FlatFieldID = MySource.FlatFieldID
                .ImageScalingCalibrationID = MySource.ImageScalingCalibrationID
                .Flip = MySource.Flip
                .FluxScalingFactor = MySource.FluxScalingFactor
                .GoniometerType = MySource.GoniometerType
                .LastChangedDate = MySource.LastChangedDate
                .LensDistortionID = MySource.LensDistortionID
                .MakeIntensity = MySource.MakeIntensity
                .MeasurementSetupID = MySource.MeasurementSetupID
                .Mirror = MySource.Mirror
                .ModelNumber = MySource.ModelNumber
                .MultiPointID = MySource.MultiPointID
                .NbrDarkFramesToAverage = MySource.NbrDarkFramesToAverage
                .NbrFramesToAverage = MySource.NbrFramesToAverage
                .Notes = MySource.Notes
                .PhotometricUnit = MySource.PhotometricUnit
                .RequestDescription = MySource.RequestDescription
                .SaveinDatabase = MySource.SaveinDatabase
                .Show3dPlot = MySource.Show3dPlot
                .ShowAnalysisForm = MySource.ShowAnalysisForm
                .ShowBitmap = MySource.ShowBitmap
                .ShowCIEColorChart = MySource.ShowCIEColorChart
                .ShowCrossSectionGraph = MySource.ShowCrossSectionGraph
                .ShowHistogram = MySource.ShowHistogram
                .ShowIsometricPlot = MySource.ShowIsometricPlot
                .ShowStatusForm = MySource.ShowStatusForm
                .SourceRatedFlux = MySource.SourceRatedFlux
                .SpectralResponse = MySource.SpectralResponse
                .StrayLightID = MySource.StrayLightID
                ' SubFrameRegion round-trips through a Rectangle, copying all four stored parts in
                ' one assignment.
                .SubFrameRegion = MySource.SubFrameRegion
                .CropThreshhold = MySource.CropThreshhold
                .CropThresholdType = MySource.CropThresholdType
                .Transpose = MySource.Transpose
                .UseFixedExposureTimes = MySource.UseFixedExposureTimes
                .WaitForExternalTrigger = MySource.WaitForExternalTrigger
                .TriggerOut = MySource.TriggerOut
                .ExposureDelay = MySource.ExposureDelay
                .TriggerOutDelay = MySource.TriggerOutDelay
                .ExposureShowOverLimitMessage = MySource.ExposureShowOverLimitMessage
                .ApplyRADA = MySource.ApplyRADA
                .RemoveMoire = MySource.RemoveMoire
            End With
            ' This runs after all property copies, on the source with the clone as argument, and
            ' is reached only when the clone is not Nothing.
            MySource.CloneCalibrationMembers(MyClone)
        End If

    End Sub

#End Region 'Protected Methods

#Region "Public Properties"

    ''' <summary>
    ''' Nothing until assigned, since neither constructor sets it. NbrCaptureFilters depends on it.
    ''' Clone shares the same instance with the copy.
    ''' </summary>
    Public Property SpectrometerMeasurementSetup As SpectrometerMeasurementSetup
        Get
            Return Me.mSpectrometerMeasurementSetup
        End Get
        Set(value As SpectrometerMeasurementSetup)
            Me.mSpectrometerMeasurementSetup = value
        End Set
    End Property


#End Region 'Public Properties

End Class 'MeasurementSetup
