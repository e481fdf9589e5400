Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.ComponentModel
Imports Xceed.Chart.Core
Imports Xceed.Chart.Standard.Imaging

''' <summary>
''' Camera Image base class.  
''' </summary>
''' <remarks>
''' It contains most of the image information
''' of any camera image.  This includes image data, scale factor, image size, image type (shorts or bytes), 
''' filter position, camera number, target type, etc.
''' </remarks>
Public MustInherit Class RiImageBase
    ''' <summary>
    ''' This class holds the capture details shared by all image kinds, while pixel storage and
    ''' pixel maths live in the derived classes. A Clone keeps only the members that
    ''' CloneBaseMembers copies.
    ''' </summary>
    Protected mFilterPosition As Short
    Protected mFilterPositionND As Short 'Neutral density Filter Position
    Protected mCenterCol As Integer 'Center column about which the image is magnified.
    Protected mCenterRow As Integer 'Center row about which the image is magnified.
    Protected mDatabaseID As Integer 'Unique ID associated with each image.  Used as reference to database tables.
    ''' <summary>
    ''' The stored value is unscaled; SetImageInfo multiplies it by the scale factors when
    ''' writing the header.
    ''' </summary>
    Protected mOffset As Point 'Computed by (CenterCol - (ROICenterCol * ScaleFactor)
    ''' <summary>
    ''' SetImageInfo rounds the scale factors to whole numbers for the header, and GetImageInfo
    ''' divides the offsets by the header values, so a 0 there throws.
    ''' </summary>
    Protected mScaleFactorCol As Single 'expand or decrease the image by a factor of ScaleFactor along the columns.
    Protected mScaleFactorRow As Single 'expand or decrease the image by a factor of ScaleFactor along the rows.
    ''' <summary>
    ''' These default to 1. SetImageInfo writes them into the header's Resolution pair, but they
    ''' are never read back from it.
    ''' </summary>
    Protected mBinLevelCol As Short 'Number of pixels binned along the columns.
    Protected mBinLevelRow As Short 'Number of pixels binned along the rows.
    Protected mDUTDistance As Single
    Protected mDUTAngle As Single
    ''' <summary>
    ''' This starts at 0. NormalizeImageData divides only when it is above 1, and then sets it
    ''' to 1.
    ''' </summary>
    Protected mNbrAveraged As Short
    Protected mExposure As Double
    ''' <summary>
    ''' These are cached results of ComputeImageStatistics in the derived class, and they go
    ''' stale after direct pixel writes.
    ''' </summary>
    Protected mMaxValue As Integer
    Protected mPixelSum As Double
    Protected mFilterPositionDescr As String
    Protected mFilterPositionNDDescr As String
    Protected mUserDate As Date
    Protected mOverExposed As Boolean
    Protected mIsErrorImage As Boolean
    ''' <summary>
    ''' Structure providing image statistics.
    ''' </summary>
    Protected Friend mImageStats As RiImageStats

    Private _Tag As Object
    ''' <summary>
    ''' This is a separate unsigned array. RiImage never reads or writes it, so setting it does
    ''' not change RiImage's pixels.
    ''' </summary>
    Private _UImageArray(,) As UShort
    ''' <summary>
    ''' This is Nothing until set, and RiImage.SetImage sets it back to Nothing, so readers must
    ''' handle a missing list.
    ''' </summary>
    Private _SmearData As List(Of PointF())
    ''' <summary>
    ''' This is Nothing until set.
    ''' </summary>
    Private _darkRefStdDev As List(Of Double)
    Private _DarkLevel As List(Of Single)
    Private _FactoryDarkFrameRemoved As Boolean
    ''' <summary>
    ''' Both times hold the default DateTime value until set, and Clone does not copy them.
    ''' </summary>
    Private _ExposureStartTime As Date
    Private _ExposureEndTime As Date
    Private _Exception As Exception

    ''' <summary>
    ''' Abstract method to get the compressed version of image.
    ''' </summary>
    ''' <param name="Format">Compressed format for the image.</param>
    ''' <returns>The image as an array of bytes.</returns>
    Public MustOverride Function GetCompressedImage(ByRef Format As CompressedFormat) As Byte()

    ''' <summary>
    ''' Abstract method to set the compressed version of image.
    ''' </summary>
    ''' <param name="CompressedBytes">Compressed byte data for the image.</param>
    ''' <param name="Format">Compressed format for the image.</param>
    ''' <param name="NbrCols">Nbr Columns in the resulting image.  This value is ignored if the format is 
    ''' CompressedFormat.NonCompressed.</param>
    ''' <param name="NbrRows">Nbr Rows in the resulting image.  This value is ignored if the format is 
    ''' CompressedFormat.NonCompressed.</param>
    Public MustOverride Sub SetImage(ByVal CompressedBytes() As Byte, _
                                     ByVal Format As CompressedFormat, _
                                     ByVal NbrCols As Integer, NbrRows As Integer)

    ''' <summary>
    ''' MustOverride NbrCols, NbrRows, resolution and MaxValue.
    ''' </summary>
    Public MustOverride ReadOnly Property NbrCols() As Integer
    Public MustOverride ReadOnly Property NbrRows() As Integer
    Public MustOverride ReadOnly Property Resolution() As Size
    ''' <summary>
    ''' In RiImage this is a cached value, valid only as of the last ComputeImageStatistics
    ''' call.
    ''' </summary>
    Public MustOverride ReadOnly Property MaxValue() As Single

    ''' <summary>
    ''' Abstract properties to get pixel sum.
    ''' </summary>
    Public MustOverride ReadOnly Property PixelSum() As Double

    ''' <summary>
    ''' Subtracts the <paramref name="ValueToSubtract"/> passed as a parameter from each pixle in the image.
    ''' </summary>
    ''' <param name="ValueToSubtract">Amount to be subtracted from each pixel of the image.</param>
    ''' <remarks>
    ''' <para>Image(CloumnIndex, RowIndex) = Image(CloumnIndex, RowIndex) - ValueToSubtract</para>
    ''' </remarks>
    Public MustOverride Sub SubtractValue(ByVal ValueToSubtract As Single)

    ''' <summary>
    ''' Thresholds the image.
    ''' </summary>
    ''' <param name="ThresholdLevel">Threshold value.</param>
    Public MustOverride Sub Threshhold(ByVal ThresholdLevel As Single)

    ''' <summary>
    ''' Removes sharp holes and spikes in the image and fills them in, replacing the
    ''' bad pixels by a more reasonable average pixel value.
    ''' </summary>
    ''' <param name="Area">The section of the image to apply the correction.</param>
    ''' <param name="RemovalMethod">The type of correction to apply.</param>
    Public MustOverride Sub FillArea(ByVal Area As Rectangle, ByVal RemovalMethod As RemoveHoleMethod)

    ''' <summary>
    ''' Rotates this image about a defined center.
    ''' </summary>
    ''' <param name="RotationAngleDeg">Counterclockwise Rotation angle in Degrees.</param>
    ''' <param name="CenterOfRotation">Center of rotation.</param>
    ''' <remarks>
    ''' The image is unchanged if <paramref name="CenterOfRotation"/> is outside the image.
    ''' </remarks>
    Public MustOverride Sub Rotate(ByVal RotationAngleDeg As Single, ByVal CenterOfRotation As Point)

    ''' <summary>
    ''' Computes the average pixel value of all pixels with a determined square block.
    ''' </summary>
    ''' <param name="CenterCol">Center column of the block.</param>
    ''' <param name="CenterRow">Center row of the block.</param>
    ''' <param name="NbrCols">Number of columns in the block.</param>
    ''' <param name="NbrRows">Number of rows in the block.</param>
    ''' <returns>The average pixel value in the block.</returns>
    Public MustOverride Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single

    ''' <summary>
    ''' Computes the average pixel value of all pixels with a determined square block.
    ''' </summary>
    ''' <param name="Area">Block.</param>
    ''' <returns>The average pixel value in the block.</returns>
    Public MustOverride Function GetBlockAverage(ByVal Area As Rectangle) As Single

    ''' <summary>
    ''' Computes the average pixel value of all pixels with a determined <paramref name="Radius">Radius</paramref> centered about 
    ''' (<paramref name="CenterCol">CenterCol</paramref> , <paramref name="CenterRow">CenterRow</paramref>).
    ''' </summary>
    ''' <param name="CenterCol">Center column of the circle.</param>
    ''' <param name="CenterRow">Center row of the circle.</param>
    ''' <param name="Radius">Radius of the circle in pixels.</param>
    ''' <returns>The average pixel value in the circle.</returns>
    Public MustOverride Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer) As Single

    ''' <summary>
    ''' Computes the average pixel value of all pixels with a determined <paramref name="Radius">Radius</paramref> centered about 
    ''' (<paramref name="CenterCol">CenterCol</paramref> , <paramref name="CenterRow">CenterRow</paramref>).  
    ''' Pixels whose values are less than <paramref name="Threshhold"/> are ignored in the calculation.
    ''' </summary>
    ''' <param name="CenterCol">Center column of the circle.</param>
    ''' <param name="CenterRow">Center row of the circle.</param>
    ''' <param name="Radius">Radius of the circle in pixels.</param>
    ''' <param name="Threshhold">Minimum value to be included in the average.</param>
    ''' <param name="NbrPixelsAboveThreshhold">Upon return, <paramref name="NbrPixelsAboveThreshhold"/> contains the number of pixels used in the average calculation.</param>
    ''' <returns>The average pixel value in the circle.</returns>
    Public MustOverride Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer, ByVal Threshhold As Single, ByRef NbrPixelsAboveThreshhold As Integer) As Single

    ''' <summary>
    ''' Sums all pixels in a determined square area.
    ''' </summary>
    ''' <param name="CenterCol">Center column of the block.</param>
    ''' <param name="CenterRow">Center row of the block.</param>
    ''' <param name="NbrCols">Number of columns in the block.</param>
    ''' <param name="NbrRows">Number of rows in the block.</param>
    ''' <returns>The sum of all pixels in a determined square area.</returns>
    Public MustOverride Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single

    ''' <summary>
    ''' Sums all pixels in a determined square area.
    ''' </summary>
    ''' <param name="Area">Block.</param>
    ''' <returns>The sum of all pixels in a determined square area.</returns>
    Public MustOverride Function GetBlockSum(ByVal Area As Rectangle) As Single

    ''' <summary>
    ''' Sums all pixels in a determined circle area.
    ''' </summary>
    ''' <param name="CenterCol">Center column of the circle.</param>
    ''' <param name="CenterRow">Center row of the circle.</param>
    ''' <param name="Radius">Radius of the circle in pixels.</param>
    ''' <returns>The sum of all pixels in a determined circle area.</returns>
    Public MustOverride Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer) As Single

    ''' <summary>
    ''' Sums all pixels in a determined circle area.
    ''' </summary>
    ''' <param name="CenterCol">Center column of the circle.</param>
    ''' <param name="CenterRow">Center row of the circle.</param>
    ''' <param name="Radius">Radius of the circle in pixels.</param>
    ''' <param name="Threshhold">Value to eclipse before summing starts.</param>
    ''' <param name="NbrPixelsAboveThreshhold">Contains the number of pixels whose value is above the threshold givne by <paramref name="Threshhold"/>.</param>
    ''' <returns>The sum of all pixels in a determined circle area.</returns>
    Public MustOverride Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer, ByVal Threshhold As Single, ByRef NbrPixelsAboveThreshhold As Integer) As Single

    ''' <summary>
    ''' Gets the image position of the centroid of a blob.
    ''' </summary>
    ''' <param name="Region">Bounding rectangle of a blob.</param>
    ''' <param name="Floor">Floor value.</param>
    ''' <returns>The centroid of the blob.</returns>
    Public MustOverride Function FindCentroid(ByVal Region As Rectangle, ByVal Floor As Single) As PointF

    ''' <summary>
    ''' Crops the image given a rectangular boundary.
    ''' </summary>
    ''' <param name="ColBeg">First column to retain in the cropped image.</param>
    ''' <param name="RowBeg">First row to retain in the cropped image.</param>
    ''' <param name="ColEnd">Last column to retain in the cropped image.</param>
    ''' <param name="RowEnd">Last row to retain in the cropped image.</param>
    Public MustOverride Sub Crop(ByVal ColBeg As Integer, ByVal RowBeg As Integer, ByVal ColEnd As Integer, ByVal RowEnd As Integer)

    ''' <summary>
    ''' Crops the image given a rectangular boundary.
    ''' </summary>
    ''' <param name="Rect">The section of the image to retain.</param>
    Public MustOverride Sub Crop(ByVal Rect As Rectangle)

    ''' <summary>
    ''' Crops the image to lines brighter than the floor.
    ''' </summary>
    ''' <param name="Floor">Light level.</param>
    Public MustOverride Sub Crop(ByVal Floor As Single)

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
    Public MustOverride Function CreateBitmap(ByVal GammaLevel As Single, ByVal FalseColor As Boolean) As Bitmap

    ''' <summary>
    ''' The pixel value positioned at the intersection of the Table cross hairs.
    ''' </summary>
    Public MustOverride ReadOnly Property CenterValue() As Single

    ''' <summary>
    ''' Computes and sets the image statistics for the image.
    ''' </summary>
    Public MustOverride Sub ComputeImageStatistics()

    ''' <summary>
    ''' Rotate and/or flip the image.
    ''' </summary>
    ''' <param name="Mirror">If true, left-right image will be mirrored.</param>
    ''' <param name="Flip">If true, top-bottom image will be flipped.</param>
    ''' <param name="Transpose">If true, the image's rows and columns are transposed.</param>
    ''' <remarks>
    ''' Changes the orientation, but does not move the X-Y origin.  This origin
    ''' lies in the top left corner of the first pixel.
    ''' </remarks>
    Public MustOverride Sub ModifyOrientation(ByVal Mirror As Boolean, ByVal Flip As Boolean, ByVal Transpose As Boolean)

    ''' <summary>
    ''' Tag object that can be used to assist in identifying an image.
    ''' </summary>
    ''' <remarks>
    ''' System.String is one option that would give the user a unique string to identify
    ''' this image.
    ''' </remarks>
    Public Property Tag() As Object
        Get
            ' The tag is stored as given, and Clone does not copy it.
            Return Me._Tag
        End Get
        Set(ByVal EnteredValue As Object)
            Me._Tag = EnteredValue
        End Set
    End Property

    ''' <summary>
    ''' Get and set the U16 image array.  
    ''' </summary>
    ''' <remarks>
    ''' The underlying image data is not directly manipulateable.  The implementation must be 
    ''' UNSIGNED 16 bit images, not signed 16 bit images.
    ''' </remarks>
    Public Property UImageArray() As UShort(,)
        Get
            ' This returns the stored reference, not a copy.
            Return Me._UImageArray
        End Get
        Set(ByVal ImageArray As UShort(,))
            ' The array is stored as given, so the caller keeps sharing it.
            Me._UImageArray = ImageArray
        End Set
    End Property

    ''' <summary>
    ''' Smears that remain after signal has been
    ''' removed by nrfgsx image processing routine.
    ''' Each item of the return list is for one smear segment.
    ''' Each smear segment can have zero or more pairs of points.
    ''' </summary>
    ''' <value>A collection of arrays of System.Drawing.PointF structures
    ''' containing the end points of smears.</value>
    ''' <returns>A collection of arrays of System.Drawing.PointF structures
    ''' containing the end points of smears.</returns>
    Public Property SmearData() As List(Of PointF())
        Get
            Return Me._SmearData
        End Get
        Set(ByVal value As List(Of PointF()))
            Me._SmearData = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets a collection of standard deviations of dark references
    ''' for a camera image.
    ''' </summary>
    ''' <returns>Collection of standard deviations of dark references</returns>
    Public Property darkRefStdDev() As List(Of Double)
        Get
            Return Me._darkRefStdDev
        End Get
        Set(ByVal value As List(Of Double))
            Me._darkRefStdDev = value
        End Set
    End Property

    ''' <summary>
    ''' This starts as a one-entry list holding 0. Clones share the list with their source, so
    ''' replacing it on one image does not replace it on the other, but editing it affects both.
    ''' </summary>
    Public Property DarkLevel() As List(Of Single)
        Get
            Return Me._DarkLevel
        End Get
        Set(ByVal value As List(Of Single))
            Me._DarkLevel = value
        End Set
    End Property

    ''' <summary>
    ''' True of the original data file had negative camera
    ''' dark values removed with the factory camera side
    ''' dark frame.
    ''' </summary>
    Public Property FactoryDarkFrameRemoved() As Boolean
        Get
            Return Me._FactoryDarkFrameRemoved
        End Get
        Set(ByVal value As Boolean)
            Me._FactoryDarkFrameRemoved = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Rs25 Exposure Start Time.
    ''' </summary>
    ''' <returns>System.DateTime representing the Rs25 exposure start time</returns>
    ''' <remarks>For Rs25 only.</remarks>
    Public Property ExposureStartTime() As DateTime
        Get
            Return Me._ExposureStartTime
        End Get
        Set(ByVal value As DateTime)
            Me._ExposureStartTime = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Rs25 Exposure End Time.
    ''' </summary>
    ''' <returns>System.DateTime representing the Rs25 exposure end time</returns>
    ''' <remarks>For Rs25 only.</remarks>
    Public Property ExposureEndTime() As DateTime
        Get
            Return Me._ExposureEndTime
        End Get
        Set(ByVal value As DateTime)
            Me._ExposureEndTime = value
        End Set
    End Property

    ''' <summary>
    ''' Accumulated DUT angle from Home Angle in Degrees.
    ''' </summary>
    ''' <value>Accumulated DUT angle from Home Angle in degrees.</value>
    ''' <returns>Accumulated DUT angle from Home Angle in degrees.</returns>
    Public Property DUTAngle() As Single
        Get
            Return Me.mDUTAngle
        End Get
        Set(ByVal value As Single)
            Me.mDUTAngle = value
        End Set
    End Property

    'Constructors     
    ''' <summary>
    ''' Default Constructor.
    ''' </summary>
    ''' <remarks> 
    ''' Create a new image with default properties.
    ''' </remarks>
    Public Sub New()
        ' Every derived constructor reaches this, either explicitly or through the implicit
        ' parameterless base call, so these defaults are in place before any derived setup
        ' runs.
        SetDefaultProperties()
    End Sub

    Private Sub SetDefaultProperties()
        'set commonly used defaults
        Me.mScaleFactorCol = 1
        Me.mScaleFactorRow = 1
        ' These are fixed defaults until a caller or a header read through GetImageInfo
        ' replaces them.
        Me.mDUTDistance = 7250
        Me.mDUTAngle = 0
        Me.mBinLevelCol = 1
        Me.mBinLevelRow = 1
        ' The list starts with a single 0 entry rather than Nothing, so index 0 is readable on
        ' a new image unless the list is replaced.
        Me.DarkLevel = New List(Of Single)
        Me.DarkLevel.Add(0.0F)
    End Sub

    ''' <summary>
    ''' Clones a new image from a specified source.
    ''' </summary>
    ''' <param name="MyClone">New RiImageBase object.</param>
    ''' <param name="MySource">Existing RiImageBase object.</param>
    Protected Sub CloneBaseMembers(ByRef MyClone As RiImageBase, ByVal MySource As RiImageBase)
        ' Only offset, scale factors, DUT distance and angle, filter descriptions and the dark
        ' level list are copied. Center, exposure, filter positions, bin levels, averaging
        ' count, statistics, tag, smear data and times keep the clone's own values.
        MyClone.mOffset = MySource.mOffset
        MyClone.mScaleFactorCol = MySource.mScaleFactorCol
        MyClone.mScaleFactorRow = MySource.mScaleFactorRow
        MyClone.mDUTDistance = MySource.mDUTDistance
        ' Reading through the property returns the same field that is read directly above.
        MyClone.mDUTAngle = MySource.DUTAngle
        MyClone.mFilterPositionDescr = MySource.mFilterPositionDescr
        MyClone.mFilterPositionNDDescr = MySource.mFilterPositionNDDescr
        ' This assigns the list reference, so the clone and its source share one DarkLevel
        ' list, and an entry added through either shows in both.
        MyClone.DarkLevel = MySource.DarkLevel
    End Sub

    Public Property FilterPositionDescr() As String
        Get
            Return mFilterPositionDescr
        End Get
        Set(ByVal value As String)
            mFilterPositionDescr = value
        End Set
    End Property

    Public Property FilterPositionNDDescr() As String
        Get
            Return mFilterPositionNDDescr
        End Get
        Set(ByVal value As String)
            mFilterPositionNDDescr = value
        End Set
    End Property

    ''' <summary>
    ''' This is a plain flag, and nothing else in these two classes sets or reads it.
    ''' </summary>
    Public Property OverExposed() As Boolean
        Get
            Return mOverExposed
        End Get
        Set(ByVal value As Boolean)
            mOverExposed = value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the Exception thrown.
    ''' </summary>
    ''' <value>Type of exception.</value>
    ''' <returns>Type of exception.</returns>
    Public Property Exception As Exception
        Get
            ' This is stored only; setting it does not throw it.
            Return _Exception
        End Get
        Set(ByVal value As Exception)
            _Exception = value
        End Set
    End Property

    ''' <summary>
    ''' Property used to indicate if the image has been flagged a 
    ''' "error image" by one of the MP GUIs.  Error images are
    ''' detailed in the latest MP docutment 
    ''' </summary>
    Public Property IsErrorImage() As Boolean
        Get
            Return Me.mIsErrorImage
        End Get
        Set(ByVal value As Boolean)
            Me.mIsErrorImage = value
        End Set
    End Property

    ''' <summary>
    ''' Get/Set the image statistics describing motion blur 
    ''' component and splitter image in horizonal and vertical direction
    ''' </summary>
    Public Property ImageStatistics() As RiImageStats
        Get
            ' Crop(Floor) reads highestSumRows and highestSumCols from this, so it must be set
            ' before that call.
            Return Me.mImageStats
        End Get
        Set(ByVal value As RiImageStats)
            Me.mImageStats = value
        End Set
    End Property


    ''' <summary>
    ''' Property to indicate camera filter position.  Only used in FD corrections.
    ''' </summary>
    ''' <value>Filter position.  Only used with Filtered DSNU images.</value>
    ''' <returns>Filter position.  Only used with Filtered DSNU images.</returns>
    ''' <remarks> 
    ''' 0 = No filter
    ''' 1 = Red Filter
    ''' </remarks>
    Public Property FilterPosition() As Short
        Get
            ' This is written to and read from the image header as FilterPos, and Clone does
            ' not copy it.
            Return mFilterPosition
        End Get
        Set(ByVal Position As Short)
            mFilterPosition = Position
        End Set
    End Property

    ''' <summary>
    ''' This goes to the header as FilterPosND and is not copied by Clone.
    ''' </summary>
    Public Property FilterPositionND() As Short
        Get
            Return mFilterPositionND
        End Get
        Set(ByVal Position As Short)
            mFilterPositionND = Position
        End Set
    End Property


    ''' <summary>
    ''' The exposure is stored as a Double but written to the header as a Single, so precision
    ''' beyond Single is lost there.
    ''' </summary>
    Public Property Exposure() As Double
        Get
            Return mExposure
        End Get
        Set(ByVal value As Double)
            mExposure = value
        End Set
    End Property

    ''' <summary>
    ''' This is written into the header Resolution pair, but GetImageInfo leaves it unchanged.
    ''' </summary>
    Public Property BinLevelCol() As Short
        Get
            Return mBinLevelCol
        End Get
        Set(ByVal value As Short)
            mBinLevelCol = value
        End Set
    End Property

    Public Property BinLevelRow() As Short
        Get
            Return mBinLevelRow
        End Get
        Set(ByVal value As Short)
            mBinLevelRow = value
        End Set
    End Property

    ''' <summary>
    ''' NormalizeImageData resets this to 1 after dividing. A value of 0 or 1 means the pixels
    ''' are taken as already normalized.
    ''' </summary>
    Public Property NbrAveraged() As Short
        Get
            Return mNbrAveraged
        End Get
        Set(ByVal value As Short)
            mNbrAveraged = value
        End Set
    End Property

    ''' <summary>
    ''' This defaults to 7250 and is written to the header as a Single.
    ''' </summary>
    Public Property DUTDistance() As Single
        Get
            Return Me.mDUTDistance
        End Get
        Set(ByVal value As Single)
            Me.mDUTDistance = value
        End Set
    End Property

    ''' <summary>
    ''' ModifyOrientation swaps this with CenterRow when transposing, while Crop and Rotate
    ''' leave it as it is.
    ''' </summary>
    Public Property CenterCol() As Integer
        Get
            Return mCenterCol
        End Get
        Set(ByVal value As Integer)
            mCenterCol = value
        End Set
    End Property

    Public Property CenterRow() As Integer
        Get
            Return mCenterRow
        End Get
        Set(ByVal value As Integer)
            mCenterRow = value
        End Set
    End Property


    ''' <summary>
    ''' The offset is stored unscaled. SetImageInfo multiplies it by the scale factors, and
    ''' GetImageInfo divides back with integer division, so odd scaled values lose their
    ''' remainder.
    ''' </summary>
    Public Property Offset() As Point
        Get
            Return mOffset
        End Get
        Set(ByVal value As Point)
            mOffset = value
        End Set
    End Property

    ''' <summary>
    ''' This defaults to 1. SetImageInfo writes CInt of it, so fractional values are rounded,
    ''' with halves going to even.
    ''' </summary>
    Public Property ScaleFactorCol() As Single
        Get
            Return mScaleFactorCol
        End Get
        Set(ByVal value As Single)
            mScaleFactorCol = value
        End Set
    End Property

    Public Property ScaleFactorRow() As Single
        Get
            Return mScaleFactorRow
        End Get
        Set(ByVal value As Single)
            mScaleFactorRow = value
        End Set
    End Property

    ''' <summary>
    ''' This is 0 until set, is not written to the header, and is not copied by Clone.
    ''' </summary>
    Public Property DatabaseID() As Integer
        Get
            Return mDatabaseID
        End Get
        Set(ByVal value As Integer)
            mDatabaseID = value
        End Set
    End Property

    ''' <summary>
    ''' This is not written to the header and is not copied by Clone.
    ''' </summary>
    Public Property UserDate() As Date
        Get
            Return mUserDate
        End Get
        Set(ByVal NewDate As Date)
            mUserDate = NewDate
        End Set
    End Property


End Class
