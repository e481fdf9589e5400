Imports System.Drawing

Namespace Global.SybeRioCS

    Partial Public Class ImageProcessUnSafe

#Region " Binning "

        ''' <summary>
        ''' Averages each BinSize block into one pixel. The result has NbrCols \ BinSize.Width columns
        ''' and NbrRows \ BinSize.Height rows; pixels beyond the last whole block are dropped. A bin
        ''' dimension below 1 counts as 1.
        ''' </summary>
        Public Shared Function BinImage(ByVal ImgArr As Single(,), ByVal BinSize As Size) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim bw As Integer = Math.Max(1, BinSize.Width)
            Dim bh As Integer = Math.Max(1, BinSize.Height)
            Dim NewCols As Integer = (ImgArr.GetUpperBound(0) + 1) \ bw
            Dim NewRows As Integer = (ImgArr.GetUpperBound(1) + 1) \ bh
            Dim Result(NewCols - 1, NewRows - 1) As Single
            For r As Integer = 0 To NewRows - 1
                For c As Integer = 0 To NewCols - 1
                    Dim Sum As Double = 0
                    For y As Integer = r * bh To r * bh + bh - 1
                        For x As Integer = c * bw To c * bw + bw - 1
                            Sum += ImgArr(x, y)
                        Next
                    Next
                    Result(c, r) = CSng(Sum / (bw * bh))
                Next
            Next
            Return Result
        End Function

        Public Shared Function BinImage(ByVal ImgArr As Short(,), ByVal BinSize As Size) As Short(,)
            Return ToShort(BinImage(ToSingle(ImgArr), BinSize))
        End Function

        ''' <summary>
        ''' Keeps the first (top left) pixel of each BinSize block; the size is as for BinImage.
        ''' </summary>
        Public Shared Function DownSample(ByVal ImgArr As Single(,), ByVal BinSize As Size) As Single(,)
            Return DownSample(Of Single)(ImgArr, BinSize)
        End Function

        Public Shared Function DownSample(ByVal ImgArr As Short(,), ByVal BinSize As Size) As Short(,)
            Return DownSample(Of Short)(ImgArr, BinSize)
        End Function

        Private Shared Function DownSample(Of T)(ByVal ImgArr As T(,), ByVal BinSize As Size) As T(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim bw As Integer = Math.Max(1, BinSize.Width)
            Dim bh As Integer = Math.Max(1, BinSize.Height)
            Dim NewCols As Integer = (ImgArr.GetUpperBound(0) + 1) \ bw
            Dim NewRows As Integer = (ImgArr.GetUpperBound(1) + 1) \ bh
            Dim Result(NewCols - 1, NewRows - 1) As T
            For r As Integer = 0 To NewRows - 1
                For c As Integer = 0 To NewCols - 1
                    Result(c, r) = ImgArr(c * bw, r * bh)
                Next
            Next
            Return Result
        End Function

        ''' <summary>
        ''' The inverse of DownSample: every pixel is repeated over a BinSize block, so the result is
        ''' BinSize times larger in each direction.
        ''' </summary>
        Public Shared Function UpSample(ByVal ImgArr As Single(,), ByVal BinSize As Size) As Single(,)
            Return UpSample(Of Single)(ImgArr, BinSize)
        End Function

        Public Shared Function UpSample(ByVal ImgArr As Short(,), ByVal BinSize As Size) As Short(,)
            Return UpSample(Of Short)(ImgArr, BinSize)
        End Function

        Private Shared Function UpSample(Of T)(ByVal ImgArr As T(,), ByVal BinSize As Size) As T(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim bw As Integer = Math.Max(1, BinSize.Width)
            Dim bh As Integer = Math.Max(1, BinSize.Height)
            Dim NbrCols As Integer = ImgArr.GetUpperBound(0) + 1
            Dim NbrRows As Integer = ImgArr.GetUpperBound(1) + 1
            Dim Result(NbrCols * bw - 1, NbrRows * bh - 1) As T
            For y As Integer = 0 To NbrRows * bh - 1
                For x As Integer = 0 To NbrCols * bw - 1
                    Result(x, y) = ImgArr(x \ bw, y \ bh)
                Next
            Next
            Return Result
        End Function

#End Region

#Region " Rotation, mirroring "

        ''' <summary>
        ''' Rotates the image by RotationAngleDeg degrees about Center. A positive angle turns the
        ''' picture clockwise as displayed (rows growing downward), as RotateSpecial does. The
        ''' result is just large enough to hold the whole rotated image; pixels it does not cover
        ''' are 0. Values are interpolated bilinearly. Center is returned as the position of the
        ''' rotation centre in the result.
        ''' </summary>
        Public Shared Function RotateImage(ByVal ImgArr As Single(,), ByVal RotationAngleDeg As Single, ByRef Center As PointF) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim MaxX As Integer = ImgArr.GetUpperBound(0)
            Dim MaxY As Integer = ImgArr.GetUpperBound(1)
            Dim a As Double = RotationAngleDeg * Math.PI / 180.0
            ' Rounding keeps exact quarter turns exact.
            Dim cs As Double = Math.Round(Math.Cos(a), 12)
            Dim sn As Double = Math.Round(Math.Sin(a), 12)
            ' Clockwise as displayed with y down: x' = dx·cos - dy·sin, y' = dx·sin + dy·cos about the centre.
            Dim MinNX As Double = Double.MaxValue, MinNY As Double = Double.MaxValue
            Dim MaxNX As Double = Double.MinValue, MaxNY As Double = Double.MinValue
            For Each corner As PointF In New PointF() {New PointF(0, 0), New PointF(MaxX, 0), New PointF(0, MaxY), New PointF(MaxX, MaxY)}
                Dim dx As Double = corner.X - Center.X
                Dim dy As Double = corner.Y - Center.Y
                Dim nx As Double = dx * cs - dy * sn
                Dim ny As Double = dx * sn + dy * cs
                MinNX = Math.Min(MinNX, nx) : MaxNX = Math.Max(MaxNX, nx)
                MinNY = Math.Min(MinNY, ny) : MaxNY = Math.Max(MaxNY, ny)
            Next
            Dim OffX As Double = Math.Floor(MinNX + 0.000001)
            Dim OffY As Double = Math.Floor(MinNY + 0.000001)
            Dim NewCols As Integer = CInt(Math.Ceiling(MaxNX - 0.000001 - OffX)) + 1
            Dim NewRows As Integer = CInt(Math.Ceiling(MaxNY - 0.000001 - OffY)) + 1
            Dim Result(NewCols - 1, NewRows - 1) As Single
            For y As Integer = 0 To NewRows - 1
                For x As Integer = 0 To NewCols - 1
                    Dim nx As Double = x + OffX
                    Dim ny As Double = y + OffY
                    ' Inverse rotation back into the source.
                    Dim sx As Double = Center.X + nx * cs + ny * sn
                    Dim sy As Double = Center.Y - nx * sn + ny * cs
                    Result(x, y) = Sample(ImgArr, Math.Round(sx, 9), Math.Round(sy, 9))
                Next
            Next
            Center = New PointF(CSng(-OffX), CSng(-OffY))
            Return Result
        End Function

        Public Shared Function RotateImage(ByVal ImgArr As Short(,), ByVal RotationAngleDeg As Single, ByRef Center As PointF) As Short(,)
            Return ToShort(RotateImage(ToSingle(ImgArr), RotationAngleDeg, Center))
        End Function

        ''' <summary>
        ''' Exact quarter turns, clockwise as displayed: at 90 degrees pixel (x, y) moves to
        ''' (NbrRows - 1 - y, x), at 270 degrees to (y, NbrCols - 1 - x), at 180 degrees to
        ''' (NbrCols - 1 - x, NbrRows - 1 - y). Width and height swap for 90 and 270.
        ''' </summary>
        Public Shared Function RotateSpecial(ByVal ImgArr As Single(,), ByVal Angle As RotateAngle) As Single(,)
            Return RotateSpecial(Of Single)(ImgArr, Angle)
        End Function

        Public Shared Function RotateSpecial(ByVal ImgArr As Short(,), ByVal Angle As RotateAngle) As Short(,)
            Return RotateSpecial(Of Short)(ImgArr, Angle)
        End Function

        Private Shared Function RotateSpecial(Of T)(ByVal ImgArr As T(,), ByVal Angle As RotateAngle) As T(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim W As Integer = ImgArr.GetUpperBound(0) + 1
            Dim H As Integer = ImgArr.GetUpperBound(1) + 1
            Dim Result As T(,)
            Select Case Angle
                Case RotateAngle.Rot90Grad
                    ReDim Result(H - 1, W - 1)
                    For y As Integer = 0 To H - 1
                        For x As Integer = 0 To W - 1
                            Result(H - 1 - y, x) = ImgArr(x, y)
                        Next
                    Next
                Case RotateAngle.Rot270Grad
                    ReDim Result(H - 1, W - 1)
                    For y As Integer = 0 To H - 1
                        For x As Integer = 0 To W - 1
                            Result(y, W - 1 - x) = ImgArr(x, y)
                        Next
                    Next
                Case RotateAngle.Rot180Grad
                    ReDim Result(W - 1, H - 1)
                    For y As Integer = 0 To H - 1
                        For x As Integer = 0 To W - 1
                            Result(W - 1 - x, H - 1 - y) = ImgArr(x, y)
                        Next
                    Next
                Case Else
                    Result = CopyArray(ImgArr)
            End Select
            Return Result
        End Function

        ''' <summary>Left-right mirror: pixel (x, y) moves to (NbrCols - 1 - x, y).</summary>
        Public Shared Function MirrorImage(ByVal ImgArr As Single(,)) As Single(,)
            Return Remap(Of Single)(ImgArr, False, True, False)
        End Function

        Public Shared Function MirrorImage(ByVal ImgArr As Short(,)) As Short(,)
            Return Remap(Of Short)(ImgArr, False, True, False)
        End Function

        ''' <summary>Top-bottom flip: pixel (x, y) moves to (x, NbrRows - 1 - y).</summary>
        Public Shared Function FlipVertical(ByVal ImgArr As Single(,)) As Single(,)
            Return Remap(Of Single)(ImgArr, False, False, True)
        End Function

        Public Shared Function FlipVertical(ByVal ImgArr As Short(,)) As Short(,)
            Return Remap(Of Short)(ImgArr, False, False, True)
        End Function

        ''' <summary>Swaps columns and rows: pixel (x, y) moves to (y, x).</summary>
        Public Shared Function Transpose(ByVal ImgArr As Single(,)) As Single(,)
            Return Remap(Of Single)(ImgArr, True, False, False)
        End Function

        Public Shared Function Transpose(ByVal ImgArr As Short(,)) As Short(,)
            Return Remap(Of Short)(ImgArr, True, False, False)
        End Function

        ''' <summary>
        ''' Mirror reverses the columns, MirrorY the rows, and Swap then exchanges columns and rows.
        ''' </summary>
        Friend Shared Function Remap(Of T)(ByVal ImgArr As T(,), ByVal Swap As Boolean, ByVal MirrorX As Boolean, ByVal MirrorY As Boolean) As T(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim W As Integer = ImgArr.GetUpperBound(0) + 1
            Dim H As Integer = ImgArr.GetUpperBound(1) + 1
            Dim Result As T(,)
            If Swap Then
                ReDim Result(H - 1, W - 1)
            Else
                ReDim Result(W - 1, H - 1)
            End If
            For y As Integer = 0 To H - 1
                For x As Integer = 0 To W - 1
                    Dim nx As Integer = If(MirrorX, W - 1 - x, x)
                    Dim ny As Integer = If(MirrorY, H - 1 - y, y)
                    If Swap Then
                        Result(ny, nx) = ImgArr(x, y)
                    Else
                        Result(nx, ny) = ImgArr(x, y)
                    End If
                Next
            Next
            Return Result
        End Function

#End Region

#Region " Shift and scale "

        ''' <summary>
        ''' Moves the image by (ShiftX, ShiftY) pixels: the result at (x, y) is the input at
        ''' (x - ShiftX, y - ShiftY), interpolated bilinearly; uncovered pixels are 0.
        ''' </summary>
        Public Shared Function Shift(ByVal ImgArr As Single(,), ByVal ShiftX As Single, ByVal ShiftY As Single) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Single
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    Result(x, y) = Sample(ImgArr, x - ShiftX, y - ShiftY)
                Next
            Next
            Return Result
        End Function

        ''' <summary>Shift of a Short image, as Shift.</summary>
        Public Shared Function ShiftJJJ(ByVal ImgArr As Short(,), ByVal ShiftX As Single, ByVal ShiftY As Single) As Short(,)
            Return ToShort(Shift(ToSingle(ImgArr), ShiftX, ShiftY))
        End Function

        ''' <summary>
        ''' Shift by whole pixels only: the shifts are rounded and the pixels copied without
        ''' interpolation; uncovered pixels are 0.
        ''' </summary>
        Public Shared Function ShiftFast(ByVal ImgArr As Single(,), ByVal ShiftX As Single, ByVal ShiftY As Single) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim dx As Integer = CInt(Math.Round(ShiftX))
            Dim dy As Integer = CInt(Math.Round(ShiftY))
            Dim W As Integer = ImgArr.GetUpperBound(0) + 1
            Dim H As Integer = ImgArr.GetUpperBound(1) + 1
            Dim Result(W - 1, H - 1) As Single
            For y As Integer = Math.Max(0, dy) To Math.Min(H - 1, H - 1 + dy)
                For x As Integer = Math.Max(0, dx) To Math.Min(W - 1, W - 1 + dx)
                    Result(x, y) = ImgArr(x - dx, y - dy)
                Next
            Next
            Return Result
        End Function

        ''' <summary>
        ''' Magnifies the image by ScaleX and ScaleY about (CenterCol, CenterRow), keeping its size:
        ''' the result at (x, y) is the input at (CenterCol + (x - CenterCol) / ScaleX,
        ''' CenterRow + (y - CenterRow) / ScaleY), interpolated bilinearly.
        ''' </summary>
        Public Shared Function Scale(ByVal ImgArr As Single(,), ByVal ScaleX As Single, ByVal ScaleY As Single, ByVal CenterCol As Single, ByVal CenterRow As Single) As Single(,)
            If ImgArr Is Nothing Then Return Nothing
            Dim Result(ImgArr.GetUpperBound(0), ImgArr.GetUpperBound(1)) As Single
            For y As Integer = 0 To ImgArr.GetUpperBound(1)
                For x As Integer = 0 To ImgArr.GetUpperBound(0)
                    Result(x, y) = Sample(ImgArr, CenterCol + (x - CenterCol) / ScaleX, CenterRow + (y - CenterRow) / ScaleY)
                Next
            Next
            Return Result
        End Function

        Public Shared Function Scale(ByVal ImgArr As Short(,), ByVal ScaleX As Single, ByVal ScaleY As Single, ByVal CenterCol As Single, ByVal CenterRow As Single) As Short(,)
            Return ToShort(Scale(ToSingle(ImgArr), ScaleX, ScaleY, CenterCol, CenterRow))
        End Function

#End Region

#Region " Distortion "

        ''' <summary>
        ''' Geometric correction by a bilinear mapping. Coefficients(0..3) give the source column and
        ''' Coefficients(4..7) the source row of each result pixel (x, y), as
        ''' c0·x + c1·y + c2·x·y + c3, all in full resolution pixels. A result pixel (c, r) stands for
        ''' x = c · BinLevel.Width, y = r · BinLevel.Height; the source pixel at full resolution
        ''' position u is column (u - Offset.X) / BinLevel.Width, so Offset is the full resolution
        ''' position of the first source pixel. The result has NbrColsNew x NbrRowsNew pixels;
        ''' sources outside the image give 0. Further coefficients (the reverse mapping) are not used.
        ''' </summary>
        Public Shared Function CorrectDistortion(ByVal ImgArr As Single(,), ByVal Coefficients As Double(), ByVal Offset As Point, ByVal BinLevel As Size, ByVal NbrColsNew As Integer, ByVal NbrRowsNew As Integer) As Single(,)
            If ImgArr Is Nothing Or Coefficients Is Nothing OrElse Coefficients.Length < 8 Then Return Nothing
            Dim bw As Integer = Math.Max(1, BinLevel.Width)
            Dim bh As Integer = Math.Max(1, BinLevel.Height)
            Dim Result(NbrColsNew - 1, NbrRowsNew - 1) As Single
            For r As Integer = 0 To NbrRowsNew - 1
                Dim y As Double = r * bh
                For c As Integer = 0 To NbrColsNew - 1
                    Dim x As Double = c * bw
                    Dim u As Double = Coefficients(0) * x + Coefficients(1) * y + Coefficients(2) * x * y + Coefficients(3)
                    Dim v As Double = Coefficients(4) * x + Coefficients(5) * y + Coefficients(6) * x * y + Coefficients(7)
                    Result(c, r) = Sample(ImgArr, (u - Offset.X) / bw, (v - Offset.Y) / bh)
                Next
            Next
            Return Result
        End Function

        ''' <summary>CorrectDistortion without offset or binning.</summary>
        Public Shared Function CorrectDistortion(ByVal ImgArr As Single(,), ByVal Coefficients As Double(), ByVal NbrColsNew As Integer, ByVal NbrRowsNew As Integer) As Single(,)
            Return CorrectDistortion(ImgArr, Coefficients, New Point(0, 0), New Size(1, 1), NbrColsNew, NbrRowsNew)
        End Function

        ''' <summary>CorrectDistortion with an offset and a square bin level (values below 1 mean no binning).</summary>
        Public Shared Function CorrectDistortion(ByVal ImgArr As Single(,), ByVal Coefficients As Double(), ByVal Offset As Point, ByVal NbrColsNew As Integer, ByVal NbrRowsNew As Integer, ByVal BinLevel As Integer) As Single(,)
            Return CorrectDistortion(ImgArr, Coefficients, Offset, New Size(BinLevel, BinLevel), NbrColsNew, NbrRowsNew)
        End Function

        ''' <summary>The same correction as CorrectDistortion with offset and bin level.</summary>
        Public Shared Function CorrectDistortionJJJ(ByVal ImgArr As Single(,), ByVal Coefficients As Double(), ByVal Offset As Point, ByVal BinLevel As Size, ByVal NbrColsNew As Integer, ByVal NbrRowsNew As Integer) As Single(,)
            Return CorrectDistortion(ImgArr, Coefficients, Offset, BinLevel, NbrColsNew, NbrRowsNew)
        End Function

        ''' <summary>
        ''' Correction by a distortion table the size of the result: DistortionArr(c, r) is the
        ''' source position of result pixel (c, r) in full resolution pixels, and the source pixel
        ''' at full resolution position u is column (u - Offset.X) / BinLevel.X. Interpolate chooses bilinear
        ''' interpolation over the nearest pixel.
        ''' </summary>
        Public Shared Function CorrectDistortion(ByVal ImgArr As Single(,), ByVal DistortionArr As PointF(,), ByVal Interpolate As Boolean, ByVal BinLevel As Point, ByVal Offset As Point) As Single(,)
            If ImgArr Is Nothing Or DistortionArr Is Nothing Then Return Nothing
            Dim bw As Integer = Math.Max(1, BinLevel.X)
            Dim bh As Integer = Math.Max(1, BinLevel.Y)
            Dim W As Integer = DistortionArr.GetUpperBound(0) + 1
            Dim H As Integer = DistortionArr.GetUpperBound(1) + 1
            Dim Result(W - 1, H - 1) As Single
            For r As Integer = 0 To H - 1
                For c As Integer = 0 To W - 1
                    Dim sx As Double = (DistortionArr(c, r).X - Offset.X) / bw
                    Dim sy As Double = (DistortionArr(c, r).Y - Offset.Y) / bh
                    If Interpolate Then
                        Result(c, r) = Sample(ImgArr, sx, sy)
                    Else
                        Dim ix As Integer = CInt(Math.Round(sx))
                        Dim iy As Integer = CInt(Math.Round(sy))
                        If ix >= 0 And iy >= 0 And ix <= ImgArr.GetUpperBound(0) And iy <= ImgArr.GetUpperBound(1) Then
                            Result(c, r) = ImgArr(ix, iy)
                        End If
                    End If
                Next
            Next
            Return Result
        End Function

        Public Shared Function CorrectDistortion(ByVal ImgArr As Short(,), ByVal DistortionArr As PointF(,), ByVal Interpolate As Boolean, ByVal BinLevel As Point, ByVal Offset As Point) As Short(,)
            Return ToShort(CorrectDistortion(ToSingle(ImgArr), DistortionArr, Interpolate, BinLevel, Offset))
        End Function

        ''' <summary>Table correction without binning or offset.</summary>
        Public Shared Function CorrectDistortion(ByVal ImgArr As Short(,), ByVal DistortionArr As PointF(,), ByVal Interpolate As Boolean) As Short(,)
            Return CorrectDistortion(ImgArr, DistortionArr, Interpolate, New Point(1, 1), New Point(0, 0))
        End Function

        ''' <summary>The same table correction as CorrectDistortion.</summary>
        Public Shared Function CorrectDistortionJJJ(ByVal ImgArr As Short(,), ByVal DistortionArr As PointF(,), ByVal Interpolate As Boolean, ByVal BinLevel As Point, ByVal Offset As Point) As Short(,)
            Return CorrectDistortion(ImgArr, DistortionArr, Interpolate, BinLevel, Offset)
        End Function

#End Region

    End Class

End Namespace
