Imports System.Drawing
Imports System.Drawing.Imaging
Imports Xceed.Chart.Charting
Imports System.Data.OleDb

''' <summary>
''' Class to represent a camera image.
''' </summary>
Public Class RiImage
    Inherits RiImageBase
    ''' <summary>
    ''' Pixels are indexed as (column, row), with dimension 0 holding columns and dimension 1
    ''' holding rows. NbrCols and NbrRows are read back from these bounds, so replacing this
    ''' array also changes the size the image reports.
    ''' </summary>
    Private mImageArray As Short(,) 'Image array, as modified by user
    ''' <summary>
    ''' This stays 0 unless it is set by the two-argument array constructor, the property,
    ''' SetImage or GetCompressedImage. Clone does not carry it over.
    ''' </summary>
    Private mLuminanceScaleFactor As Single

    ''' <summary>
    ''' Creates a new image of the specified size
    ''' </summary>
    ''' <param name="NbrCols">Number of image columns</param>
    ''' <param name="NbrRows">Number of image rows</param>
    Public Sub New(ByVal NbrCols As Integer, ByVal NbrRows As Integer)
        MyBase.New()
        ' There is no size check here. A count of zero gives an empty dimension, and all
        ' pixels start at 0.
        mImageArray = New Short(NbrCols - 1, NbrRows - 1) {}
    End Sub

    ''' <summary>
    ''' Creates a new image of the specified size
    ''' </summary>
    ''' <param name="NbrCols">Number of image columns</param>
    ''' <param name="NbrRows">Number of image rows</param>
    ''' <param name="initValue">Initial pixel value for all pixels</param>
    Public Sub New(ByVal NbrCols As Integer, ByVal NbrRows As Integer, ByVal initValue As Short)
        MyBase.New()
        ' Sizes of zero or less become 1, so this constructor always yields at least a 1 x 1
        ' image.
        If NbrCols <= 0 Then NbrCols = 1
        If NbrRows <= 0 Then NbrRows = 1

        ReDim Me.mImageArray(NbrCols - 1, NbrRows - 1)
        ' Negative initial values are raised to 0 before the fill.
        initValue = CShort(Math.Min(RiConstants.USHORT_MAX, Math.Max(0, initValue)))
        For iRow As Integer = 0 To NbrRows - 1
            For iCol As Integer = 0 To NbrCols - 1
                mImageArray(iCol, iRow) = initValue
            Next
        Next
    End Sub

    ''' <summary>
    ''' Creates a RiImage from a byte array.
    ''' </summary>
    ''' <param name="ByteArray">Array of bytes used to represent an image.</param>
    ''' <param name="NbrCols">Image width.</param>
    ''' <param name="NbrRows">Image height.</param>
    Public Sub New(ByVal ByteArray() As Byte, ByVal NbrCols As Integer, ByVal NbrRows As Integer)
        ' The chained constructor sizes the pixel array before the inflated data is set.
        Me.New(NbrCols, NbrRows)
        Dim UmpResults() As UShort
        Try
            ' The buffer holds twice NbrCols * NbrRows entries. An allocation failure is
            ' rethrown as an OutOfMemoryException with a readable message; no other exception
            ' is caught here.
            Array.Resize(UmpResults, NbrCols * NbrRows * 2)
        Catch ex As OutOfMemoryException
            Throw New OutOfMemoryException("Insufficient memory to load image.")
        End Try

        Dim CameraInfo As New UniversalMP.Utility.CCameraInfo()
        Dim InfoOnly As Boolean = False
        ' The camera category is fixed to the RiDT series for every byte array passed in.
        CameraInfo.CameraCategory = UniversalMP.Utility.ECameraCategory.RiDTSeries.ToString()
        UniversalMP.Utility.CARS_MP.InflateImage(ByteArray.Length,
                                                                      ByteArray,
                                                                      CameraInfo,
                                                                      InfoOnly,
                                                                      UmpResults,
                                                                      NbrCols,
                                                                      NbrRows)
        ' SetImageArray is given the dimensions passed to this constructor, not ones read from
        ' the data.
        SetImageArray(UmpResults, NbrCols, NbrRows)
        ' This leaves the local buffer as an empty array once its contents have gone to
        ' SetImageArray.
        ReDim UmpResults(-1)
    End Sub

    ''' <summary>
    ''' Creates a RiImage from a RiImageF.
    ''' </summary>
    ''' <param name="Image">The image whose values will be copied into the new image.</param>
    Public Sub New(ByVal Image As RiImageF)
        ' No explicit MyBase.New call appears here, but the base defaults still apply through
        ' the implicit parameterless base constructor.
        Dim NbrCols As Integer = Image.NbrCols
        Dim NbrRows As Integer = Image.NbrRows
        ReDim mImageArray(NbrCols - 1, NbrRows - 1)
        For iRow As Integer = 0 To NbrRows - 1
            For iCol As Integer = 0 To NbrCols - 1
                ' CShort rounds fractional values to the nearest whole number, with halves
                ' going to even, and throws OverflowException outside -32768 to 32767.
                mImageArray(iCol, iRow) = CShort(Image.GetPixel(iCol, iRow))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Creates a RiImage from a Short array.
    ''' </summary>
    ''' <param name="ImageArray">The Short array to use for the RiImage value.</param>
    Public Sub New(ByVal ImageArray(,) As Short)
        ' Cloning gives this image its own copy of the values, so later writes to the caller's
        ' array do not reach it.
        Me.mImageArray = CType(ImageArray.Clone, Short(,))
    End Sub

    ''' <summary>
    ''' Creates a RiImage from a Short array.
    ''' </summary>
    ''' <param name="ImageArray">The Short array to use for the RiImage value.</param>
    Public Sub New(ByVal ImageArray(,) As Short, ByVal ScaleFactor As Single)
        ' This makes the same copy as the one-argument constructor and also records the factor
        ' that GetCompressedImage and SetImage work with.
        Me.mImageArray = CType(ImageArray.Clone, Short(,))
        Me.mLuminanceScaleFactor = ScaleFactor
    End Sub

    ''' <summary>
    ''' Creates a RiImage from an unmanaged memory block.
    ''' </summary>
    ''' <param name="hImage">Pointer to the data block.</param>
    ''' <remarks>Used when a C function is called that returns an autoallocated 
    ''' image array.  
    ''' </remarks>
    Public Sub New(ByVal hImage As Integer)
        ' mImageArray has not been allocated before this call, so the image takes its size
        ' from whatever CopyToRect places in it.
        Dim ImageInfo As New RiImage20NoLead.ImageType

        RiImage20NoLead.CopyToRect(mImageArray, ImageInfo, CInt(hImage))
        ' The header is read only after CopyToRect has filled ImageInfo. Center, offset, scale
        ' factors, exposure, filter positions and average count all come from it.
        GetImageInfo(ImageInfo)
    End Sub

    ''' <summary>
    ''' Clones an image
    ''' </summary>
    ''' <returns>A new RiImage.</returns>
    Public Function Clone() As RiImage
        Dim ImageClone As RiImage

        ' The array is cloned here and cloned again by the constructor, so the copy never
        ' shares pixel storage with this image. Only what CloneBaseMembers copies carries
        ' over. Center, exposure, filter positions, averaging count, statistics and the
        ' luminance scale factor start at their defaults.
        ImageClone = New RiImage(CType(Me.mImageArray.Clone, Short(,)))

        CloneBaseMembers(ImageClone, Me)
        Return ImageClone
    End Function

    ''' <summary>
    ''' Modifies image orientation by flipping and/or mirroring.
    ''' </summary>
    ''' <param name="Mirror">If true, left-right image will be mirrored.</param>
    ''' <param name="Flip">If true, top-bottom image will be flipped.</param>
    ''' <param name="Transpose">If true, the image's rows and columns are transposed.</param>
    Public Overrides Sub ModifyOrientation(ByVal Mirror As Boolean, ByVal Flip As Boolean, ByVal Transpose As Boolean)
        Dim ImageIn(,) As Short
        Dim ColBeg As Integer
        Dim RowBeg As Integer

        If Mirror = True Then
            ' This works from a copy because writing in place would read pixels already
            ' overwritten on the mirrored side. With 4 columns, column 0 takes old column 3
            ' and column 3 takes old column 0.
            ImageIn = Me.mImageArray.Clone()
            For RowBeg = 0 To Me.NbrRows - 1
                For ColBeg = 0 To Me.NbrCols - 1
                    Me.mImageArray(ColBeg, RowBeg) = ImageIn(Me.NbrCols - 1 - ColBeg, RowBeg)
                Next
            Next
        End If
        If Flip = True Then
            ' The flip reads from a fresh copy taken after any mirror, so asking for both
            ' amounts to a 180-degree turn.
            ImageIn = Me.mImageArray.Clone()
            For RowBeg = 0 To Me.NbrRows - 1
                For ColBeg = 0 To Me.NbrCols - 1
                    Me.mImageArray(ColBeg, RowBeg) = ImageIn(ColBeg, Me.NbrRows - 1 - RowBeg)
                Next
            Next
        End If
        If Transpose Then
            ImageIn = CType(Me.mImageArray.Clone(), Short(,))
            ReDim Me.mImageArray(ImageIn.GetUpperBound(1), ImageIn.GetUpperBound(0))
            For RowBeg = 0 To Me.NbrRows - 1
                For ColBeg = 0 To Me.NbrCols - 1
                    Me.mImageArray(ColBeg, RowBeg) = ImageIn(RowBeg, ColBeg)
                Next
            Next
            'Swap CenterCol and CenterRow
            Me.CenterCol = Me.CenterCol + Me.CenterRow
            Me.CenterRow = Me.CenterCol - Me.CenterRow
            Me.CenterCol = Me.CenterCol - Me.CenterRow
        End If
        If Mirror OrElse Flip OrElse Transpose Then
            ' Mirror and flip only move pixels, so the sum and maximum come out the same after
            ' recomputing.
            Me.ComputeImageStatistics()
        End If
    End Sub

    ''' <summary>
    ''' Computes statics about the image.
    ''' </summary>
    ''' <remarks>Computes and sets mMaxValue and mPixelSum.</remarks>
    Public Overrides Sub ComputeImageStatistics()
        ' Call this after any pixel change that should show in MaxValue and PixelSum.
        ' SetPixel, SubtractValue, Threshhold, MultiplyByImage and writes through ImageArray
        ' do not call it.
        Dim NbrRows As Integer = Me.NbrRows
        Dim NbrCols As Integer = Me.NbrCols
        Dim Col As Integer
        Dim Row As Integer
        Dim PixelSum As Double
        Dim PixelMax As Short
        Dim PixelValue As Double

        mPixelSum = 0
        ' The maximum starts at 0, so an image whose pixels are all negative reports a
        ' MaxValue of 0 rather than its largest value.
        PixelMax = 0
        For Row = 0 To NbrRows - 1
            For Col = 0 To NbrCols - 1
                PixelValue = mImageArray(Col, Row)
                ' The sum is kept in a Double, so a large image of high pixel values adds up
                ' without overflow.
                PixelSum += PixelValue
                PixelMax = CShort(Math.Max(PixelValue, PixelMax))
            Next
        Next

        Me.mPixelSum = PixelSum
        mMaxValue = PixelMax
    End Sub

    ''' <summary>
    ''' Removes bad pixels from the image.
    ''' </summary>
    ''' <param name="badPixels">Collection of bad pixels.</param>
    Public Sub RemoveBadPixels(ByVal badPixels As List(Of BadPixelInfo))
        If badPixels Is Nothing OrElse badPixels.Count = 0 Then Return
        RiCommon.RemoveBadPixels(Me.mImageArray, Me.NbrCols, Me.NbrRows, badPixels)
        Me.ComputeImageStatistics()
    End Sub

    ''' <summary>
    ''' Divides each pixel value by number of images averaged to produce the image
    ''' </summary>
    Public Sub NormalizeImageData()
        Dim NbrCols As Integer
        Dim NbrRows As Integer
        Dim NbrAveraged As Integer
        Dim Col As Integer
        Dim Row As Integer
        Dim PixelValue As Single

        'normalize for nbr of images averaged
        NbrAveraged = Me.NbrAveraged
        ' Counts of 0 or 1 leave the pixels as they are.
        If NbrAveraged > 1 Then
            NbrCols = Me.NbrCols
            NbrRows = Me.NbrRows
            For Row = 0 To NbrRows - 1
                For Col = 0 To NbrCols - 1
                    ' The / operator divides in floating point, and CShort then rounds to the
                    ' nearest value, with halves going to even. With 4 images averaged, 1001
                    ' becomes 250.25 and 1002 becomes 250.5, and both are stored as 250.
                    PixelValue = Me.GetPixel(Col, Row) / NbrAveraged
                    PixelValue = Math.Min(PixelValue, RiConstants.USHORT_MAX)
                    Me.SetPixel(Col, Row, CShort(PixelValue))
                Next
            Next
            Me.ComputeImageStatistics()
            ' Resetting the count to 1 makes a second call a no-op, so the data is never
            ' divided twice.
            Me.NbrAveraged = 1

        End If
    End Sub

    ''' <summary>
    ''' Applies a Look Up Table (LUT) to the image.
    ''' </summary>
    ''' <param name="LUT">An array of gain or offset values to be applied to the image.  
    ''' The array size must be equal to the image size.</param>
    Public Sub ApplyLUT(ByRef LUT() As Short)
        Dim pu As SybeRio.UMP_lib.CUMPItf
        Dim hImage As Integer
        Dim BinFactor As Integer
        Dim SystemCtrlFlags As Integer
        Dim UserCtrlFlags As Integer

        pu = New SybeRio.UMP_lib.CUMPItf
        UserCtrlFlags = 16384
        ' The pixels go out through the unmanaged block built by GetShortImageHandle and are
        ' read back from the same handle, so the LUT result replaces this image's pixels.
        ' Statistics are not recomputed.
        Me.GetShortImageHandle(hImage)

        BinFactor = 1
        SystemCtrlFlags = 0
        ' LUT(0) throws IndexOutOfRangeException on an empty array. The call's status is kept
        ' in pu.UStatus, and the pixels are read back whatever it holds.
        pu.UStatus = pu.Primitive_Map("RiAveraging", pu.UmpInst, UserCtrlFlags Or SystemCtrlFlags, hImage, LUT(0), BinFactor, False)

        SetImageArray(hImage, Me.NbrCols, Me.NbrRows)
    End Sub

    ''' <summary>
    ''' Applies a Look Up Table (LUT) to the image.
    ''' </summary>
    ''' <param name="LUTs">A list of arrays of gain or offset values to be applied to the image.  
    ''' The array size must be equal to the image size.</param>
    Public Sub ApplyLUT(ByVal LUTs As List(Of Short()))
        ' Nothing converts here to an empty Point, (0, 0).
        ApplyLUT(LUTs, Nothing)
    End Sub
    ''' <summary>
    ''' Applies a Look Up Table (LUT) to the image.
    ''' </summary>
    ''' <param name="LUTs">A list of arrays of gain or offset values to be applied to the image.  
    ''' The array size must be equal to the image size.</param>
    Public Sub ApplyLUT(ByVal LUTs As List(Of Short()), ByVal centerPoint As Point)
        ' A missing or empty list returns before any unmanaged work is done, leaving the image
        ' unchanged.
        If LUTs Is Nothing OrElse LUTs.Count = 0 Then Return
        Dim pu As SybeRio.UMP_lib.CUMPItf
        pu = New SybeRio.UMP_lib.CUMPItf

        ' The thread count call is made before the map call on every use of this overload.
        Call SybeRio.UMP_lib.CUMPItf.SetUmpThreadCount(True)
        Dim hImage As Integer
        Dim SystemCtrlFlags As Integer
        Dim UserCtrlFlags As Integer

        UserCtrlFlags = 16384
        Me.GetShortImageHandle(hImage)

        SystemCtrlFlags = 0
        pu.Primitive_Map("RiAveraging", pu.UmpInst, UserCtrlFlags Or SystemCtrlFlags, hImage, LUTs.Item(0)(0), 0, False)

        SetImageArray(hImage, Me.NbrCols, Me.NbrRows)
    End Sub
    Public Sub CorrectLensDistortion(ByVal distortionArray(,) As PointF)
        ' The array is handed over as it stands, and statistics are not recomputed here.
        SybeRio.UMP_lib.CImageItf.UmpCorrectImageArray(Me.mImageArray, distortionArray)
    End Sub

    ''' <summary>
    ''' Extracts the 16-bit image array into an unmanaged memory block and returns the integer pointer to the block.
    ''' </summary>
    ''' <param name="hImage">Pointer to the data block.</param>
    ''' <remarks>The data block is used when a C function is called that requires a short pointer.
    ''' </remarks>
    Public Sub GetUShortImageHandle(ByRef hImage As Integer)
        Dim ImageInfo As New RiImage20NoLead.ImageType

        ' The header is filled before copying so the block carries the current size, bin
        ' levels, center and exposure details.
        SetImageInfo(ImageInfo)
        CloneToUShortUnmanagedBlock(hImage, ImageInfo)
    End Sub

    ''' <summary>
    ''' Extracts the 16-bit image array into an unmanaged memory block and returns the integer pointer to the block.
    ''' </summary>
    ''' <param name="hImage">Pointer to the data block.</param>
    ''' <remarks>The data block is used when a C function is called that requires a short pointer.
    ''' </remarks>
    Public Sub GetShortImageHandle(ByRef hImage As Integer)
        Dim ImageInfo As New RiImage20NoLead.ImageType

        SetImageInfo(ImageInfo)
        CloneToShortUnmanagedBlock(hImage, ImageInfo)
    End Sub

    ''' <summary>
    ''' Gets the image compressed into a byte array, as represented in the <see cref="Format">CompressedFormat</see> enumeration,
    ''' </summary>
    ''' <param name="Format">Valid value of CompressedFormat.</param>
    Public Overrides Function GetCompressedImage(ByRef Format As CompressedFormat) As Byte()
        Dim SourceArray(,) As Short
        Dim ImgBytes() As Byte

        ' This is the live pixel array, not a copy, so whatever ScaleImageArray does to it
        ' applies to this image itself.
        SourceArray = GetImageArray()

        'Due to positive-only values problem with lossless compressed formats, 
        'ALL lossless image formats now use ScaleFactor of 4
        If Format = CompressedFormat.ExactLossless Then
            If mLuminanceScaleFactor <> LUM_SCALE_FACTOR2 Then
                ScaleImageArray(SourceArray, LUM_SCALE_FACTOR2, Me.NbrCols, Me.NbrRows)
                ' Recording the new factor means later calls find it already at
                ' LUM_SCALE_FACTOR2 and do not scale a second time.
                mLuminanceScaleFactor = LUM_SCALE_FACTOR2
            End If
        End If
        ' For formats other than ExactLossless the current factor is passed as it stands,
        ' which is 0 if it was never set.
        ImgBytes = PixelArrayToByte(SourceArray, Me.NbrCols, Me.NbrRows, Format, mLuminanceScaleFactor)
        Return ImgBytes
    End Function

    ''' <summary>
    ''' Sets one or more 16-bit imported images into a RiImage.
    ''' </summary>
    ''' <param name="CompressedBytes">Byte array containing the one or more compressed images.</param>
    ''' <param name="Format">The format of the compressed image, as represented in the <see cref="Format">CompressedFormat</see> enumeration.</param>
    ''' <param name="NbrCols">Width of the image</param>
    ''' <param name="NbrRows">Height of the image</param>
    Public Overrides Sub SetImage(ByVal CompressedBytes() As Byte, _
                                  ByVal Format As CompressedFormat, _
                                  ByVal NbrCols As Integer, NbrRows As Integer)

        Dim CompressedSize As Integer
        Dim ImageArray(,) As Short
        Dim ExpectedSize As Integer

        'Because compression factors can vary surprisingly, the image array must be sized exactly
        ReDim ImageArray(NbrCols - 1, NbrRows - 1)
        CompressedSize = CompressedBytes.Length
        ExpectedSize = NbrCols * NbrRows * 2

        'If the RiR or RiD files were saved with the exact lossless format, then it was in error.
        'This is done because the old exact lossless format couldn't store negative values.
        If Format = CompressedFormat.ExactLossless Then
            If CompressedSize <> ExpectedSize Then
                Format = CompressedFormat.LosslessIndexed
            End If
        End If

        ' The returned factor replaces the stored one, so the image keeps the scale its data
        ' was written with.
        mLuminanceScaleFactor = BytesToPixelArray(CompressedBytes, NbrCols, NbrRows, Format, ImageArray)
        SetImageArray(ImageArray, 0, 0, NbrCols, NbrRows)

        'Now, clear out the old Smear data since we don't currently save it an an Rd file.
        Me.SmearData = Nothing
    End Sub

    ''' <summary>
    ''' Returns the number of columns in the image.
    ''' </summary>
    Public Overrides ReadOnly Property NbrCols() As Integer
        Get
            ' An empty column dimension gives 0, and the count always follows whichever array
            ' is currently stored.
            Return Me.mImageArray.GetUpperBound(0) + 1
        End Get
    End Property

    ''' <summary>
    ''' Returns the number of rows in the image.
    ''' </summary>
    Public Overrides ReadOnly Property NbrRows() As Integer
        Get
            Return Me.mImageArray.GetUpperBound(1) + 1
        End Get
    End Property

    ''' <summary>
    ''' Returns the resolution (columns and rows) of the image.
    ''' </summary>
    Public Overrides ReadOnly Property Resolution() As Size
        Get
            Return New Size(Me.NbrCols, Me.NbrRows)
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the luminance scale factor of the image.
    ''' </summary>
    Public Property LuminanceScaleFactor() As Single
        Get
            Return mLuminanceScaleFactor
        End Get
        Set(ByVal value As Single)
            mLuminanceScaleFactor = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the pixel value at the center of the image.
    ''' </summary>
    Public Overrides ReadOnly Property CenterValue() As Single
        Get
            ' Integer division picks the pixel at or just past the middle. A 640 x 480 image
            ' reads (320, 240), and a 5 x 3 image reads (2, 1).
            Return Me.mImageArray(Me.NbrCols \ 2, Me.NbrRows \ 2)
        End Get
    End Property

    ''' <summary>
    ''' Returns the maximum pixel value in the image.
    ''' </summary>
    Public Overrides ReadOnly Property MaxValue() As Single
        Get
            ' This value is cached and is only as current as the last ComputeImageStatistics
            ' call.
            Return Me.mMaxValue
        End Get
    End Property

    ''' <summary>
    ''' Sum of the image pixels
    ''' </summary>
    Public Overrides ReadOnly Property PixelSum As Double
        Get
            ' The sum is cached the same way as MaxValue.
            Return Me.mPixelSum
        End Get
    End Property

    ''' <summary>
    ''' Gets the image array
    ''' </summary>
    ''' <remarks>
    ''' This procedure is used when only a snapshot of the image array is needed.  As such, it cannot be used to set pixel values in the image.
    ''' It is used when non target-specific information is needed, such as filename, scale factor, center column and row, etc.
    ''' It differs from the <seealso cref="ImageArray">ImageArray</seealso> property, in that the <seealso cref="ImageArray">ImageArray</seealso> property
    ''' returns the underlying image array data, not a snapshot.  In other words, the <seealso cref="ImageArray">ImageArray</seealso>
    ''' property can be used to set pixel values in the image.
    ''' </remarks>
    Public Function GetImageArray() As Short(,)
        ' This returns the same reference as the ImageArray property, so writes through the
        ' result change this image.
        Return Me.mImageArray
    End Function

    ''' <summary>
    ''' Gets a reference to the image array.
    ''' </summary>
    ''' <remarks>
    ''' This procedure is used when setting of pixel values is needed. 
    ''' Assuming that you are using a double loop column/row loop to reference the image
    ''' array, it should be accessed column-wise for speed.
    ''' It differs from the <seealso cref="GetImageArray">GetImageArray</seealso> procedure, in that it is used to modify the image values,
    ''' whereas <seealso cref="GetImageArray">GetImageArray</seealso> is used to read the values, but not modify them.
    ''' </remarks>
    Public Property ImageArray() As Short(,)
        Get
            Return Me.mImageArray
        End Get
        Set(ByVal Value As Short(,))
            ' The new array is stored as given, not copied, and statistics are not recomputed.
            ' From here on NbrCols and NbrRows follow its bounds.
            Me.mImageArray = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the pixel at (<paramref name="Col"/>, <paramref name="Row"/>) to <paramref name="PixelValue"/>.
    ''' </summary>
    ''' <param name="Col">Image column.</param>
    ''' <param name="Row">Image row.</param>
    ''' <param name="PixelValue">Pixel value.</param>
    Public Sub SetPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal PixelValue As Short)
        ' There is no bounds check beyond the array's own IndexOutOfRangeException, and
        ' MaxValue and PixelSum are not updated.
        mImageArray(Col, Row) = PixelValue
    End Sub

    ''' <summary>
    ''' Gets the pixel value at (<paramref name="Col"/>, <paramref name="Row"/>).
    ''' </summary>
    ''' <param name="Col">Image column.</param>
    ''' <param name="Row">Image row.</param>
    Public Function GetPixel(ByVal Col As Integer, ByVal Row As Integer) As Short
        Return mImageArray(Col, Row)
    End Function

    ''' <summary>
    ''' Multiples the values of this image by the same pixel position of the image being passed
    ''' as a parameter, storing the result in this image.
    ''' </summary>
    ''' <param name="Image">Image being use to modified this image.</param>
    ''' <returns>0 if no error occurs, a non-zero number if an error occurs.</returns>
    ''' <remarks>
    ''' <para>Image(CloumnIndex, RowIndex) = Image(CloumnIndex, RowIndex) * Image(CloumnIndex, RowIndex)</para>
    ''' </remarks>
    Public Function MultiplyByImage(ByRef Image As RiImage) As Integer
        Dim Row As Integer
        Dim Col As Integer
        Dim NbrRows As Integer
        Dim NbrCols As Integer
        Dim ImageArray(,) As Short
        Dim PixelValue As Double

        NbrCols = mImageArray.GetUpperBound(0) + 1
        NbrRows = mImageArray.GetUpperBound(1) + 1
        ' A size mismatch returns 1 before any pixel is touched.
        If (Image.NbrRows <> NbrRows) OrElse (Image.NbrCols <> NbrCols) Then
            Return 1
        End If
        ' Reaching the end of the function returns 0, the Integer default, which is the
        ' success value.
        ImageArray = Image.GetImageArray
        For Row = 0 To NbrRows - 1
            For Col = 0 To NbrCols - 1
                ' The product is computed as a Double. CShort then throws OverflowException
                ' past 32767; for example, 200 * 200 gives 40000. Pixels earlier in the loop
                ' have already been multiplied when that happens.
                PixelValue = Me.mImageArray(Col, Row) * CDbl(ImageArray(Col, Row))
                Me.mImageArray(Col, Row) = CShort(PixelValue)
            Next
        Next
    End Function

    ''' <summary>
    ''' Subtracts the ValueToSubtract passed as a parameter from each pixle in the image.
    ''' </summary>
    ''' <param name="ValueToSubtract">Amount to be subtracted from each pixel of the image.</param>
    ''' <remarks>
    ''' <para>Image(CloumnIndex, RowIndex) = Image(CloumnIndex, RowIndex) - ValueToSubtract</para>
    ''' </remarks>
    Public Overrides Sub SubtractValue(ByVal ValueToSubtract As Single)
        Dim Row As Integer
        Dim Col As Integer
        Dim NbrRows As Integer
        Dim NbrCols As Integer
        Dim PixelValue As Single
        Dim NewValue As Single
        Dim IntValue As Integer

        ' Statistics are not recomputed after the subtraction.
        NbrCols = mImageArray.GetUpperBound(0) + 1
        NbrRows = mImageArray.GetUpperBound(1) + 1
        For Row = 0 To NbrRows - 1
            For Col = 0 To NbrCols - 1
                PixelValue = Me.mImageArray(Col, Row)
                NewValue = PixelValue - ValueToSubtract
                ' Results are floored at 10, not 0: 50 minus 45 gives 5, which is stored as
                ' 10.
                NewValue = Math.Max(10, NewValue)
                NewValue = Math.Min(NewValue, RiConstants.USHORT_MAX)
                ' CInt rounds halves to even, so 12.5 is stored as 12 and 13.5 as 14.
                IntValue = CInt(NewValue)
                Me.mImageArray(Col, Row) = CShort(IntValue)
            Next
        Next
    End Sub

    ''' <summary>
    ''' Thresholds the image by setting each pixel value to
    ''' 0 if the pixel is below <paramref name="GrayLevel">GrayLevel</paramref>, or 
    ''' 65535 if the pixel is above <paramref name="GrayLevel">GrayLevel</paramref>
    ''' </summary>
    ''' <param name="GrayLevel">Value used to determine if the pixel value is set to 0 or 65535.</param>
    Public Overrides Sub Threshhold(ByVal GrayLevel As Single)
        Dim nCurRow As Integer
        Dim nCurCol As Integer

        For nCurRow = 0 To NbrRows - 1
            For nCurCol = 0 To NbrCols - 1
                ' A pixel equal to GrayLevel goes to the upper value, not to 0.
                If Me.mImageArray(nCurCol, nCurRow) >= GrayLevel Then
                    Me.mImageArray(nCurCol, nCurRow) = CInt(USHORT_MAX)
                Else
                    Me.mImageArray(nCurCol, nCurRow) = CInt(0)
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Fills a "hole" in a mask image.
    ''' </summary>
    ''' <param name="Area">Bounding rect of the hole.</param>
    ''' <param name="RemovalMethod">Determines how the hole is filled in.</param>
    Public Overrides Sub FillArea(ByVal Area As Rectangle, ByVal RemovalMethod As RemoveHoleMethod)
        ' Any other RemovalMethod value leaves the image unchanged.
        Select Case RemovalMethod
            Case RemoveHoleMethod.FillAreaSurroundThreshold
                SurroundCenterMethod(Area)
            Case RemoveHoleMethod.FillAreaSurroundMedian
                SurroundMedianMethod(Area)
            Case RemoveHoleMethod.FillAreaAll
                FullAreaFill(Area)
        End Select
    End Sub

    'This routine will only work for 16 bit images!!!

    ''' <summary>
    ''' Sets the image table info (or header info).
    ''' </summary>
    ''' <param name="ImageInfo">ImageInfo header info.</param>
    Private Sub SetImageInfo(ByRef ImageInfo As RiImage20NoLead.ImageType)
        Dim NbrRows As Integer
        Dim NbrCols As Integer

        NbrRows = Me.NbrRows
        NbrCols = Me.NbrCols

        With ImageInfo
            .Ump.BitsPerPixel = 16
            .Ump.NbrComponents = 1
            ' Each 16-bit pixel takes two bytes, so 640 x 480 gives 614400 bytes.
            .Ump.PackedSizeBytes = NbrCols * NbrRows * 2

            ' The bin levels go into the two Resolution slots, column first.
            .Ump.Resolution(0) = CShort(mBinLevelCol)
            .Ump.Resolution(1) = CShort(mBinLevelRow)
            .Ump.ScanCols = NbrCols
            .Ump.ScanRows = NbrRows
            .ActualCols = NbrCols
            .ActualRows = NbrRows

            .Table.Average = 0

            .Table.ROICenterCol = Me.mCenterCol
            .Table.ROICenterRow = Me.mCenterRow
            ' The header holds the offset in scaled units, so an Offset.X of 10 with
            ' ScaleFactorCol 2 is written as 20. CShort throws OverflowException outside the
            ' Short range.
            .Table.ROIOffsetCol = CShort(Me.mOffset.X * Me.ScaleFactorCol)
            .Table.ROIOffsetRow = CShort(Me.mOffset.Y * Me.ScaleFactorRow)
            .Table.DUTAngle = CSng(Me.mDUTAngle)
            .Table.DUTDist = CSng(Me.mDUTDistance)
            .Table.ExpDuration = CSng(Me.mExposure)
            .Table.FilterPos = Me.mFilterPosition
            .Table.FilterPosND = Me.mFilterPositionND
            .Table.NbrAveraged = Me.mNbrAveraged
            ' CInt rounds the Single scale factors with halves going to even, so both 1.5 and
            ' 2.5 are written as 2.
            .Table.ScaleFactor = CInt(Me.mScaleFactorCol)
            .Table.ScaleFactorRow = CInt(Me.mScaleFactorRow)

        End With

    End Sub


    ''' <summary>
    ''' This reverses SetImageInfo for the fields it reads. Bin levels and the Ump size fields
    ''' are not read back.
    ''' </summary>
    Private Sub GetImageInfo(ByRef ImageInfo As RiImage20NoLead.ImageType)
        With ImageInfo
            mCenterCol = .Table.ROICenterCol
            mCenterRow = .Table.ROICenterRow
            ' Integer division undoes the scaling done in SetImageInfo but truncates toward
            ' zero, so 21 with a scale factor of 2 gives 10. A scale factor of 0 throws
            ' DivideByZeroException.
            mOffset = New Point(CShort(.Table.ROIOffsetCol \ .Table.ScaleFactor), CShort(.Table.ROIOffsetRow \ .Table.ScaleFactorRow))
            mScaleFactorCol = .Table.ScaleFactor
            mScaleFactorRow = .Table.ScaleFactorRow
            mDUTDistance = .Table.DUTDist
            mDUTAngle = .Table.DUTAngle
            mExposure = .Table.ExpDuration
            mFilterPosition = .Table.FilterPos
            mFilterPositionND = .Table.FilterPosND
            mNbrAveraged = .Table.NbrAveraged
        End With
    End Sub

    ''' <summary>
    ''' Computes the average pixel value of all pixels with a determined square block.
    ''' </summary>
    ''' <param name="CenterCol">Center column of the block.</param>
    ''' <param name="CenterRow">Center row of the block.</param>
    ''' <param name="NbrRows">Number of rows in the block.</param>
    ''' <param name="NbrCols">Number of columns in the block.</param>
    ''' <returns>The average pixel value in the block.</returns>
    Public Overrides Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single
        Dim Col As Integer
        Dim Row As Integer
        Dim PixelSum As Long
        Dim PixelCount As Long

        PixelCount = NbrCols * NbrRows
        ' The block runs from Center - Size \ 2 to Center + Size \ 2 - 1, so NbrCols 4 around
        ' column 10 covers columns 8 through 11.
        For Row = CenterRow - (NbrRows \ 2) To CenterRow + (NbrRows \ 2) - 1
            For Col = CenterCol - (NbrCols \ 2) To CenterCol + (NbrCols \ 2) - 1
                ' A block that reaches past the image rethrows IndexOutOfRangeException
                ' unchanged.
                Try
                    PixelSum = PixelSum + Me.mImageArray(Col, Row)
                Catch ex As IndexOutOfRangeException
                    Throw
                End Try
            Next
        Next
        ' With no pixels in the block, the Long division is 0 / 0, which comes back as NaN.
        Return CSng(PixelSum / PixelCount)
    End Function

    ''' <summary>
    ''' Computes the average pixel value of all pixels with a determined square block.
    ''' </summary>
    ''' <param name="Area">Block.</param>
    ''' <returns>The average pixel value in the block.</returns>
    Public Overrides Function GetBlockAverage(ByVal Area As Rectangle) As Single
        Dim Col As Integer
        Dim Row As Integer
        Dim PixelSum As Long
        Dim PixelCount As Long

        ' Right and Bottom are exclusive. An empty rectangle returns NaN from 0 / 0.
        PixelCount = Area.Width * Area.Height
        For Row = Area.Top To Area.Bottom - 1
            For Col = Area.Left To Area.Right - 1
                PixelSum = PixelSum + mImageArray(Col, Row)
            Next
        Next
        Return CSng(PixelSum / PixelCount)
    End Function

    ''' <summary>
    ''' Computes the average pixel value of all pixels with a determined circle area.
    ''' </summary>
    ''' <param name="CenterCol">Center column of the circle.</param>
    ''' <param name="CenterRow">Center row of the circle.</param>
    ''' <param name="Radius">Radius of the circle in pixels.</param>
    ''' <returns>The average pixel value in the circle.</returns>
    Public Overrides Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer) As Single
        Dim Col As Integer
        Dim Row As Integer
        Dim PixelSum As Single
        Dim PixelCount As Integer
        Dim RowOffset As Integer
        Dim ColOffset As Integer
        Dim RowOffsetSqr As Single
        Dim Potential As Single

        ' The scan covers Center - Radius + 1 through Center + Radius - 2, so Radius 3 around
        ' row 10 visits rows 8 to 11. Within that square, only pixels whose squared distance
        ' is at most Radius squared are counted.
        For Row = CenterRow - Radius + 1 To CenterRow + Radius - 2
            RowOffset = Row - CenterRow
            RowOffsetSqr = CSng(RowOffset ^ 2)
            For Col = CenterCol - Radius + 1 To CenterCol + Radius - 2
                ColOffset = Col - CenterCol
                Potential = CSng((ColOffset ^ 2) + RowOffsetSqr)
                If Potential <= CSng(Radius ^ 2) Then
                    PixelSum = PixelSum + mImageArray(Col, Row)
                    PixelCount += 1
                End If
            Next
        Next

        ' When no pixel is counted, as with a Radius of 1 or less, this is 0 / 0 and returns
        ' NaN.
        Return PixelSum / CSng(PixelCount)
    End Function

    ''' <summary>
    ''' Computes the average pixel value of all pixels with a determined circle area.
    ''' </summary>
    ''' <param name="CenterCol">Center column of the circle.</param>
    ''' <param name="CenterRow">Center row of the circle.</param>
    ''' <param name="Radius">Radius of the circle in pixels.</param>
    ''' <param name="Threshhold"> Lower threshold for average to be computed.</param>
    ''' <param name="NbrPixelsAboveThreshhold">Number of pixels above <paramref name="Threshhold"/>.</param>
    ''' <returns>Average pixel value in the circle.</returns>
    Public Overrides Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer, ByVal Threshhold As Single, ByRef NbrPixelsAboveThreshhold As Integer) As Single
        Dim Col As Integer
        Dim Row As Integer
        Dim PixelSum As Single
        Dim PixelCount As Integer
        Dim RowOffset As Integer
        Dim ColOffset As Integer
        Dim RowOffsetSqr As Single
        Dim Potential As Single
        Dim ImageValue As Single

        For Row = CenterRow - Radius + 1 To CenterRow + Radius - 2
            RowOffset = Row - CenterRow
            RowOffsetSqr = CSng(RowOffset ^ 2)
            For Col = CenterCol - Radius + 1 To CenterCol + Radius - 2
                ColOffset = Col - CenterCol
                Potential = CSng((ColOffset ^ 2) + RowOffsetSqr)
                If Potential <= CSng(Radius ^ 2) Then
                    ImageValue = mImageArray(Col, Row)
                    ' Only values strictly above Threshhold count; a pixel equal to it is left
                    ' out.
                    If ImageValue > Threshhold Then
                        PixelSum = PixelSum + ImageValue
                        PixelCount += 1
                    End If
                End If
            Next
        Next
        NbrPixelsAboveThreshhold = PixelCount
        ' When nothing passes the threshold, the count comes back 0 and the average is NaN.
        Return PixelSum / CSng(PixelCount)
    End Function

    ''' <summary>
    ''' Sums all pixels in a determined square block.
    ''' </summary>
    ''' <param name="CenterCol">Center column of the block.</param>
    ''' <param name="CenterRow">Center row of the block.</param>
    ''' <param name="NbrRows">Number of rows in the block.</param>
    ''' <param name="NbrCols">Number of columns in the block.</param>
    ''' <returns>The computed sum.</returns>
    Public Overrides Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single
        Dim Col As Integer
        Dim Row As Integer
        Dim PixelSum As Long

        For Row = CenterRow - (NbrRows \ 2) To CenterRow + (NbrRows \ 2) - 1
            For Col = CenterCol - (NbrCols \ 2) To CenterCol + (NbrCols \ 2) - 1
                ' The sum is kept in a Long so it cannot overflow, but the Single return holds
                ' exact integers only up to 16777216.
                PixelSum = PixelSum + mImageArray(Col, Row)
            Next
        Next
        Return CSng(PixelSum)
    End Function

    ''' <summary>
    ''' Sums all pixels in a determined square block.
    ''' </summary>
    ''' <param name="Area">Block.</param>
    ''' <returns>The computed sum.</returns>
    Public Overrides Function GetBlockSum(ByVal Area As Rectangle) As Single
        Dim Col As Integer
        Dim Row As Integer
        Dim PixelSum As Long

        ' Right and Bottom are exclusive, and an empty rectangle returns 0.
        For Row = Area.Top To Area.Bottom - 1
            For Col = Area.Left To Area.Right - 1
                PixelSum = PixelSum + mImageArray(Col, Row)
            Next
        Next
        Return CSng(PixelSum)
    End Function

    ''' <summary>
    ''' Sums all pixels in a determined circle block.
    ''' </summary>
    ''' <param name="CenterCol">Center column of the circle.</param>
    ''' <param name="CenterRow">Center row of the circle.</param>
    ''' <param name="Radius">Radius of the circle in pixels.</param>
    ''' <returns>The computed sum.</returns>
    Public Overrides Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer) As Single
        Dim Col As Integer
        Dim Row As Integer
        ' The circle sums use a Single accumulator, so large totals lose their low digits.
        Dim PixelSum As Single = 0
        Dim RowOffset As Integer
        Dim ColOffset As Integer
        Dim RowOffsetSqr As Single
        Dim Potential As Single

        For Row = CenterRow - Radius + 1 To CenterRow + Radius - 2
            RowOffset = Row - CenterRow
            RowOffsetSqr = CSng(RowOffset ^ 2)
            For Col = CenterCol - Radius + 1 To CenterCol + Radius - 2
                ColOffset = Col - CenterCol
                Potential = CSng((ColOffset ^ 2) + RowOffsetSqr)
                If Potential <= CSng(Radius ^ 2) Then
                    PixelSum = PixelSum + mImageArray(Col, Row)
                End If
            Next
        Next

        Return PixelSum
    End Function

    ''' <summary>
    ''' Sums all pixels in a determined cicle block.
    ''' </summary>
    ''' <param name="CenterCol">Center column of the circle.</param>
    ''' <param name="CenterRow">Center row of the circle.</param>
    ''' <param name="Radius">Radius of the circle in pixels.</param>
    ''' <param name="Threshhold">Lower threshold; pixels less than threshold are not summed.</param>
    ''' <param name="NbrPixelsAboveThreshhold">Number of pixels whose values weer greater than <paramref name="Threshhold"/> and used in defining the sum.</param>
    ''' <returns>The computed sum.</returns>
    Public Overrides Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer, ByVal Threshhold As Single, ByRef NbrPixelsAboveThreshhold As Integer) As Single
        Dim Col As Integer
        Dim Row As Integer
        Dim PixelSum As Single = 0
        Dim RowOffset As Integer
        Dim ColOffset As Integer
        Dim RowOffsetSqr As Single
        Dim Potential As Single
        Dim ImageValue As Single

        ' The count is reset before the scan, so callers need not clear it.
        NbrPixelsAboveThreshhold = 0
        For Row = CenterRow - Radius + 1 To CenterRow + Radius - 2
            RowOffset = Row - CenterRow
            RowOffsetSqr = CSng(RowOffset ^ 2)
            For Col = CenterCol - Radius + 1 To CenterCol + Radius - 2
                ColOffset = Col - CenterCol
                Potential = CSng((ColOffset ^ 2) + RowOffsetSqr)
                If Potential <= CSng(Radius ^ 2) Then
                    ImageValue = mImageArray(Col, Row)
                    If ImageValue > Threshhold Then
                        PixelSum = PixelSum + ImageValue
                        NbrPixelsAboveThreshhold += 1
                    End If
                End If
            Next
        Next

        Return PixelSum
    End Function

    ''' <summary>
    ''' Finds the centroid in the region defined by <paramref name="Region"/>.
    ''' </summary>
    ''' <param name="Region">Blob bounding rectangle.</param>
    ''' <param name="Floor">Floor Value.</param>
    Public Overrides Function FindCentroid(ByVal Region As Rectangle, ByVal Floor As Single) As PointF
        Dim ColMoment As Single = 0
        Dim RowMoment As Single = 0
        Dim RowSum As Single
        Dim TotalSum As Single = 0
        Dim Row As Integer
        Dim Col As Integer
        Dim Centroid As PointF
        Dim CurrentSum As Single
        Dim Value As Single

        ' Floors below 100 are raised to 100.
        Floor = Math.Max(100, Floor)
        For Row = Region.Top To Region.Bottom - 1
            RowSum = 0
            For Col = Region.Left To Region.Right - 1
                Value = CSng(mImageArray(Col, Row))
                ' Each pixel is weighted by how far it exceeds the floor. With floor 100,
                ' values 150 at column 3 and 250 at column 5 weigh 50 and 150, giving X = (50
                ' * 3 + 150 * 5) / 200 = 4.5.
                CurrentSum = Math.Max(CSng(0), Value - Floor)
                RowSum = RowSum + CurrentSum
                TotalSum = TotalSum + CurrentSum
                ColMoment = ColMoment + (CurrentSum * Col)
            Next
            ' The row moment uses each row's total, so a row's weight enters once.
            RowMoment = RowMoment + (RowSum * Row)
        Next

        ' If no pixel exceeds the floor, TotalSum is 0 and both coordinates come back as NaN.
        Centroid.X = CSng(ColMoment / TotalSum)
        Centroid.Y = CSng(RowMoment / TotalSum)

        Return Centroid
    End Function

    ''' <summary>
    ''' Rotates this image about a defined center.
    ''' </summary>
    ''' <param name="RotationAngleDeg">Counterclockwise Rotation angle in Degrees.</param>
    ''' <param name="CenterOfRotation">Center of rotation.</param>
    ''' <remarks>
    ''' The image is unchanged if <paramref name="CenterOfRotation"/> is outside the image.
    ''' Pixels whose source lies outside the image are set to 0.
    ''' </remarks>
    Public Overrides Sub Rotate(ByVal RotationAngleDeg As Single, ByVal CenterOfRotation As Point)
        Dim NewCol As Integer
        Dim NewRow As Integer
        Dim CosValue As Single
        Dim SinValue As Single
        Dim ColOffset As Single
        Dim RowOffset As Single
        Dim ImageArray(,) As Short
        Dim i As Integer
        Dim j As Integer

        ' A center outside the image returns at once, leaving both pixels and statistics
        ' untouched.
        If CenterOfRotation.X >= Me.NbrCols OrElse CenterOfRotation.Y >= Me.NbrRows OrElse CenterOfRotation.X < 0 OrElse CenterOfRotation.Y < 0 Then
            Return
        End If
        ' Reading from a copy keeps source pixels from being overwritten part way through the
        ' rotation.
        ImageArray = CType(Me.mImageArray.Clone, Short(,))
        CosValue = CSng(Math.Cos(RotationAngleDeg * Math.PI / 180))
        SinValue = CSng(Math.Sin(RotationAngleDeg * Math.PI / 180))
        For NewRow = 0 To Me.NbrRows - 1
            RowOffset = CSng(NewRow - CenterOfRotation.Y)
            For NewCol = 0 To Me.NbrCols - 1
                ColOffset = NewCol - CenterOfRotation.X
                ' Each destination pixel looks up its source position, so no gaps appear. CInt
                ' rounds that position to the nearest pixel. With center (10, 10) and 90
                ' degrees, destination (12, 10) reads source (10, 12).
                i = CInt((CosValue * ColOffset) - (SinValue * RowOffset) + CSng(CenterOfRotation.X))
                j = CInt((SinValue * ColOffset) + (CosValue * RowOffset) + CSng(CenterOfRotation.Y))
                If i >= 0 AndAlso i < Me.NbrCols AndAlso j >= 0 AndAlso j < Me.NbrRows Then
                    Me.mImageArray(NewCol, NewRow) = ImageArray(i, j)
                Else
                    Me.mImageArray(NewCol, NewRow) = 0
                End If
            Next
        Next

        'Recompute the image statistics
        ComputeImageStatistics()
    End Sub

    ''' <summary>
    ''' Crops the image given a rectangular boundary.  The cropped image is then stored in "this" image.
    ''' </summary>
    ''' <param name="ColBeg">First column to retain in the cropped image.</param>
    ''' <param name="RowBeg">First row to retain in the cropped image.</param>
    ''' <param name="ColEnd">Last column to retain in the cropped image.</param>
    ''' <param name="RowEnd">Last row to retain in the cropped image.</param>
    Public Overrides Sub Crop(ByVal ColBeg As Integer, ByVal RowBeg As Integer, ByVal ColEnd As Integer, ByVal RowEnd As Integer)
        Dim ImageInOld(,) As Short
        Dim iCol As Integer
        Dim iRow As Integer

        ImageInOld = CType(Me.mImageArray.Clone, Short(,))
        ' The end indexes are inclusive: ColBeg 2 and ColEnd 5 keep 4 columns.
        Dim NbrRowsOld As Integer = RowEnd - RowBeg + 1
        Dim NbrColsOld As Integer = ColEnd - ColBeg + 1
        ' The array is replaced before copying. Bounds outside the old image therefore throw
        ' IndexOutOfRangeException with the image already resized. Center and offset are not
        ' adjusted by a crop.
        ReDim mImageArray(NbrColsOld - 1, NbrRowsOld - 1)
        For iRow = 0 To NbrRowsOld - 1
            For iCol = 0 To NbrColsOld - 1
                Me.mImageArray(iCol, iRow) = ImageInOld(iCol + ColBeg, iRow + RowBeg)
            Next
        Next
        ComputeImageStatistics()
    End Sub

    ''' <summary>
    ''' Crops the image given a rectangular boundary.  The cropped image is then stored in "this" image.
    ''' </summary>
    ''' <param name="Rect">The section of the image to retain.</param>
    Public Overrides Sub Crop(ByVal Rect As Rectangle)
        ' This converts the exclusive Right and Bottom into the inclusive ends the other
        ' overload expects.
        Me.Crop(Rect.Left, Rect.Top, Rect.Right - 1, Rect.Bottom - 1)
        ComputeImageStatistics()
    End Sub

    ''' <summary>
    ''' Crops the image to lines brighter than the floor.
    ''' </summary>
    ''' <param name="Floor">Light level.</param>
    '''<remarks>Uses <see cref="mImageStats">mImageStats</see></remarks>
    Public Overrides Sub Crop(ByVal Floor As Single)
        Dim Region As Rectangle

        Dim rowVals As Integer() = Me.mImageStats.highestSumRows
        Dim colVals As Integer() = Me.mImageStats.highestSumCols
        ' The bounds come from the first and last entries of the stored lists. The width is
        ' last minus first, and Crop(Rectangle) then drops one more, so columns listed as 10
        ' first and 50 last keep 10 through 49.
        Region = New Rectangle(colVals(0), rowVals(0), colVals(colVals.Length - 1) - colVals(0), rowVals(rowVals.Length - 1) - rowVals(0))
        Me.Crop(Region)
    End Sub

    ''' <summary>
    ''' Creates a Bitmap from the current image.
    ''' </summary>
    ''' <param name="GammaLevel">Gamma level</param>
    ''' <param name="FalseColor">Whether the image is false colored.</param>
    ''' <returns>A new Bitmap.</returns>
    ''' <remarks>
    ''' This routine calls the compressed routine 1 time in order to get the Min and Max value of the image.  All of these
    ''' calculations are done using the cell percentage algorithm.  Then one of two different types of bitmaps are generated.
    ''' One handles the RGBA format of the CELL phone.  The other handles the Indexed format of the laptop.  The difference
    ''' is in the palette calculations.  The calculation of the palette must take into account the type of system that will be
    ''' displaying the bitmap.  The GammaLevel parameter alters the look of the gray scale in the logarithmic bitmap.
    ''' </remarks>
    Public Overrides Function CreateBitmap(ByVal GammaLevel As Single, ByVal FalseColor As Boolean) As Bitmap
        Dim shortImageArray(,) As Short

        ' The array is cloned so the bitmap routine cannot alter this image's pixels.
        shortImageArray = CType(Me.mImageArray.Clone(), Short(,))
        Return RiCommon.CreateBitmapImage(shortImageArray, GammaLevel, FalseColor)
    End Function

    ''' <summary>
    ''' Adds two RiImages together.
    ''' </summary>
    ''' <param name="Image1">First image to add.</param>
    ''' <param name="Image2">Second image to add.</param>
    ''' <returns>A new Image whose values are the sum of the added images.</returns>
    ''' <remarks>Result is the same as calling Image1.Add(Image2).</remarks>
    Public Shared Operator +(ByVal Image1 As RiImage, ByVal Image2 As RiImage) As RiImage
        Return Image1.Add(Image2)
    End Operator

    ''' <summary>
    ''' Subtracts one RiImage from another RiImage.
    ''' </summary>
    ''' <param name="Image1">Image being subtracted from.</param>
    ''' <param name="Image2">Image being subtracted.</param>
    ''' <returns>A new Image whose values represent the differece between the two image values.</returns>
    ''' <remarks>Result is the same as calling Image1.Subtract(Image2).</remarks>
    Public Shared Operator -(ByVal Image1 As RiImage, ByVal Image2 As RiImage) As RiImage
        Return Image1.Subtract(Image2)
    End Operator

    ''' <summary>
    ''' Divides one RiImage by another RiImage.
    ''' </summary>
    ''' <param name="Image1">Image being divided from.</param>
    ''' <param name="Image2">Image being divided by.</param>
    ''' <returns>A new Image whose values represent the quotient values returned from dividing an image by another image.</returns>
    Public Shared Operator /(ByVal Image1 As RiImage, ByVal Image2 As RiImage) As RiImage
        Dim RiImage As RiImage

        ' Mismatched sizes return Nothing, so callers must check the result before use.
        If Image1.NbrCols <> Image2.NbrCols OrElse Image1.NbrRows <> Image2.NbrRows Then
            Return Nothing
        End If

        ' Division is applied to a clone, leaving Image1 unchanged.
        RiImage = CType(Image1.Clone, RiImage)
        RiImage.Divide(Image2)
        Return RiImage
    End Operator

    ''' <summary>
    ''' Multiplies a RiImage by another RiImage.
    ''' </summary>
    ''' <param name="Image1">Image being multiplied.</param>
    ''' <param name="Image2">Image being multiplied by.</param>
    ''' <returns>A new Image whose values represent the product values returned from dividing an image by another image.</returns>
    ''' <remarks>
    ''' The product is clipped at UInt16.MaxValue (65535).
    ''' </remarks>
    Public Shared Operator *(ByVal Image1 As RiImage, ByVal Image2 As RiImageF) As RiImageF
        Dim Image As RiImageF

        If Image1.NbrCols <> Image2.NbrCols OrElse Image1.NbrRows <> Image2.NbrRows Then
            Return Nothing
        End If

        ' The clone of Image2 supplies the result's size, and its pixels are then overwritten.
        Image = CType(Image2.Clone, RiImageF)
        For iRow As Integer = 0 To Image.NbrRows - 1
            For iCol As Integer = 0 To Image.NbrCols - 1
                Dim newVal As Single = Image1.GetPixel(iCol, iRow) * Image2.GetPixel(iCol, iRow)
                ' Results are capped at 65535, but products below zero pass through unchanged.
                newVal = Math.Min(newVal, UInt16.MaxValue)
                Image.SetPixel(iCol, iRow, newVal)
            Next
        Next
        Return Image
    End Operator

    ''' <summary>
    ''' Multiplies a RiImage by another RiImage.
    ''' </summary>
    ''' <param name="Image1">Image being multiplied.</param>
    ''' <param name="Image2">Image being multiplied by.</param>
    ''' <returns>A new Image whose values represent the product values returned from dividing an image by another image.</returns>
    Public Shared Function MultiplyImageNoUpperThreshold(ByVal Image1 As RiImage, ByVal Image2 As RiImageF) As RiImageF
        Dim Image As RiImageF

        If Image1.NbrCols <> Image2.NbrCols OrElse Image1.NbrRows <> Image2.NbrRows Then
            Return Nothing
        End If

        Image = CType(Image2.Clone, RiImageF)
        For iRow As Integer = 0 To Image.NbrRows - 1
            For iCol As Integer = 0 To Image.NbrCols - 1
                ' This is the same loop as the * operator without the 65535 cap, so 300 * 300
                ' stays 90000.
                Dim newVal As Single = Image1.GetPixel(iCol, iRow) * Image2.GetPixel(iCol, iRow)
                Image.SetPixel(iCol, iRow, newVal)
            Next
        Next

        Return Image
    End Function

End Class
