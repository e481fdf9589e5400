Imports System.Drawing

Namespace Global.SybeRioCS

    ''' <summary>
    ''' Array level image processing behind SybeRio.ImageProcess. Images are two dimensional arrays
    ''' indexed (Col, Row). A Rectangle region is read inclusively, with Right and Bottom on the last
    ''' pixel, and an empty Rectangle (Nothing, or zero width and height) stands for the whole image.
    ''' Subs change the array they are given in place; Functions return a new array and leave their
    ''' input alone. Short results are rounded and limited to the Short range.
    ''' </summary>
    Partial Public Class ImageProcessUnSafe

        ''' <summary>Which deviations FindPixelDefects and RemovePixelDefects look for.</summary>
        Public Enum PixelDefectMode
            ''' <summary>Pixels brighter than their surround.</summary>
            BrightDefect = 0
            ''' <summary>Pixels darker than their surround.</summary>
            DarkDefect = 1
            ''' <summary>Both bright and dark pixels.</summary>
            BothDefects = 2
            ''' <summary>Every pixel brighter than the median of its surround, whatever the threshold.</summary>
            MarkBrighterThanMedian = 3
            ''' <summary>Pixels that are exactly 0 (dead pixels).</summary>
            ReplaceZero = 4
        End Enum

        ''' <summary>The surround value a pixel is compared with.</summary>
        Public Enum AverageFilter
            ''' <summary>No local filter: the mean of the whole region searched.</summary>
            None = 0
            ''' <summary>The mean of the surround.</summary>
            Sum = 1
            ''' <summary>The median of the surround.</summary>
            Median = 2
        End Enum

        ''' <summary>Named 5 x 5 masks (see GetMaskArray), each summing to 1.</summary>
        Public Enum FilterMask
            ''' <summary>Gaussian with sigma 1 pixel.</summary>
            Gaussian = 0
            ''' <summary>Weights growing with the distance from the centre, 0 at the centre.</summary>
            LowerCone = 1
            ''' <summary>Weights falling with the distance from the centre, peaked at the centre.</summary>
            UpperCone = 2
        End Enum

        ''' <summary>Masks that compare a pixel with its neighbours (see GetMaskArray), each summing to 1.</summary>
        Public Enum LocalContrastMask
            ''' <summary>3 x 3 ones: the block and its eight neighbours.</summary>
            Box = 0
            ''' <summary>3 x 3 ones with a 0 centre: the eight neighbours only.</summary>
            Surround = 1
        End Enum

        ''' <summary>Smoothing masks built at a given size (see GetMaskArray).</summary>
        Public Enum SmoothingFilter
            ''' <summary>Equal weights: the mean of the block.</summary>
            Average = 0
            ''' <summary>Gaussian weights, sigma a sixth of the block size.</summary>
            Gaussian = 1
        End Enum

        ''' <summary>Gradient kernels of Sobel.</summary>
        Public Enum SobelMask
            ''' <summary>Gradient along the columns: [-1 0 1; -2 0 2; -1 0 1].</summary>
            Horizontal = 0
            ''' <summary>Gradient along the rows: [-1 -2 -1; 0 0 0; 1 2 1].</summary>
            Vertical = 1
            ''' <summary>Gradient along the diagonal: [0 1 2; -1 0 1; -2 -1 0].</summary>
            Diagonal = 2
            ''' <summary>Gradient magnitude divided by the 3 x 3 mean of the pixel.</summary>
            Relative = 3
        End Enum

        ''' <summary>Quarter turns of RotateSpecial.</summary>
        Public Enum RotateAngle
            Rot90Grad = 90
            Rot180Grad = 180
            Rot270Grad = 270
        End Enum

#Region " Helpers "

        ''' <summary>
        ''' Turns a region into inclusive bounds clipped to an image of NbrCols x NbrRows; an empty
        ''' region gives the whole image.
        ''' </summary>
        Friend Shared Sub GetBounds(ByVal Rect As Rectangle, ByVal NbrCols As Integer, ByVal NbrRows As Integer, ByRef Left As Integer, ByRef Top As Integer, ByRef Right As Integer, ByRef Bottom As Integer)
            If Rect.Width = 0 And Rect.Height = 0 Then
                Left = 0 : Top = 0 : Right = NbrCols - 1 : Bottom = NbrRows - 1
            Else
                Left = Math.Max(0, Rect.Left)
                Top = Math.Max(0, Rect.Top)
                Right = Math.Min(NbrCols - 1, Rect.Right)
                Bottom = Math.Min(NbrRows - 1, Rect.Bottom)
            End If
        End Sub

        Friend Shared Function ToSingle(ByVal ImgArr As Short(,)) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Single
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    Result(x, y) = ImgArr(x, y)
                Next
            Next
            Return Result
        End Function

        Friend Shared Function ToShort(ByVal ImgArr As Single(,)) As Short(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Short
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    Result(x, y) = ClampShort(ImgArr(x, y))
                Next
            Next
            Return Result
        End Function

        ''' <summary>Rounds to the nearest whole number and limits to the Short range; NaN gives 0.</summary>
        Friend Shared Function ClampShort(ByVal Value As Double) As Short
            If Double.IsNaN(Value) Then Return 0
            If Value >= Short.MaxValue Then Return Short.MaxValue
            If Value <= Short.MinValue Then Return Short.MinValue
            Return CShort(Math.Round(Value))
        End Function

        Friend Shared Function CopyArray(Of T)(ByVal ImgArr As T(,)) As T(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As T
            Array.Copy(ImgArr, Result, ImgArr.Length)
            Return Result
        End Function

        ''' <summary>
        ''' Bilinear sample at (x, y); positions outside the image give 0.
        ''' </summary>
        Friend Shared Function Sample(ByVal ImgArr As Single(,), ByVal x As Double, ByVal y As Double) As Single
            Dim MaxX As Integer = ImgArr.GetUpperBound(0)
            Dim MaxY As Integer = ImgArr.GetUpperBound(1)
            If x < 0 Or y < 0 Or x > MaxX Or y > MaxY Then Return 0
            Dim x0 As Integer = CInt(Math.Floor(x))
            Dim y0 As Integer = CInt(Math.Floor(y))
            Dim x1 As Integer = Math.Min(x0 + 1, MaxX)
            Dim y1 As Integer = Math.Min(y0 + 1, MaxY)
            Dim fx As Double = x - x0
            Dim fy As Double = y - y0
            Return CSng((ImgArr(x0, y0) * (1 - fx) + ImgArr(x1, y0) * fx) * (1 - fy) + (ImgArr(x0, y1) * (1 - fx) + ImgArr(x1, y1) * fx) * fy)
        End Function

#End Region

    End Class

End Namespace
