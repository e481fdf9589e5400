''' <summary>
''' Undefined is 0, so an unset field already reads as Undefined.
''' </summary>
Public Enum DatabaseType
    Undefined           'When no database has been loaded
    ApplicationOnly     'When only the application database is loaded
    PMCalibration
    ISCalibration
    PMMeasurement
    VCALMeasurement
    PTSMeasurement
    PMLEDTestMeasurement
    VisionLINK
    VisionMATCH
    RSM
    ISMeasurement
    TrueTestMeasurement
    ProLightMeasurement
    KBMeasurement
End Enum
