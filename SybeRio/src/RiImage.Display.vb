''' <summary>
''' How an image is shown: in color or gray, with a caption, and its default display color.
''' </summary>
Partial Public Class RiImage

    ''' <summary>
    ''' 1 when the image is shown in color, 0 in gray.
    ''' </summary>
    Public Property ColorImage As Integer

    Public Property Description As String = ""

    ''' <summary>
    ''' The color the image is shown in by default (0 gray, then red, green, blue).
    ''' </summary>
    Public Property DefaultColorOption As Integer

End Class
