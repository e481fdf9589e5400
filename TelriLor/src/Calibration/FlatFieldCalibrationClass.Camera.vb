Namespace Calibration

    Partial Public Class FlatFieldCalibrationClass

        ''' <summary>
        ''' True when the calibration holds camera parameters averaged over its images instead of
        ''' the camera's distance and offsets (FFInfoForm then hides those).
        ''' </summary>
        Public Property AverageCameraInfoBool As Boolean

    End Class

End Namespace
