-- Settings: DBSettings' key/value store (dbSettingsDataSet's SettingsTableAdapter), one row a category and setting.
-- Template: Settings_Master.sdf beside SybeRio.dll; the caller copies it and hands its path to DBSettings.Database.
-- Text compares without regard to case, as in SQL Server Compact.
CREATE TABLE [Settings] (
    [Category] nvarchar(50) COLLATE NOCASE NOT NULL,
    [Setting] nvarchar(50) COLLATE NOCASE NOT NULL,
    [Value] ntext,
    [DateAdded] datetime,
    PRIMARY KEY ([Category], [Setting])
);
