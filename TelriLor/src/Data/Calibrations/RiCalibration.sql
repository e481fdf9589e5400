-- Calibration wizard help database: RiCalibrationDataSet. Template: Calibrations/RiCalibration.sdf.
-- SQLite schema; the template database is made from this file.

CREATE TABLE [StepField] (
    [StepID] int,
    [StepFieldName] nvarchar(100),
    [HelpText] ntext,
    PRIMARY KEY ([StepID], [StepFieldName])
);

CREATE TABLE [StepFieldImage] (
    [StepID] int,
    [StepFieldName] nvarchar(100),
    [Image] image,
    PRIMARY KEY ([StepID], [StepFieldName])
);
