Namespace Source

    ''' <summary>
    ''' Engine-wide settings the calibration classes start from.
    ''' </summary>
    Friend NotInheritable Class PM_Engine

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The lens distortion calibration in use.
        ''' </summary>
        Friend Shared Property LensDistortionID As Integer

    End Class

End Namespace
