-- PS6DataSet: schema of the RS6 source-model database (My.Settings.PS6ConnectionString), as far as the source records it:
-- column names from the table adapters, types from their parameters (SQL Server Compact type
-- names); a column without a type is one whose type is not recorded, a table without columns one
-- whose columns are not recorded.

CREATE TABLE [SourceAlignmentImage] (
    [SourceAlignmentImageID] INT,
    [Xoffset] REAL,
    [Yoffset] REAL,
    [ImageType] INT,
    [ImageLevel] INT,
    [SourceID] INT,
    [CountIndex] INT,
    [Rotation] REAL,
    [Translation] FLOAT,
    [TimeIndex] INT,
    [Dataset] NVARCHAR(50),
    [Image] IMAGE,
    [Date] DATETIME
);

CREATE TABLE [SourceFilter] (
    [SourceFilterID] INT,
    [FilterIndex] SMALLINT,
    [Active] TINYINT,
    [SourceID] INT,
    [Name] NVARCHAR(50),
    [X] REAL,
    [Y] REAL,
    [Time] DATETIME
);

-- SourceImage: columns not recorded.

-- System: columns not recorded.
