' Declares the abstract, serializable base for measurement images. Concrete subclasses must supply
' the pixel-level work: compressed tristimulus array transfer, color sampling over circles,
' rectangles, ellipses and polygons, min/max search, orientation changes, crop, bin, rotate and
' thumbnails. The base adds nested enumerations, a wide set of metadata properties,
' bitmap-rendering entry points, overloaded pixel/physical/relative/angle conversion signatures
' and illumination-on-a-plane factories. Protected m-prefixed fields give subclasses direct
' storage, while the underscore fields stay private to this class. Several abstract members are
' Friend, which ties every concrete subclass to this assembly.
Imports ICSharpCode.SharpZipLib
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Math

''' <summary>
''' MustInherit means instances exist only through a subclass. SerializableAttribute is not
''' inherited, so each subclass needs its own Serializable marking before binary serialization
''' accepts it. Once it is marked, every instance field declared here, private ones included, is
''' written out.
''' </summary>
<Serializable()> Public MustInherit Class MeasurementBase

#Region " Enums "
    ''' <summary>
    ''' No explicit values are given, so sRGB_D65 is 0 and is what an uninitialized variable of this
    ''' type holds. An Enum declared in a class without an access modifier is Public in VB, just
    ''' like the explicitly Public enums below.
    ''' </summary>
    Enum TransformMethod
        sRGB_D65
        sRGB_D4500
        UnityMatrix
    End Enum

    ''' <summary>
    ''' The explicit values 1 and 3 leave 0 without a name. A field of this type that was never
    ''' assigned, such as mContent on a fresh instance, therefore matches neither member in a
    ''' comparison or Select Case.
    ''' </summary>
    Public Enum MeasurementContentType
        Monochromatic = 1
        TriStimulus = 3
    End Enum

    ''' <summary>
    ''' The implicit values are TrisX = 0, TrisY = 1 and TrisZ = 2, so a member converts directly to
    ''' a zero-based index; for example CInt(TristimlusType.TrisZ) is 2.
    ''' </summary>
    Public Enum TristimlusType
        TrisX
        TrisY
        TrisZ
    End Enum

    ''' <summary>
    ''' Cartesian is 0, so it is the default for an unassigned mCoordinateSystem.
    ''' </summary>
    Enum CoordinateSystemType
        Cartesian
        Polar
    End Enum

    ''' <summary>
    ''' ZeroToMax is 0 and Custom is 3. A default-initialized variable of this type selects
    ''' ZeroToMax.
    ''' </summary>
    Enum FalseColorOptions
        ZeroToMax
        MinToMax
        StdDeviation
        Custom
    End Enum
#End Region

#Region " Public Overridable Methods "
    ''' <summary>
    ''' Format is ByRef, so the override can write the format it used into the caller's variable.
    ''' CompressionLevel is an Optional Long that becomes 100 when the caller omits it.
    ''' </summary>
    Public MustOverride Function GetCompressedTristimulusArray(ByVal TristimlusIndex As TristimlusType, ByRef Format As CompressedFormat, Optional ByVal CompressionLevel As Long = 100) As Byte()
    ''' <summary>
    ''' Unlike the singular form above, this takes no channel selector. Format is again ByRef and
    ''' CompressionLevel again defaults to 100.
    ''' </summary>
    Public MustOverride Function GetCompressedTristimulusArrays(ByRef Format As CompressedFormat, Optional ByVal CompressionLevel As Long = 100) As Byte()
    ''' <summary>
    ''' Format comes in ByVal here, as the input counterpart of the ByRef Format from the getters.
    ''' The column count precedes the row count, so the two Integer arguments are easy to swap by
    ''' mistake.
    ''' </summary>
    Public MustOverride Sub SetTristimulusArray(ByVal TristimlusIndex As TristimlusType, ByVal Format As CompressedFormat, ByVal CompressedBytes() As Byte, ByVal NbrCols As Integer, ByVal NbrRows As Integer)
    ''' <summary>
    ''' Same argument order as SetTristimulusArray but without a channel selector: format, bytes,
    ''' then columns before rows.
    ''' </summary>
    Public MustOverride Sub SetTristimulusArrayAll(ByVal Format As CompressedFormat, ByVal CompressedBytes() As Byte, ByVal NbrCols As Integer, ByVal NbrRows As Integer)
    ''' <summary>
    ''' Overload resolution picks by argument type. Two Integer arguments select this overload, and
    ''' two Single arguments select the next one. A mixed call such as GetColor(3, 2.5F) widens the
    ''' Integer to Single and so also lands on the Single overload.
    ''' </summary>
    Public MustOverride Function GetColor(ByVal Col As Integer, ByVal Row As Integer) As CIEColor
    Public MustOverride Function GetColor(ByVal Col As Single, ByVal Row As Single) As CIEColor
    ''' <summary>
    ''' Friend MustOverride members cannot be overridden outside this assembly, so any concrete
    ''' subclass has to live in the same assembly. The circle variants take a floating RectangleF,
    ''' while the rectangle variants take an integer Rectangle.
    ''' </summary>
    Friend MustOverride Function GetColorInCircle(ByVal Region As RectangleF) As CIEColor
    Friend MustOverride Function GetColorInRectangle(ByVal Region As Rectangle) As CIEColor
    ''' <summary>
    ''' These overloads add a Transformation argument to the circle and rectangle lookups. Calls
    ''' without one resolve to the two-argument forms above.
    ''' </summary>
    Friend MustOverride Function GetColorInCircle(ByVal Region As RectangleF, ByVal T As Transformation) As CIEColor
    Friend MustOverride Function GetColorInRectangle(ByVal Region As Rectangle, ByVal T As Transformation) As CIEColor
    ''' <summary>
    ''' The ellipse region is a RectangleF, and the polygon region is an array of integer Points.
    ''' </summary>
    Friend MustOverride Function GetColorInEllipse(ByVal Region As RectangleF) As CIEColor
    Friend MustOverride Function GetColorInPolygon(ByVal Region() As Point) As CIEColor
    Public MustOverride Function GetAverageColor() As CIEColor
    ''' <summary>
    ''' PixelCount is ByRef, so the override can hand a count back through the caller's variable
    ''' alongside the returned CIEColor. The caller must pass a variable rather than an expression
    ''' to see it.
    ''' </summary>
    Friend MustOverride Function GetPixelSumInCircle(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor
    Friend MustOverride Function GetPixelSumInRectangle(ByVal Region As Rectangle, ByRef PixelCount As Integer) As CIEColor
    Friend MustOverride Function GetPixelSumInEllipse(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor
    Friend MustOverride Function GetPixelSumInPolygon(ByVal Region() As Point, ByRef PixelCount As Integer) As CIEColor
    ''' <summary>
    ''' These have the same parameter shapes as the GetPixelSum set above, so calls differ only by
    ''' name.
    ''' </summary>
    Friend MustOverride Function GetABSPixelSumInCircle(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor
    Friend MustOverride Function GetABSPixelSumInRectangle(ByVal Region As Rectangle, ByRef PixelCount As Integer) As CIEColor
    Friend MustOverride Function GetABSPixelSumInEllipse(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor
    Friend MustOverride Function GetABSPixelSumInPolygon(ByVal Region() As Point, ByRef PixelCount As Integer) As CIEColor
    ''' <summary>
    ''' Absolute is Optional and defaults to False in all four thresholded shape variants, so
    ''' callers that omit it get the non-absolute path.
    ''' </summary>
    Friend MustOverride Function GetThresholdedColorInCircle(ByVal Region As RectangleF, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor
    ''' <summary>
    ''' The character variants take an AreaM2 value and have no Absolute flag, unlike the
    ''' thresholded variants on either side.
    ''' </summary>
    Friend MustOverride Function GetCharacterColorInRectangle(ByVal Region As Rectangle, ByVal Threshold As Single, ByVal AreaM2 As Single) As CIEColor
    Friend MustOverride Function GetThresholdedColorInRectangle(ByVal Region As Rectangle, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor
    Friend MustOverride Function GetThresholdedColorInEllipse(ByVal Region As RectangleF, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor
    Friend MustOverride Function GetCharacterColorInPolygon(ByVal Region() As Point, ByVal Threshold As Single, ByVal AreaM2 As Single) As CIEColor
    Friend MustOverride Function GetThresholdedColorInPolygon(ByVal Region() As Drawing.Point, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor
    ''' <summary>
    ''' Three independent Boolean flags; a caller may set any combination in one call.
    ''' </summary>
    Public MustOverride Sub ModifyOrientation(ByVal Mirror As Boolean, ByVal Flip As Boolean, ByVal Transpose As Boolean)
    Public MustOverride Function GetTristimulusArrayF(ByVal TristimlusIndex As TristimlusType) As Single(,)
    ''' <summary>
    ''' Four ByRef outputs come back together. Here the maximum value and location come before the
    ''' minimum, which is the reverse of FindMinMaxValues further down.
    ''' </summary>
    Public MustOverride Sub FindMinMax(ByVal TristimlusIndex As TristimlusType, ByVal IntegrationBlockSize As System.Drawing.Size, ByVal SearchArea As Drawing.Rectangle, ByRef MaxValue As Single, ByRef MaxLocation As Drawing.Point, ByRef MinValue As Single, ByRef MinLocation As Drawing.Point)
    ''' <summary>
    ''' Crop, Bin and Rotate are Subs with no return value, so any effect has to appear in the
    ''' instance itself, for example through NbrRows and NbrCols.
    ''' </summary>
    Public MustOverride Sub Crop(ByVal Rect As Rectangle)
    Public MustOverride Sub Bin(ByVal BinSize As Size)
    Public MustOverride Function CreateThumbNail(ByVal Size As Integer, ByVal WhiteBackground As Boolean) As Bitmap
    Public MustOverride Sub Rotate(ByVal RotationAngleDeg As Single, ByVal CenterOfRotation As Point)
    ''' <summary>
    ''' These are read-only abstract properties, so each subclass decides how rows, columns and
    ''' resolution are reported.
    ''' </summary>
    Public MustOverride ReadOnly Property NbrRows() As Integer
    Public MustOverride ReadOnly Property NbrCols() As Integer
    Public MustOverride ReadOnly Property Resolution() As Size
    ''' <summary>
    ''' This third GetColor overload takes a RegionOfInterest and is Public, whereas the
    ''' shape-specific lookups above are Friend.
    ''' </summary>
    Public MustOverride Function GetColor(ByVal Region As RegionOfInterest) As CIEColor
    Public MustOverride Function GetSEMU(ByVal mVirtualDetector As RegionOfInterest) As Single
    ''' <summary>
    ''' MinValue and MaxValue are ByRef outputs returned beside the two-dimensional array.
    ''' </summary>
    Public MustOverride Function BuildQuantityArray(ByVal Quantity As QuantityEnum, ByRef MinValue As Single, ByRef MaxValue As Single) As Single(,)
#End Region

#Region " Constructor "
    ''' <summary>
    ''' Being on a MustInherit class, this parameterless constructor runs only as the first step of
    ''' a subclass constructor.
    ''' </summary>
    Public Sub New()
    End Sub
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Overridable, so a subclass can replace it. GrayLevelArray is ByRef, which allows the
    ''' caller's array variable itself to be reassigned, not just its elements.
    ''' </summary>
    Public Overridable Function CreateBitmapTrueColor(ByVal TransformMethod As TransformMethod, ByVal RGBFactor() As Single, ByVal WhiteBackground As Boolean, ByVal GammaFactor As Single, ByVal BuildGrayLevelArray As Boolean, ByRef GrayLevelArray(,) As Byte) As Bitmap
        Return Nothing
    End Function

    ''' <summary>
    ''' Not Overridable; a subclass can only hide it with Shadows, and calls made through a
    ''' MeasurementBase reference still reach this version.
    ''' </summary>
    Public Function CreateBitmapEnhancedColor(ByVal TransformMethod As TransformMethod, ByVal RGBFactor() As Single, ByVal GammaFactor As Single, ByVal EnhanceColorLevel As Integer) As Bitmap
        Return Nothing
    End Function

    Public Function CreateBitmapMonochrome(ByVal ImageArray(,) As Int16) As Bitmap
        Return Nothing
    End Function

    ''' <summary>
    ''' The four range Singles and GrayLevelArray are ByRef, so they carry values back to the
    ''' caller. Options takes a FalseColorOptions value and Quantity takes a QuantityEnum value.
    ''' </summary>
    Public Function CreateBitmapFalseColor(ByVal WhiteBackground As Boolean, ByVal FalseColor As Boolean, ByVal LogScale As Boolean, ByVal Options As FalseColorOptions, ByRef FullMinValue As Single, ByRef FullMaxValue As Single, ByRef UserMinValue As Single, ByRef UserMaxValue As Single, ByVal Quantity As QuantityEnum, ByVal BuildGrayLevelArray As Boolean, ByRef GrayLevelArray(,) As Byte) As Bitmap
        Return Nothing
    End Function

    ''' <summary>
    ''' Friend overload distinguished by a leading UserLevelSet. Code outside the assembly sees only
    ''' the Public FalseColorOptions form above.
    ''' </summary>
    Friend Function CreateBitmapFalseColor(ByVal UserLevelSet As UserLevelSet, ByVal WhiteBackground As Boolean, ByRef FullMinValue As Single, ByRef FullMaxValue As Single, ByRef UserMinValue As Single, ByRef UserMaxValue As Single, ByVal Quantity As QuantityEnum, ByVal BuildGrayLevelArray As Boolean, ByRef GrayLevelArray(,) As Byte) As Bitmap
        Return Nothing
    End Function

    ''' <summary>
    ''' Friend band variant taking a UserLevelSet. The Public band overload further down takes
    ''' FalseColor and LogScale flags instead.
    ''' </summary>
    Friend Function CreateBitmapFalseColorBands(ByVal UserLevelSet As UserLevelSet, ByVal WhiteBackground As Boolean, ByRef FullMinValue As Single, ByRef FullMaxValue As Single, ByRef UserMinValue As Single, ByRef UserMaxValue As Single, ByVal Quantity As QuantityEnum, ByVal BuildGrayLevelArray As Boolean, ByRef GrayLevelArray(,) As Byte) As Bitmap
        Return Nothing
    End Function

    ''' <summary>
    ''' The circle test takes a floating RectangleF, while the ellipse and rectangle tests below
    ''' take an integer Rectangle. All four tests take an integer Point.
    ''' </summary>
    Friend Function IsPointInCircle(ByVal Rect As RectangleF, ByVal Point As Drawing.Point) As Boolean
        Return True
    End Function

    Friend Function IsPointinEllipse(ByVal Region As System.Drawing.Rectangle, ByVal Point As System.Drawing.Point) As Boolean
        Return True
    End Function

    Friend Function IsPointinRectangle(ByVal Region As System.Drawing.Rectangle, ByVal Point As System.Drawing.Point) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The polygon is given as an array of integer Points, matching the polygon region type used by
    ''' the abstract polygon lookups.
    ''' </summary>
    Friend Function IsPointinPolygon(ByVal Region As System.Drawing.Point(), ByVal Point As System.Drawing.Point) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Private, so subclasses cannot call it. XIntercept is a ByRef output beside the Integer
    ''' return, and the segment is given by its two end points.
    ''' </summary>
    Private Function IntersectScanLine(ByVal YLocation As Integer, ByVal Point1 As Drawing.Point, ByVal Point2 As Drawing.Point, ByRef XIntercept As Integer) As Integer
        Return 0
    End Function

    ''' <summary>
    ''' Public band overload. The Friend one above replaces FalseColor and LogScale with a
    ''' UserLevelSet.
    ''' </summary>
    Public Function CreateBitmapFalseColorBands(ByVal WhiteBackground As Boolean, ByVal FalseColor As Boolean, ByVal LogScale As Boolean, ByRef FullMinValue As Single, ByRef FullMaxValue As Single, ByRef UserMinValue As Single, ByRef UserMaxValue As Single, ByVal Quantity As QuantityEnum, ByVal BuildGrayLevelArray As Boolean, ByRef GrayLevelArray(,) As Byte) As Bitmap
        Return Nothing
    End Function

    ''' <summary>
    ''' Outputs come minimum first, the reverse of FindMinMax. Both positions and both values are
    ''' ByRef, and the search is given a RegionOfInterest plus the quantity to examine.
    ''' </summary>
    Public Sub FindMinMaxValues(ByRef MinPosition As Point, ByRef MaxPosition As Point, ByRef MinValue As Single, ByRef MaxValue As Single, ByVal VD As RegionOfInterest, ByVal QuanitySelected As QuantityEnum)
    End Sub
#End Region

#Region " Protected Methods "
    ''' <summary>
    ''' MyClone is ByRef, so the callee may replace the caller's reference outright, not only set
    ''' members on the object it points to.
    ''' </summary>
    Protected Sub CloneBaseMembers(ByRef MyClone As MeasurementBase, ByVal MySource As MeasurementBase)
    End Sub

    ''' <summary>
    ''' Protected: callable from subclasses, not from outside code.
    ''' </summary>
    Protected Sub SetMembersFromImage(ByVal Image As RiImageBase)
    End Sub
#End Region

#Region " Properties "
    '************************************************************************************
    '   CLASS PROPERTIES
    '************************************************************************************
    Default Public Property ImageStats(ByVal FilterPosition As Int16) As RiImageStats
        Get
            Return Nothing
        End Get
        Set(ByVal value As RiImageStats)
        End Set
    End Property

    Public Property DatabaseID() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' Read-only with no setter, so callers cannot assign it.
    ''' </summary>
    Public ReadOnly Property OverExposed() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Property Content() As MeasurementContentType
        Get
            Return Nothing
        End Get
        Set(ByVal value As MeasurementContentType)
        End Set
    End Property

    Public Property MeasurementDateTime() As DateTime
        Get
            Return Nothing
        End Get
        Set(ByVal value As DateTime)
        End Set
    End Property

    Public Property CCDTemperature() As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Public Property ColorCalibrationName() As String
        Get
            Return Nothing
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Property DUTAnglePhiDeg() As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Public Property DUTPositionX() As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Public Property DUTPositionY() As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Public Property DUTDistance() As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Public Property DUTAngleThetaDeg() As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Public Property ElapsedTime() As Double
        Get
            Return 0
        End Get
        Set(ByVal value As Double)
        End Set
    End Property

    Public Property Notes() As String
        Get
            Return Nothing
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    ''' <summary>
    ''' Short and Int16 are the same type in VB, so this property matches the mBinLevelRow field's
    ''' type exactly.
    ''' </summary>
    Public Property BinLevelRow() As Short
        Get
            Return 0
        End Get
        Set(ByVal value As Short)
        End Set
    End Property

    Public Property BinLevelCol() As Short
        Get
            Return 0
        End Get
        Set(ByVal value As Short)
        End Set
    End Property

    Public Property ScaleFactorRow() As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Public Property ScaleFactorCol() As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    ''' <summary>
    ''' CenterRow is an Integer and CenterRowF is a separate Single property. The backing mCenterRow
    ''' field declared below is a Single.
    ''' </summary>
    Public Property CenterRow() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    Public Property CenterCol() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    Public Property CenterRowF() As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Public Property CenterColF() As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Public Property CoordinateSystem() As CoordinateSystemType
        Get
            Return Nothing
        End Get
        Set(ByVal value As CoordinateSystemType)
        End Set
    End Property

    Public Property GoniType() As GoniometerType
        Get
            Return Nothing
        End Get
        Set(ByVal value As GoniometerType)
        End Set
    End Property

    Public Property Description() As String
        Get
            Return Nothing
        End Get
        Set(ByVal value As String)
        End Set
    End Property

    Public Property DistanceUnit() As DistanceUnitType
        Get
            Return Nothing
        End Get
        Set(ByVal value As DistanceUnitType)
        End Set
    End Property

    ''' <summary>
    ''' Int16 here is the same type as Short, which is how mNbrAveraged is declared.
    ''' </summary>
    Public Property NbrAveraged() As Int16
        Get
            Return 0
        End Get
        Set(ByVal value As Int16)
        End Set
    End Property

    Public Property PhotometricTerm() As PhotometricTermType
        Get
            Return Nothing
        End Get
        Set(ByVal value As PhotometricTermType)
        End Set
    End Property

    Public Property PhotometricUnit() As PhotometricUnitType
        Get
            Return Nothing
        End Get
        Set(ByVal value As PhotometricUnitType)
        End Set
    End Property

    Public Property SpectralResponse() As SpectralResponseType
        Get
            Return Nothing
        End Get
        Set(ByVal value As SpectralResponseType)
        End Set
    End Property

    Public Property UGR() As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Public Property MoireRemoved() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' CIEReference and LABReference share the CIEColor type, so both are assigned the same kind of
    ''' object.
    ''' </summary>
    Public Property CIEReference() As CIEColor
        Get
            Return Nothing
        End Get
        Set(ByVal value As CIEColor)
        End Set
    End Property

    Public Property LABReference() As CIEColor
        Get
            Return Nothing
        End Get
        Set(ByVal value As CIEColor)
        End Set
    End Property

    Public Property pixelincircleabovethreshold() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property
#End Region

#Region "indexs"
    ''' <summary>
    ''' Guid is a value type, so an unassigned _guid holds Guid.Empty rather than Nothing.
    ''' </summary>
    Private _guid As System.Guid

    Public Property guid As System.Guid
        Get
            Return Nothing
        End Get
        Set(ByVal value As System.Guid)
        End Set
    End Property

    Public Property TopIgnoreFactor() As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Public Property MaxIgnore() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    Public Property MinIgnore() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' Protected fields are directly readable and writable by subclasses without going through the
    ''' properties.
    ''' </summary>
    Protected mDatabaseID As Integer

    Protected mDescription As String
    Protected mDistanceUnit As DistanceUnitType
    Protected mSpectralResponse As SpectralResponseType

    Protected mPhotometricTerm As PhotometricTermType
    Protected mPhotometricUnit As PhotometricUnitType

    Protected mCoordinateSystem As CoordinateSystemType

    Protected mGoniType As GoniometerType

    ''' <summary>
    ''' The center fields are Singles even though CenterRow and CenterCol are exposed as Integers.
    ''' </summary>
    Protected mCenterCol As Single
    Protected mCenterRow As Single
    Protected mScaleFactorCol As Single
    Protected mScaleFactorRow As Single
    Protected mBinLevelCol As Short
    Protected mBinLevelRow As Short
    Protected mDUTDistance As Single
    Protected mMeasurementDateTime As DateTime
    Protected mContent As MeasurementContentType
    Protected mNbrAveraged As Short
    Protected mCCDTemperature As Single
    Protected mColorCalibrationName As String
    Protected mDUTAnglePhiDeg As Single
    Protected mDUTPositionX As Single
    Protected mDUTPositionY As Single

    Protected mNotes As String
    Protected mElapsedTime As Double
    Protected mMoireRemoved As Boolean
    Protected mDUTAngleThetaDeg As Single

    ''' <summary>
    ''' Declared without bounds, so mImageStats is Nothing until some code allocates it. Indexing it
    ''' before then throws a NullReferenceException.
    ''' </summary>
    Protected mImageStats() As RiImageStats
    ''' <summary>
    ''' Underscore fields are Private, so subclasses cannot reach them, unlike the m-prefixed
    ''' Protected fields.
    ''' </summary>
    Private _TopIgnoreFactor As Single
    Private _MaxIgnore As Integer
    Private _MinIgnore As Integer
    Private _UGR As Single

    ''' <summary>
    ''' Because the class is serialized, any non-null object held here must itself be of a
    ''' serializable type, or serialization throws.
    ''' </summary>
    Private _CIEReference As CIEColor
    Private _LABReference As CIEColor

    Private _pixelincircleabovethreshold As Integer
#End Region

#Region " Public Property Accessors "
    ''' <summary>
    ''' Overridable, so a subclass may supply its own setup; an override can call MyBase.Initialize
    ''' to keep this version.
    ''' </summary>
    Public Overridable Sub Initialize()
    End Sub
#End Region

#Region " Public Unit conversion method for every pixel "
    ''' <summary>
    ''' A Function that reaches End Function without a Return gives back the default of its return
    ''' type, here 0.
    ''' </summary>
    Public Function PhysicalWidth() As Single
    End Function

    Public Function PhysicalHeight() As Single
    End Function

    Public Function PhysicalLeft() As Single
    End Function

    Public Function PhysicalRight() As Single
    End Function

    Public Function PhysicalTop() As Single
    End Function

    Public Function PhysicalBottom() As Single
    End Function

    Public Function FOV() As SizeF
    End Function

    ''' <summary>
    ''' PhysicalToPixel is overloaded by parameter type: a PointF yields a Point and a SizeF yields
    ''' a Size, so the argument's type decides which conversion runs.
    ''' </summary>
    Public Function PhysicalToPixel(ByVal PhysicalLocation As PointF) As Point
    End Function

    Public Function PhysicalUpperLeftToPixel(ByVal PhysicalUpperLeftLocation As PointF) As Point
    End Function

    Public Function PhysicalToPixel(ByVal PhysicalSize As SizeF) As Size
    End Function

    ''' <summary>
    ''' The F-suffixed variants return PointF or SizeF, so fractional pixel positions survive,
    ''' whereas the unsuffixed ones return integer Point or Size.
    ''' </summary>
    Public Function PhysicalToPixelF(ByVal PhysicalLocation As PointF) As PointF
    End Function

    Public Function PhysicalUpperLeftToPixelF(ByVal PhysicalUpperLeftLocation As PointF) As PointF
    End Function

    Public Function PhysicalToPixelF(ByVal PhysicalSize As SizeF) As SizeF
    End Function

    Public Function PhysicalToPhysicalUpperLeft(ByVal PhysicalLoc As PointF) As PointF
    End Function

    Public Function PhysicalUpperLeftToPhysical(ByVal PhysicalUpperLeftLoc As PointF) As PointF
    End Function

    ''' <summary>
    ''' The integer-input and floating-input forms have different names, PixelToPhysical versus
    ''' PixelFToPhysical, rather than being overloads of one name. A PointF argument therefore has
    ''' to go to the F-named function.
    ''' </summary>
    Public Function PixelToPhysical(ByVal PixelLoc As Point) As PointF
    End Function

    Public Function PixelToPhysicalUpperLeft(ByVal PixelLoc As Point) As PointF
    End Function

    Public Function PixelFToPhysical(ByVal PixelLoc As PointF) As PointF
    End Function

    Public Function PixelFToPhysicalUpperLeft(ByVal PixelLoc As PointF) As PointF
    End Function

    Public Function PixelFToPhysical(ByVal PixelSize As SizeF) As SizeF
    End Function

    ''' <summary>
    ''' PixelToPhysical also accepts a Size and returns a SizeF, separate from the Point overload
    ''' above.
    ''' </summary>
    Public Function PixelToPhysical(ByVal PixelSize As Size) As SizeF
    End Function

    ''' <summary>
    ''' The relative conversions follow the same pattern: Point input to PixelToRelative, PointF or
    ''' SizeF input to PixelFToRelative.
    ''' </summary>
    Public Function PixelToRelative(ByVal PixelLoc As Point) As PointF
    End Function

    Public Function PixelFToRelative(ByVal PixelLoc As PointF) As PointF
    End Function

    Public Function PixelFToRelative(ByVal PixelSize As SizeF) As SizeF
    End Function

    ''' <summary>
    ''' RelativeToPixel returns an integer Point, while the F overloads return PointF or SizeF.
    ''' </summary>
    Public Function RelativeToPixel(ByVal RelativeLoc As PointF) As Point
    End Function

    Public Function RelativeToPixelF(ByVal RelativeLoc As PointF) As PointF
    End Function

    Public Function RelativeToPixelF(ByVal SizeF As SizeF) As SizeF
    End Function

    ''' <summary>
    ''' PhysicalToRelative is overloaded on PointF and SizeF. The upper-left location variant has
    ''' its own name.
    ''' </summary>
    Public Function PhysicalToRelative(ByVal PhysicalLocation As PointF) As PointF
    End Function

    Public Function PhysicalUpperLeftToRelative(ByVal PhysicalUpperLeftLocation As PointF) As PointF
    End Function

    Public Function PhysicalToRelative(ByVal PhysicalSize As SizeF) As SizeF
    End Function

    Public Function RelativeToPhysical(ByVal RelativeLoc As PointF) As PointF
    End Function

    Public Function RelativeToPhysicalUpperLeft(ByVal RelativeLoc As PointF) As PointF
    End Function

    Public Function RelativeToPhysical(ByVal RelativeSize As SizeF) As SizeF
    End Function

    ''' <summary>
    ''' PixelToAngle takes an integer Point, but AngletoPixel returns a PointF, so a round trip does
    ''' not come back to an integer type.
    ''' </summary>
    Public Function PixelToAngle(ByVal PixelLoc As Point) As PointF
    End Function

    Public Function AngletoPixel(ByVal AngleLoc As PointF) As PointF
    End Function
#End Region

#Region "create new measurement from intensity"
    ''' <summary>
    ''' The three factories share the distance, plane size and resolution arguments. The second adds
    ''' an IllumOnAPlaneLUT, and the mirrored form additionally takes an array of Points.
    ''' </summary>
    Public Function CreateIllumOnPlaneFromIntensity(ByVal DistanceFromSourceToPlane As Single, ByVal PlaneWidth As Single, ByVal PlaneHeight As Single, ByVal ResolutionX As Integer, ByVal ResolutionY As Integer, ByVal PhotometricUnit As PhotometricUnitType) As Measurement
        Return Nothing
    End Function

    Public Function CreateIllumOnPlaneFromIntensity(ByVal DistanceFromSourceToPlane As Single, ByVal PlaneWidth As Single, ByVal PlaneHeight As Single, ByVal ResolutionX As Integer, ByVal ResolutionY As Integer, ByVal PhotometricUnit As PhotometricUnitType, ByVal LUTobj As IllumOnAPlaneLUT) As Measurement
        Return Nothing
    End Function

    Public Function CreateIllumOnPlaneFromIntensityMirrored(ByVal DistanceFromSourceToPlane As Single, ByVal PlaneWidth As Single, ByVal PlaneHeight As Single, ByVal ResolutionX As Integer, ByVal ResolutionY As Integer, ByVal PhotometricUnit As PhotometricUnitType, ByVal LUTobj As IllumOnAPlaneLUT, ByVal Pixels() As System.Drawing.Point) As Measurement
        Return Nothing
    End Function

    ''' <summary>
    ''' Shared, so it is called on the class without an instance. POIs is passed ByRef, which lets
    ''' the callee replace the caller's list reference.
    ''' </summary>
    Public Shared Function getIllumOnPlanePOIPixelData(ByVal DistanceFromSourceToPlane As Single, ByVal PlaneWidth As Single, ByVal PlaneHeight As Single, ByVal ResolutionX As Integer, ByVal ResolutionY As Integer, ByRef POIs As System.Collections.Generic.List(Of POI)) As List(Of Drawing.Point)
        Return Nothing
    End Function
#End Region

#Region " Public Utility Functions for Units "
    ''' <summary>
    ''' Abbreviate selects between two forms of the name. The unit and distance versions also take
    ''' an IncludeParenthesis flag.
    ''' </summary>
    Public Function PhotometricTermName(ByVal Abbreviate As Boolean) As String
    End Function

    Public Function PhotometricUnitName(ByVal Abbreviate As Boolean, ByVal IncludeParenthesis As Boolean) As String
    End Function

    Public Function DistanceUnitName(ByVal Abbreviate As Boolean, ByVal IncludeParenthesis As Boolean) As String
    End Function

    ''' <summary>
    ''' Declared with a Single return type and no parameters, so any factor it yields depends only
    ''' on the instance's state.
    ''' </summary>
    Public Function PhotometricConversionFactor() As Single
    End Function
#End Region

#Region "indexs"
    ''' <summary>
    ''' Protected, for subclass use only. The region label "indexs" also heads the field block
    ''' above.
    ''' </summary>
    Protected Sub ResetImageStats()
    End Sub
#End Region

End Class
