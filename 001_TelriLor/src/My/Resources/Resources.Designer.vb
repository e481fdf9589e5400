Option Strict On
Option Explicit On

Imports System

Namespace My.Resources

    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                Return Nothing
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return Nothing
            End Get
            Set
            End Set
        End Property

        Friend ReadOnly Property AdaptiveString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property AdditionString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property AdjExpString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property BegXString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property BegYString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property BinningString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property BlueString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property BottomString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property BrightAndColorCalCreatedMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CalculationErrorOfColorCalMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CalDatabaseConversionMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CalibrationWizardTitle() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CalImageSaveProblemMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CalMatchMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CameraIDChangedMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CameraWarningString1() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CameraWarningString2() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CameraWarningString3() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CameraWarningString4() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CancelMeasDbConversionMesg() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CancelProcessString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CaptureMeasMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ChangeDisString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CheckCalibrationDbVersionMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ChecklistItemsProblemMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CheckMeasurementDbVersionMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ChooseColorCalMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ChromaticityuString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ChromaticityvString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ChromaticityxString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ChromaticityyString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ClearString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CloseNoSaveMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ColorCalForSingleFilterMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ColorCalibrationString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ColorCalMatchColorFilterMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ColorCalMatchNDFilterMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ColorCalNoExist() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ColorCalTooManyFilters() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ColorMatrixString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ColorNumString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CompleteString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ConnectCalibrationDbMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ContactSupportMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ConverMeasDbMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ConversionCanceledMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ConvertCalibrationDbMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CorrelatedColorTempString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CurrentlyConvertingTheFileString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property CylindricalString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property DatabaseErrorTitle() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property DataGeneratedString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property DeleteCalibrationMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property DeleteMeasurementSetupMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property DescriptionExistMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property DigitizingSpeedString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property DistanceUnitString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property DivisionString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property dots() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property EditMultiPointCalString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property EditStrayLightCalString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property EndXString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property EndYString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property EnterBrightnessValueMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property EnterChromaticityMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property EnterCommentsMssage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property EnterDescriptionMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property EnterDescriptionTitle() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property EnterDistanceOfTwoMarkersMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property EnterFocalLengthMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property EqualColorNumMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ErrorMeasInFocusMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ExitCalibrationMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ExportDataString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ExportedString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ExportIESFileString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ExposureLimitString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ExposureMethodBrightNoneString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ExposureMethodBrightString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ExposureMethodNoneString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ExposureMethodStandardString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property FastString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property FileExistsWarningMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property FilelockedMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property FindGeometricCenterMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property FindOldProMetricDbMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property FinishString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property FlatFieldBinMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property FlatFieldCalibrationString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property FlatString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property FocusModeMeasurementString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property FocusModeString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property FrameDimensionChangeMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property FuncToRescaleColorCalMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property GoniometerTypeString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property GreenString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property GridPoints() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property help() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property IllumIrradNoSourceString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property IllumIrradWithSourceString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ImageScalingCalString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ImageScalingString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property InitializeMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property InvalidCalImageMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property InvalidMeasDbMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property InvalidPathNameMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property LeftString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property LensDistortionCalString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property LuminanceValuesMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property LumRadWithSourceString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MakeIntensityString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MarkerPositonsMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasCurString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasDbConversionMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasNewString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasureChromaticityMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasurementAdditionString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasurementCancelled() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasurementDBError1() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasurementDBError2() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasurementDivisionString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasurementInformationString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasurementMultiplicationString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasurementOperationsString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasurementSetupTitle() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MeasurementSubtractionString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MediumString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MultiAreaString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MultiplicationString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MultiPointCalibrationString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MultiPointCalListString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MultiPointCalString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property MustFinishTheFlatFieldMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property NDFilterPositionString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property NoCalibrationsExistMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property NoMeasurementMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property NoneString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property NonExistentString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property NumberPointsMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property nxString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property nyString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property OffsetString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property OfString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property OnOffPOIString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property OtherString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property OverexposedMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property OverwriteCalibrationMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property PercentOfCenterString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property PhotometricUnitMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property PhysicalString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property PleaseMakeSureDataMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property POIBitmap() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Primary1RedString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Primary2GreenString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Primary3BlueString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Primary4WhiteString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ReadyString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property RedString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property RequireRestartMeasMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property RescalingCancelledMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property resize() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property RightString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Rotate() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property RotateString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SaveCalChangeMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SaveCancelledMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SaveChangesMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SaveMeasChangeMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ScaleDistanceString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ScaleLvString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ScalingPointString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SelectBaseColorCalMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SelectedNoNDFilterMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SelecteOneColorFilterMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SelectGreenMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SelectMeasurementMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SelectOneColorMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SetExposureTimesString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SetImageScaleString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SlowString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Small_Analysis_New() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Small_Bitmap_New2() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Small_Cross_Section_New() As System.Drawing.Bitmap
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SpectralResponseString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Step10RecordCalibrationImage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Step14FinishCalibration() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Step1EnterSetupGeometry() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Step20Finishcalibrationwithnosource() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Step22PrepareforCalibrationImage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Step23SetupEquipment() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Step24SetupCameraandULS() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Step25SetupCameraandDUT() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Step4PerformImageScaling() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property Step9SetFlatFieldExposureTime() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property StrayLightCalListString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property StrayLightCalString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property StrayLightDescriptionString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SubframeString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property SubtractionString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ThresholdString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property TopString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ToTheNewDatabaseFormatString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property TransformationString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property TristimulusXString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property TristimulusYString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property TristimulusZString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property TwoBlueFiltersMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property TwoGreenFiltersMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property TwoRedFiltersMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property UnknowString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property UpdateCalibrationProblemMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property WarningMessageHead() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property XBString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property XLocationString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property YLocationString() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ZeroDistanceMessage() As String
            Get
                Return Nothing
            End Get
        End Property

        Friend ReadOnly Property ZeroSourceDistanceMessage() As String
            Get
                Return Nothing
            End Get
        End Property
    End Module
End Namespace
