' Holds a 2D image of Single values, indexed column first, and implements the image contract of
' RiImageBase over that one array. Constructors fill the array from dimensions, from an RiImage,
' from an existing array or from compressed bytes. Pixel operations read or write the array in
' place. Most numeric work (block averages, centroids, cropping, rotation and arithmetic) is
' handed to UnSafe, FriendFunctions, CommonFunctions and SybeRioCS helpers. Cached statistics in
' mImageStats are cleared by SubtractValue and Threshhold. The offset and center fields are kept
' in step when the image is cropped, rotated or reoriented.
Option Explicit On
Option Strict On
Option Infer Off
Imports SybeRioCS, System.runtime.Serialization.Formatters.Binary, System.IO
Imports System.Runtime.InteropServices, System.Drawing.Drawing2D, System.Drawing.Imaging
Imports System.IO.Compression, System.Threading.Tasks, CameraImage

''' <summary>
''' A class to hold 2D images with any normal linear scale factor (cpu, uW/cm2, etc). It is intended to be compatible with 
''' ImageDisplay, SpotProfiles, Beam Analysis programs, etc., but it uses a single precision format as opposed to the 
''' integer scale of RiImage (uW}.
''' </summary>
''' <remarks>Several stand alone functions originally did not support certain types of data such as SpotProiles was only 
''' available for RiIMage (Integer). Images from such programs/classes can be converted to ImageF for detailed work.
''' </remarks>
Public Class RiImageF : Inherits RiImageBase
    ''' <summary>
    ''' The pixel store, sized (columns, rows). Every member reads its size from the upper bounds,
    ''' so a Nothing array makes most members throw.
    ''' </summary>
    Protected mImageArray(,) As Single
    Public Sub New()

    End Sub
    ''' <summary>
    ''' The center is half the upper bound, rounded by CInt to the nearest even integer. For 640 by
    ''' 480, 639 / 2 = 319.5 gives 320 and 479 / 2 = 239.5 gives 240.
    ''' </summary>
    Public Sub New(ByVal NbrCols As Integer, ByVal NbrRows As Integer)
        mImageArray = New Single(NbrCols - 1, NbrRows - 1) {}
        mCenterCol = CInt(mImageArray.GetUpperBound(0) / 2)
        mCenterRow = CInt(mImageArray.GetUpperBound(1) / 2)
    End Sub
    ''' <summary>
    ''' Base metadata is copied first. The pixels are then converted using the source's
    ''' LuminanceScaleFactor. The center fields are not set here and keep their defaults.
    ''' </summary>
    Public Sub New(ByVal Image As RiImage)
        CloneBaseMembers(Me, Image)
        mImageArray = UnSafe.ShortToSingle(Image.GetImageArray, Image.LuminanceScaleFactor)
    End Sub
    ''' <summary>
    ''' Keeps a reference to the caller's array rather than a copy, so later changes through either
    ''' object show in both.
    ''' </summary>
    Public Sub New(ByVal ImageArray(,) As Single)
        mImageArray = ImageArray
    End Sub
    ''' <summary>
    ''' Expects bytes in the layout written by GetCompressedImage: decompressed, then reinterpreted
    ''' as NbrCols by NbrRows Singles. The center is set as in the dimensions constructor.
    ''' </summary>
    Public Sub New(ByVal ByteArray() As Byte, ByVal NbrCols As Integer, ByVal NbrRows As Integer)
        mImageArray = UnSafe.ByteToSingle(FriendFunctions.DecompressBytes(ByteArray), NbrCols, NbrRows)
        mCenterCol = CInt(mImageArray.GetUpperBound(0) / 2)
        mCenterRow = CInt(mImageArray.GetUpperBound(1) / 2)
    End Sub
    ''' <summary>
    ''' Returns an independent copy: base metadata plus a new array of the same size filled by
    ''' Array.Copy over every element. The statistics cache is not copied.
    ''' </summary>
    Public Overloads Function Clone() As RiImageF
        Dim MyClone As New RiImageF(mImageArray.GetUpperBound(0), mImageArray.GetUpperBound(1))
        Dim iCount As Integer
        CloneBaseMembers(MyClone, Me)
        iCount = (mImageArray.GetUpperBound(0) + 1) * (mImageArray.GetUpperBound(1) + 1)
        ' This allocation replaces the array made by the constructor above, so the clone ends up
        ' exactly the size of this image.
        MyClone.mImageArray = New Single(NbrCols - 1, NbrRows - 1) {}
        Array.Copy(mImageArray, MyClone.mImageArray, iCount)
        Return MyClone
    End Function
    ''' <summary>
    ''' Copies into an existing instance. If this image has no array, the target keeps whatever
    ''' array it already had.
    ''' </summary>
    Public Overloads Sub Clone(ByRef MyClone As RiImageF)
        CloneBaseMembers(MyClone, Me)
        If mImageArray IsNot Nothing Then
            ReDim MyClone.mImageArray(0 To mImageArray.GetUpperBound(0), 0 To mImageArray.GetUpperBound(1))
            Array.Copy(mImageArray, MyClone.mImageArray, mImageArray.Length)
        End If
    End Sub
    ''' <summary>
    ''' Makes a zero-filled image of the same size that carries this image's base metadata but none
    ''' of its pixels.
    ''' </summary>
    Public Function CloneBase() As RiImageF
        Dim MyClone As New RiImageF(NbrCols, NbrRows)
        CloneBaseMembers(MyClone, Me)
        Return MyClone
    End Function
    ''' <summary>
    ''' The array is reoriented first, then the center and scale factors follow it. Mirroring maps a
    ''' center column c to upper bound minus c, so 100 in a 640-wide image becomes 539. Transpose
    ''' swaps the column and row values.
    ''' </summary>
    Public Overrides Sub ModifyOrientation(ByVal Mirror As Boolean, ByVal Flip As Boolean, ByVal Transpose As Boolean)
        Dim SngTemp As Single
        Dim iTemp As Integer
        mImageArray = FriendFunctions.ModifyArrayOrientation(mImageArray, Mirror, Flip, Transpose)
        If Mirror Then mCenterCol = mImageArray.GetUpperBound(0) - mCenterCol
        If Flip Then mCenterRow = mImageArray.GetUpperBound(1) - mCenterRow
        If Transpose Then
            SngTemp = mScaleFactorCol
            mScaleFactorCol = mScaleFactorRow
            mScaleFactorRow = SngTemp
            iTemp = mCenterCol
            mCenterCol = mCenterRow
            mCenterRow = iTemp
        End If
    End Sub
    ''' <summary>
    ''' Builds fresh statistics from the current pixels, then copies exposure and filter settings
    ''' into them. The ImageStatistics getter in the base calls this when the cache is empty.
    ''' </summary>
    Public Overrides Sub ComputeImageStatistics()
        mImageStats = New RiImageStats(mImageArray)
        mImageStats.ExposureMS = mExposure
        mImageStats.FilterPosition = mFilterPosition
        mImageStats.FilterPositionDescr = mFilterPositionDescr
        mImageStats.FilterPositionND = mFilterPositionND
        mImageStats.FilterPositionNDDescr = mFilterPositionNDDescr
    End Sub
    ''' <summary>
    ''' The ByRef Format tells the caller which layout was produced. SetImage only accepts that same
    ''' format, so the two round-trip.
    ''' </summary>
    Public Overrides Function GetCompressedImage(ByRef Format As CompressedFormat) As Byte()
        Format = CompressedFormat.ICSharpSingle
        Return CommonFunctions.CompressBytes(UnSafe.SingleToByte(mImageArray))
    End Function
    ''' <summary>
    ''' For any other format a message box is shown and the current array is left unchanged. The
    ''' center fields are not updated here.
    ''' </summary>
    Public Overrides Sub SetImage(ByVal CompressedBytes() As Byte, ByVal Format As CompressedFormat, ByVal NbrCols As Integer, ByVal NbrRows As Integer)
        Select Case Format
            Case CompressedFormat.ICSharpSingle
                mImageArray = UnSafe.ByteToSingle(FriendFunctions.DecompressBytes(CompressedBytes), NbrCols, NbrRows)
            Case Else
                MsgBox("This decompress method is not Implemented yet")
        End Select
    End Sub
    Public Overrides ReadOnly Property NbrCols() As Integer
        Get
            Return mImageArray.GetUpperBound(0) + 1
        End Get
    End Property
    Public Overrides ReadOnly Property NbrRows() As Integer
        Get
            Return mImageArray.GetUpperBound(1) + 1
        End Get
    End Property
    Public Overrides ReadOnly Property Resolution() As System.Drawing.Size
        Get
            Return New System.Drawing.Size(mImageArray.GetUpperBound(0) + 1, mImageArray.GetUpperBound(1) + 1)
        End Get
    End Property
    ''' <summary>
    ''' Averages a 2 by 2 rectangle whose origin is one column and one row before the stored center.
    ''' </summary>
    Public Overrides ReadOnly Property CenterValue() As Single
        Get
            Return UnSafe.GetBlockAvg(mImageArray, New Rectangle(mCenterCol - 1, mCenterRow - 1, 2, 2))
        End Get
    End Property
    ''' <summary>
    ''' The index that GetMaxValue returns is discarded; only the value is returned.
    ''' </summary>
    Public Overrides ReadOnly Property MaxValue() As Single
        Get
            Dim Index As Single
            Return UnSafe.GetMaxValue(mImageArray, Index)
        End Get
    End Property
    Public Overrides ReadOnly Property PixelSum() As Double
        Get
            ' Statistics are computed once and then cached. SubtractValue and Threshhold
            ' clear mImageStats when they change pixels, so the sum is rebuilt after them.
            If mImageStats Is Nothing Then mImageStats = New RiImageStats(mImageArray)
            Return mImageStats.TotalGray
        End Get
    End Property
    ''' <summary>
    ''' Returns the live array, not a copy. Writes through it bypass the statistics invalidation
    ''' done by SubtractValue and Threshhold.
    ''' </summary>
    Public Function GetImageArray() As Single(,)
        Return mImageArray
    End Function
    Public Property ImageArray() As Single(,)
        Get
            Return mImageArray
        End Get
        Set(ByVal value As Single(,))
            mImageArray = value
        End Set
    End Property
    ''' <summary>
    ''' A new method added to Get and Set pixels for those people who call these 
    ''' methods without requiring data types to determine which one to call.
    ''' </summary>
    ''' <param name="Col"></param>
    ''' <param name="Row"></param>
    ''' <param name="PixelValue"></param>
    ''' <remarks></remarks>
    Public Sub SetPixel(ByVal Col As Integer, ByVal Row As Integer, ByVal PixelValue As Single)
        ' Any failure of the indexed write, such as an index out of range, is rethrown as an
        ' ArgumentException.
        Try
            mImageArray(Col, Row) = PixelValue
        Catch
            Throw New ArgumentException("SetPixel of Class RiImageF is out of range")
        End Try
    End Sub
    ''' <summary>
    ''' A new method added to Get and Set pixels for those people who call these 
    ''' methods without requiring data types to determine which one to call.
    ''' </summary>
    ''' <param name="Col"></param>
    ''' <param name="Row"></param>
    ''' <remarks></remarks>
    Public Function GetPixel(ByVal Col As Integer, ByVal Row As Integer) As Single
        ' Out-of-range or other indexing failures become an ArgumentException, as in SetPixel.
        Try
            Return mImageArray(Col, Row)
        Catch
            Throw New ArgumentException("GetPixel of Class RiImageF is out of range")
        End Try
    End Function
    ''' <summary>
    ''' Each parallel task owns one column, so no two tasks write the same element. Results never go
    ''' negative: subtracting 10 turns 25 into 15, and both 8 and -3 into 0.
    ''' </summary>
    Public Overrides Sub SubtractValue(ByVal ValueToSubtract As Single)
        Parallel.For(0, mImageArray.GetUpperBound(0) + 1, Sub(iCol)
                                                              For iRow As Integer = 0 To mImageArray.GetUpperBound(1)
                                                                  If mImageArray(iCol, iRow) > ValueToSubtract Then
                                                                      mImageArray(iCol, iRow) -= ValueToSubtract
                                                                  Else
                                                                      mImageArray(iCol, iRow) = 0
                                                                  End If
                                                              Next
                                                          End Sub)
        ' These are cleared along with the pixel change, including mImageStats.
        mImageStats = Nothing
        mMaxValue = 0
        mPixelSum = 0
    End Sub
    ''' <summary>
    ''' Pixels strictly below the level become 0 and pixels equal to it are kept. With level 50,
    ''' 49.9 becomes 0 and 50 stays.
    ''' </summary>
    Public Overrides Sub Threshhold(ByVal GrayLevel As Single)
        For iCol As Integer = 0 To mImageArray.GetUpperBound(0)
            For iRow As Integer = 0 To mImageArray.GetUpperBound(1)
                If mImageArray(iCol, iRow) < GrayLevel Then mImageArray(iCol, iRow) = 0
            Next
        Next
        mImageStats = Nothing
        mMaxValue = 0
        mPixelSum = 0
    End Sub
    ''' <summary>
    ''' Changes pixels in place but, unlike SubtractValue and Threshhold, leaves any cached
    ''' statistics as they were.
    ''' </summary>
    Public Overrides Sub FillArea(ByVal Area As Rectangle, ByVal RemovalMethod As RemoveHoleMethod)
        FriendFunctions.RemoveHoles(mImageArray, Area, RemovalMethod)
    End Sub
    ''' <summary>
    ''' Fast version of average.
    ''' </summary>
    ''' <param name="CenterCol">Center Col</param>
    ''' <param name="CenterRow">Center Row</param>
    ''' <param name="NbrCols">Number of Cols</param>
    ''' <param name="NbrRows">Row Width</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single
        ' Sizes below 1 are raised to 1. The start is the center less half the size, truncated.
        ' Center 100 with width 4 starts at 98 and covers 98 to 101. Center 100 with width 5
        ' starts at 98, and center 101 with width 5 starts at 99.
        NbrCols = Math.Max(1, NbrCols) : NbrRows = Math.Max(1, NbrRows)
        Return UnSafe.GetBlockAvg(mImageArray, New Rectangle(CenterCol - (NbrCols \ 2), CenterRow - (NbrRows \ 2), NbrCols, NbrRows))
    End Function
    ''' <summary>Safe version of GetBlockAverage. Fast Version is also available</summary>
    ''' <param name="Area">Area must be within limits. Not checked.</param>
    ''' <returns> self explanatory.</returns>
    ''' <remarks></remarks>
    Public Overrides Function GetBlockAverage(ByVal Area As Rectangle) As Single
        Return UnSafe.GetBlockAvg(mImageArray, Area)
    End Function
    ''' <summary>
    ''' Passes a bounding square of side Radius * 2 with origin at center minus Radius. For center
    ''' (100, 80) and radius 5 that is (95, 75, 10, 10). The pixel count out-parameter is discarded.
    ''' </summary>
    Public Overrides Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer) As Single
        Dim NbrPixels As Integer
        Return UnSafe.GetBlockAvgCircle(mImageArray, New Rectangle(CenterCol - Radius, CenterRow - Radius, Radius * 2, Radius * 2), -32768, NbrPixels)
    End Function
    ''' <summary>
    ''' Same as the Integer-radius version but with a RectangleF, so fractional radii reach the
    ''' helper. It is Overloads because the base declares no Single-radius form.
    ''' </summary>
    Public Overloads Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Single) As Single
        Dim NbrPixels As Integer
        Return UnSafe.GetBlockAvgCircle(mImageArray, New RectangleF(CenterCol - Radius, CenterRow - Radius, Radius * 2, Radius * 2), -32768, NbrPixels)
    End Function
    ''' <summary>
    ''' Returns the circle average together with the number of pixels the helper counts above
    ''' Threshhold, through the ByRef argument.
    ''' </summary>
    Public Overrides Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer, ByVal Threshhold As Single, ByRef NbrPixelsAboveThreshhold As Integer) As Single
        Return UnSafe.GetBlockAvgCircle(mImageArray, New Rectangle(CenterCol - Radius, CenterRow - Radius, Radius * 2, Radius * 2), Threshhold, NbrPixelsAboveThreshhold)
    End Function
    ''' <summary>
    ''' Uses the same window placement and the same minimum size of 1 as the matching
    ''' GetBlockAverage overload.
    ''' </summary>
    Public Overrides Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single
        NbrCols = Math.Max(1, NbrCols) : NbrRows = Math.Max(1, NbrRows)
        Return UnSafe.GetBlockSum(mImageArray, New Rectangle(CenterCol - (NbrCols \ 2), CenterRow - (NbrRows \ 2), NbrCols, NbrRows), True)
    End Function
    Public Overrides Function GetBlockSum(ByVal Area As Rectangle) As Single
        Return UnSafe.GetBlockSum(mImageArray, Area, True)
    End Function
    ''' <summary>
    ''' A circle sum is rebuilt as average times the pixel count the helper reports. For example, an
    ''' average of 12.5 over 80 pixels gives 1000.
    ''' </summary>
    Public Overrides Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer) As Single
        Dim Average As Single
        Dim NbrPixels As Integer
        Average = UnSafe.GetBlockAvgCircle(mImageArray, New Rectangle(CenterCol - Radius, CenterRow - Radius, Radius * 2, Radius * 2), -32768, NbrPixels)
        Return CSng(Average * NbrPixels)
    End Function
    Public Overloads Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Single) As Single
        Dim Average As Single
        Dim NbrPixels As Integer
        Average = UnSafe.GetBlockAvgCircle(mImageArray, New RectangleF(CenterCol - Radius, CenterRow - Radius, Radius * 2, Radius * 2), -32768, NbrPixels)
        Return CSng(Average * NbrPixels)
    End Function
    ''' <summary>
    ''' Multiplies by the above-threshold count, so the sum matches the pixels the helper counted as
    ''' above Threshhold.
    ''' </summary>
    Public Overrides Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer, ByVal Threshhold As Single, ByRef NbrPixelsAboveThreshhold As Integer) As Single
        Dim Average As Single
        Average = UnSafe.GetBlockAvgCircle(mImageArray, New Rectangle(CenterCol - Radius, CenterRow - Radius, Radius * 2, Radius * 2), Threshhold, NbrPixelsAboveThreshhold)
        Return CSng(Average * NbrPixelsAboveThreshhold)
    End Function
    Public Overrides Function FindCentroid(ByVal Region As Rectangle, ByVal Floor As Single) As PointF
        Return UnSafe.FindCentroid(mImageArray, Floor, Region)
    End Function
    ''' <summary>
    ''' The rotated array replaces the old one. The stored center is then taken from SngPt after the
    ''' call, rounded with CInt.
    ''' </summary>
    Public Overrides Sub Rotate(ByVal RotationAngleDeg As Single, ByVal CenterOfRotation As Point)
        Dim SngPt As New PointF(CenterOfRotation.X, CenterOfRotation.Y)
        mImageArray = SybeRioCS.ImageProcessUnSafe.RotateImage(mImageArray, RotationAngleDeg, SngPt)
        mCenterCol = CInt(SngPt.X)
        mCenterRow = CInt(SngPt.Y)
    End Sub
    ''' <summary>
    ''' The width is ColEnd - ColBeg, so columns 10 to 50 give a width of 40. The offset and center
    ''' changes match those of the Rectangle overload.
    ''' </summary>
    Public Overrides Sub Crop(ByVal ColBeg As Integer, ByVal RowBeg As Integer, ByVal ColEnd As Integer, ByVal RowEnd As Integer)
        Dim Region As New Rectangle(ColBeg, RowBeg, ColEnd - ColBeg, RowEnd - RowBeg)
        ' Allow negative offsets.
        mOffset.X += Region.X : mOffset.Y += Region.Y
        ' Keeps offset plus local position equal to the original position. Cropping at (10, 20)
        ' moves original pixel (50, 60) to (40, 40) with offset (10, 20), and a center column of
        ' 100 becomes 90.
        mCenterCol -= Region.X : mCenterRow -= Region.Y
        FriendFunctions.CropArraySingle(mImageArray, Region)
    End Sub

    Public Overrides Sub Crop(ByVal Rect As Rectangle)
        ' Allow negative offsets.
        mOffset.X += Rect.X : mOffset.Y += Rect.Y
        mCenterCol -= Rect.X : mCenterRow -= Rect.Y
        FriendFunctions.CropArraySingle(mImageArray, Rect)
    End Sub
    ''' <summary>
    ''' The crop rectangle is worked out from the pixel values and Floor by CalculateCropRect.
    ''' Offset and center are then shifted by its origin as in the other overloads.
    ''' </summary>
    Public Overrides Sub Crop(ByVal Floor As Single)
        Dim Range As Rectangle = CommonFunctions.CalculateCropRect(mImageArray, Floor)
        ' Allow negative offsets.
        mOffset.X += Range.X : mOffset.Y += Range.Y
        mCenterCol -= Range.X : mCenterRow -= Range.Y
        FriendFunctions.CropArraySingle(mImageArray, Range)
    End Sub
    ''' <summary>
    ''' GammaLevel is not read by this body. The bitmap is 24 bits per pixel, with three bytes per
    ''' pixel written in blue, green, red order.
    ''' </summary>
    Public Overrides Function CreateBitmap(ByVal GammaLevel As Single, ByVal FalseColor As Boolean) As System.Drawing.Bitmap
        Dim NewBitmap As New Bitmap(NbrCols, NbrRows, Imaging.PixelFormat.Format24bppRgb)
        Dim Rect As New Rectangle(0, 0, NewBitmap.Width, NewBitmap.Height)
        Dim ByteValue As Byte
        Dim ImageBits() As Byte
        Dim BitmapData As BitmapData = NewBitmap.LockBits(Rect, ImageLockMode.ReadWrite, NewBitmap.PixelFormat)
        Dim Px As IntPtr = BitmapData.Scan0
        Dim NbrBytes As Integer = BitmapData.Stride * NewBitmap.Height
        Dim BytesPerRow As Integer
        Dim IntValue As Integer
        Dim Offset As Integer
        Dim BytesOverlap() As Byte
        ReDim ImageBits(0 To NbrBytes - 1)
        ReDim BytesOverlap(0 To 1)
        ' Holds the row padding rather than the row length. Width 10 needs 30 bytes, so a stride
        ' of 32 leaves 2 padding bytes that are skipped after each row.
        BytesPerRow = BitmapData.Stride - (NewBitmap.Width * 3)
        Offset = 0
        For iRow As Integer = 0 To mImageArray.GetUpperBound(1)
            For iCol As Integer = 0 To mImageArray.GetUpperBound(0)
                BytesOverlap = BitConverter.GetBytes(mImageArray(iCol, iRow))
                ' Pixels are divided by 256 and capped at 255, e.g. 25600 gives 100, and 70000
                ' gives 273, which is capped to 255. Values below -128 round to a negative
                ' number, which is floored at 0.
                IntValue = CInt(mImageArray(iCol, iRow) / 256)
                If IntValue > 255 Then
                    ByteValue = 255
                ElseIf IntValue < 0 Then
                    ByteValue = 0
                Else
                    ByteValue = CByte(IntValue)
                End If
                ' Grayscale writes the same byte to all three channels. False color looks up that
                ' byte in FalseColorTable and writes its B, G and R parts.
                If Not FalseColor Then
                    ImageBits(Offset) = ByteValue : Offset += 1
                    ImageBits(Offset) = ByteValue : Offset += 1
                    ImageBits(Offset) = ByteValue : Offset += 1
                Else
                    ImageBits(Offset) = FalseColorMap.FalseColorTable(CInt(ByteValue)).B : Offset += 1
                    ImageBits(Offset) = FalseColorMap.FalseColorTable(CInt(ByteValue)).G : Offset += 1
                    ImageBits(Offset) = FalseColorMap.FalseColorTable(CInt(ByteValue)).R : Offset += 1
                End If
            Next
            Offset += BytesPerRow
        Next
        ' The whole buffer, padding included, is copied in one call before the bits are unlocked.
        Marshal.Copy(ImageBits, 0, Px, NbrBytes)
        NewBitmap.UnlockBits(BitmapData)
        Return NewBitmap
    End Function

    ''' <summary>
    ''' The result is a clone of Image1, so it carries Image1's metadata. Image2 is aligned by the
    ''' offset difference, so offsets (10, 0) and (4, 0) pass a column shift of 6.
    ''' </summary>
    Public Shared Operator +(ByVal Image1 As RiImageF, ByVal Image2 As RiImageF) As RiImageF
        Dim MyClone As RiImageF
        MyClone = Image1.Clone
        MyClone.mImageArray = FriendFunctions.ArrayAddSingle(Image1.mImageArray, Image2.mImageArray, Image1.Offset.X - Image2.Offset.X, Image1.Offset.Y - Image2.Offset.Y)
        Return MyClone
    End Operator
    ''' <summary>
    ''' Follows the same clone-and-align pattern as the + operator, with element-wise subtraction.
    ''' </summary>
    Public Shared Operator -(ByVal Image1 As RiImageF, ByVal Image2 As RiImageF) As RiImageF
        Dim MyClone As RiImageF
        MyClone = Image1.Clone
        MyClone.mImageArray = FriendFunctions.ArraySubtractSingle(Image1.mImageArray, Image2.mImageArray, Image1.Offset.X - Image2.Offset.X, Image1.Offset.Y - Image2.Offset.Y)
        Return MyClone
    End Operator
    ''' <summary>
    ''' Follows the same clone-and-align pattern as the + operator, with element-wise division.
    ''' </summary>
    Public Shared Operator /(ByVal Image1 As RiImageF, ByVal Image2 As RiImageF) As RiImageF
        Dim MyClone As RiImageF
        MyClone = Image1.Clone
        MyClone.mImageArray = FriendFunctions.ArrayDivideSingle(Image1.mImageArray, Image2.mImageArray, Image1.Offset.X - Image2.Offset.X, Image1.Offset.Y - Image2.Offset.Y)
        Return MyClone
    End Operator
    ''' <summary>
    ''' Follows the same clone-and-align pattern as the + operator, with element-wise
    ''' multiplication.
    ''' </summary>
    Public Shared Operator *(ByVal Image1 As RiImageF, ByVal Image2 As RiImageF) As RiImageF
        Dim MyClone As RiImageF
        MyClone = Image1.Clone
        MyClone.mImageArray = FriendFunctions.ArrayMultiplySingle(Image1.mImageArray, Image2.mImageArray, Image1.Offset.X - Image2.Offset.X, Image1.Offset.Y - Image2.Offset.Y)
        Return MyClone
    End Operator
    ''' <summary>
    ''' Scales every pixel of a clone of Image1 by one number; no offset alignment is involved.
    ''' </summary>
    Public Shared Operator *(ByVal Image1 As RiImageF, ByVal Scaler As Single) As RiImageF
        Dim MyClone As RiImageF
        MyClone = Image1.Clone
        MyClone.mImageArray = FriendFunctions.ScaleArray(Image1.mImageArray, Scaler)
        Return MyClone
    End Operator

End Class
