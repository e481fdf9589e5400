' Stand-in for the camera library's CameraImage (MelroLia, CameraImage31.dll), written for this
' project: a plain holder of one captured frame and its capture settings, with only the members
' SybeRio reads (RiImage.CreateFromCameraImage). No camera is driven here.
Option Strict On

Namespace MelroLia

    Public Class CameraImage
        Public Property BinLevelCol As Short = 1
        Public Property BinLevelRow As Short = 1
        Public Property CenterCol As Integer
        Public Property CenterRow As Integer
        ''' <summary>Exposure time in milliseconds.</summary>
        Public Property Exposure As Double
        Public Property FilterPosition As Short
        Public Property FilterPositionDescr As String = ""
        Public Property FilterPositionND As Short
        Public Property FilterPositionNDDescr As String = ""
        ''' <summary>The frame as signed words, first index the column.</summary>
        Public Property ImageArray As Short(,)
        ''' <summary>The frame as the camera's unsigned words, first index the column; may be Nothing.</summary>
        Public Property UImageArray As UShort(,)
        Public Property ImageStatistics As CameraImageStats
        Public Property IsErrorImage As Boolean
        Public Property LuminanceScaleFactor As Single = 1
        Public Property NbrAveraged As Short = 1
        Public Property Offset As Point
        Public Property OverExposed As Boolean
        Public Property ScaleFactorCol As Single = 1
        Public Property ScaleFactorRow As Single = 1
    End Class

End Namespace
