-- LordeLio7DataSet: schema of the RS7 source-model database, as far as the source records it:
-- column names from the table adapters, types from their parameters (SQL Server Compact type
-- names); a column without a type is one whose type is not recorded, a table without columns one
-- whose columns are not recorded.

CREATE TABLE [ImageData] (
    [ImageID] INT,
    [IntegrationMS] SMALLINT,
    [Averages] INT,
    [GainFactor] INT,
    [MeasurementID] INT,
    [Image] IMAGE,
    [F] FLOAT,
    [ImageTimeStamp] DATETIME
);

CREATE TABLE [ImageStats] (
    [ImageID] INT,
    [IntegrationMS] SMALLINT,
    [F] FLOAT,
    [GainFactor] INT,
    [Averages] INT,
    [MeasurementID] INT,
    [ImageTimeStamp] DATETIME
);

CREATE TABLE [Measurement] (
    [MeasurementID],
    [MeasurementOrigID],
    [TypeID],
    [IsUserDefined],
    [ServerOrigID],
    [SensorID],
    [Freq],
    [Pulse],
    [StartRange],
    [StopRange],
    [NumAverages],
    [NumFFTPts],
    [IntegrationBW],
    [NDFilter],
    [UserAtten],
    [Threshold],
    [SpecThreshold],
    [BNThreshold],
    [LL1],
    [LL2],
    [LL3],
    [LL4],
    [UL1],
    [UL2],
    [UL3],
    [UL4],
    [LimitUL],
    [LimitBL],
    [LimitMax],
    [LimitBN],
    [MeasurementName],
    [InsertDateTime],
    [InsertUser],
    [ChangeDateTime],
    [IsNoTouchData],
    [ImagingIntervalCntrl],
    [ScanSpeedPreset],
    [ScanSpeedDistance],
    [ImagingThreshold],
    [TP6_ImgScanSpeedPreset],
    [TP6_ImgScanSpeedIn],
    [TP6_Dist2Hands_In],
    [TP6_ImgScanSpeedMin],
    [TP6_ImgScanSpeedMax],
    [TP6_ImgScanSpeedInterval],
    [TP6_CutOffDist_In],
    [TP6_MaxImagingDepth_In],
    [TP6_ImageDistPerLine_In],
    [TP6_Frequency],
    [TP6_ImgAppsConfigID],
    [alt_spec_password_no]
);

CREATE TABLE [RadarImage] (
    [ImageNbr] INT,
    [MeasurementID] SMALLINT,
    [RadarNbr] INT,
    [ChannelNbr] INT,
    [StartIndex] INT,
    [EndIndex] INT,
    [StartRange] INT,
    [StopRange] INT,
    [Image] IMAGE,
    [ThresholdIndex] INT,
    [SpecPeakIndex] INT,
    [TrendPeakIndex] INT,
    [Signature] IMAGE,
    [ImageDateTime] DATETIME
);

CREATE TABLE [SystemKey] (
    [EncodingType] INT PRIMARY KEY,
    [Seed] IMAGE
);
