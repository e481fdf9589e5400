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

    End Enum

End Namespace
