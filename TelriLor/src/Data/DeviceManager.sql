-- Device manager database: DeviceManagerDataSet. Template: DeviceManager.sdf.
-- SQLite schema; the template database is made from this file.

CREATE TABLE [Spectrometers] (
    [SpectrometerID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [SpectrometerName] nvarchar(100),
    [InstallationType] int,
    [IsDefault] bit
);

CREATE TABLE [Filters] (
    [FilterID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [SpectrometerID] int,
    [FilterName] nvarchar(100)
);

CREATE TABLE [SpectralEfficiency] (
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [FilterID] int,
    [Wavelength] real,
    [Efficiency] real
);

CREATE TABLE [MoireRegion] (
    [ID] INTEGER PRIMARY KEY AUTOINCREMENT,
    [CameraSerialNumber] nvarchar(100),
    [RegionLeft] int,
    [RegionTop] int,
    [RegionWidth] int,
    [RegionHeight] int
);
