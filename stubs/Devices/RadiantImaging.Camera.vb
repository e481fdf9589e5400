' Stand-in for the camera SDK under its other name (namespace RadiantImaging.Camera), written for
' this project: the simulated camera of MelbeviaImaging.Camera, and the enumerations the callers
' of this name use.

Namespace RadiantImaging.Camera

    Namespace CameraEnumerators

        Public Enum DigitizingSpeed
            LOW
            NORMAL
            HIGH
            UNKNOWN
        End Enum

        Public Enum CameraFailureType
            CommunicationError
            OutOfMemory
            MissingImage
            ExposureOutOfRange
        End Enum

        Public Enum TemperatureStatus
            READY
            NOT_READY
        End Enum

        ''' <summary>
        ''' Positions of a filter wheel.
        ''' </summary>
        Public Enum FilterPosition
            Position0
            Position1
            Position2
            Position3
            Position4
            Position5
            Position6
        End Enum

    End Namespace

    ''' <summary>
    ''' The simulated camera (see MelbeviaImaging.Camera.CameraBase). There is one, made on first use.
    ''' </summary>
    Public Class CameraBase
        Inherits MelbeviaImaging.Camera.CameraBase

        Private Shared mDefaultCamera As CameraBase
        Private Shared ReadOnly mLock As New Object

        Private Sub New()
            MyBase.New()
        End Sub

        Public Shared Shadows Function GetDefaultCamera() As CameraBase
            SyncLock mLock
                If mDefaultCamera Is Nothing Then mDefaultCamera = New CameraBase()
                Return mDefaultCamera
            End SyncLock
        End Function

    End Class

End Namespace
