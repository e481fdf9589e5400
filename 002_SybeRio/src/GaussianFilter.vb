Imports System.Math
Imports System.Drawing

''' <summary>
''' Kernel value is exp(-(u^2 / (2 sx^2) + v^2 / (2 sy^2))), where u and v are offsets from the
''' centre pixel.
''' </summary>
Public Class GaussianFilter
    Inherits SpatialFilter

    Private _scale As SizeF
    Public Sub New(size As Size, scale As SizeF, normalize As Boolean)
        ' Lengths in pixels
        MyBase.new()

        ReDim _kernel(size.Width - 1, size.Height - 1)
        _scale = scale

        _kernel = BuildGaussianFilter(size, scale)

        ' Without normalization the centre pixel is 1 and the sum is greater than 1.
        If normalize Then MyBase.Normalize()

    End Sub
    Public ReadOnly Property Scale As SizeF
        Get
            Return _scale
        End Get
    End Property

    Private Shared Function BuildGaussianFilter(ByVal pixels As Size, ByVal scale As SizeF) As Single(,)
        ' Centers the filter around the pixel in the center of the filter (modify this function if you want the peak on pixel boundary
        Dim Kernel(pixels.Width - 1, pixels.Height - 1) As Single
        ' Integer division gives the centre. An odd size is symmetric: 5 gives ic0 = 2 and
        ' offsets -2 to 2. An even size is not: 4 gives offsets -2 to 1.
        Dim ic0 = pixels.Width \ 2
        Dim ir0 = pixels.Height \ 2
        ' A zero scale makes f1 zero, so the centre becomes 0/0 = NaN and every other column
        ' becomes exp(-Infinity) = 0.
        Dim f1 = 2 * scale.Width ^ 2
        Dim f2 = 2 * scale.Height ^ 2

        Const constant As Single = 1
        'In some convolution definitions (such as IMATEST) the correct scaling is not applied.  
        'This should not affect the convolution results.
        'The results may also be scaled by a constant. If that is the case the constant cliphistoramount should also be applied to the Data during the Weiner deconcolution loops
        For ic As Integer = 0 To pixels.Width - 1
            Dim u = ic - ic0
            For ir As Integer = 0 To pixels.Height - 1
                Dim v = ir - ir0
                ' Dimension 0 is the column (width), matching Pixels. With scale 1, the pixel
                ' next to the centre is exp(-0.5), about 0.607.
                Kernel(ic, ir) = constant * Math.Exp(-(u ^ 2 / f1 + v ^ 2 / f2))
            Next
        Next

        Return Kernel
    End Function

End Class
