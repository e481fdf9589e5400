Imports System.Drawing

''' <summary>
''' Measurements made from a file of compressed tristimulus arrays and from a bitmap.
''' </summary>
Partial Public Class Measurement

    ''' <summary>
    ''' Loads a tristimulus measurement from a file holding its X, Y and Z arrays compressed as
    ''' GetCompressedTristimulusArrays writes them; the arrays hold the values themselves, so the
    ''' scale factor is 1.
    ''' </summary>
    Public Sub New(ByVal xyzPath As String)
        Me.New()
        SetTristimulusArrayAll(CompressedFormat.JPG, IO.File.ReadAllBytes(xyzPath), 0, 0)
        mTrisScaleFactor = 1
        mContent = MeasurementContentType.TriStimulus
    End Sub

    ''' <summary>
    ''' A measurement of a bitmap's colors: each pixel's sRGB value, linearized, is turned into
    ''' X, Y, Z by the transform's RGB to XYZ matrix (white gives X, Y, Z of the matrix rows' sums).
    ''' Monochromatic content keeps Y only.
    ''' </summary>
    Public Sub New(ByVal Bitmap As Bitmap, Optional ByVal TransformMethod As MeasurementBase.TransformMethod = 0, Optional ByVal Content As MeasurementBase.MeasurementContentType = 3)
        Me.New()
        Dim matrix As New sRGBMatrix(TransformMethod, sRGBMatrix.SRGBTransformType.RGBtoXYZ)
        Const Scale As Single = 1.0F / 32767.0F
        Dim x(Bitmap.Width - 1, Bitmap.Height - 1) As Short
        Dim y(Bitmap.Width - 1, Bitmap.Height - 1) As Short
        Dim z(Bitmap.Width - 1, Bitmap.Height - 1) As Short
        For col As Integer = 0 To Bitmap.Width - 1
            For row As Integer = 0 To Bitmap.Height - 1
                Dim pixel As Color = Bitmap.GetPixel(col, row)
                Dim rgb() As Double = {Linear(pixel.R), Linear(pixel.G), Linear(pixel.B)}
                x(col, row) = ToShort(matrix.C(0, 0) * rgb(0) + matrix.C(0, 1) * rgb(1) + matrix.C(0, 2) * rgb(2), Scale)
                y(col, row) = ToShort(matrix.C(1, 0) * rgb(0) + matrix.C(1, 1) * rgb(1) + matrix.C(1, 2) * rgb(2), Scale)
                z(col, row) = ToShort(matrix.C(2, 0) * rgb(0) + matrix.C(2, 1) * rgb(1) + matrix.C(2, 2) * rgb(2), Scale)
            Next
        Next
        If Content = MeasurementContentType.Monochromatic Then
            SetTristimulusArrays(Nothing, y, Nothing, Scale)
        Else
            SetTristimulusArrays(x, y, z, Scale)
        End If
    End Sub

    ''' <summary>
    ''' The linear value (0 to 1) of an sRGB channel level (0 to 255).
    ''' </summary>
    Private Shared Function Linear(ByVal Level As Byte) As Double
        Dim v As Double = Level / 255.0
        If v <= 0.04045 Then Return v / 12.92
        Return ((v + 0.055) / 1.055) ^ 2.4
    End Function

    Private Shared Function ToShort(ByVal Value As Double, ByVal Scale As Single) As Short
        Return CShort(Math.Max(Short.MinValue, Math.Min(Short.MaxValue, Math.Round(Value / Scale))))
    End Function

End Class
