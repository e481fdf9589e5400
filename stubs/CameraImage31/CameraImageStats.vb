' Stand-in for the camera library's CameraImageStats (MelroLia, CameraImage31.dll), written for this
' project: the plain statistics record a CameraImage carries, with only the members SybeRio reads.
Option Strict On

Namespace MelroLia

    Public Class CameraImageStats
        ''' <summary>Pixel counts per grey level of the frame as delivered.</summary>
        Public Property Histogram As Integer()
        ''' <summary>Pixel counts per grey level before any correction.</summary>
        Public Property HistogramRaw As Integer()
        Public Property ExposureMS As Double
        Public Property FilterPosition As Short
        Public Property FilterPositionDescr As String = ""
        Public Property FilterPositionND As Short
        Public Property FilterPositionNDDescr As String = ""
        Public Property OverExposed As Boolean
    End Class

End Namespace
