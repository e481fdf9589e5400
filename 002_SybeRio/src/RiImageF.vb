Imports System.Drawing
Imports System.Math
Imports SybeRioCS.SybeRio_WCS

''' <summary>
''' A RiImage which is represented by Single type pixel values
''' </summary>
Public Class RiImageF
    Inherits RiImageBase

#Region "Data Members"

    ''' <summary>
    ''' 2-D array of pixel values. (x = imageArray[col, row], where (col, row) is a point relative to the top-left
    ''' corner of the image. 
    ''' </summary>
    Protected mImageArray As Single(,)

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Creates a new <c>RiImageF</c> based on the specified arguments.
    ''' </summary>
    ''' <param name="NbrCols">The number of columns the image is to have.</param>
    ''' <param name="NbrRows">The number of rows the image is to have.</param>
    ''' <remarks>The pixel values of the new <c>RiImageF</c> instance will each be set to zero, creating a dark image.</remarks>
    Public Sub New(ByVal NbrCols As Integer, ByVal NbrRows As Integer)

        MyBase.New(NbrCols, NbrRows)
        ' Visual Basic array bounds are upper indices, so (NbrCols - 1, NbrRows - 1) gives exactly
        ' NbrCols x NbrRows pixels; 640 x 480 is New Single(639, 479). New Single values start at
        ' 0.
        Me.mImageArray = New Single(NbrCols - 1, NbrRows - 1) {}
        Me.UpdateResolution(NbrCols, NbrRows)    'Updates the mImageResolution Size object

    End Sub

    ''' <summary>
    ''' Creates a new <c>RiImageF</c> based on the specified arguments.
    ''' </summary>
    ''' <param name="Image">The <c>RiImage</c> to be used to create the new <c>RiImageF</c> instance.  It is converted to 16 bit grayscale as new image is created.</param>
    ''' <remarks>The new <c>RiImageF</c> instance shares properties (resolution, vertical and horitonal orientation, filter position, etc.)
    ''' with the specified <c>RiImage</c>.  Note that the StackedImageCount property is set to 1 for the new image.</remarks>
    Public Sub New(ByVal Image As RiImage)

        MyBase.New(Image, True)
        mImageArray = (New ImageArrayManipulation).CreateSingleArray(Image.ImageBmp)
        ' The size is taken from the converted array, not from the source RiImage, so the
        ' resolution always matches the pixels held.
        Me.UpdateResolution(mImageArray.GetUpperBound(0) + 1, mImageArray.GetUpperBound(1) + 1)    'Updates the mImageResolution Size object

    End Sub

    ''' <summary>
    ''' Creates a new <c>RiImageF</c> based on the specified arguments.
    ''' </summary>
    ''' <param name="ImageArray">The 2-D array of pixel values which represents the image.</param>
    ''' <remarks>This constructor is used when the user wishes to create a new instance from an existing array of pixel values. Note that
    ''' the last physical camera specified in the registry is assigned as the physical camera for the newly constructed instance.</remarks>
    Public Sub New(ByVal ImageArray As Single(,))

        MyBase.New(ImageArray.GetUpperBound(0) + 1, ImageArray.GetUpperBound(1) + 1)
        ' The caller's array is kept by reference, not copied, so later writes through either
        ' reference change this image's pixels.
        Me.mImageArray = ImageArray
        Me.UpdateResolution(mImageArray.GetUpperBound(0) + 1, mImageArray.GetUpperBound(1) + 1)    'Updates the mImageResolution Size object

    End Sub

    ''' <summary>
    ''' Creates a new <c>RiImageF</c> based on the specified arguments.
    ''' </summary>
    ''' <param name="ByteArray">The Byte array which contains the compressed image information.</param>
    ''' <param name="NbrCols">The number of columns the image is to have.</param>
    ''' <param name="NbrRows">The number of rows the image is to have.</param>
    ''' <remarks>This constructor is used when the user wishes to create a new instance from an existing array.  ByteArray is assumed to be an existing
    ''' image which has been compressed using the same algorithm as savng .rcf files.
    ''' Note that the last physical camera specified in the registry is assigned as the physical camera for the newly constructed instance.  The user
    ''' wishing to change the physical camera assigned will have to do so through the RiImage.CurrentPhysicalCamera property.</remarks>
    Public Sub New(ByVal ByteArray() As Byte, ByVal NbrCols As Integer, ByVal NbrRows As Integer)

        MyBase.New(NbrCols, NbrRows)
        ' SetImage must run before UpdateResolution, because mImageArray is Nothing until SetImage
        ' decodes into it and the resolution is read from its bounds. The format passed is the
        ' only one SetImage accepts.
        Me.SetImage(ByteArray, CompressedFormat.CompressionType.eLosslessSingle, NbrCols, NbrRows)
        Me.UpdateResolution(mImageArray.GetUpperBound(0) + 1, mImageArray.GetUpperBound(1) + 1)    'Updates the mImageResolution Size object

    End Sub

    ''' <summary>
    ''' Returns a clone of this <c>RiImage</c>.
    ''' </summary>
    ''' <returns>A copy of this <c>RiImage</c> instance.</returns>
    ''' <remarks>For all <c>RiImage</c> derived classes, care must be taken to be sure that all class variables are cloned, both
    ''' in the base class, and in the derived class.</remarks>
    Public Overloads Function Clone() As RiImageF

        Dim RiMyClone As New RiImageF
        RiMyClone = CType(MyBase.CloneBase, RiImageF)
        Return RiMyClone

    End Function

    ''' <summary>
    ''' Returns a clone of this <c>RiImage</c> instance through out byref parameter.
    ''' </summary>
    ''' <remarks>For all <c>RiImage</c> derived classes, care must be taken to be sure that all class variables are cloned, both
    ''' in the base class, and in the derived class.</remarks>
    Public Overloads Sub Clone(ByRef MyClone As RiImageF)

        MyBase.CloneBase(MyClone)

    End Sub
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Creates a clone of this <c>RiImageF</c>.
    ''' </summary>
    ''' <returns>A copy of this <c>RiImageF</c> instance.</returns>
    ''' <remarks>Care must be taken in derived classes to call MyBase.CloneBase() and assign the returned 
    ''' RiImage object to the runtime version of the class. (i.e. Dim MyClone as New RiImageUshort; MyClone = CType(MyBase.CloneBase, RiImageUshort)</remarks> 
    Public Shadows Function CloneBase() As RiImageF

        Dim MyClone As RiImageF
        MyClone = New RiImageF
        MyBase.CloneBase(MyClone)
        ' Array.Clone copies every Single value, so pixel edits on the clone never reach this
        ' image.
        MyClone.mImageArray = CType(Me.mImageArray.Clone(), Single(,)) 'We don't have to UpdateResolution() here as the source image already did that in it's constructor
        Return MyClone
        'return the new copy of image
    End Function

    Public Overrides Sub ModifyOrientation(ByVal Mirror As Boolean, ByVal Flip As Boolean, ByVal Transpose As Boolean)

        Dim IA As ImageArrayManipulation
        IA = New ImageArrayManipulation()
        If Mirror Then IA.MirrorArray(Me.mImageArray)
        If Flip Then IA.FlipArray(Me.mImageArray)
        ' Mirror and flip run before transpose, and the order matters: mirroring after a transpose
        ' would give a different image. The transposed result replaces mImageArray, with its two
        ' dimensions swapped.
        If Transpose Then Me.mImageArray = IA.TransposeArray(mImageArray)
        ' NbrCols and NbrRows are read from the current array bounds, so after a transpose they
        ' are already swapped when passed here.
        Me.UpdateResolution(Me.NbrCols, Me.NbrRows)    'Updates the mImageResolution Size object
        Me.ComputeImageStatistics()

    End Sub

    Public Overrides Sub ComputeImageStatistics()

    End Sub

    ''' <summary>
    ''' Returns a Byte array containing compressed image information.
    ''' </summary>
    ''' <returns>The gray scale image represented by this <c>RiImage</c> in compressed form.</returns>
    Public Overrides Function GetCompressedImage(ByRef Format As CompressedFormat) As Byte()

        ' Format is a ByRef output that tells the caller which format the returned bytes are in.
        Format = CompressedFormat.CompressionType.eLosslessSingle
        Return LosslessCompressor.CompressByteArray(Me.mImageArray)

    End Function

    ''' <summary>
    ''' Sets the gray scale image information contained in the compressed byte array.
    ''' </summary>
    ''' <param name="CompressedBytes">Byte array which represents the compressed image grayscale information.</param>
    Public Overrides Sub SetImage(ByVal CompressedBytes() As Byte, ByVal Format As CompressedFormat, ByVal NbrCols As Integer, ByVal NbrRows As Integer)

        ' Any other format throws before mImageArray is touched, so the image keeps its old
        ' pixels.
        If Not (Format = CompressedFormat.CompressionType.eLosslessSingle) Then Throw New InvalidOperationException("This is a 16 bit grayscale RiImage instance; it only accepts byte arrays containing 16 bit grayscale lossless compressed information.")
        ' The decoded array takes its shape from NbrCols and NbrRows. Resolution is not updated
        ' here. The byte-array constructor does that afterwards, and other callers that change the
        ' size must do it themselves.
        Me.mImageArray = LosslessCompressor.DecompressByteArrayToSingleArray(CompressedBytes, NbrCols, NbrRows)
        Me.ComputeImageStatistics()

    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Number of columns in the <c>RiImageBase</c>.
    ''' </summary>
    Public Overrides ReadOnly Property NbrCols() As Integer
        Get
            ' Dimension 0 of mImageArray holds columns and dimension 1 holds rows. Both counts
            ' follow the live array, so they change as soon as mImageArray is replaced.
            Return mImageArray.GetUpperBound(0) + 1
        End Get
    End Property

    ''' <summary>
    ''' Number of rows in the <c>RiImageBase</c>.
    ''' </summary>
    Public Overrides ReadOnly Property NbrRows() As Integer
        Get
            Return mImageArray.GetUpperBound(1) + 1
        End Get
    End Property

    ''' <summary>
    ''' Returns the linear resolution of this <c>RiImageF</c>.
    ''' </summary>
    ''' <returns>The linear resolution of this image as a Size structure.</returns>
    ''' <remarks>The resolution is specified as pixels per 100 inches (integer values) horizontally and vertically.  The linear resolution
    ''' is equal to the image pixel resolution (ImagePixelDim) multiplied by 100 divided by the binning level.
    ''' Positive values of Size indicate a non-mirrored or non-flipped
    ''' camera orientation setting, while negative values of Size indicate a mirrored or flipped camera orientation
    ''' setting.</remarks>
    Public Overrides ReadOnly Property Resolution() As Size
        Get
            Return mImageResolution
        End Get
    End Property

    Public Overrides ReadOnly Property CenterValue() As Single
        Get
            Return 0.0F
        End Get
    End Property

    ''' <summary>
    ''' Highest pixel value in the image.
    ''' </summary>
    ''' <returns>The highest pixel value in the image.</returns>
    Public Overrides ReadOnly Property MaxValue() As Single
        Get
            Return 0.0F
        End Get
    End Property

    Public Overrides ReadOnly Property PixelSum() As Double
        Get
            Return 0.0
        End Get
    End Property

    ''' <summary>
    ''' Leaves mImageArray as Nothing. CloneBase uses this constructor and assigns the array right
    ''' after copying base members. NbrCols and NbrRows cannot be read until an array is set.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region "Private Methods"

#Region "Get/Set Array Methods"

    ''' <summary>
    ''' Returns the 2-D array of Single values which represents the image.
    ''' </summary>
    Public Function GetImageArray() As Single(,)

        Return mImageArray
        'Return values for this image.

    End Function

    ''' <summary>
    ''' This property allows the user to manipulate the 2-D array of Single values which represent the pixel value at a given position
    ''' in the image.  Note that the new array should be the exact same size (NbrCols by NbrRows) as the original array, or an unpredictable
    ''' type of image corruption will occur.  If a new image of a different dimension is required, create the new array first, and set the
    ''' the appropriate class like RiImageBase.mImageResolution values before setting the image array. (i.e. upon instantiation).
    ''' </summary>
    Public Property ImageArray() As Single(,)
        Get
            Return mImageArray
        End Get
        Set(ByVal Value As Single(,))
            ' The setter keeps the array by reference and does not update the resolution, hence
            ' the same-size rule above.
            mImageArray = Value
            ComputeImageStatistics()
        End Set
    End Property

    ''' <summary>
    ''' Sets the value of the pixel at the specified location.
    ''' </summary>
    ''' <param name="Col">The column coordinate of the pixel.</param>
    ''' <param name="Row">The row coordinate of the pixel.</param>
    ''' <param name="PixelValue">The new pixel value.</param>
    Public Sub SetPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal PixelValue As Single)
        'Set value for a pixel in an image

        mImageArray(Col, Row) = PixelValue
        mImageStatistics = Nothing   'Invalidate this image's Statistics since it is now changed and needs to recomputed if needed.

    End Sub

    ''' <summary>
    ''' Returns the value of the pixel at the specified location.
    ''' </summary>
    ''' <param name="Col">The column coordinate of the pixel.</param>
    ''' <param name="Row">The row coordinate of the pixel.</param>
    ''' <returns>One of the type of pixel</returns>
    Public Function GetPixel(ByVal Col As Integer, ByVal Row As Integer) As Single
        'Return the value for a pixel in an image

        Return mImageArray(Col, Row)

    End Function

#End Region

#Region "Morphology"

    ''' <summary>
    ''' Filters an image by subtracting a specified value from each pixel.  If subtracting the specified value results
    ''' in the pixel value being negative, the value is set to 0.
    ''' </summary>
    ''' <param name="ValueToSubtract">Value to be substracted from the value of each pixel.</param>
    Public Overrides Sub SubtractValue(ByVal ValueToSubtract As Single)

        For inx As Integer = 0 To mImageArray.GetUpperBound(0)    'For each column in Image
            For jny As Integer = 0 To mImageArray.GetUpperBound(1)    'For each row in Image
                ' Subtract first, then clamp at 0: a pixel of 5 with ValueToSubtract = 8 becomes
                ' 0, not -3. A negative ValueToSubtract raises every pixel, and nothing clamps the
                ' top.
                mImageArray(inx, jny) -= ValueToSubtract
                If (mImageArray(inx, jny) < 0.0F) Then mImageArray(inx, jny) = 0.0F
            Next    'Next row
        Next    'Next column

        ' Statistics that were never computed stay Nothing. Only an existing statistics object
        ' gets its histogram refreshed.
        If (mImageStatistics Is Nothing) Then Exit Sub
        mImageStatistics.SetHistogram(New ImageArrayManipulation().CreateIntegerHistogram(ByteImage))

    End Sub

    ''' <summary>
    ''' Filters an image by setting all pixels less than or equal to the specfied Gray Level parameter
    ''' to 0, and those pixels with a value greater than the specified value to the maximum gray level.
    ''' </summary>
    ''' <param name="GrayLevel">The gray level on which to threshhold the image.</param>
    ''' <remarks>This method is used to convert grey scale images to bi-level (binary) images so as to look for
    ''' features of interest.</remarks>
    Public Overrides Sub Threshhold(ByVal GrayLevel As Single)

        For inx As Integer = 0 To mImageArray.GetUpperBound(0)    'For each column in Image
            For jny As Integer = 0 To mImageArray.GetUpperBound(1)    'For each row in Image
                ' Strict comparison: a pixel equal to GrayLevel becomes 0.
                If mImageArray(inx, jny) > GrayLevel Then
                    mImageArray(inx, jny) = Me.MaxValue
                Else
                    mImageArray(inx, jny) = 0
                End If
            Next    'Next Row
        Next    'Next Column

        If (mImageStatistics Is Nothing) Then Exit Sub
        mImageStatistics.SetHistogram(New ImageArrayManipulation().CreateIntegerHistogram(ByteImage))

    End Sub

    ''' <summary>
    ''' Fill all holes with a specified area.  Normally, the area would be a rectangle which encloses a single feature of interest, such as a
    ''' single star.
    ''' </summary>
    ''' <param name="Area">The area in which to look for and fill holes.</param>
    ''' <param name="RemovalMethod">One of the type of RemoveHoleMethod </param>
    Public Overrides Sub FillArea(ByVal Area As Rectangle, ByVal RemovalMethod As RemoveHoleMethod)

        FillArray(Me.mImageArray, Area, RemovalMethod)
        ' As in SubtractValue, the histogram is refreshed only when statistics already exist.
        If (mImageStatistics Is Nothing) Then Exit Sub
        mImageStatistics.SetHistogram(New ImageArrayManipulation().CreateIntegerHistogram(ByteImage))

    End Sub

    ''' <summary>
    ''' Return the average pixel value of a Block at the specified location given the dimensions of the block.
    ''' </summary>
    ''' <param name="CenterCol">The column containing the center of the block in the original image coordinate system.</param>
    ''' <param name="CenterRow">The row containing the center of the block in the original image coordinate system.</param>
    ''' <param name="NbrCols">The number of columns in the block.</param>
    ''' <param name="NbrRows">The number of rows in the block.</param>
    ''' <returns>Type of pixel</returns>
    Public Overrides Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single

        Dim ColStart, ColEnd, RowStart, RowEnd As Integer
        Dim IA As New ImageArrayManipulation
        ' Integer division with \ truncates half the width.
        ' CenterCol = 10 with NbrCols = 5 gives 10 - 2 = 8, so columns 8 to 12. NbrCols = 4
        ' gives columns 8 to 11.
        ColStart = CenterCol - (NbrCols \ 2)
        ' The start is clamped before the end is derived from it. Near the left or top edge the
        ' block slides inward and keeps its full size; near the right or bottom edge the end is
        ' clipped and the block shrinks. CenterCol = 1, NbrCols = 5 gives columns 0 to 4.
        ColStart = Max(ColStart, 0)
        ColEnd = ColStart + NbrCols - 1
        ColEnd = Min(ColEnd, Me.NbrCols - 1)
        RowStart = CenterRow - (NbrRows \ 2)
        RowStart = Max(RowStart, 0)
        RowEnd = RowStart + NbrRows - 1
        RowEnd = Min(RowEnd, Me.NbrRows - 1)
        Return CType(IA.ArrayAverage(mImageArray, ColStart, ColEnd, RowStart, RowEnd), Single)

    End Function

    ''' <summary>
    ''' Return the average pixel value of a block at the specified location given the dimensions of the block.
    ''' </summary>
    ''' <param name="Area">A rectangle which contains the area in which to calculate the average.</param>
    ''' <returns>Type of pixel</returns>
    Public Overrides Function GetBlockAverage(ByVal Area As Rectangle) As Single

        Dim CenterCol, CenterRow, NbrCols, NbrRows As Integer

        ' Integer division finds the middle column, and GetBlockAverage then steps back half the
        ' width. X = 10, Width = 5 gives center 12 and columns 10 to 14 again.
        CenterCol = Area.X + Area.Width \ 2
        CenterRow = Area.Y + Area.Height \ 2
        NbrCols = Area.Width
        NbrRows = Area.Height

        Return GetBlockAverage(CenterCol, CenterRow, NbrCols, NbrRows)

    End Function

    ''' <summary>
    ''' Return the average pixel value in a circle at the specified location given its radius.
    ''' </summary>
    ''' <param name="CenterCol">The column containing the center of the circle in the original image coordinate system.</param>
    ''' <param name="CenterRow">The row containing the center of the circle the original image coordinate system.</param>
    ''' <param name="Radius">The radius of the circle.</param>
    ''' <returns>Type of pixel</returns>
    ''' <remarks>If any part of the circle lies outside the image border, the average is calulated only for that part
    ''' of the circle which lies inside the image border.</remarks>
    Public Overrides Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer) As Single

        Dim ColStart, ColEnd, RowStart, RowEnd, Inx, Jny As Integer
        Dim Total As Single
        Dim NbrPixels As Integer
        Dim IA As New ImageArrayManipulation
        'The following tests determine if any part of the circle lies outside the window
        'in which the pixels are totaled.  If it does, then only those pixels which lie inside the window
        'are used to find the background intensity.
        ColStart = CenterCol - Radius
        ColStart = Max(ColStart, 0)
        ColEnd = CenterCol + Radius
        ColEnd = Min(ColEnd, Me.NbrCols - 1)
        RowStart = CenterRow - Radius
        RowStart = Max(RowStart, 0)
        RowEnd = CenterRow + Radius
        RowEnd = Min(RowEnd, Me.NbrRows - 1)
        NbrPixels = 0
        Total = 0.0F
        'For each pixel in the 2 dimension
        For ISR As Integer = CenterRow - Radius To CenterRow + Radius                 'scan radius
            Inx = ISR
            If Inx >= 0 AndAlso Inx < Me.NbrRows Then
                For ICS As Integer = CenterCol - Radius To CenterCol + Radius        'column radius
                    Jny = ICS
                    ' Index 0 of mImageArray is the column and index 1 the row. The distance test
                    ' includes pixels exactly at Radius. Radius = 1 takes the center and its four
                    ' direct neighbours, since the diagonals are about 1.41 away; Radius = 0 takes
                    ' only the center.
                    If Jny >= 0 AndAlso Jny < Me.NbrCols AndAlso Sqrt((Jny - CenterCol) ^ 2 + (Inx - CenterRow) ^ 2) <= Radius Then
                        Total += mImageArray(Jny, Inx)
                        NbrPixels = NbrPixels + 1
                    End If
                Next
            End If
        Next
        ' When no pixel of the circle falls inside the image, 0 is returned instead of dividing by
        ' zero.
        If NbrPixels > 0 Then Return CType(Total / NbrPixels, Single) Else Return 0

    End Function

    Public Overloads Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Single) As Single

        Dim ColStart, ColEnd, RowStart, RowEnd, Inx, Jny As Integer
        Dim Total As Single
        Dim NbrPixels As Integer
        Dim IA As New ImageArrayManipulation
        'The following tests determine if any part of the circle lies outside the window
        'in which the pixels are totaled.  If it does, then only those pixels which lie inside the window
        'are used to find the background intensity.
        ColStart = CenterCol - Radius
        ' Subtracting a Single radius from an Integer gives a Single, which is rounded
        ' half-to-even when stored. Rounding never moves the start past the first in-circle column
        ' or the end before the last, so the clamped window still holds every pixel the distance
        ' test can accept. CenterCol = 10, Radius = 2.5 gives columns 8 to 12.
        ColStart = Max(ColStart, 0)
        ColEnd = CenterCol + Radius
        ColEnd = Min(ColEnd, Me.NbrCols - 1)
        RowStart = CenterRow - Radius
        RowStart = Max(RowStart, 0)
        RowEnd = CenterRow + Radius
        RowEnd = Min(RowEnd, Me.NbrRows - 1)
        NbrPixels = 0
        Total = 0.0F
        'For each pixel in the specified area
        For Inx = RowStart To RowEnd
            ' The window is already clamped to the image, so no per-pixel bounds check is needed
            ' here.
            For Jny = ColStart To ColEnd
                'If this pixel lies inside the circle, then include it for calculation.
                If Sqrt((Jny - CenterCol) ^ 2 + (Inx - CenterRow) ^ 2) <= Radius Then
                    Total += mImageArray(Jny, Inx)
                    NbrPixels = NbrPixels + 1
                End If
            Next
        Next

        ' A circle with no pixel inside the image averages to 0 rather than dividing by zero.
        If NbrPixels > 0 Then Return CType(Total / NbrPixels, Single) Else Return 0

    End Function

    ''' <summary>
    ''' Return the average pixel value in a circle at the specified location given its radius.
    ''' </summary>
    ''' <param name="CenterCol">The column containing the center of the circle in the original image coordinate system.</param>
    ''' <param name="CenterRow">The row containing the center of the circle the original image coordinate system.</param>
    ''' <param name="Radius">The radius of the circle.</param>
    ''' <param name="Threshhold">A Gray level in the circle over which to calculate the average.</param>
    ''' <param name="NbrPixelsAboveThreshhold">On return, the number of pixels in the circle which have a value greater than the specified threshhold.</param>
    ''' <returns>Type of pixel</returns>
    ''' <remarks>If any part of the circle lies outside the image border, the average is calulated only for that part
    ''' of the circle which lies inside the image border.</remarks>
    Public Overrides Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer, ByVal Threshhold As Single, ByRef NbrPixelsAboveThreshhold As Integer) As Single

        Dim ColStart, ColEnd, RowStart, RowEnd, Inx, Jny As Integer
        Dim Total As Single
        Dim NbrPixels As Integer
        Dim IA As New ImageArrayManipulation
        'The following tests determine if any part of the circle lies outside the window
        'in which the pixels are totaled.  If it does, then only those pixels which lie inside the window
        'are used to find the background intensity.
        ColStart = CenterCol - Radius
        ColStart = Max(ColStart, 0)
        ColEnd = CenterCol + Radius
        ColEnd = Min(ColEnd, Me.NbrCols - 1)
        RowStart = CenterRow - Radius
        RowStart = Max(RowStart, 0)
        RowEnd = CenterRow + Radius
        RowEnd = Min(RowEnd, Me.NbrRows - 1)
        NbrPixels = 0
        Total = 0.0F
        ' The ByRef count is reset here, so any value the caller passed in is discarded.
        NbrPixelsAboveThreshhold = 0
        'For each pixel in the specified area
        For Inx = RowStart To RowEnd
            For Jny = ColStart To ColEnd
                'If this pixel lies inside the circle, then include it for calculation.
                If Sqrt((Jny - CenterCol) ^ 2 + (Inx - CenterRow) ^ 2) <= Radius Then
                    Total += mImageArray(Jny, Inx)
                    NbrPixels = NbrPixels + 1
                    ' Only values strictly greater than Threshhold are counted; a pixel equal to
                    ' it is not.
                    If mImageArray(Jny, Inx) > Threshhold Then NbrPixelsAboveThreshhold = NbrPixelsAboveThreshhold + 1
                End If
            Next
        Next
        ' With no in-circle pixel inside the image, both the average and the count come back as 0.
        If NbrPixels > 0 Then Return Total / NbrPixels Else Return 0

    End Function

    ''' <summary>
    ''' Return the sum of pixel values of a Block at the specified location given the dimensions of the block.
    ''' </summary>
    ''' <param name="CenterCol">The column containing the center of the block in the original image coordinate system.</param>
    ''' <param name="CenterRow">The row containing the center of the block in the original image coordinate system.</param>
    ''' <param name="NbrCols">The number of columns in the block.</param>
    ''' <param name="NbrRows">The number of rows in the block.</param>
    ''' <returns>Type of pixel</returns>
    Public Overrides Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single

        Dim ColStart, ColEnd, RowStart, RowEnd As Integer
        Dim IA As New ImageArrayManipulation
        ColStart = CenterCol - (NbrCols \ 2)
        ColStart = Max(ColStart, 0)
        ColEnd = ColStart + NbrCols - 1
        ColEnd = Min(ColEnd, Me.NbrCols - 1)
        RowStart = CenterRow - (NbrRows \ 2)
        RowStart = Max(RowStart, 0)
        RowEnd = RowStart + NbrRows - 1
        RowEnd = Min(RowEnd, Me.NbrRows - 1)
        Return CType(IA.ArraySum(mImageArray, ColStart, ColEnd, RowStart, RowEnd), Single)

    End Function

    ''' <summary>
    ''' Return the sum of pixel values of a Block at the specified location given the dimensions of the block.
    ''' </summary>
    ''' <param name="Area">A rectangle which contains the area in which to calculate the sum.</param>
    ''' <returns>Type of pixel</returns>
    Public Overrides Function GetBlockSum(ByVal Area As Rectangle) As Single

        Dim CenterCol, CenterRow, NbrCols, NbrRows As Integer

        ' Converts the rectangle to the center-and-size form taken by the index-based GetBlockSum.
        ' Width \ 2 truncates, so Width = 5 puts the center 2 columns right of X.
        CenterCol = Area.X + Area.Width \ 2
        CenterRow = Area.Y + Area.Height \ 2
        NbrCols = Area.Width
        NbrRows = Area.Height

        Return GetBlockSum(CenterCol, CenterRow, NbrCols, NbrRows)

    End Function

    ''' <summary>
    ''' Return the sum of pixel values of an area circle at the specified location given its radius.
    ''' </summary>
    ''' <param name="CenterCol">The column containing the center of the circle in the original image coordinate system.</param>
    ''' <param name="CenterRow">The row containing the center of the circle the original image coordinate system.</param>
    ''' <param name="Radius">The radius of the circle.</param>
    ''' <returns>Type of pixel</returns>
    ''' <remarks>If any part of the circle lies outside the image border, the sum is calulated only for that part
    ''' of the circle which lies inside the image border.</remarks>
    Public Overrides Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer) As Single

        Dim ColStart, ColEnd, RowStart, RowEnd, Inx, Jny As Integer
        Dim Total As Single
        Dim IA As New ImageArrayManipulation
        'The following tests determine if any part of the circle lies outside the window
        'in which the pixels are totaled.  If it does, then only those pixels which lie inside the window
        'are used to find the background intensity.
        ColStart = CenterCol - Radius
        ColStart = Max(ColStart, 0)
        ColEnd = CenterCol + Radius
        ColEnd = Min(ColEnd, Me.NbrCols - 1)
        RowStart = CenterRow - Radius
        RowStart = Max(RowStart, 0)
        RowEnd = CenterRow + Radius
        RowEnd = Min(RowEnd, Me.NbrRows - 1)
        ' A circle lying wholly outside the image sums to 0.
        Total = 0
        'For each pixel in the specified area
        For Inx = RowStart To RowEnd
            For Jny = ColStart To ColEnd
                'If this pixel lies inside the circle, then include it for calculation.
                If Sqrt((Jny - CenterCol) ^ 2 + (Inx - CenterRow) ^ 2) <= Radius Then
                    Total = Total + mImageArray(Jny, Inx)
                End If
            Next
        Next
        Return Total

    End Function

    Public Overloads Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Single) As Single

        Dim ColStart, ColEnd, RowStart, RowEnd, Inx, Jny As Integer
        Dim Total As Single
        Dim IA As New ImageArrayManipulation
        'The following tests determine if any part of the circle lies outside the window
        'in which the pixels are totaled.  If it does, then only those pixels which lie inside the window
        'are used to find the background intensity.
        ColStart = CenterCol - Radius
        ColStart = Max(ColStart, 0)
        ColEnd = CenterCol + Radius
        ColEnd = Min(ColEnd, Me.NbrCols - 1)
        RowStart = CenterRow - Radius
        RowStart = Max(RowStart, 0)
        RowEnd = CenterRow + Radius
        RowEnd = Min(RowEnd, Me.NbrRows - 1)
        Total = 0
        'For each pixel in the specified area
        For Inx = RowStart To RowEnd
            For Jny = ColStart To ColEnd
                'If this pixel lies inside the circle, then include it for calculation.
                If Sqrt((Jny - CenterCol) ^ 2 + (Inx - CenterRow) ^ 2) <= Radius Then
                    Total = Total + mImageArray(Jny, Inx)
                End If
            Next
        Next
        Return Total

    End Function

    ''' <summary>
    ''' Return the sum of pixel values in a circle at the specified location given its radius.
    ''' </summary>
    ''' <param name="CenterCol">The column containing the center of the circle in the original image coordinate system.</param>
    ''' <param name="CenterRow">The row containing the center of the circle the original image coordinate system.</param>
    ''' <param name="Radius">The radius of the circle.</param>
    ''' <param name="Threshhold">A Gray level in the circle over which to count pixels.</param>
    ''' <param name="NbrPixelsAboveThreshhold">On return, the number of pixels in the circle which have a value greater than the specified threshhold.</param>
    ''' <returns>Type of pixel</returns>
    ''' <remarks>If any part of the circle lies outside the image border, the sum is calulated only for that part
    ''' of the circle which lies inside the image border.</remarks>
    Public Overrides Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer, ByVal Threshhold As Single, ByRef NbrPixelsAboveThreshhold As Integer) As Single

        Dim ColStart, ColEnd, RowStart, RowEnd, Inx, Jny As Integer
        Dim Total As Single
        Dim IA As New ImageArrayManipulation
        'The following tests determine if any part of the circle lies outside the window
        'in which the pixels are totaled.  If it does, then only those pixels which lie inside the window
        'are used to find the background intensity.
        ColStart = CenterCol - Radius
        ColStart = Max(ColStart, 0)
        ColEnd = CenterCol + Radius
        ColEnd = Min(ColEnd, Me.NbrCols - 1)
        RowStart = CenterRow - Radius
        RowStart = Max(RowStart, 0)
        RowEnd = CenterRow + Radius
        RowEnd = Min(RowEnd, Me.NbrRows - 1)
        Total = 0
        ' The ByRef count is reset here, so any value the caller passed in is discarded.
        NbrPixelsAboveThreshhold = 0
        'For each pixel in the specified area
        For Inx = RowStart To RowEnd
            For Jny = ColStart To ColEnd
                'If this pixel lies inside the circle, then include it for calculation.
                If Sqrt((Jny - CenterCol) ^ 2 + (Inx - CenterRow) ^ 2) <= Radius Then
                    Total = Total + mImageArray(Jny, Inx)
                    ' Strict comparison: a pixel equal to Threshhold adds to Total but not to the
                    ' count.
                    If mImageArray(Jny, Inx) > Threshhold Then NbrPixelsAboveThreshhold = NbrPixelsAboveThreshhold + 1
                End If
            Next
        Next
        Return Total

    End Function

    ''' <summary>
    ''' Find the positional centroid of a feature within an image by using moment arms.
    ''' </summary>
    ''' <param name="Region">The region in which to search for a feature.</param>
    ''' <param name="Floor">A pixel value below which all pixels are considered to be background, and therefore ignored in the calculation
    ''' of the weighted centroid.  Normally, the median value of the image would be used to establish this value.</param>
    ''' <returns>A PointF structure containing the centroid coordinates in the original image coordinates.  If no pixels
    ''' in the region are brighter than the floor, PointF(-1,-1) is returned.</returns>
    ''' <remarks>For a function which calculates the centroid of an image "smear, use the RiImageStackable.FindSmear() function.</remarks>
    Public Overrides Function FindCentroid(ByVal Region As Rectangle, ByVal Floor As Single) As PointF

        'Caller expects to get back value relative to upper left of original image
        'even if only a portion of the image was searched (and represented by ResultArray).
        'So, save the actual amount of offset in a Size structure which will represent
        'X & Y values to be added to the X, Y position of the image converted to X, Y coordinates
        'of the parent image.

        Dim ClippedRegion As Rectangle = ClipRectToImage(Region) 'Clips the rectangle to image size if rectangle extends beyond image
        ' The search runs on a copy, so cropping never alters this image.
        Dim CroppedImage As RiImageF = CType(Me.CloneBase(), RiImageF)
        CroppedImage.Crop(ClippedRegion)
        Dim ignore As New PointF(-1, -1)
        Return CType(CroppedImage.FindCentroid(New PointF(ClippedRegion.X, ClippedRegion.Y), New PointF(0, 0), False, ignore, Floor), PointF)

    End Function

    ''' <summary>
    ''' Rotates the image through the specified angle about the specified point
    ''' </summary>
    ''' <param name="RotationAngleDeg">The angle to rotate the grayscale image through, in degrees.  
    ''' Positive angles rotate pixels in the counter-clockwise direction.</param>
    ''' <param name="CenterOfRotation">Point structure which contains the coordinates of the center of rotation.</param>
    Public Overrides Sub Rotate(ByVal RotationAngleDeg As Single, ByVal CenterOfRotation As Point)

        mImageArray = ImageArrayManipulation.RotateArray(Me.mImageArray, RotationAngleDeg, CenterOfRotation, 0)
        ' The resolution is re-read from the returned array rather than assumed unchanged.
        Me.UpdateResolution(mImageArray.GetUpperBound(0) + 1, mImageArray.GetUpperBound(1) + 1)    'Updates the mImageResolution Size object
        Me.ComputeImageStatistics()

    End Sub

    ''' <summary>
    ''' Removes the exterior portion of the image by setting the new origin at the upper left specified.
    ''' </summary>
    ''' <param name="ColBeg">The number of columns to be removed from the left edge of the array.</param>
    ''' <param name="RowBeg">The number of columns to be removed from the top edge of the array</param>
    ''' <param name="ColEnd">The number of columns to be removed from the right edge of the array</param>
    ''' <param name="RowEnd">The number of columns to be removed from the bottom edge of the array</param>
    Public Overrides Sub Crop(ByVal ColBeg As Integer, ByVal RowBeg As Integer, ByVal ColEnd As Integer, ByVal RowEnd As Integer)

        Dim NewColBeg As Integer
        Dim NewColEnd As Integer
        Dim NewRowBeg As Integer
        Dim NewRowEnd As Integer
        Dim NewArray As Single(,)
        ' The first column is forced into 0 to NbrCols - 1, and the last column into NewColBeg to
        ' NbrCols - 1. The result is therefore never smaller than 1 x 1, even for a region wholly
        ' outside the image; ColBeg = -5, ColEnd = -3 keeps only column 0.
        NewColBeg = CType(Min(Max(0, ColBeg), Me.NbrCols - 1), Integer)
        NewRowBeg = CType(Min(Max(0, RowBeg), Me.NbrRows - 1), Integer)
        ' ColEnd and RowEnd are used here as inclusive last indices in the source image, not as
        ' counts of removed columns or rows.
        NewColEnd = CType(Min(Max(NewColBeg, ColEnd), Me.NbrCols - 1), Integer)
        NewRowEnd = CType(Min(Max(NewRowBeg, RowEnd), Me.NbrRows - 1), Integer)
        ' Upper bounds are inclusive, so the new array holds NewColEnd - NewColBeg + 1 columns.
        NewArray = New Single(NewColEnd - NewColBeg, NewRowEnd - NewRowBeg) {}
        For Inx As Integer = 0 To NewColEnd - NewColBeg
            ' A 2-D array is laid out with the last index varying fastest, so each column's rows
            ' sit together and column c, row r is at flat offset c * NbrRows + r. With 4 rows,
            ' column 2 row 1 is offset 9. Me.NbrRows still reads the old array here because
            ' mImageArray is replaced only after the loop.
            Array.Copy(mImageArray, ((NewColBeg + Inx) * Me.NbrRows) + NewRowBeg, NewArray, Inx * (NewRowEnd - NewRowBeg + 1), NewRowEnd - NewRowBeg + 1)    'Copy each column
        Next
        Me.mImageArray = NewArray
        Me.UpdateResolution(mImageArray.GetUpperBound(0) + 1, mImageArray.GetUpperBound(1) + 1)    'Updates the mImageResolution Size object
        Me.ComputeImageStatistics()

    End Sub

    ''' <summary>
    ''' Removes the exterior portion of the image by setting the new origin at the upper left specified.
    ''' </summary>
    ''' <param name="Rect">A Rectangle which contains the location and size of the rectangular area to keep.</param>
    Public Overrides Sub Crop(ByVal Rect As Rectangle)

        Dim NewColBeg As Integer
        Dim NewColEnd As Integer
        Dim NewRowBeg As Integer
        Dim NewRowEnd As Integer
        Dim NewArray As Single(,)
        ' Width and height become inclusive last indices (X + Width - 1) and are then clamped the
        ' same way as in the index-based Crop. X = 10, Width = 5 keeps columns 10 through 14. A
        ' zero or negative size still keeps one column or row.
        NewColBeg = CType(Min(Max(0, Rect.X), Me.NbrCols - 1), Integer)
        NewRowBeg = CType(Min(Max(0, Rect.Y), Me.NbrRows - 1), Integer)
        NewColEnd = CType(Min(Max(NewColBeg, Rect.X + Rect.Width - 1), Me.NbrCols - 1), Integer)
        NewRowEnd = CType(Min(Max(NewRowBeg, Rect.Y + Rect.Height - 1), Me.NbrRows - 1), Integer)
        NewArray = New Single(NewColEnd - NewColBeg, NewRowEnd - NewRowBeg) {}
        For Inx As Integer = 0 To NewColEnd - NewColBeg
            ' Same column-by-column flat copy as the index-based Crop. The source offset must use
            ' the old row count, so mImageArray must not be replaced before this loop ends.
            Array.Copy(mImageArray, ((NewColBeg + Inx) * Me.NbrRows) + NewRowBeg, NewArray, Inx * (NewRowEnd - NewRowBeg + 1), NewRowEnd - NewRowBeg + 1)    'Copy each column
        Next
        Me.mImageArray = NewArray
        Me.UpdateResolution(mImageArray.GetUpperBound(0) + 1, mImageArray.GetUpperBound(1) + 1)    'Updates the mImageResolution Size object
        Me.ComputeImageStatistics()

    End Sub

    ''' <summary>
    ''' Deletes all pixels with the pixel is less than a given threshold, and crops the exterior portion of the image.
    ''' </summary>
    ''' <param name="Floor">A pixel value below which all pixels are considered to be background, and therefore set to the background pixel
    ''' value.</param>
    Public Overrides Sub Crop(ByVal Floor As Single)

        Dim ColBeg, ColEnd, RowBeg, RowEnd As Integer
        Call Me.FindBoundingBox(Floor, ColBeg, ColEnd, RowBeg, RowEnd)
        Me.Crop(ColBeg, RowBeg, ColEnd, RowEnd)

    End Sub

#End Region

    ' =======================================================================
    ' Creates a grayscale Bitmap based on the current image array.
    ' =======================================================================
    ''' <summary>
    ''' Returns the image as a Bitmap object.
    ''' </summary>
    ''' <param name="GammaLevel">Value which specifies the selected gamma correction.</param>
    ''' <returns>Type of Bitmap object.</returns>
    Public Overrides Function CreateBitmap(ByVal GammaLevel As Single, ByVal FalseColor As Boolean) As Bitmap

        Dim ImageArrayColor As ImageArrayManipulation.ImageColorRgb32(,)
        Dim IA As New ImageArrayManipulation()
        Dim Colormap As ImageArrayManipulation.ColorMap

        If FalseColor Then
            ' FalseColor selects the jet color map; otherwise the gray map is used.
            Colormap = ImageArrayManipulation.ColorMap.eMidAcquisitionJet
        Else
            Colormap = ImageArrayManipulation.ColorMap.eMidAcquisitionGray
        End If

        ' The bounds are passed as upper indices, so the color array has the same NbrCols x
        ' NbrRows shape as mImageArray.
        ImageArrayColor = New ImageArrayManipulation.ImageColorRgb32(mImageArray.GetUpperBound(0), mImageArray.GetUpperBound(1)) {}
        IA.CreateImageBitmap(mImageArray, (mImageArray.GetUpperBound(0) + 1), (mImageArray.GetUpperBound(1) + 1), ImageArrayColor, New IntensityScaler(MaxValue, GammaLevel), Colormap)
        Dim ImgFloat2D As New ImageArrayManipulation
        Return ImgFloat2D.CreateColorImage(ImageArrayColor)

    End Function

    ''' <summary>
    ''' Performs operator+() on a RiImageF with another RiImageF, leaving each corresponding pixel clipped
    ''' to the maximum value for the image.
    ''' </summary>
    ''' <param name="Image1">The first image in the operation.</param>
    ''' <param name="Image2">The second image in the operation.</param>
    ''' <returns>The resultant RiImageF object.</returns>
    ''' <remarks>
    ''' This operator works on a RiImageF whose resolutions are different and orientations arent the same
    ''' The resolutions dont have to match, the sizes do not have to match and also the orientations(Mirror,Flip and Transpose)
    ''' Since the resolutions do not have to match, this operator does not do a RiImage.Match
    ''' ONLY on the images assumed to be complimentary as in a SINGLE COLLECTION
    ''' FOR THE OPERATOR ON COMPLETELY MATCHED RESOLUTIONS & ORIENTATIONS AND SYMMETRIC COLLECTIONS
    ''' SEE ALSO +(Overloads) IN RIIMAGESTACKED
    ''' </remarks>
    Public Shared Operator +(ByVal Image1 As RiImageF, ByVal Image2 As RiImageF) As RiImageF

        Image1.MatchSize(Image2)
        Dim ImA As New ImageArrayManipulation
        ' The result is built from the pixel array alone, so none of the operands' other
        ' properties are copied to it.
        Dim ResultImage As New RiImageF(CType(ImA.ArraySum(Image1.mImageArray, Image2.mImageArray), Single(,)))
        Return ResultImage

    End Operator

    ''' <summary>
    ''' Performs operator-() on a RiImageF with another RiImageF, leaving each corresponding pixel clipped
    ''' to zero (0).
    ''' </summary>
    ''' <param name="Image1">The first image in the operation.</param>
    ''' <param name="Image2">The second image in the operation.</param>
    ''' <returns>The resultant RiImageF object.</returns>
    ''' <remarks>
    ''' This operator works on RiImageF whose resolutions are different and orientations arent the same
    ''' The resolutions dont have to match, the sizes do not have to match and also the orientations(Mirror,Flip and Transpose)
    ''' Since the resolutions do not have to match, this operator does not do a RiImage.Match
    ''' ONLY on the images assumed to be complimentary as in a SINGLE COLLECTION
    ''' FOR THE OPERATOR ON COMPLETELY MATCHED RESOLUTIONS & ORIENTATIONS AND SYMMETRIC COLLECTIONS
    ''' SEE ALSO -(Overloads) IN RIIMAGESTACKED
    ''' </remarks>
    Public Shared Operator -(ByVal Image1 As RiImageF, ByVal Image2 As RiImageF) As RiImageF

        Image1.MatchSize(Image2)
        Dim ImA As New ImageArrayManipulation
        ' As with addition, only the resulting pixel array is carried into the new image.
        Dim ResultImage As New RiImageF(CType(ImA.ArrayDifference(Image1.mImageArray, Image2.mImageArray), Single(,)))
        Return ResultImage

    End Operator

    Public Shared Operator /(ByVal Image1 As RiImageF, ByVal Image2 As RiImageF) As RiImageF

        Image1.MatchSize(Image2)
        Dim ImA As New ImageArrayManipulation
        Dim ResultImage As New RiImageF(CType(ImA.ArrayDivision(Image1.mImageArray, Image2.mImageArray), Single(,)))
        Return ResultImage

    End Operator

    Public Shared Operator *(ByVal Image1 As RiImageF, ByVal Image2 As RiImageF) As RiImageF

        Image1.MatchSize(Image2)
        Dim ImA As New ImageArrayManipulation
        Dim ResultImage As New RiImageF(CType(ImA.ArrayMultiplication(Image1.mImageArray, Image2.mImageArray), Single(,)))
        Return ResultImage

    End Operator

    Public Shared Operator *(ByVal Image1 As RiImageF, ByVal Scaler As Single) As RiImageF

        Dim ImA As New ImageArrayManipulation
        ' Only one image is involved, so no size matching is done before the array is scaled.
        Dim ResultImage As New RiImageF(CType(ImA.ArrayMultiplication(Image1.mImageArray, Scaler), Single(,)))
        Return ResultImage

    End Operator

#End Region

End Class

''' <summary>
''' Class which houses all the image statistics.
''' </summary>
<Serializable()> _
Public Class RiImageStats

#Region "Data Members"

    ''' <summary>
    ''' Sum of all the pixel values in an image.
    ''' </summary>
    Private mTotalGray As Double

    ''' <summary>
    ''' The image exposure time in milliseconds.
    ''' </summary>
    Private mExposureMS As Double

    ''' <summary>
    ''' An array containing the the number of pixels at each gray level in the image.
    ''' </summary>
    Private mHistogram As Integer()

    ''' <summary>
    ''' An array containing the the number of pixels at each single level in the image.
    ''' </summary>
    Private mHistogramRaw As Integer()

    Private _UImageArray As UShort(,)

    Private _SmearData As List(Of PointF())

    Private _darkRefStdDev As List(Of Double)

    Private _DarkLevel As List(Of Single)

    Private _MinimumValue As Single?

    Private _MaximumValue As Single?

    Private _AverageValue As Single?

    Private _StandardDeviationValue As Single?

    Private _LensFStop As Single

    Private _LensDistance As Single

    Private _FactoryDarkFrameRemoved As Boolean

    Private mFilterPosition As Short

    Private mFilterPositionDescr As String

    Private mFilterPositionND As Short

    Private mFilterPositionNDDescr As String

    Private mOverExposed As Boolean

    Private mIsErrorImage As Boolean

#End Region

#Region " Properties "

    Public Property UImageArray() As UShort(,)

        Get
            Return _UImageArray
        End Get
        Set(ByVal value As UShort(,))
            _UImageArray = value
        End Set

    End Property

    Public Property SmearData() As List(Of PointF())

        Get
            Return _SmearData
        End Get
        Set(ByVal value As List(Of PointF()))
            _SmearData = value
        End Set

    End Property

    Public Property darkRefStdDev() As List(Of Double)

        Get
            Return _darkRefStdDev
        End Get
        Set(ByVal value As List(Of Double))
            _darkRefStdDev = value
        End Set

    End Property

    Public Property DarkLevel() As List(Of Single)

        Get
            Return _DarkLevel
        End Get
        Set(ByVal value As List(Of Single))
            _DarkLevel = value
        End Set

    End Property

    Public Property MinimumValue() As Single?

        Get
            Return _MinimumValue
        End Get
        Set(ByVal value As Single?)
            _MinimumValue = value
        End Set

    End Property

    Public Property MaximumValue() As Single?

        Get
            Return _MaximumValue
        End Get
        Set(ByVal value As Single?)
            _MaximumValue = value
        End Set

    End Property

    Public Property AverageValue() As Single?

        Get
            Return _AverageValue
        End Get
        Set(ByVal value As Single?)
            _AverageValue = value
        End Set

    End Property

    Public Property StandardDeviationValue() As Single?

        Get
            Return _StandardDeviationValue
        End Get
        Set(ByVal value As Single?)
            _StandardDeviationValue = value
        End Set

    End Property

    ''' <summary>
    ''' Gets or set the lens fnumber
    ''' </summary>
    Public Property LensFStop() As Single

        Get
            Return _LensFStop
        End Get
        Set(ByVal value As Single)
            _LensFStop = value
        End Set

    End Property

    ''' <summary>
    ''' Gets or set the lens diatance 
    ''' </summary>
    Public Property LensDistance() As Single

        Get
            Return _LensDistance
        End Get
        Set(ByVal value As Single)
            _LensDistance = value
        End Set

    End Property

    Public Property FactoryDarkFrameRemoved() As Boolean
        Get
            Return _FactoryDarkFrameRemoved
        End Get
        Set(ByVal value As Boolean)
            _FactoryDarkFrameRemoved = value
        End Set
    End Property

    Public Function Clone() As RiImageStats

        ' MemberwiseClone first copies every field shallowly. CloneBaseMembers then replaces the
        ' lists and histograms, so the filter, exposure and flag fields come from this copy only.
        Dim newImageStats As RiImageStats = CType(MemberwiseClone(), RiImageStats)
        CloneBaseMembers(newImageStats, Me)
        Return newImageStats
        'return the new copy of image

    End Function

    Protected Sub CloneBaseMembers(ByRef MyClone As RiImageStats, ByVal MySource As RiImageStats)

        MyClone._SmearData = CloneHelper.CloneGenericList(MySource._SmearData)
        MyClone._darkRefStdDev = CloneHelper.CloneGenericList(MySource._darkRefStdDev)
        MyClone._DarkLevel = CloneHelper.CloneGenericList(MySource._DarkLevel)
        MyClone._MinimumValue = MySource._MinimumValue
        MyClone._MaximumValue = MySource._MaximumValue
        MyClone._AverageValue = MySource._AverageValue
        MyClone._StandardDeviationValue = MySource._StandardDeviationValue
        MyClone.mTotalGray = MySource.mTotalGray
        MyClone.mExposureMS = MySource.mExposureMS
        ' A histogram that was never set stays Nothing on the clone. A set one is copied, so
        ' changes to the clone's counts never reach the source.
        If MySource.mHistogram IsNot Nothing Then MyClone.mHistogram = CType(MySource.mHistogram.Clone(), Integer())
        If MySource.mHistogramRaw IsNot Nothing Then MyClone.mHistogramRaw = CType(MySource.mHistogramRaw.Clone(), Integer())
        ' The UShort array is shared by reference, not copied: writes through the clone's
        ' UImageArray also change the source's.
        MyClone._UImageArray = MySource._UImageArray
        MyClone._LensFStop = MySource._LensFStop
        MyClone._LensDistance = MySource._LensDistance

    End Sub

#End Region

    Public Sub New(ByVal ByteArray As Byte())

        mExposureMS = 1.0    'Because Me.ExposureMS will never be set, instance initializes it to 1, cause there are coding paths which check to see if
        'ExposureMS <> 1, and if so, it assumes the value is real.
        CreateHistogramUShort(New ImageArrayManipulation().CreateUShortArray(ByteArray))

    End Sub

    Public Sub New(ByRef ImageArray As Int16(,))

        mExposureMS = 1.0    'Because Me.ExposureMS will never be set, instance initializes it to 1, cause there are coding paths which check to see if
        'ExposureMS <> 1, and if so, it assumes the value is real.
        CreateHistogramShort(ImageArray)

    End Sub

    Public Sub New(ByRef ImageArray As Single(,))

        mExposureMS = 1.0    'Because Me.ExposureMS will never be set, instance initializes it to 1, cause there are coding paths which check to see if
        'ExposureMS <> 1, and if so, it assumes the value is real.
        CreateHistogramSingle(ImageArray)

    End Sub

    ''' <summary>
    ''' All fields keep their defaults here, including mExposureMS = 0, unlike the other
    ''' constructors, which set it to 1.
    ''' </summary>
    Public Sub New()

    End Sub

#Region " Methods "

    Private Sub CreateHistogramShort(ByRef ImageArray(,) As Int16)

    End Sub

    ''' <summary>
    ''' Determines the number of pixels at each value and sets the appropriate flags in the RiImage instance.
    ''' </summary>
    Friend Sub CreateHistogramUShort(ByRef ImageArray(,) As UShort)

    End Sub

    Private Sub CreateHistogramSingle(ByRef ImageArray(,) As Single)

    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Denotes exposure time in milliseconds of the image.  If no exposure time has been set, 1 is returned (so that SNR calculations
    ''' can be done without having to test for setting).
    ''' </summary>
    Property ExposureMS() As Double
        Get
            ' Only NaN falls back to 1. An instance from the parameterless constructor has
            ' mExposureMS = 0, and that 0 is returned as is.
            If Double.IsNaN(mExposureMS) Then Return 1.0
            Return mExposureMS
        End Get
        Set(ByVal Value As Double)
            mExposureMS = Value
        End Set
    End Property

    Public ReadOnly Property MaxGray() As UShort
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Sum of all the pixel values in the image.
    ''' </summary>
    Public ReadOnly Property TotalGray() As Double
        Get
            Return mTotalGray
        End Get
    End Property

    Public Property FilterPosition() As Short
        Get
            Return mFilterPosition
        End Get
        Set(ByVal Value As Short)
            mFilterPosition = Value
        End Set
    End Property

    Public Property FilterPositionDescr() As String
        Get
            Return mFilterPositionDescr
        End Get
        Set(ByVal Value As String)
            mFilterPositionDescr = Value
        End Set
    End Property

    Public Property FilterPositionND() As Short
        Get
            Return mFilterPositionND
        End Get
        Set(ByVal Value As Short)
            mFilterPositionND = Value
        End Set
    End Property

    Public Property FilterPositionNDDescr() As String
        Get
            Return mFilterPositionNDDescr
        End Get
        Set(ByVal Value As String)
            mFilterPositionNDDescr = Value
        End Set
    End Property

    Public Property OverExposed() As Boolean
        Get
            Return mOverExposed
        End Get
        Set(ByVal Value As Boolean)
            mOverExposed = Value
        End Set
    End Property

    Public Property IsErrorImage() As Boolean
        Get
            Return mIsErrorImage
        End Get
        Set(ByVal Value As Boolean)
            mIsErrorImage = Value
        End Set
    End Property

    Public Function GetCompressedHistogram() As Byte()
        Return Nothing
    End Function

    Public Function GetUncompressedHistogram() As Byte()
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the number of pixels at each gray level in the image.
    ''' </summary>
    Public Function GetHistogram() As Integer()
        Return mHistogram
    End Function

    Public Sub SetHistogram(ByVal CompressedBytes As Byte())
    End Sub

    Public Sub SetUncompressedHistogram(ByVal bytes As Byte())
    End Sub

    ''' <summary>
    ''' Sets the number of pixels at each gray level in the image.
    ''' </summary>
    Public Sub SetHistogram(ByVal histogram As Integer())
        ' The array is stored by reference, so later changes made by the caller show up in these
        ' statistics.
        mHistogram = histogram
    End Sub

    Public Property HistogramRaw() As Integer()
        Get
            Return mHistogramRaw
        End Get
        Set(ByVal Value As Integer())
            mHistogramRaw = Value
        End Set
    End Property

    Public Sub New(ByRef sr As SybeRioCS.Utility.FastSerializer.SerializationReader, ByRef info As System.Runtime.Serialization.SerializationInfo, ByRef context As System.Runtime.Serialization.StreamingContext)
    End Sub

    Public Sub Serialize(ByRef sw As SybeRioCS.Utility.FastSerializer.SerializationWriter, ByRef info As System.Runtime.Serialization.SerializationInfo, ByRef context As System.Runtime.Serialization.StreamingContext)
    End Sub

#End Region

End Class
