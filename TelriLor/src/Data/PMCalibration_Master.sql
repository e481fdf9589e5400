-- System master (calibration) database: PMSystem_MasterDataSet and the generic calibration tables. Templates: PMCalibration_Master.sdf, PMCalibration_Master.calx.
-- SQLite schema; the template database is made from this file.

CREATE TABLE [FlatFieldCalibration] (
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [CalibrationDesc] nvarchar(100),
    [LensSetID] int,
    [CamOffsetHoriz] real,
    [CamOffsetVert] real,
    [ScreenRadius] real,
    [CameraDistance] real,
    [fNumber] real,
    [ExposureFactor] real,
    [HorzBinLevel] smallint,
    [VertBinLevel] smallint,
    [SourceDist] real,
    [SourceDia] real,
    [CalOffsetHorz] real,
    [CalOffsetVert] real,
    [DUTDistance] real,
    [DistanceUnit] smallint,
    [CameraID] int,
    [MeasurementType] smallint,
    [CalibrationDate] datetime,
    [CalibrationNotes] nvarchar(255),
    [NbrAveraged] int,
    [FFImageType] smallint,
    [ScaleFactorCol] real,
    [ScaleFactorRow] real,
    [LuminanceScaleFactor] float,
    [SpectralResponse] smallint,
    [PhotometricUnit] smallint,
    [WillDeleteSw] nvarchar(1) NOT NULL DEFAULT 'n'
);

CREATE TABLE [FlatFieldCalibrationImage] (
    [pmttffID] int,
    [pmtcfID] smallint,
    [pmndfID] smallint,
    [BitmapID] int,
    [BackgroundCalibrationID] int,
    [pmrtID] smallint,
    [FocusScore] float,
    [Bitmap] image,
    [datetimeUTC] datetime
);

CREATE TABLE [MultiPointCal] (
    [MultiPointCalID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [Description] nvarchar(100),
    [CalibrationDate] datetime,
    [StrayLight] bit,
    [CameraID] int,
    [XScale] real,
    [YScale] real,
    [XOffset] real,
    [YOffset] real,
    [BinningX] int,
    [BinningY] int,
    [NbrPoints] smallint,
    [LensDistortionID] int,
    [Active] bit,
    [InterpolateX] bit,
    [InterpolateY] bit
);

CREATE TABLE [MultiPointCalPoint] (
    [MultiPointCalPointID] int,
    [X_um] real,
    [Y_um] real,
    [LensOrderNumber] smallint,
    [ModelHeight_um] real,
    [XAngle_deg] real,
    [YAngle_deg] real,
    [MultiPointCalID] int,
    [RecordNumber] smallint,
    [XLocation_um] real,
    [YLocation_um] real,
    [Height_um] real,
    PRIMARY KEY ([MultiPointCalPointID])
);

CREATE TABLE [Linearity] (
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [Binning] int,
    [DigitizingSpeed] int,
    [NumberOfSteps] int,
    [Data] image,
    [Revision] int,
    [Date Modified] datetime
);

CREATE TABLE [Map] (
    [Name] nvarchar(100),
    [Start] int,
    [HStep] int,
    [VStep] int,
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT
);

CREATE TABLE [ColorMatrices] (
    [pmcmID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [colorMatrixName] nvarchar(100),
    [a11] real,
    [a12] real,
    [a13] real,
    [a14] real,
    [a15] real,
    [a21] real,
    [a22] real,
    [a23] real,
    [a24] real,
    [a25] real,
    [a31] real,
    [a32] real,
    [a33] real,
    [a34] real,
    [a35] real,
    [a41] real,
    [a42] real,
    [a43] real,
    [a44] real,
    [a45] real,
    [a51] real,
    [a52] real,
    [a53] real,
    [a54] real,
    [a55] real,
    [pmccID] int
);

CREATE TABLE [AdaptiveColorCalibration] (
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [ColorCalibrationID] int,
    [Cx] real,
    [Cy] real,
    [Luminance] real,
    [RefCx] real,
    [RefCy] real,
    [RefLuminance] real,
    [ColorIndex] int,
    [ColorName] nvarchar(100)
);

CREATE TABLE [ColorShiftCorrection] (
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [Description] nvarchar(100),
    [CameraID] int,
    [CalibrationDate] datetime,
    [ReferenceFilter] int,
    [NbrPoints] int
);

CREATE TABLE [ColorShiftPoints] (
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [ColorShiftCorrectionID] int,
    [FilterPosition] int,
    [XCurve] image,
    [YCurve] image
);

CREATE TABLE [MultiAreaColorCalPoints] (
    [MultiAreaPointID] int,
    [ColorCalibrationID] int,
    [X] float,
    [Y] float,
    [Value] float,
    [InsertDate] datetime,
    [SerNo] int,
    [MultiAreaColorCalPointID] INTEGER PRIMARY KEY AUTOINCREMENT
);

CREATE TABLE [MultiAreaPointsGeometrySettings] (
    [MultiAreaPointID] int,
    [MultiAreaAlgorithm] ntext,
    [GeometrySettings] ntext,
    PRIMARY KEY ([MultiAreaPointID])
);

CREATE TABLE [PMSystem] (
    [PMSystemID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [PMSystemName] nvarchar(100),
    [PMSystemSerialNumber] nvarchar(100),
    [ActiveListEditMultiPointCalID] int,
    [ActiveCalEditMultiPointCalID] datetime,
    [ActiveMeasDefGroupingID] smallint
);

CREATE TABLE [DistortionCoefficients] (
    [LensDistortionID] int,
    [TempNum] int,
    [P1] float,
    [P2] float,
    [P3] float,
    [P4] float,
    [P5] float,
    [P6] float,
    [P7] float,
    [P8] float,
    [DateTaken] datetime,
    [StandardDeviationOfSurfaceVariations] real,
    [StandardDeviationOriginal] real,
    [StandardDeviationStaticDynamic] real,
    [StandardDeviationZero] real,
    [RMSfit] real,
    [RMS_OPD] real,
    [PV] real,
    [ReferenceYFocus] real
);

CREATE TABLE [LensAperture] (
    [ID] int,
    [LensSetID] int,
    [Position] int,
    [LuminanceScaleFactor] real,
    PRIMARY KEY ([ID])
);

CREATE TABLE [Filter] (
    [FilterID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [Microns] int,
    [BlueType] bit,
    [WavelengthBegin] float,
    [WavelengthEnd] float,
    [WavelengthCenter] float,
    [SpectrometerTestID] int,
    [XShift] int,
    [YShift] int,
    [Magnification] float
);

CREATE TABLE [MeasurementSetup] (
    [MeasurementSetupID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [Description] nvarchar(100),
    [ModelNumber] nvarchar(100),
    [Notes] ntext,
    [LastChangedDate] datetime,
    [BinningX] int,
    [BinningY] int,
    [DigitizingSpeed] int,
    [DarkImageOptions] int,
    [ExposureLimitMethod] int,
    [SubFrameX] int,
    [SubFrameY] int,
    [SubFrameWidth] int,
    [SubFrameHeight] int,
    [CaptureFilters] nvarchar(255),
    [ExposureTimes] nvarchar(255),
    [FixedExposureTimes] nvarchar(255),
    [NDFilterPositions] nvarchar(255),
    [ThresholdFilters] nvarchar(255),
    [UseFixedExposureTimes] bit,
    [AutoAdjustExposure] bit,
    [NbrFramesToAverage] int,
    [NbrDarkFramesToAverage] int,
    [ColorCalID] int,
    [FlatFieldID] int,
    [ImageScalingCalibrationID] int,
    [LensDistortionID] int,
    [MultiPointID] int,
    [StrayLightID] int,
    [ColorShiftCorrectionID] int,
    [DistanceUnit] int,
    [DUTDistance] real,
    [GoniometerType] int,
    [PhotometricUnit] int,
    [SpectralResponse] int,
    [FluxScalingFactor] real,
    [SourceRatedFlux] real,
    [MakeIntensity] bit,
    [Mirror] bit,
    [Flip] bit,
    [Transpose] bit,
    [CropThreshhold] real,
    [CropThresholdType] int,
    [RequestDescription] bit,
    [SaveinDatabase] bit,
    [CanCancelCapture] bit,
    [ShowBitmap] bit,
    [ShowAnalysisForm] bit,
    [Show3dPlot] bit,
    [ShowCIEColorChart] bit,
    [ShowCrossSectionGraph] bit,
    [ShowHistogram] bit,
    [ShowIsometricPlot] bit,
    [ShowStatusForm] bit,
    [WaitForExternalTrigger] bit,
    [TriggerOut] bit,
    [ExposureDelay] float,
    [TriggerOutDelay] float,
    [ExposureShowOverLimitMessage] bit,
    [ApplyRADA] bit,
    [RemoveMoire] bit,
    [ShutterDoubleSweep] bit,
    [WashMeasurement] bit
);

CREATE TABLE [ExportLabels] (
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [Label] nvarchar(100),
    [Enabled] bit,
    [UserDefined] bit,
    [DisplayName] nvarchar(100)
);

CREATE TABLE [FilterND] (
    [FilterID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [FilterDescript] nvarchar(100),
    [Position] int,
    [Transmission] real,
    [XShift] real,
    [YShift] real
);

CREATE TABLE [LensDistortion] (
    [LensDistortionID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [Description] nvarchar(100),
    [CalibrationDate] datetime,
    [CameraID] int,
    [LensSetID] int,
    [CameraDistance] real,
    [fNumber] real,
    [Notes] nvarchar(255)
);

CREATE TABLE [ColorCalibrations] (
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [Description] nvarchar(100),
    [CalibrationType] int,
    [CameraID] int,
    [CalibrationDate] datetime,
    [Notes] nvarchar(255)
);

CREATE TABLE [ImageScalingCalibration] (
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [Description] nvarchar(100),
    [CalibratedDateTime] datetime,
    [LensSetID] int,
    [LensDistortionID] int,
    [CameraDistance] real,
    [ImageSizeInMicrons] real,
    [Pixels] real,
    [ScaleFactorCol] real,
    [ScaleFactorRow] real
);
-- Generic calibration tables (SQL_DBClass, Namevalues, GAImageFileDBClass, LUTManager).
CREATE TABLE [CameraGainCalibration] (
    [Id] INTEGER PRIMARY KEY AUTOINCREMENT,
    [Name] nvarchar(100),
    [BinningX] int,
    [BinningY] int,
    [DigitizingSpeed] int
);

CREATE TABLE [CalibrationBase] (
    [Id] nvarchar(20) PRIMARY KEY,
    [TableNumber] int,
    [AssocTable] int,
    [AssocID] int,
    [ObjectType] int
);

CREATE TABLE [CalibrationRawData] (
    [Id] int PRIMARY KEY,
    [NbrRows] int,
    [NbrCols] int,
    [Data] image
);

CREATE TABLE [ColorLUT] (
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [TargetX] real,
    [TargetY] real,
    [TargetLuminance] real,
    [Inputs] image,
    [Outputs] image
);

CREATE TABLE [Camera] (
    [CameraID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [CameraType] nvarchar(100),
    [SwitchChange] bit
);
