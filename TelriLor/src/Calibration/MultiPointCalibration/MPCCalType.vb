Namespace Calibration.MultiPointCalibration

    ''' <summary>
    ''' Specifies the type of the multi point calibration object
    ''' </summary>
    Public Enum MPCCalType

        ''' <summary>
        ''' Specifies a standard multi-point calibration
        ''' </summary>
        MultiPoint

        ''' <summary>
        ''' Specifies a stray light calibration
        ''' </summary>
        StrayLight

        ''' <summary>
        ''' Specifies the sensitivity calibrations of a camera: its dark, its gain and its SLC (sensitivity
        ''' images)
        ''' </summary>
        SensitivityDark
        SensitivityGain
        SensitivitySLC

    End Enum

End Namespace
