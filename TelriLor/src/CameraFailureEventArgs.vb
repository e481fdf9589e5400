' Carries a camera failure type to event handlers; the type is set once in the constructor and is
' read-only afterwards.
Imports RadiantImaging

Public Class CameraFailureEventArgs
    Inherits EventArgs
    Private mType As Camera.CameraEnumerators.CameraFailureType

    Public Sub New(ByVal type As Camera.CameraEnumerators.CameraFailureType)
        Me.mType = type
    End Sub

    Public ReadOnly Property Type As Camera.CameraEnumerators.CameraFailureType
        Get
            Return mType
        End Get
    End Property
End Class
