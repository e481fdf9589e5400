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
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("TelriLor.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property AdaptiveString() As String
            Get
                Return ResourceManager.GetString("AdaptiveString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AdditionString() As String
            Get
                Return ResourceManager.GetString("AdditionString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property AdjExpString() As String
            Get
                Return ResourceManager.GetString("AdjExpString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BegXString() As String
            Get
                Return ResourceManager.GetString("BegXString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BegYString() As String
            Get
                Return ResourceManager.GetString("BegYString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BinningString() As String
            Get
                Return ResourceManager.GetString("BinningString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BlueString() As String
            Get
                Return ResourceManager.GetString("BlueString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BottomString() As String
            Get
                Return ResourceManager.GetString("BottomString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property BrightAndColorCalCreatedMessage() As String
            Get
                Return ResourceManager.GetString("BrightAndColorCalCreatedMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CalculationErrorOfColorCalMessage() As String
            Get
                Return ResourceManager.GetString("CalculationErrorOfColorCalMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CalDatabaseConversionMessage() As String
            Get
                Return ResourceManager.GetString("CalDatabaseConversionMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CalibrationWizardTitle() As String
            Get
                Return ResourceManager.GetString("CalibrationWizardTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CalImageSaveProblemMessage() As String
            Get
                Return ResourceManager.GetString("CalImageSaveProblemMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CalMatchMessage() As String
            Get
                Return ResourceManager.GetString("CalMatchMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CameraIDChangedMessage() As String
            Get
                Return ResourceManager.GetString("CameraIDChangedMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CameraWarningString1() As String
            Get
                Return ResourceManager.GetString("CameraWarningString1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CameraWarningString2() As String
            Get
                Return ResourceManager.GetString("CameraWarningString2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CameraWarningString3() As String
            Get
                Return ResourceManager.GetString("CameraWarningString3", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CameraWarningString4() As String
            Get
                Return ResourceManager.GetString("CameraWarningString4", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CancelMeasDbConversionMesg() As String
            Get
                Return ResourceManager.GetString("CancelMeasDbConversionMesg", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CancelProcessString() As String
            Get
                Return ResourceManager.GetString("CancelProcessString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CaptureMeasMessage() As String
            Get
                Return ResourceManager.GetString("CaptureMeasMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ChangeDisString() As String
            Get
                Return ResourceManager.GetString("ChangeDisString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CheckCalibrationDbVersionMessage() As String
            Get
                Return ResourceManager.GetString("CheckCalibrationDbVersionMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ChecklistItemsProblemMessage() As String
            Get
                Return ResourceManager.GetString("ChecklistItemsProblemMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CheckMeasurementDbVersionMessage() As String
            Get
                Return ResourceManager.GetString("CheckMeasurementDbVersionMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ChooseColorCalMessage() As String
            Get
                Return ResourceManager.GetString("ChooseColorCalMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ChromaticityuString() As String
            Get
                Return ResourceManager.GetString("ChromaticityuString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ChromaticityvString() As String
            Get
                Return ResourceManager.GetString("ChromaticityvString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ChromaticityxString() As String
            Get
                Return ResourceManager.GetString("ChromaticityxString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ChromaticityyString() As String
            Get
                Return ResourceManager.GetString("ChromaticityyString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ClearString() As String
            Get
                Return ResourceManager.GetString("ClearString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CloseNoSaveMessage() As String
            Get
                Return ResourceManager.GetString("CloseNoSaveMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColorCalForSingleFilterMessage() As String
            Get
                Return ResourceManager.GetString("ColorCalForSingleFilterMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColorCalibrationString() As String
            Get
                Return ResourceManager.GetString("ColorCalibrationString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColorCalMatchColorFilterMessage() As String
            Get
                Return ResourceManager.GetString("ColorCalMatchColorFilterMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColorCalMatchNDFilterMessage() As String
            Get
                Return ResourceManager.GetString("ColorCalMatchNDFilterMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColorCalNoExist() As String
            Get
                Return ResourceManager.GetString("ColorCalNoExist", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColorCalTooManyFilters() As String
            Get
                Return ResourceManager.GetString("ColorCalTooManyFilters", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColorMatrixString() As String
            Get
                Return ResourceManager.GetString("ColorMatrixString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ColorNumString() As String
            Get
                Return ResourceManager.GetString("ColorNumString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CompleteString() As String
            Get
                Return ResourceManager.GetString("CompleteString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConnectCalibrationDbMessage() As String
            Get
                Return ResourceManager.GetString("ConnectCalibrationDbMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ContactSupportMessage() As String
            Get
                Return ResourceManager.GetString("ContactSupportMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConverMeasDbMessage() As String
            Get
                Return ResourceManager.GetString("ConverMeasDbMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConversionCanceledMessage() As String
            Get
                Return ResourceManager.GetString("ConversionCanceledMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ConvertCalibrationDbMessage() As String
            Get
                Return ResourceManager.GetString("ConvertCalibrationDbMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CorrelatedColorTempString() As String
            Get
                Return ResourceManager.GetString("CorrelatedColorTempString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CurrentlyConvertingTheFileString() As String
            Get
                Return ResourceManager.GetString("CurrentlyConvertingTheFileString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property CylindricalString() As String
            Get
                Return ResourceManager.GetString("CylindricalString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DatabaseErrorTitle() As String
            Get
                Return ResourceManager.GetString("DatabaseErrorTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DataGeneratedString() As String
            Get
                Return ResourceManager.GetString("DataGeneratedString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteCalibrationMessage() As String
            Get
                Return ResourceManager.GetString("DeleteCalibrationMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DeleteMeasurementSetupMessage() As String
            Get
                Return ResourceManager.GetString("DeleteMeasurementSetupMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DescriptionExistMessage() As String
            Get
                Return ResourceManager.GetString("DescriptionExistMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DigitizingSpeedString() As String
            Get
                Return ResourceManager.GetString("DigitizingSpeedString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DistanceUnitString() As String
            Get
                Return ResourceManager.GetString("DistanceUnitString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property DivisionString() As String
            Get
                Return ResourceManager.GetString("DivisionString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property dots() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("dots", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property EditMultiPointCalString() As String
            Get
                Return ResourceManager.GetString("EditMultiPointCalString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EditStrayLightCalString() As String
            Get
                Return ResourceManager.GetString("EditStrayLightCalString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EndXString() As String
            Get
                Return ResourceManager.GetString("EndXString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EndYString() As String
            Get
                Return ResourceManager.GetString("EndYString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EnterBrightnessValueMessage() As String
            Get
                Return ResourceManager.GetString("EnterBrightnessValueMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EnterChromaticityMessage() As String
            Get
                Return ResourceManager.GetString("EnterChromaticityMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EnterCommentsMssage() As String
            Get
                Return ResourceManager.GetString("EnterCommentsMssage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EnterDescriptionMessage() As String
            Get
                Return ResourceManager.GetString("EnterDescriptionMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EnterDescriptionTitle() As String
            Get
                Return ResourceManager.GetString("EnterDescriptionTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EnterDistanceOfTwoMarkersMessage() As String
            Get
                Return ResourceManager.GetString("EnterDistanceOfTwoMarkersMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EnterFocalLengthMessage() As String
            Get
                Return ResourceManager.GetString("EnterFocalLengthMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property EqualColorNumMessage() As String
            Get
                Return ResourceManager.GetString("EqualColorNumMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ErrorMeasInFocusMessage() As String
            Get
                Return ResourceManager.GetString("ErrorMeasInFocusMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExitCalibrationMessage() As String
            Get
                Return ResourceManager.GetString("ExitCalibrationMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExportDataString() As String
            Get
                Return ResourceManager.GetString("ExportDataString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExportedString() As String
            Get
                Return ResourceManager.GetString("ExportedString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExportIESFileString() As String
            Get
                Return ResourceManager.GetString("ExportIESFileString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExposureLimitString() As String
            Get
                Return ResourceManager.GetString("ExposureLimitString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExposureMethodBrightNoneString() As String
            Get
                Return ResourceManager.GetString("ExposureMethodBrightNoneString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExposureMethodBrightString() As String
            Get
                Return ResourceManager.GetString("ExposureMethodBrightString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExposureMethodNoneString() As String
            Get
                Return ResourceManager.GetString("ExposureMethodNoneString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ExposureMethodStandardString() As String
            Get
                Return ResourceManager.GetString("ExposureMethodStandardString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FastString() As String
            Get
                Return ResourceManager.GetString("FastString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FileExistsWarningMessage() As String
            Get
                Return ResourceManager.GetString("FileExistsWarningMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FilelockedMessage() As String
            Get
                Return ResourceManager.GetString("FilelockedMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FindGeometricCenterMessage() As String
            Get
                Return ResourceManager.GetString("FindGeometricCenterMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FindOldProMetricDbMessage() As String
            Get
                Return ResourceManager.GetString("FindOldProMetricDbMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FinishString() As String
            Get
                Return ResourceManager.GetString("FinishString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FlatFieldBinMessage() As String
            Get
                Return ResourceManager.GetString("FlatFieldBinMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FlatFieldCalibrationString() As String
            Get
                Return ResourceManager.GetString("FlatFieldCalibrationString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FlatString() As String
            Get
                Return ResourceManager.GetString("FlatString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FocusModeMeasurementString() As String
            Get
                Return ResourceManager.GetString("FocusModeMeasurementString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FocusModeString() As String
            Get
                Return ResourceManager.GetString("FocusModeString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FrameDimensionChangeMessage() As String
            Get
                Return ResourceManager.GetString("FrameDimensionChangeMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property FuncToRescaleColorCalMessage() As String
            Get
                Return ResourceManager.GetString("FuncToRescaleColorCalMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GoniometerTypeString() As String
            Get
                Return ResourceManager.GetString("GoniometerTypeString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GreenString() As String
            Get
                Return ResourceManager.GetString("GreenString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property GridPoints() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("GridPoints", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property help() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("help", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property IllumIrradNoSourceString() As String
            Get
                Return ResourceManager.GetString("IllumIrradNoSourceString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property IllumIrradWithSourceString() As String
            Get
                Return ResourceManager.GetString("IllumIrradWithSourceString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ImageScalingCalString() As String
            Get
                Return ResourceManager.GetString("ImageScalingCalString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ImageScalingString() As String
            Get
                Return ResourceManager.GetString("ImageScalingString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InitializeMessage() As String
            Get
                Return ResourceManager.GetString("InitializeMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InvalidCalImageMessage() As String
            Get
                Return ResourceManager.GetString("InvalidCalImageMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InvalidMeasDbMessage() As String
            Get
                Return ResourceManager.GetString("InvalidMeasDbMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property InvalidPathNameMessage() As String
            Get
                Return ResourceManager.GetString("InvalidPathNameMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LeftString() As String
            Get
                Return ResourceManager.GetString("LeftString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LensDistortionCalString() As String
            Get
                Return ResourceManager.GetString("LensDistortionCalString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LuminanceValuesMessage() As String
            Get
                Return ResourceManager.GetString("LuminanceValuesMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property LumRadWithSourceString() As String
            Get
                Return ResourceManager.GetString("LumRadWithSourceString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MakeIntensityString() As String
            Get
                Return ResourceManager.GetString("MakeIntensityString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MarkerPositonsMessage() As String
            Get
                Return ResourceManager.GetString("MarkerPositonsMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasCurString() As String
            Get
                Return ResourceManager.GetString("MeasCurString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasDbConversionMessage() As String
            Get
                Return ResourceManager.GetString("MeasDbConversionMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasNewString() As String
            Get
                Return ResourceManager.GetString("MeasNewString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasureChromaticityMessage() As String
            Get
                Return ResourceManager.GetString("MeasureChromaticityMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementAdditionString() As String
            Get
                Return ResourceManager.GetString("MeasurementAdditionString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementCancelled() As String
            Get
                Return ResourceManager.GetString("MeasurementCancelled", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementDBError1() As String
            Get
                Return ResourceManager.GetString("MeasurementDBError1", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementDBError2() As String
            Get
                Return ResourceManager.GetString("MeasurementDBError2", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementDivisionString() As String
            Get
                Return ResourceManager.GetString("MeasurementDivisionString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementInformationString() As String
            Get
                Return ResourceManager.GetString("MeasurementInformationString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementMultiplicationString() As String
            Get
                Return ResourceManager.GetString("MeasurementMultiplicationString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementOperationsString() As String
            Get
                Return ResourceManager.GetString("MeasurementOperationsString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementSetupTitle() As String
            Get
                Return ResourceManager.GetString("MeasurementSetupTitle", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MeasurementSubtractionString() As String
            Get
                Return ResourceManager.GetString("MeasurementSubtractionString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MediumString() As String
            Get
                Return ResourceManager.GetString("MediumString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiAreaString() As String
            Get
                Return ResourceManager.GetString("MultiAreaString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiplicationString() As String
            Get
                Return ResourceManager.GetString("MultiplicationString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiPointCalibrationString() As String
            Get
                Return ResourceManager.GetString("MultiPointCalibrationString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiPointCalListString() As String
            Get
                Return ResourceManager.GetString("MultiPointCalListString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MultiPointCalString() As String
            Get
                Return ResourceManager.GetString("MultiPointCalString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property MustFinishTheFlatFieldMessage() As String
            Get
                Return ResourceManager.GetString("MustFinishTheFlatFieldMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NDFilterPositionString() As String
            Get
                Return ResourceManager.GetString("NDFilterPositionString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoCalibrationsExistMessage() As String
            Get
                Return ResourceManager.GetString("NoCalibrationsExistMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoMeasurementMessage() As String
            Get
                Return ResourceManager.GetString("NoMeasurementMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NoneString() As String
            Get
                Return ResourceManager.GetString("NoneString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NonExistentString() As String
            Get
                Return ResourceManager.GetString("NonExistentString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property NumberPointsMessage() As String
            Get
                Return ResourceManager.GetString("NumberPointsMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property nxString() As String
            Get
                Return ResourceManager.GetString("nxString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property nyString() As String
            Get
                Return ResourceManager.GetString("nyString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OffsetString() As String
            Get
                Return ResourceManager.GetString("OffsetString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OfString() As String
            Get
                Return ResourceManager.GetString("OfString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OnOffPOIString() As String
            Get
                Return ResourceManager.GetString("OnOffPOIString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OtherString() As String
            Get
                Return ResourceManager.GetString("OtherString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OverexposedMessage() As String
            Get
                Return ResourceManager.GetString("OverexposedMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property OverwriteCalibrationMessage() As String
            Get
                Return ResourceManager.GetString("OverwriteCalibrationMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PercentOfCenterString() As String
            Get
                Return ResourceManager.GetString("PercentOfCenterString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PhotometricUnitMessage() As String
            Get
                Return ResourceManager.GetString("PhotometricUnitMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PhysicalString() As String
            Get
                Return ResourceManager.GetString("PhysicalString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PleaseMakeSureDataMessage() As String
            Get
                Return ResourceManager.GetString("PleaseMakeSureDataMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property POIBitmap() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("POIBitmap", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Primary1RedString() As String
            Get
                Return ResourceManager.GetString("Primary1RedString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Primary2GreenString() As String
            Get
                Return ResourceManager.GetString("Primary2GreenString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Primary3BlueString() As String
            Get
                Return ResourceManager.GetString("Primary3BlueString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Primary4WhiteString() As String
            Get
                Return ResourceManager.GetString("Primary4WhiteString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ReadyString() As String
            Get
                Return ResourceManager.GetString("ReadyString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RedString() As String
            Get
                Return ResourceManager.GetString("RedString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RequireRestartMeasMessage() As String
            Get
                Return ResourceManager.GetString("RequireRestartMeasMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property RescalingCancelledMessage() As String
            Get
                Return ResourceManager.GetString("RescalingCancelledMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property resize() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("resize", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RightString() As String
            Get
                Return ResourceManager.GetString("RightString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Rotate() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Rotate", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property RotateString() As String
            Get
                Return ResourceManager.GetString("RotateString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SaveCalChangeMessage() As String
            Get
                Return ResourceManager.GetString("SaveCalChangeMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SaveCancelledMessage() As String
            Get
                Return ResourceManager.GetString("SaveCancelledMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SaveChangesMessage() As String
            Get
                Return ResourceManager.GetString("SaveChangesMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SaveMeasChangeMessage() As String
            Get
                Return ResourceManager.GetString("SaveMeasChangeMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ScaleDistanceString() As String
            Get
                Return ResourceManager.GetString("ScaleDistanceString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ScaleLvString() As String
            Get
                Return ResourceManager.GetString("ScaleLvString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ScalingPointString() As String
            Get
                Return ResourceManager.GetString("ScalingPointString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectBaseColorCalMessage() As String
            Get
                Return ResourceManager.GetString("SelectBaseColorCalMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectedNoNDFilterMessage() As String
            Get
                Return ResourceManager.GetString("SelectedNoNDFilterMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelecteOneColorFilterMessage() As String
            Get
                Return ResourceManager.GetString("SelecteOneColorFilterMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectGreenMessage() As String
            Get
                Return ResourceManager.GetString("SelectGreenMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectMeasurementMessage() As String
            Get
                Return ResourceManager.GetString("SelectMeasurementMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SelectOneColorMessage() As String
            Get
                Return ResourceManager.GetString("SelectOneColorMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SetExposureTimesString() As String
            Get
                Return ResourceManager.GetString("SetExposureTimesString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SetImageScaleString() As String
            Get
                Return ResourceManager.GetString("SetImageScaleString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SlowString() As String
            Get
                Return ResourceManager.GetString("SlowString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Small_Analysis_New() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Small_Analysis_New", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Small_Bitmap_New2() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Small_Bitmap_New2", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Small_Cross_Section_New() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Small_Cross_Section_New", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SpectralResponseString() As String
            Get
                Return ResourceManager.GetString("SpectralResponseString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Step10RecordCalibrationImage() As String
            Get
                Return ResourceManager.GetString("Step10RecordCalibrationImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Step14FinishCalibration() As String
            Get
                Return ResourceManager.GetString("Step14FinishCalibration", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Step1EnterSetupGeometry() As String
            Get
                Return ResourceManager.GetString("Step1EnterSetupGeometry", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Step20Finishcalibrationwithnosource() As String
            Get
                Return ResourceManager.GetString("Step20Finishcalibrationwithnosource", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Step22PrepareforCalibrationImage() As String
            Get
                Return ResourceManager.GetString("Step22PrepareforCalibrationImage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Step23SetupEquipment() As String
            Get
                Return ResourceManager.GetString("Step23SetupEquipment", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Step24SetupCameraandULS() As String
            Get
                Return ResourceManager.GetString("Step24SetupCameraandULS", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Step25SetupCameraandDUT() As String
            Get
                Return ResourceManager.GetString("Step25SetupCameraandDUT", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Step4PerformImageScaling() As String
            Get
                Return ResourceManager.GetString("Step4PerformImageScaling", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property Step9SetFlatFieldExposureTime() As String
            Get
                Return ResourceManager.GetString("Step9SetFlatFieldExposureTime", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StrayLightCalListString() As String
            Get
                Return ResourceManager.GetString("StrayLightCalListString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StrayLightCalString() As String
            Get
                Return ResourceManager.GetString("StrayLightCalString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property StrayLightDescriptionString() As String
            Get
                Return ResourceManager.GetString("StrayLightDescriptionString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SubframeString() As String
            Get
                Return ResourceManager.GetString("SubframeString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property SubtractionString() As String
            Get
                Return ResourceManager.GetString("SubtractionString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ThresholdString() As String
            Get
                Return ResourceManager.GetString("ThresholdString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TopString() As String
            Get
                Return ResourceManager.GetString("TopString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ToTheNewDatabaseFormatString() As String
            Get
                Return ResourceManager.GetString("ToTheNewDatabaseFormatString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TransformationString() As String
            Get
                Return ResourceManager.GetString("TransformationString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TristimulusXString() As String
            Get
                Return ResourceManager.GetString("TristimulusXString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TristimulusYString() As String
            Get
                Return ResourceManager.GetString("TristimulusYString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TristimulusZString() As String
            Get
                Return ResourceManager.GetString("TristimulusZString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TwoBlueFiltersMessage() As String
            Get
                Return ResourceManager.GetString("TwoBlueFiltersMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TwoGreenFiltersMessage() As String
            Get
                Return ResourceManager.GetString("TwoGreenFiltersMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property TwoRedFiltersMessage() As String
            Get
                Return ResourceManager.GetString("TwoRedFiltersMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UnknowString() As String
            Get
                Return ResourceManager.GetString("UnknowString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property UpdateCalibrationProblemMessage() As String
            Get
                Return ResourceManager.GetString("UpdateCalibrationProblemMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property WarningMessageHead() As String
            Get
                Return ResourceManager.GetString("WarningMessageHead", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XBString() As String
            Get
                Return ResourceManager.GetString("XBString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property XLocationString() As String
            Get
                Return ResourceManager.GetString("XLocationString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property YLocationString() As String
            Get
                Return ResourceManager.GetString("YLocationString", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZeroDistanceMessage() As String
            Get
                Return ResourceManager.GetString("ZeroDistanceMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property ZeroSourceDistanceMessage() As String
            Get
                Return ResourceManager.GetString("ZeroSourceDistanceMessage", resourceCulture)
            End Get
        End Property

        Friend ReadOnly Property PMRemove() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PMRemove", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PMEditDataForm() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("PMEditDataForm", resourceCulture)
                Return CType(obj, System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property PMLogo_vs() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("PMLogo_vs", resourceCulture)
                Return CType(obj, System.Drawing.Icon)
            End Get
        End Property

    End Module
End Namespace
