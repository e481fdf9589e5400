' Exposes one shared routine taking a 2-D Short image, a bad-pixel list, a sub-frame rectangle and
' binning.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms

Friend Class BadPixelRemoval
    Public Shared Sub RemoveBadPixel(ByVal imageArray As Short(,), ByVal badPixels As List(Of BadPixelInfo), ByVal subFrameRegion As Rectangle, ByVal binning As Point)
    End Sub
End Class
