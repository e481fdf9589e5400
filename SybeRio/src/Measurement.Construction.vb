Imports System.Drawing

''' <summary>
''' Measurements made from a file of compressed tristimulus arrays and from a bitmap.
''' </summary>
Partial Public Class Measurement

    ''' <summary>
    ''' Loads a measurement from a file Save wrote: its X, Y and Z arrays as they were, its scale
    ''' factor, bin levels and centre. A file written before the bin levels and centre were saved
    ''' (tag XYZ1) is taken as a whole image (see SetWholeImageGeometry). A file of another kind (a
    ''' picture, say) is refused with InvalidDataException.
    ''' </summary>
    Public Sub New(ByVal xyzPath As String)
        Me.New()
        Using reader As New IO.BinaryReader(IO.File.OpenRead(xyzPath))
            Dim tag As String = System.Text.Encoding.ASCII.GetString(reader.ReadBytes(XYZFileTag.Length))
            If tag <> XYZFileTag AndAlso tag <> XYZ1FileTag Then
                Throw New IO.InvalidDataException(IO.Path.GetFileName(xyzPath) & " is no measurement file.")
            End If
            Dim cols As Integer = reader.ReadInt32()
            Dim rows As Integer = reader.ReadInt32()
            Dim scale As Single = reader.ReadSingle()
            If tag = XYZFileTag Then
                mBinLevelCol = reader.ReadInt16()
                mBinLevelRow = reader.ReadInt16()
                mCenterCol = reader.ReadSingle()
                mCenterRow = reader.ReadSingle()
            Else
                SetWholeImageGeometry(cols, rows)
            End If
            For Each index As TristimlusType In {TristimlusType.TrisX, TristimlusType.TrisY, TristimlusType.TrisZ}
                Dim length As Integer = reader.ReadInt32()
                If length > 0 Then SetTristimulusArray(index, CompressedFormat.ICSharpShort, reader.ReadBytes(length), cols, rows)
            Next
            SetTristimulusArrays(mTrisX, mTrisY, mTrisZ, scale)
        End Using
    End Sub

    Private Const XYZFileTag As String = "XYZ2"
    Private Const XYZ1FileTag As String = "XYZ1"

    ''' <summary>
    ''' Writes the measurement to a file New(xyzPath) reads: a tag, the size, the scale factor, the
    ''' bin levels (Int16) and centre (Single) of column and row, and each of X, Y and Z (none for a
    ''' missing one) in the lossless compressed form.
    ''' </summary>
    Public Sub Save(ByVal xyzPath As String)
        Using writer As New IO.BinaryWriter(IO.File.Create(xyzPath))
            writer.Write(System.Text.Encoding.ASCII.GetBytes(XYZFileTag))
            writer.Write(NbrCols)
            writer.Write(NbrRows)
            writer.Write(mTrisScaleFactor)
            writer.Write(mBinLevelCol)
            writer.Write(mBinLevelRow)
            writer.Write(mCenterCol)
            writer.Write(mCenterRow)
            For Each index As TristimlusType In {TristimlusType.TrisX, TristimlusType.TrisY, TristimlusType.TrisZ}
                Dim bytes() As Byte = GetCompressedTristimulusArray(index, CompressedFormat.ICSharpShort)
                writer.Write(If(bytes Is Nothing, 0, bytes.Length))
                If bytes IsNot Nothing Then writer.Write(bytes)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A measurement of a bitmap's colors: each pixel's sRGB value, linearized, is turned into
    ''' X, Y, Z by the transform's RGB to XYZ matrix (white gives X, Y, Z of the matrix rows' sums).
    ''' Monochromatic content keeps Y only. The picture is a whole image (see SetWholeImageGeometry).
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
        SetWholeImageGeometry(Bitmap.Width, Bitmap.Height)
    End Sub

    ''' <summary>
    ''' The bin levels and centre of a measurement of a whole image: no binning (1) and the centre at
    ''' the middle pixel (320 x 240 gives column 160, row 120).
    ''' </summary>
    Private Sub SetWholeImageGeometry(ByVal Cols As Integer, ByVal Rows As Integer)
        mBinLevelCol = 1
        mBinLevelRow = 1
        mCenterCol = Cols \ 2
        mCenterRow = Rows \ 2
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
