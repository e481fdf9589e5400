' Stand-in for the PMEngine30 host of the color shift correction (its live camera images, image
' kinds, display color options, image conversions and light box commands), written for this
' project: a live image is a frame of the simulated camera kept as a RiImageF.

Namespace PMEngine30.PMEngine

    Public NotInheritable Class PMEngineDLL

        Private Sub New()
        End Sub

        ''' <summary>
        ''' What a camera image holds: a gray image or one color channel.
        ''' </summary>
        Public Enum eColorType
            cmGRAY
            cmRED
            cmGREEN
            cmBLUE
        End Enum

    End Class

    Public NotInheritable Class Radiant

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The colors an image can be shown in.
        ''' </summary>
        Public Enum eColorOption
            Gray
            Red
            Green
            Blue
        End Enum

    End Class

    ''' <summary>
    ''' An image of the live camera: its name, what it holds and its pixels.
    ''' </summary>
    Public Class LiveImage
        Public Property Name As String = ""
        Public Property ColorType As PMEngineDLL.eColorType
        Public Property Image As SybeRio.RiImageF
    End Class

    Public Module ImageConversion

        ''' <summary>
        ''' A copy of the live image's pixels (Channel names the color channel read; a live image
        ''' holds one).
        ''' </summary>
        Public Function CameraImageToRiImageF(ByVal Image As LiveImage, Optional ByVal Channel As Integer = 0) As SybeRio.RiImageF
            If Image Is Nothing OrElse Image.Image Is Nothing Then Return Nothing
            Return Image.Image.Clone
        End Function

        ''' <summary>
        ''' The image as a RiImage (scaled to the RiImage range when Scaled).
        ''' </summary>
        Public Function RiImageFToVBRiImage(ByVal Image As SybeRio.RiImageF, ByVal Scaled As Boolean) As SybeRio.RiImage
            If Image Is Nothing Then Return Nothing
            Return New SybeRio.RiImage(Image)
        End Function

    End Module

    ''' <summary>
    ''' The host's settings shared by its dialogs.
    ''' </summary>
    Public Module GlobalSettings

        ''' <summary>
        ''' Commands the camera passes on to a light box (none: the stand-in has no light box).
        ''' </summary>
        Public ReadOnly Property LightBoxCommands As New List(Of String)

    End Module

End Namespace
