Option Explicit On
Option Strict On
Option Infer Off
Imports System.Drawing, System.Threading.Tasks

Partial Public MustInherit Class RiImageBase
    ''' <summary>
    ''' Holds the metadata shared by all image types. Derived classes own the pixel storage and
    ''' keep mCenterCol, mCenterRow and mOffset in step with it when cropping, rotating or
    ''' reorienting.
    ''' </summary>
    Protected mFilterPosition As Short
    Protected mFilterPositionND As Short
    Protected mCenterCol As Integer
    Protected mCenterRow As Integer
    Protected mDatabaseID As Integer
    ''' <summary>
    ''' Sum of all crop origins applied so far. The arithmetic operators in RiImageF use the
    ''' difference of two offsets to align images.
    ''' </summary>
    Protected mOffset As Point
    Protected mScaleFactorCol As Single
    Protected mScaleFactorRow As Single
    Protected mBinLevelCol As Short
    Protected mBinLevelRow As Short
    Protected mDUTDistance As Single
    Protected mDUTAngle As Single
    Protected mNbrAveraged As Short
    Protected mExposure As Double
    ''' <summary>
    ''' RiImageF clears this to 0 in SubtractValue and Threshhold.
    ''' </summary>
    Protected mMaxValue As Integer
    Protected mPixelSum As Double
    Protected mFilterPositionDescr As String
    Protected mFilterPositionNDDescr As String
    Protected mUserDate As Date
    Protected mOverExposed As Boolean
    Protected mIsErrorImage As Boolean
    ''' <summary>
    ''' This is Protected Friend, so any code in the assembly can replace the cached statistics
    ''' without going through ImageStatistics.
    ''' </summary>
    Protected Friend mImageStats As RiImageStats

    ''' <summary>
    ''' Pairs with SetImage: the Format written here is what SetImage must be given to read the
    ''' bytes back.
    ''' </summary>
    Public MustOverride Function GetCompressedImage(ByRef Format As CompressedFormat) As Byte()
    Public MustOverride Sub SetImage(ByVal CompressedBytes() As Byte, ByVal Format As CompressedFormat, ByVal NbrCols As Integer, ByVal NbrRows As Integer)
    ''' <summary>
    ''' In RiImageF this is derived from the pixel array's bounds, not stored separately.
    ''' </summary>
    Public MustOverride ReadOnly Property NbrCols() As Integer
    Public MustOverride ReadOnly Property NbrRows() As Integer
    Public MustOverride ReadOnly Property Resolution() As Size
    Public MustOverride ReadOnly Property MaxValue() As Single
    Public MustOverride ReadOnly Property PixelSum() As Double
    Public MustOverride Sub SubtractValue(ByVal ValueToSubtract As Single)
    Public MustOverride Sub Threshhold(ByVal ThresholdLevel As Single)
    Public MustOverride Sub FillArea(ByVal Area As Rectangle, ByVal RemovalMethod As RemoveHoleMethod)
    Public MustOverride Function FindCentroid(ByVal Region As Rectangle, ByVal Floor As Single) As PointF
    Public MustOverride Sub Rotate(ByVal RotationAngleDeg As Single, ByVal CenterOfRotation As Point)
    Public MustOverride Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single
    Public MustOverride Function GetBlockAverage(ByVal Area As Rectangle) As Single
    Public MustOverride Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer) As Single
    Public MustOverride Function GetBlockAverage(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer, ByVal Threshhold As Single, ByRef NbrPixelsAboveThreshhold As Integer) As Single
    Public MustOverride Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal NbrCols As Integer, ByVal NbrRows As Integer) As Single
    Public MustOverride Function GetBlockSum(ByVal Area As Rectangle) As Single
    Public MustOverride Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer) As Single
    Public MustOverride Function GetBlockSum(ByVal CenterCol As Integer, ByVal CenterRow As Integer, ByVal Radius As Integer, ByVal Threshhold As Single, ByRef NbrPixelsAboveThreshhold As Integer) As Single

    ' implemented this in Derived Classes due to performance issues.
    Public MustOverride Sub Crop(ByVal ColBeg As Integer, ByVal RowBeg As Integer, ByVal ColEnd As Integer, ByVal RowEnd As Integer)
    ''' <summary>
    ''' In RiImageF the column and row overload treats ColEnd and RowEnd as exclusive, and every
    ''' overload shifts offset and center by the crop origin.
    ''' </summary>
    Public MustOverride Sub Crop(ByVal Rect As Rectangle) ' overload (This is probably faster/more efficient)
    Public MustOverride Sub Crop(ByVal Floor As Single)

    ''' <summary>
    ''' This is a faster draw version for ImageDisplay and perhaps other classes.
    ''' </summary>
    ''' <param name="GammaLevel">The level of gamma correction. 1.0 = no correction. Enhances dim and/or bright areas of images.</param>
    ''' <param name="FalseColor">Selects whether to create a grayscale image (False) or a color spectrum with low power being blue and higher power being red.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public MustOverride Function CreateBitmap(ByVal GammaLevel As Single, ByVal FalseColor As Boolean) As Bitmap

    Public MustOverride ReadOnly Property CenterValue() As Single
    Public MustOverride Sub ComputeImageStatistics()
    ''' <summary>
    ''' When Transpose is set, RiImageF swaps the column and row scale factors along with the
    ''' center.
    ''' </summary>
    Public MustOverride Sub ModifyOrientation(ByVal Mirror As Boolean, ByVal Flip As Boolean, ByVal Transpose As Boolean)

    Public Property UImageArray As UShort(,)
    '
    ' **** Misc ****
    '
    Public Property DUTAngle() As Single
        Get
            Return Me.mDUTAngle
        End Get
        Set(ByVal Value As Single)
            mDUTAngle = Value
        End Set
    End Property
    ''' <summary>
    ''' Runs before any derived constructor body, so a derived type's pixel array is still
    ''' Nothing while SetDefaultProperties executes.
    ''' </summary>
    Public Sub New()
        SetDefaultProperties()
    End Sub

    ''' <summary>
    ''' Common defaults: unit scale factors, a DUT distance of 7250, no angle and no binning.
    ''' </summary>
    Private Sub SetDefaultProperties()
        mScaleFactorCol = 1
        mScaleFactorRow = 1
        mDUTDistance = 7250
        mDUTAngle = 0
        mBinLevelCol = 1
        mBinLevelRow = 1
    End Sub

    ''' <summary>
    ''' Copies the offset, scale factors, DUT distance and angle and the filter descriptions into a
    ''' clone; the image data and its statistics stay the clone's own.
    ''' </summary>
    Protected Sub CloneBaseMembers(ByVal MyClone As RiImageBase, ByVal MySource As RiImageBase)
        MyClone.mOffset = MySource.mOffset
        MyClone.mScaleFactorCol = MySource.mScaleFactorCol
        MyClone.mScaleFactorRow = MySource.mScaleFactorRow
        MyClone.mDUTDistance = MySource.mDUTDistance
        MyClone.mDUTAngle = MySource.mDUTAngle
        MyClone.mFilterPositionDescr = MySource.mFilterPositionDescr
        MyClone.mFilterPositionNDDescr = MySource.mFilterPositionNDDescr
    End Sub
    '
    '  *** Properties ***
    '
    Public Property FilterPositionDescr() As String
        Get
            ' Copied into the statistics when they are computed; later changes do not reach
            ' statistics already built.
            Return mFilterPositionDescr
        End Get
        Set(ByVal Value As String)
            mFilterPositionDescr = Value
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
    ''' <summary>
    ''' See description of ErrorImage.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property OverExposed() As Boolean
        Get
            Return mOverExposed
        End Get
        Set(ByVal Value As Boolean)
            mOverExposed = Value
        End Set
    End Property
    ''' <summary>
    ''' If a photocode cannot read an image from disk or there is some other operator, permanent, catastrophic error    
    ''' then ErrorImage is used to indicate this to downstream Photocodes.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsErrorImage() As Boolean
        Get
            Return mIsErrorImage
        End Get
        Set(ByVal Value As Boolean)
            mIsErrorImage = Value
        End Set
    End Property
    ''' <summary> Image statistics (Valid after loading from disk or computing Statistics ).</summary>
    Public Property ImageStatistics() As RiImageStats
        Get
            ' Computed on first read and cached. Assigning Nothing makes the next read
            ' recompute from the current pixels.
            If mImageStats Is Nothing Then ComputeImageStatistics()
            Return (mImageStats)
        End Get
        Set(ByVal Value As RiImageStats)
            mImageStats = Value
        End Set
    End Property
    Public Property FilterPosition() As Short
        Get
            Return Me.mFilterPosition
        End Get
        Set(ByVal Value As Short)
            mFilterPosition = Value
        End Set
    End Property
    Public Property FilterPositionND() As Short
        Get
            Return Me.mFilterPositionND
        End Get
        Set(ByVal Value As Short)
            mFilterPositionND = Value
        End Set
    End Property
    Public Property Exposure() As Double
        Get
            ' Copied unchanged into the statistics as ExposureMS when they are computed.
            Return Me.mExposure
        End Get
        Set(ByVal Value As Double)
            mExposure = Value
        End Set
    End Property
    ''' <summary>Camera Column Bin Level (Testmode dependant)</summary>
    Public Property BinLevelCol() As Short
        Get
            Return mBinLevelCol
        End Get
        Set(ByVal Value As Short)
            mBinLevelCol = Value
        End Set
    End Property
    ''' <summary>Camera Row Bin Level (Testmode dependant)</summary>
    Public Property BinLevelRow() As Short
        Get
            Return mBinLevelRow
        End Get
        Set(ByVal Value As Short)
            mBinLevelRow = Value
        End Set
    End Property
    ''' <summary>Number of images averaged into single display image. good for debugging signal/noise ratio</summary>
    Public Property NbrAveraged() As Short
        Get
            Return mNbrAveraged
        End Get
        Set(ByVal Value As Short)
            mNbrAveraged = Value
        End Set
    End Property
    ''' <summary>Distance to device under test</summary>
    Public Property DUTDistance() As Single
        Get
            Return mDUTDistance
        End Get
        Set(ByVal Value As Single)
            mDUTDistance = Value
        End Set
    End Property
    ''' <summary>Column center. Computed if the image is well behaved.</summary>
    Public Property CenterCol() As Integer
        Get
            ' Kept in the coordinates of the current array; crop, rotation and reorientation
            ' in RiImageF update it.
            Return Me.mCenterCol
        End Get
        Set(ByVal Value As Integer)
            mCenterCol = Value
        End Set
    End Property
    ''' <summary>Row Center. Computed if the image is well behaved.</summary>
    Public Property CenterRow() As Integer
        Get
            Return Me.mCenterRow
        End Get
        Set(ByVal Value As Integer)
            mCenterRow = Value
        End Set
    End Property

    Public Property Offset() As Point
        Get
            ' Used by the RiImageF arithmetic operators to align two images, so it must follow
            ' every crop.
            Return Me.mOffset
        End Get
        Set(ByVal Value As Point)
            mOffset = Value
        End Set
    End Property
    Public Property ScaleFactorCol() As Single
        Get
            ' Swapped with ScaleFactorRow when ModifyOrientation transposes the image.
            Return Me.mScaleFactorCol
        End Get
        Set(ByVal Value As Single)
            mScaleFactorCol = Value
        End Set
    End Property
    Public Property ScaleFactorRow() As Single
        Get
            Return Me.mScaleFactorRow
        End Get
        Set(ByVal Value As Single)
            mScaleFactorRow = Value
        End Set
    End Property
    ''' <summary>SQLCE database record identifier</summary>
    Public Property DatabaseID() As Integer
        Get
            Return Me.mDatabaseID
        End Get
        Set(ByVal Value As Integer)
            mDatabaseID = Value
        End Set
    End Property
    ''' <summary>Date/time image was created by Image Quest or some other user land program that performed related archiving operations. </summary>
    Public Property UserDate() As Date
        Get
            Return Me.mUserDate
        End Get
        Set(ByVal Value As Date)
            mUserDate = Value
        End Set
    End Property

End Class
