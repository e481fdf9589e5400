' Stand-in for the camera SDK's enumerations under the name MelroLia.Camera, written for this
' project; the values match those of MelbeviaImaging.Camera.CameraEnumerators.

Namespace MelroLia.Camera.CameraEnumerators

    Public Enum DigitizingSpeed
        LOW
        NORMAL
        HIGH
        UNKNOWN
    End Enum

    Public Enum DarkImageOptions
        None
        TakeDarkImage
    End Enum

End Namespace
