-- MeasurementDataSet: schema of the RS8 source-model database (the Measurement database of My.Settings.MeasurementDatabaseConnectionString), as far as the source records it:
-- column names from the table adapters, types from their parameters (SQL Server Compact type
-- names); a column without a type is one whose type is not recorded, a table without columns one
-- whose columns are not recorded.

-- Read and set by DatabaseUpdate.DBUpdater.
CREATE TABLE DBVersion (
    DatabaseVersion INT
);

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

-- Measurement: columns not recorded.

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
