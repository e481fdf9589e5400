' Stand-in for the camera SDK's factory of equipment (namespace MelroLia.Hardware), written for this
' project: every camera family it knows is the simulated camera, made by Radiant Imaging.

Namespace MelroLia.Hardware

    Public Enum Equipment
        Camera
    End Enum

    Public Enum CameraHardwareManufacturer
        RadiantImaging
    End Enum

    ''' <summary>
    ''' A family of cameras and who makes it.
    ''' </summary>
    Public Class CameraFamily
        Public ReadOnly Property Manufacturer As CameraHardwareManufacturer = CameraHardwareManufacturer.RadiantImaging
    End Class

    ''' <summary>
    ''' One piece of equipment of a camera family.
    ''' </summary>
    Public Class EquipmentInstance
        Public ReadOnly Property Family As New CameraFamily
    End Class

    Public NotInheritable Class CameraFactory

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The equipment of the given kind of the camera family numbered Family.
        ''' </summary>
        Public Shared Function Instance(ByVal Family As Integer, ByVal Kind As Equipment) As EquipmentInstance
            Return New EquipmentInstance
        End Function

    End Class

End Namespace
