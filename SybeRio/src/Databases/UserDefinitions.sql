-- UserDefinitions: user level sets and colour gamuts (UserLevelSet, ColorGamutMaintForm, UserDefinitions' table
-- adapters). Template: UserDefinitions_Master.sdf, copied to UserDefinitions beside SybeRio.dll; UserLevelSet copies
-- it to the application data folder as UserDefinitions.sdf on first use.
-- Text compares without regard to case, as in SQL Server Compact.
CREATE TABLE [UserLevelSet] (
    [UserLevelSetID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [LevelType] int DEFAULT 0,
    [Description] nvarchar(50) COLLATE NOCASE,
    [QuantityType] int,
    [DiscreteLevels] bit DEFAULT 0
);
CREATE TABLE [Levels] (
    [LevelID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [ColorARGB] int DEFAULT 0,
    [SetID] int,
    [Value] real
);
CREATE TABLE [ColorGamut] (
    [ColorGamutID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [Description] nvarchar(50) COLLATE NOCASE,
    [Selected] bit NOT NULL DEFAULT 0
);
CREATE TABLE [ColorGamutVertex] (
    [ColorGamutVertexID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [ColorGamutID] int,
    [VertexCx] real,
    [VertexCy] real,
    [InvalidColor] bit NOT NULL DEFAULT 0
);
