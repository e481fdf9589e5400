-- MeasurementDataSet: schema of the RS8 source-model database (the Measurement database of My.Settings.MeasurementDatabaseConnectionString), as far as the source records it:
-- column names from the table adapters, types from their parameters (SQL Server Compact type
-- names); a column without a type is one whose type is not recorded, a table without columns one
-- whose columns are not recorded.

-- Read and set by DatabaseUpdate.DBUpdater.
CREATE TABLE DBVersion (
    DatabaseVersion INT
);
INSERT INTO DBVersion (DatabaseVersion) VALUES (20121030);

CREATE TABLE [ImageStats] (
    [ImageStatsID] INT IDENTITY PRIMARY KEY,
    [MeasurementID] INT,
    [ScanLine] SMALLINT,
    [Stage] NVARCHAR(50),
    [FrameID] SMALLINT,
    [Camera] NVARCHAR(50),
    [Exposure] REAL,
    [ImageRLE] IMAGE,
    [Date] DATETIME
);

-- The source model's description of itself, one row (SourceModelClass.ReadRS8SourceModelInfo). Angles in
-- degrees, distances in millimetres, fluxes in lumens; MachineType is RayEngine.MachineTypes, GoniType
-- SybeRio.GoniometerType, SpectralType SybeRio.SpectralResponseType. Watermark (20120215), MachineType
-- (20120327) and SpectralMeasurementIncluded (20110906) came with the database updates of those dates.
CREATE TABLE [System] (
    [CameraDistance] REAL,
    [SourceOffsetZ] REAL,
    [ReverseZAxis] BIT,
    [InclinationBegDeg] REAL,
    [InclinationEndDeg] REAL,
    [InclinationIncDeg] REAL,
    [AzimuthXBegDeg] REAL,
    [AzimuthXEndDeg] REAL,
    [AzimuthXIncDeg] REAL,
    [IsSymmetrical] BIT,
    [SIGModelNbr] INT,
    [MachineType] INT,
    [GoniType] INT,
    [SourceOrientation] INT,
    [ColorScan] BIT,
    [ModelLumens] REAL,
    [RatedLumens] REAL,
    [PhotometerDistance] REAL,
    [SourceModelType] INT,
    [SpectralType] INT,
    [SpectralMeasurementIncluded] BIT,
    [DateScanned] NVARCHAR(50),
    [Watermark] INT
);

-- One row a view of the source (Category 0, SIGMeasurement.CatagoryEnum), an alignment image (1) or the
-- integrated spectrum of the whole source (9). A view is the source seen from the direction
-- (InclinationAngleDeg from +Z, AzimuthXAngleDeg from +X toward +Y): luminance images TrisX, TrisY, TrisZ
-- (cd/m2 = stored value x TrisScaleFactor) of NbrCols x NbrRows pixels, each
-- gzip(Int32 byte count + Int16 values, column by column) as CommonFunctions.CompressBytes writes them
-- (CompressionFormat 2, ICSharpShort), pixel (CenterCol, CenterRow) on the goniometer's origin, ScaleFactorCol
-- and ScaleFactorRow millimetres a pixel; IntensityX/Y/Z the intensity (cd) in that direction (20121030, the
-- sum of the image times the pixel area when empty); Spectrum the spectral intensity (W/sr/nm, for the
-- integrated spectrum the spectral flux, W/nm) from WavelengthBeg to WavelengthEnd in 1 nm steps,
-- gzip(Int32 byte count + Single values) (20110831), with its chromaticity (20111019) and CRI (20111101).
CREATE TABLE [Measurement] (
    [MeasurementID] INTEGER PRIMARY KEY,
    [Category] INT,
    [ScanSortSeq] INT,
    [InclinationAngleDeg] REAL,
    [AzimuthXAngleDeg] REAL,
    [NbrCols] INT,
    [NbrRows] INT,
    [CenterCol] INT,
    [CenterRow] INT,
    [ScaleFactorCol] REAL,
    [ScaleFactorRow] REAL,
    [TrisScaleFactor] REAL,
    [CompressionFormat] INT,
    [TrisX] IMAGE,
    [TrisY] IMAGE,
    [TrisZ] IMAGE,
    [IntensityX] REAL,
    [IntensityY] REAL,
    [IntensityZ] REAL,
    [Spectrum] IMAGE,
    [WavelengthBeg] FLOAT,
    [WavelengthEnd] FLOAT,
    [Cx] REAL,
    [Cy] REAL,
    [CCT] REAL,
    [CRI] REAL,
    [MeasurementDateTime] DATETIME
);

CREATE TABLE [MeasurementQueue] (
    [Polar] INT,
    [PolarNum],
    [Azimuth],
    [AimAzimuth],
    [EstimatedFiberLength],
    [SrcDet],
    [ScanSortSeq],
    [AzimuthAngleDeg],
    [PolarBand] REAL,
    [CreationDate],
    [FilterBinCenterDeg],
    [FilterBinHalfWidthDeg],
    [FilterFWHMDeg],
    [FilterIntensity],
    [FilterIntensityError],
    [IntensityTotal],
    [ErrorTotal],
    [MeasurementQueueID] INT
);
