' Keeps a measurement's X, Y and Z tristimulus planes as 2-D Short arrays (column index first, row
' second) that share one scale factor, and keeps the center, per-pixel scale factors and bin
' levels in step with every change to those arrays. The Y plane is the reference: sizes, binning,
' orientation and padding read it unconditionally, while X and Z are only touched when the content
' is TriStimulus. Planes are read and written raw, as scaled Singles, as images or pixel by pixel,
' and are moved in and out of several compressed formats. The arithmetic routines align two
' measurements by their centers, combine the planes in Single form, then normalize the result back
' into Shorts with a new shared scale factor.
Imports SybeRioCS

Partial Public Class Measurement
    Inherits MeasurementBase

#Region " Declarations "
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Bins the planes and then adjusts the geometry so that positions and physical sizes still
    ''' describe the same points after the pixel grid shrinks.
    ''' </summary>
    Public Overrides Sub Bin(ByVal BinSize As Size)
        mTrisY = ImageProcessUnSafe.BinImage(mTrisY, BinSize)
        ' In a monochromatic measurement X and Z are left untouched, so they can differ in size
        ' from the binned Y.
        If mContent = MeasurementContentType.TriStimulus Then
            mTrisX = ImageProcessUnSafe.BinImage(mTrisX, BinSize)
            mTrisZ = ImageProcessUnSafe.BinImage(mTrisZ, BinSize)
        End If
        ' The bin level is set to this call's bin size; it is not multiplied into any earlier
        ' level.
        mBinLevelCol = CShort(BinSize.Width)
        mBinLevelRow = CShort(BinSize.Height)

        ' Integer division truncates the center: a center column of 1023 binned by 2 becomes 511,
        ' not 511.5.
        mCenterCol = CInt(mCenterCol) \ BinSize.Width
        mCenterRow = CInt(mCenterRow) \ BinSize.Height
        ' Each new pixel covers BinSize source pixels, so its physical size grows by the same
        ' factor: 0.05 per column binned by 2 becomes 0.1.
        mScaleFactorCol *= BinSize.Width
        mScaleFactorRow *= BinSize.Height
    End Sub

    Public Overrides Sub ModifyOrientation(ByVal Mirror As Boolean, ByVal Flip As Boolean, ByVal Transpose As Boolean)
        ' The upper bounds are read before reorientation because a transpose swaps them, and
        ' mirror and flip below must use the original axes.
        Dim cols As Integer = mTrisY.GetUpperBound(0)
        Dim rows As Integer = mTrisY.GetUpperBound(1)

        mTrisY = FriendFunctions.ModifyArrayOrientation(mTrisY, Mirror, Flip, Transpose)

        Dim Fsave As Single
        Dim Temp As Integer

        If mContent = MeasurementContentType.TriStimulus Then
            mTrisX = FriendFunctions.ModifyArrayOrientation(mTrisX, Mirror, Flip, Transpose)
            mTrisZ = FriendFunctions.ModifyArrayOrientation(mTrisZ, Mirror, Flip, Transpose)
        End If

        ' Mirroring reflects the center about the last index: with an upper bound of 639, a center
        ' column of 100 becomes 539.
        If Mirror = True Then mCenterCol = cols - mCenterCol
        If Flip = True Then mCenterRow = rows - mCenterRow

        ' A transpose exchanges the column and row axes, so each paired setting (scale factor,
        ' center, bin level) is swapped to follow its axis.
        If Transpose = True Then
            Fsave = mScaleFactorCol
            mScaleFactorCol = mScaleFactorRow
            mScaleFactorRow = Fsave

            Temp = CInt(mCenterCol)
            mCenterCol = mCenterRow
            mCenterRow = Temp

            Temp = mBinLevelCol
            mBinLevelCol = mBinLevelRow
            mBinLevelRow = CShort(Temp)
        End If

    End Sub

    ''' <summary>
    ''' Returns the stored array itself rather than a copy, so writes through the result change this
    ''' measurement. An unrecognized index gives Nothing.
    ''' </summary>
    Public Function GetTristimulusArray(ByVal TristimlusIndex As TristimlusType) As Short(,)
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                Return mTrisX
            Case TristimlusType.TrisY
                Return mTrisY
            Case TristimlusType.TrisZ
                Return mTrisZ
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Converts one plane to Single using the single scale factor shared by all three planes, which
    ''' gives physical values instead of raw counts.
    ''' </summary>
    Public Overrides Function GetTristimulusArrayF(ByVal TristimlusIndex As TristimlusType) As Single(,)
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                Return UnSafe.ShortToSingle(mTrisX, mTrisScaleFactor)
            Case TristimlusType.TrisY
                Return UnSafe.ShortToSingle(mTrisY, mTrisScaleFactor)
            Case TristimlusType.TrisZ
                Return UnSafe.ShortToSingle(mTrisZ, mTrisScaleFactor)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Default property, so a measurement can be indexed directly by plane. Like
    ''' GetTristimulusArray, the getter hands out the live array.
    ''' </summary>
    Default Public Property TristimulusArray(ByVal TristimlusIndex As TristimlusType) As Short(,)
        Get
            Select Case TristimlusIndex
                Case TristimlusType.TrisX
                    Return mTrisX
                Case TristimlusType.TrisY
                    Return mTrisY
                Case TristimlusType.TrisZ
                    Return mTrisZ
            End Select
            Return Nothing
        End Get
        Set(ByVal NewArray As Short(,))
            Select Case TristimlusIndex
                Case TristimlusType.TrisX
                    mTrisX = NewArray
                Case TristimlusType.TrisY
                    mTrisY = NewArray
                Case TristimlusType.TrisZ
                    mTrisZ = NewArray
            End Select
            ' The content type is recomputed on every assignment: all three planes present gives
            ' TriStimulus, and setting any plane to Nothing drops it to Monochromatic.
            If Not mTrisX Is Nothing And Not mTrisY Is Nothing And Not mTrisZ Is Nothing Then
                mContent = MeasurementContentType.TriStimulus
            Else
                mContent = MeasurementContentType.Monochromatic
            End If
        End Set
    End Property

    ''' <summary>
    ''' Builds a standalone image of one plane. The image is always sized from Y, so copying X or Z
    ''' assumes those planes have Y's dimensions.
    ''' </summary>
    Public Function GetImage(ByVal TristimlusIndex As TristimlusType) As RiImage
        Dim Img As RiImage = New RiImage(mTrisY.GetUpperBound(0) + 1, mTrisY.GetUpperBound(1) + 1)
        Dim pic(,) As Short = Img.GetImageArray
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                ' Array.Copy on equal-shaped 2-D arrays copies every element in storage order, so
                ' the element count is columns times rows of the source plane.
                Array.Copy(mTrisX, pic, (mTrisX.GetUpperBound(0) + 1) * (mTrisX.GetUpperBound(1) + 1))
            Case TristimlusType.TrisY
                Array.Copy(mTrisY, pic, (mTrisY.GetUpperBound(0) + 1) * (mTrisY.GetUpperBound(1) + 1))
            Case TristimlusType.TrisZ
                Array.Copy(mTrisZ, pic, (mTrisZ.GetUpperBound(0) + 1) * (mTrisZ.GetUpperBound(1) + 1))
            ' This path returns Nothing even though the image has already been allocated.
            Case Else
                Return Nothing
        End Select

        ' The geometry and the tristimulus scale factor travel with the image, so its pixels keep
        ' their physical meaning away from the measurement.
        Img.CenterCol = CInt(mCenterCol)
        Img.CenterRow = CInt(mCenterRow)
        Img.ScaleFactorCol = mScaleFactorCol
        Img.ScaleFactorRow = mScaleFactorRow
        Img.BinLevelCol = mBinLevelCol
        Img.BinLevelRow = mBinLevelRow
        Img.DUTDistance = mDUTDistance
        Img.LuminanceScaleFactor = mTrisScaleFactor
        Return Img
    End Function

    ''' <summary>
    ''' Returns the raw stored count without the scale factor. An unrecognized index gives 0.
    ''' </summary>
    Public Function GetPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal TristimlusIndex As TristimlusType) As Short
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                Return mTrisX(Col, Row)
            Case TristimlusType.TrisY
                Return mTrisY(Col, Row)
            Case TristimlusType.TrisZ
                Return mTrisZ(Col, Row)
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Fractional coordinates are interpolated over the raw plane; no scale factor is passed, so
    ''' the result stays in raw units like the integer overload.
    ''' </summary>
    Public Function GetPixel(ByVal Col As Single, ByVal Row As Single, ByVal TristimlusIndex As TristimlusType) As Single
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                Return CommonFunctions.InterpolateArray(mTrisX, Col, Row)
            Case TristimlusType.TrisY
                Return CommonFunctions.InterpolateArray(mTrisY, Col, Row)
            Case TristimlusType.TrisZ
                Return CommonFunctions.InterpolateArray(mTrisZ, Col, Row)
            Case Else
                Return 0
        End Select
    End Function

    ''' <summary>
    ''' Writes a raw count in place; the value must already be in the plane's scaled units. An
    ''' unrecognized index is ignored.
    ''' </summary>
    Public Sub SetPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal TristimlusIndex As TristimlusType, ByVal NewValue As Short)
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                mTrisX(Col, Row) = NewValue
            Case TristimlusType.TrisY
                mTrisY(Col, Row) = NewValue
            Case TristimlusType.TrisZ
                mTrisZ(Col, Row) = NewValue
        End Select
    End Sub

#Region " Compressing "
    ''' <summary>
    ''' Packs all three planes into one color JPEG at the given compression level, the counterpart
    ''' of SetTristimulusArrayAll.
    ''' </summary>
    Public Overrides Function GetCompressedTristimulusArrays(ByRef Format As CompressedFormat, Optional ByVal CompressionLevel As Long = 100) As Byte()
        Return FriendFunctions.CompressToColorJPEG(mTrisX, mTrisY, mTrisZ, CompressionLevel)
    End Function

    ''' <summary>
    ''' Format is ByRef because an OldUShort request is re-encoded as ICSharpShort, and the caller
    ''' sees the format that was actually used.
    ''' </summary>
    Public Overrides Function GetCompressedTristimulusArray(ByVal TristimlusIndex As TristimlusType, ByRef Format As CompressedFormat, Optional ByVal CompressionLevel As Long = 100) As Byte()
        If Format = CompressedFormat.OldUShort Then Format = CompressedFormat.ICSharpShort
        Select Case TristimlusIndex
            Case TristimlusType.TrisX
                ' A missing plane, such as X or Z in a monochromatic measurement, yields Nothing
                ' instead of compressed bytes.
                If mTrisX Is Nothing Then Return Nothing
                Select Case Format
                    Case CompressedFormat.ICSharpShort
                        Return CommonFunctions.CompressBytes(UnSafe.ShortToByte(mTrisX))
                    Case CompressedFormat.JPG
                        Return FriendFunctions.CompressToJPEG(mTrisX, CompressionLevel, TristimlusIndex)
                    Case CompressedFormat.Bitmap8
                        Return FriendFunctions.CompressToPNG8(mTrisX, TristimlusIndex)
                    Case CompressedFormat.PNG16
                        Return FriendFunctions.CompressToPNG16(mTrisX, TristimlusIndex)
                    ' Formats without a case here fall back to the same lossless byte compression
                    ' as ICSharpShort.
                    Case Else
                        Return CommonFunctions.CompressBytes(UnSafe.ShortToByte(mTrisX))
                End Select

            Case TristimlusType.TrisY
                If mTrisY Is Nothing Then Return Nothing
                Select Case Format
                    Case CompressedFormat.ICSharpShort
                        Return CommonFunctions.CompressBytes(UnSafe.ShortToByte(mTrisY))
                    Case CompressedFormat.JPG
                        Return FriendFunctions.CompressToJPEG(mTrisY, CompressionLevel, TristimlusIndex)
                    Case CompressedFormat.Bitmap8
                        Return FriendFunctions.CompressToPNG8(mTrisY, TristimlusIndex)
                    Case CompressedFormat.PNG16
                        Return FriendFunctions.CompressToPNG16(mTrisY, TristimlusIndex)
                    Case Else
                        Return CommonFunctions.CompressBytes(UnSafe.ShortToByte(mTrisY))
                End Select

            Case TristimlusType.TrisZ
                If mTrisZ Is Nothing Then Return Nothing
                Select Case Format
                    Case CompressedFormat.ICSharpShort
                        Return CommonFunctions.CompressBytes(UnSafe.ShortToByte(mTrisZ))
                    Case CompressedFormat.JPG
                        Return FriendFunctions.CompressToJPEG(mTrisZ, CompressionLevel, TristimlusIndex)
                    Case CompressedFormat.Bitmap8
                        Return FriendFunctions.CompressToPNG8(mTrisZ, TristimlusIndex)
                    Case CompressedFormat.PNG16
                        Return FriendFunctions.CompressToPNG16(mTrisZ, TristimlusIndex)
                    Case Else
                        Return CommonFunctions.CompressBytes(UnSafe.ShortToByte(mTrisZ))
                End Select

            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Restores one plane from bytes made by GetCompressedTristimulusArray. Unlike the default
    ''' property, this does not recompute the content type.
    ''' </summary>
    Public Overrides Sub SetTristimulusArray(ByVal TristimlusIndex As TristimlusType, ByVal Format As CompressedFormat, ByVal CompressedBytes() As Byte, ByVal NbrCols As Integer, ByVal NbrRows As Integer)
        Select Case Format
            ' For ICSharpShort, NbrCols and NbrRows are needed to rebuild the 2-D shape from the
            ' decompressed flat bytes.
            Case CompressedFormat.ICSharpShort
                Select Case TristimlusIndex
                    Case TristimlusType.TrisX
                        mTrisX = UnSafe.ByteToShort(FriendFunctions.DecompressBytes(CompressedBytes), NbrCols, NbrRows)
                    Case TristimlusType.TrisY
                        mTrisY = UnSafe.ByteToShort(FriendFunctions.DecompressBytes(CompressedBytes), NbrCols, NbrRows)
                    Case TristimlusType.TrisZ
                        mTrisZ = UnSafe.ByteToShort(FriendFunctions.DecompressBytes(CompressedBytes), NbrCols, NbrRows)
                End Select
            ' JPG data goes through the same decoder as Bitmap8, called with a different second
            ' argument.
            Case CompressedFormat.JPG
                Select Case TristimlusIndex
                    Case TristimlusType.TrisX
                        mTrisX = FriendFunctions.DecompressBitmap8(CompressedBytes, 3)
                    Case TristimlusType.TrisY
                        mTrisY = FriendFunctions.DecompressBitmap8(CompressedBytes, 3)
                    Case TristimlusType.TrisZ
                        mTrisZ = FriendFunctions.DecompressBitmap8(CompressedBytes, 3)
                End Select

            Case CompressedFormat.Bitmap8
                Select Case TristimlusIndex
                    Case TristimlusType.TrisX
                        mTrisX = FriendFunctions.DecompressBitmap8(CompressedBytes, 1)
                    Case TristimlusType.TrisY
                        mTrisY = FriendFunctions.DecompressBitmap8(CompressedBytes, 1)
                    Case TristimlusType.TrisZ
                        mTrisZ = FriendFunctions.DecompressBitmap8(CompressedBytes, 1)
                End Select

            Case CompressedFormat.OldUShort

                ' Old data held unsigned values. Shifting right by one halves each value so it
                ' fits in a Short: 65535 becomes 32767 and 1000 becomes 500.
                Dim ArrayUShort(,) As UShort = UnSafe.ByteToUShort(FriendFunctions.DecompressBytes(CompressedBytes), NbrCols, NbrRows)
                Dim ArrayShort(ArrayUShort.GetUpperBound(0), ArrayUShort.GetUpperBound(1)) As Short
                For x As Integer = 0 To ArrayUShort.GetUpperBound(0)
                    For y As Integer = 0 To ArrayUShort.GetUpperBound(1)
                        ArrayShort(x, y) = CShort(ArrayUShort(x, y) >> 1)
                    Next
                Next
                Select Case TristimlusIndex
                    Case TristimlusType.TrisX
                        mTrisX = ArrayShort
                    Case TristimlusType.TrisY
                        mTrisY = ArrayShort
                    Case TristimlusType.TrisZ
                        mTrisZ = ArrayShort
                End Select


            ' For uncompressed data the current field, the bytes and the dimensions are all handed
            ' to DecompressShortArray.
            Case CompressedFormat.Uncompressed  'Not compressed
                Select Case TristimlusIndex
                    Case TristimlusType.TrisX
                        FriendFunctions.DecompressShortArray(CompressedBytes, mTrisX, NbrCols, NbrRows)
                    Case TristimlusType.TrisY
                        FriendFunctions.DecompressShortArray(CompressedBytes, mTrisY, NbrCols, NbrRows)
                    Case TristimlusType.TrisZ
                        FriendFunctions.DecompressShortArray(CompressedBytes, mTrisZ, NbrCols, NbrRows)
                End Select

        End Select
    End Sub

    ''' <summary>
    ''' Decodes one color bitmap into all three planes at once, the counterpart of
    ''' GetCompressedTristimulusArrays.
    ''' </summary>
    Public Overrides Sub SetTristimulusArrayAll(ByVal Format As CompressedFormat, ByVal CompressedBytes() As Byte, ByVal NbrCols As Integer, ByVal NbrRows As Integer)

        FriendFunctions.DecompressBitmapColor(CompressedBytes, mTrisX, mTrisY, mTrisZ)

    End Sub
#End Region

    ''' <summary>
    ''' Builds a Single array of the requested quantity and reports its range through MinValue and
    ''' MaxValue.
    ''' </summary>
    Public Overrides Function BuildQuantityArray(ByVal Quantity As QuantityEnum, ByRef MinValue As Single, ByRef MaxValue As Single) As Single(,)
        ' QA is preallocated at Y's size because the per-row workers fill it in place; the
        ' tristimulus cases replace it with a new array.
        Dim QA(mTrisY.GetUpperBound(0), mTrisY.GetUpperBound(1)) As Single
        Dim Conversion As Single

        ' For CIEu, a reference color is chosen only if none is set yet, so later calls reuse it.
        ' Cartesian measurements use the average color and polar ones the color at the center.
        If Quantity = QuantityEnum.CIEu Then
            If mCIEReference Is Nothing Then
                If mCoordinateSystem = CoordinateSystemType.Cartesian Then mCIEReference = GetAverageColor()
                If mCoordinateSystem = CoordinateSystemType.Polar Then mCIEReference = GetColor(mCenterCol, mCenterRow)
            End If
        End If

        ' The minimum and maximum start at the opposite extremes so that the first value seen
        ' replaces both.
        Dim dMin As Single = Single.MaxValue
        Dim dMax As Single = Single.MinValue

        Conversion = UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)


        Select Case Quantity

            ' Luminance, Magnitude, Phase, Real and Imaginary are all served from the scaled Y
            ' plane here.
            Case QuantityEnum.TrisY, QuantityEnum.Luminance, QuantityEnum.Magnitude, QuantityEnum.Phase, QuantityEnum.Real, QuantityEnum.Imaginary
                QA = GetTristimulusArrayF(TristimlusType.TrisY)
                ' GetMaxValue returns the maximum of the scaled plane, and dMin is passed along to
                ' receive its minimum.
                dMax = UnSafe.GetMaxValue(QA, dMin)
            Case QuantityEnum.TrisX
                QA = GetTristimulusArrayF(TristimlusType.TrisX)
                dMax = UnSafe.GetMaxValue(QA, dMin)
            Case QuantityEnum.TrisZ
                QA = GetTristimulusArrayF(TristimlusType.TrisZ)
                dMax = UnSafe.GetMaxValue(QA, dMin)
            Case Else
                Dim A1 As Single() = Nothing
                Dim A2 As Single() = Nothing
                Dim A3 As Single() = Nothing
                ' The range is reset just before the parallel pass because the per-row lambdas and
                ' the finally step read and update these captured variables.
                dMax = Single.MinValue
                dMin = Single.MaxValue
                ' Rows are spread across threads. Each worker starts with a local {min, max} seed,
                ' ProcessQAArray computes one row into QA, and QuantityArrayFinally merges each
                ' worker's range into dMin and dMax.
                Parallel.For(0, mTrisY.GetUpperBound(1) + 1, Function() New Single() {dMin, dMax}, Function(row, pls, SingleLocal) ProcessQAArray(Quantity, row, dMin, dMax, QA, A1, A2, A3), Sub(p) QuantityArrayFinally(p, dMin, dMax))


                ' The top of the range is capped for these quantities: a computed Sx maximum of
                ' 0.93 is reported as 0.8, while 0.5 stays 0.5. The minimum is not changed.
                Select Case Quantity
                    Case QuantityEnum.Sx, QuantityEnum.O1x, QuantityEnum.O2x
                        dMax = Math.Min(0.8, dMax)
                    Case QuantityEnum.Sy, QuantityEnum.O1y, QuantityEnum.O2y
                        dMax = Math.Min(0.85, dMax)
                    Case QuantityEnum.Ty, QuantityEnum.Oy
                        dMax = Math.Min(0.65, dMax)
                    Case QuantityEnum.Tz, QuantityEnum.Oz
                        dMax = Math.Min(0.6, dMax)
                End Select
        End Select


        MinValue = dMin
        MaxValue = dMax

        Return QA
    End Function

    ''' <summary>
    ''' Rows are dimension 1 of the Y plane. With no Y plane, or if reading the bound throws, the
    ''' count is 0.
    ''' </summary>
    Public Overrides ReadOnly Property NbrRows() As Integer
        Get
            Try
                If mTrisY IsNot Nothing Then
                    Return mTrisY.GetUpperBound(1) + 1
                End If
                Return 0
            Catch
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Columns are dimension 0 of the Y plane, with the same fallback to 0 as NbrRows.
    ''' </summary>
    Public Overrides ReadOnly Property NbrCols() As Integer
        Get
            Try
                If mTrisY IsNot Nothing Then
                    Return mTrisY.GetUpperBound(0) + 1
                End If
                Return 0
            Catch
                Return 0
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Resolution of the tristimulus arrays returned as System.Drawing.Size
    ''' </summary>
    Public Overrides ReadOnly Property Resolution() As Size
        Get
            ' Width is the column count and Height the row count of Y; with no Y plane the size is
            ' (0, 0).
            If mTrisY IsNot Nothing Then
                Return New Size(mTrisY.GetUpperBound(0) + 1, mTrisY.GetUpperBound(1) + 1)
            Else
                Return New Size(0, 0)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Re-centers every plane on a new grid so that the old center lands at (CenterCol, CenterRow).
    ''' Areas the source does not cover stay 0.
    ''' </summary>
    Public Sub Pad(ByVal Width As Integer, ByVal Height As Integer, ByVal CenterCol As Integer, ByVal CenterRow As Integer)
        Dim ImageBin(,) As Short = GetTristimulusArray(TristimlusType.TrisY)

        ' PadArray measures its offset from the current mCenterCol and mCenterRow, so the center
        ' may only be updated after every plane has been padded.
        PadArray(mTrisY, Width, Height, CenterCol, CenterRow)   ' 2/27/07

        ' In a monochromatic measurement only Y is padded, which leaves any X and Z at their old
        ' size.
        If mContent = MeasurementContentType.TriStimulus Then
            PadArray(mTrisX, Width, Height, CenterCol, CenterRow)
            PadArray(mTrisZ, Width, Height, CenterCol, CenterRow)
        End If
        mCenterCol = CenterCol  ' 2/28/07
        mCenterRow = CenterRow

    End Sub

    ''' <summary>
    ''' Copies Array into a new zeroed array with upper bounds Width and Height, so it holds Width+1
    ''' by Height+1 elements. Each source pixel moves by the gap between the new and the current
    ''' center, and the result replaces the caller's array.
    ''' </summary>
    Private Sub PadArray(ByRef Array(,) As Short, ByVal Width As Integer, ByVal Height As Integer, ByVal CenterCol As Integer, ByVal CenterRow As Integer)
        Dim Right, Bottom As Integer
        Dim NewArray(Width, Height) As Short
        Dim DeltaX As Integer = CenterCol - CInt(mCenterCol)
        Dim DeltaY As Integer = CenterRow - CInt(mCenterRow)

        ' The source range is clipped so every destination index stays within 0..Width and
        ' 0..Height. With a current center of 100, a new center of 150, Width 299 and a source
        ' upper bound of 199: DeltaX is 50, columns 0..199 are copied and land at 50..249.
        Dim Left As Integer = Math.Max(0, -DeltaX)
        Dim Top As Integer = Math.Max(0, -DeltaY)
        Right = Math.Min(Width - DeltaX, Array.GetUpperBound(0))
        Bottom = Math.Min(Height - DeltaY, Array.GetUpperBound(1))

        For col As Integer = Left To Right
            For row As Integer = Top To Bottom
                NewArray(col + DeltaX, row + DeltaY) = Array(col, row)
            Next
        Next
        Array = NewArray
    End Sub

#End Region

#Region " Operators "
    ''' <summary>
    ''' Adds two measurements pixel by pixel, with Measurement2 placed at the offset between the two
    ''' centers. The result is a clone of Measurement1 and keeps its center and geometry.
    ''' </summary>
    Public Shared Operator +(ByVal Measurement1 As Measurement, ByVal Measurement2 As Measurement) As Measurement
        Dim FinalMeasurement As Measurement = Measurement1.Clone()
        Dim FarraX, FarraY, FarraZ As Single(,)
        Dim SarraX, SarraY, SarraZ As Short(,)
        Dim FarraM As Single(,)
        Dim SarrayM As Short(,)

        If Measurement1.Content = MeasurementContentType.TriStimulus Then
            ' ArrayAddShort gets each plane with its own scale factor, so measurements stored with
            ' different factors add up in Single form.
            FarraY = FriendFunctions.ArrayAddShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, Measurement2.mTrisScaleFactor, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
            If Measurement2.Content = MeasurementContentType.TriStimulus Then
                FarraX = FriendFunctions.ArrayAddShort(Measurement1.mTrisX, Measurement1.mTrisScaleFactor, Measurement2.mTrisX, Measurement2.mTrisScaleFactor, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                FarraZ = FriendFunctions.ArrayAddShort(Measurement1.mTrisZ, Measurement1.mTrisScaleFactor, Measurement2.mTrisZ, Measurement2.mTrisScaleFactor, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
            Else
                FarraX = UnSafe.ShortToSingle(Measurement1.mTrisX, Measurement1.TrisScaleFactor)
                FarraZ = UnSafe.ShortToSingle(Measurement1.mTrisZ, Measurement1.TrisScaleFactor)
            End If

            SarraX = New Short(0, 0) {}
            SarraY = New Short(0, 0) {}
            SarraZ = New Short(0, 0) {}
            ' NormalizeTristimulusArrays turns the Single planes back into Shorts and sets the
            ' result's shared scale factor.
            FriendFunctions.NormalizeTristimulusArrays(FarraX, FarraY, FarraZ, FinalMeasurement.mTrisX, FinalMeasurement.mTrisY, FinalMeasurement.mTrisZ, FinalMeasurement.mTrisScaleFactor, 0)

        Else

            ' When Measurement1 is monochromatic only Y is summed, and any X and Z of Measurement2
            ' are not used.
            FarraM = FriendFunctions.ArrayAddShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, Measurement2.mTrisScaleFactor, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
            SarrayM = New Short(0, 0) {}
            FinalMeasurement.mTrisY = FriendFunctions.NormalizeArray(FarraM, FinalMeasurement.mTrisScaleFactor)
        End If

        Return FinalMeasurement

    End Operator

    ''' <summary>
    ''' Like the + operator, but the planes are aligned by both centers on a combined grid whose
    ''' center is the larger of the two centers on each axis.
    ''' </summary>
    Public Shared Function addAdvanced(ByVal Measurement1 As Measurement, ByVal Measurement2 As Measurement) As Measurement
        Dim FinalMeasurement As Measurement = Measurement1.Clone()
        FinalMeasurement.CenterCol = Math.Max(Measurement1.CenterCol, Measurement2.CenterCol)
        FinalMeasurement.CenterRow = Math.Max(Measurement1.CenterRow, Measurement2.CenterRow)

        Dim FarraX, FarraY, FarraZ As Single(,)
        If Measurement1.Content = MeasurementContentType.TriStimulus Then
            FarraY = FriendFunctions.ArrayAddShortAdvanced(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, Measurement2.mTrisScaleFactor, Measurement1.CenterCol, Measurement1.CenterRow, Measurement2.CenterCol, Measurement2.CenterRow)
            If Measurement2.Content = MeasurementContentType.TriStimulus Then
                FarraX = FriendFunctions.ArrayAddShortAdvanced(Measurement1.mTrisX, Measurement1.mTrisScaleFactor, Measurement2.mTrisX, Measurement2.mTrisScaleFactor, Measurement1.CenterCol, Measurement1.CenterRow, Measurement2.CenterCol, Measurement2.CenterRow)
                FarraZ = FriendFunctions.ArrayAddShortAdvanced(Measurement1.mTrisZ, Measurement1.mTrisScaleFactor, Measurement2.mTrisZ, Measurement2.mTrisScaleFactor, Measurement1.CenterCol, Measurement1.CenterRow, Measurement2.CenterCol, Measurement2.CenterRow)
            Else
                ' When Measurement2 has no color, Measurement1's X and Z are placed on the
                ' combined grid using Measurement2's Y bounds and both centers, so they line up
                ' with the summed Y.
                FarraX = FriendFunctions.ShortToSingleWithOffset(Measurement1.mTrisX, Measurement1.TrisScaleFactor, Measurement2.mTrisY.GetUpperBound(0), Measurement2.mTrisY.GetUpperBound(1), Measurement1.CenterCol, Measurement1.CenterRow, Measurement2.CenterCol, Measurement2.CenterRow)
                FarraZ = FriendFunctions.ShortToSingleWithOffset(Measurement1.mTrisZ, Measurement1.TrisScaleFactor, Measurement2.mTrisY.GetUpperBound(0), Measurement2.mTrisY.GetUpperBound(1), Measurement1.CenterCol, Measurement1.CenterRow, Measurement2.CenterCol, Measurement2.CenterRow)
            End If
            FriendFunctions.NormalizeTristimulusArrays(FarraX, FarraY, FarraZ, FinalMeasurement.mTrisX, FinalMeasurement.mTrisY, FinalMeasurement.mTrisZ, FinalMeasurement.mTrisScaleFactor, 0)
        Else
            Dim FarraM As Single(,) = FriendFunctions.ArrayAddShortAdvanced(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, Measurement2.mTrisScaleFactor, Measurement1.CenterCol, Measurement1.CenterRow, Measurement2.CenterCol, Measurement2.CenterRow)
            ' A monochromatic Measurement1 can still gain color from Measurement2: Measurement2's
            ' X and Z are placed on the grid and paired with the summed Y.
            If Measurement2.Content = MeasurementContentType.TriStimulus Then
                Dim FX As Single(,) = FriendFunctions.ShortToSingleWithOffset(Measurement2.mTrisX, Measurement2.TrisScaleFactor, Measurement1.mTrisY.GetUpperBound(0), Measurement1.mTrisY.GetUpperBound(1), Measurement2.CenterCol, Measurement2.CenterRow, Measurement1.CenterCol, Measurement1.CenterRow)
                Dim FZ As Single(,) = FriendFunctions.ShortToSingleWithOffset(Measurement2.mTrisZ, Measurement2.TrisScaleFactor, Measurement1.mTrisY.GetUpperBound(0), Measurement1.mTrisY.GetUpperBound(1), Measurement2.CenterCol, Measurement2.CenterRow, Measurement1.CenterCol, Measurement1.CenterRow)
                FriendFunctions.NormalizeTristimulusArrays(FX, FarraM, FZ, FinalMeasurement.mTrisX, FinalMeasurement.mTrisY, FinalMeasurement.mTrisZ, FinalMeasurement.mTrisScaleFactor, 0)
            Else
                FinalMeasurement.mTrisY = FriendFunctions.NormalizeArray(FarraM, FinalMeasurement.mTrisScaleFactor)
            End If
        End If
        ' The result is marked TriStimulus whenever Measurement2 has color, because its X and Z
        ' may have been carried into the result.
        If Measurement2.Content = MeasurementContentType.TriStimulus Then
            FinalMeasurement.Content = MeasurementContentType.TriStimulus
        End If
        Return FinalMeasurement
    End Function

    ''' <summary>
    ''' Moves every plane of a copy by a possibly fractional offset and then normalizes the shifted
    ''' Single planes back into Shorts with a new scale factor.
    ''' </summary>
    Public Shared Function shift(ByVal measurement As Measurement, ByVal xshift As Single, ByVal yshift As Single) As Measurement
        Dim ReturnMeas As Measurement = measurement.Clone()
        Dim Farray As Single(,) = UnSafe.shiftArray(measurement.mTrisY, xshift, yshift, measurement.TrisScaleFactor)
        If measurement.Content = MeasurementContentType.TriStimulus Then
            Dim FarrayX As Single(,) = UnSafe.shiftArray(measurement.mTrisX, xshift, yshift, measurement.TrisScaleFactor)
            Dim FarrayZ As Single(,) = UnSafe.shiftArray(measurement.mTrisZ, xshift, yshift, measurement.TrisScaleFactor)
            FriendFunctions.NormalizeTristimulusArrays(FarrayX, Farray, FarrayZ, ReturnMeas.mTrisX, ReturnMeas.mTrisY, ReturnMeas.mTrisZ, ReturnMeas.mTrisScaleFactor, 0)
        Else
            ReturnMeas.mTrisY = FriendFunctions.NormalizeArray(Farray, ReturnMeas.mTrisScaleFactor)
        End If
        Return ReturnMeas

    End Function


    ''' <summary>
    ''' Subtraction reuses ArrayAddShort with Measurement2's scale factor negated, which turns the
    ''' weighted sum into Measurement1 minus Measurement2. The layout and content rules are the same
    ''' as for +.
    ''' </summary>
    Public Shared Operator -(ByVal Measurement1 As Measurement, ByVal Measurement2 As Measurement) As Measurement
        Dim FinalMeasurement As Measurement = Measurement1.Clone()
        Dim FarraX, FarraY, FarraZ As Single(,)
        Dim SarraX, SarraY, SarraZ As Short(,)
        Dim FarraM As Single(,)
        Dim SarrayM As Short(,)

        If Measurement1.Content = MeasurementContentType.TriStimulus Then
            FarraY = FriendFunctions.ArrayAddShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, -Measurement2.mTrisScaleFactor, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
            If Measurement2.Content = MeasurementContentType.TriStimulus Then
                FarraX = FriendFunctions.ArrayAddShort(Measurement1.mTrisX, Measurement1.mTrisScaleFactor, Measurement2.mTrisX, -Measurement2.mTrisScaleFactor, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
                FarraZ = FriendFunctions.ArrayAddShort(Measurement1.mTrisZ, Measurement1.mTrisScaleFactor, Measurement2.mTrisZ, -Measurement2.mTrisScaleFactor, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
            Else
                ' When Measurement2 has no color, Measurement1's X and Z are kept unchanged, only
                ' converted to Single.
                FarraX = UnSafe.ShortToSingle(Measurement1.mTrisX, Measurement1.TrisScaleFactor)
                FarraZ = UnSafe.ShortToSingle(Measurement1.mTrisZ, Measurement1.TrisScaleFactor)
            End If

            SarraX = New Short(0, 0) {}
            SarraY = New Short(0, 0) {}
            SarraZ = New Short(0, 0) {}
            FriendFunctions.NormalizeTristimulusArrays(FarraX, FarraY, FarraZ, FinalMeasurement.mTrisX, FinalMeasurement.mTrisY, FinalMeasurement.mTrisZ, FinalMeasurement.mTrisScaleFactor, 0)

        Else

            FarraM = FriendFunctions.ArrayAddShort(Measurement1.mTrisY, Measurement1.mTrisScaleFactor, Measurement2.mTrisY, -Measurement2.mTrisScaleFactor, Measurement2.CenterCol - Measurement1.CenterCol, Measurement2.CenterRow - Measurement1.CenterRow)
            SarrayM = New Short(0, 0) {}
            FinalMeasurement.mTrisY = FriendFunctions.NormalizeArray(FarraM, FinalMeasurement.mTrisScaleFactor)
        End If

        Return FinalMeasurement
    End Operator
#End Region


End Class
