-- RiPoints: the points of interest database (POISets, RiPointsDataSet's table adapters, RiPointsUpdater).
-- Template: RiPoints_Master.sdf, copied to PointsofInterest\Data beside SybeRio.dll; POISets copies it to the
-- application data folder as RiPoints.sdf on first use. Version 20121108 (DatabaseInfo's DatabaseVer default).
-- Text compares without regard to case, as in SQL Server Compact.
CREATE TABLE [POISetTable] (
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [POISetDescription] nvarchar(50) COLLATE NOCASE NOT NULL DEFAULT '',
    [SpectralType] int DEFAULT 1,
    [PhotometricTermType] int DEFAULT 1,
    [PhotometricUnitType] int DEFAULT 17,
    [DimensionUnit] int DEFAULT 0,
    [PassColor] nvarchar(50) COLLATE NOCASE DEFAULT 'Green',
    [FailColor] nvarchar(50) COLLATE NOCASE DEFAULT 'Red',
    [Notes] ntext COLLATE NOCASE DEFAULT '',
    [UsePixelSum] bit NOT NULL DEFAULT 0
);
CREATE TABLE [POIPointsTable] (
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [POIDescription] nvarchar(50) COLLATE NOCASE NOT NULL,
    [POISetID] int,
    [GeometryType] int NOT NULL,
    [LocationDistanceScale] int NOT NULL,
    [LocationX] real NOT NULL,
    [LocationY] real NOT NULL,
    [Selected] bit NOT NULL DEFAULT 0,
    [GUID] uniqueidentifier NOT NULL DEFAULT (randomblob(16))
);
CREATE TABLE [POIPointsGeometrySettings] (
    [Setting] nvarchar(50) COLLATE NOCASE,
    [PointID] int,
    [Value] nvarchar(50) COLLATE NOCASE
);
CREATE TABLE [POIPointsEvaluationSettings] (
    [PointID] int,
    [EvaluationType] int,
    [Minimum] real,
    [Maximum] real,
    [Size] real
);
CREATE TABLE [RiSystem] (
    [SystemIndex] INTEGER PRIMARY KEY AUTOINCREMENT,
    [OriginalSoftwareVer] nvarchar(50) COLLATE NOCASE,
    [LastSoftwareVer] nvarchar(50) COLLATE NOCASE,
    [DatabaseVer] int,
    [LastChangedDate] datetime
);
CREATE TABLE [DatabaseInfo] (
    [DatabaseVer] int NOT NULL DEFAULT 20121108
);
INSERT INTO [DatabaseInfo] ([DatabaseVer]) VALUES (20121108);
