-- The multi-point calibration tables the Database stand-in serves (SQLite), as MPCSLCManager queries them:
-- a camera's sensitivity (SLC) images per filter position and target temperature, their image data,
-- and the filters' magnification.
CREATE TABLE mpc_sensitivity_slc (
    mpc_sensitivity_slc_id INTEGER PRIMARY KEY,
    mpc_camera_id INTEGER NOT NULL,
    serial_number TEXT NOT NULL,
    filter_position INTEGER NOT NULL,
    filter_type TEXT NOT NULL,
    target_temperature REAL NOT NULL,
    temperature REAL NOT NULL
);
CREATE TABLE mpc_sensitivity_slc_data (
    mpc_sensitivity_slc_id INTEGER NOT NULL REFERENCES mpc_sensitivity_slc (mpc_sensitivity_slc_id),
    data BLOB NOT NULL
);
CREATE TABLE filter_magnif (
    filter_pos INTEGER NOT NULL,
    code TEXT NOT NULL,
    magnification REAL NOT NULL
);
