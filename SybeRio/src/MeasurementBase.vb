' Holds the metadata every measurement shares and declares the abstract pixel and region accessors
' that derived classes implement. The concrete methods here are built on those accessors. The
' metadata covers the pixel centre, physical size per pixel, distance and photometric units,
' goniometer pose and per-filter image statistics. The bitmap builders read the X, Y and Z planes
' through GetTristimulusArrayF, or one quantity plane through BuildQuantityArray. They fill a
' managed byte buffer row by row, mostly in Parallel.For, copy it into a locked Bitmap in one
' Marshal.Copy, and then unlock it. The IsPointIn tests, the coordinate translations and the
' illuminance-on-a-plane builders all read mCenterCol, mCenterRow, the two scale factors and
' mDistanceUnit, so changing any of these moves every result. Set PhotometricTerm before
' DistanceUnit, because only the DistanceUnit setter applies the sign rule that depends on the
' term.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports SybeRio.ImageProcess
Imports System.Runtime.InteropServices
Imports System.Threading.Tasks
Imports System.Threading

''' <summary>
'''   Base class for measurement classes.
''' </summary>
''' <remarks>
''' </remarks>
Public MustInherit Class MeasurementBase
    ''' <summary>
    ''' Backing field for DatabaseID; Initialize sets it to 0 and CloneBaseMembers copies it.
    ''' </summary>
    Protected mDatabaseID As Integer
    Protected mDescription As String
    ''' <summary>
    ''' Read by every physical translation through UOM.GetDistanceConversionFactor. The DistanceUnit
    ''' setter may store it negated, depending on mPhotometricTerm, but Initialize assigns it
    ''' directly without that rule.
    ''' </summary>
    Protected mDistanceUnit As DistanceUnitType
    Protected mSpectralResponse As SpectralResponseType
    Protected mPhotometricTerm As PhotometricTermType
    Protected mPhotometricUnit As PhotometricUnitType
    Protected mCoordinateSystem As CoordinateSystemType
    Protected mGoniType As GoniometerType
    ''' <summary>
    ''' Centre of the image in pixel units, kept as Single so a fractional centre survives. It is
    ''' the origin of all physical coordinates, and in polar mode it also sets the radius of the
    ''' black disc drawn on a white background.
    ''' </summary>
    Protected mCenterCol As Single
    Protected mCenterRow As Single
    ''' <summary>
    ''' Physical size of one column step in the base distance unit, before the unit conversion
    ''' factor is applied. Initialize sets 0.001, so 1000 columns span 1.0 base units.
    ''' </summary>
    Protected mScaleFactorCol As Single
    Protected mScaleFactorRow As Single
    ''' <summary>
    ''' Copied by CloneBaseMembers and SetMembersFromImage. Nothing else in this class reads it.
    ''' </summary>
    Protected mBinLevelCol As Short
    Protected mBinLevelRow As Short
    Protected mDUTDistance As Single
    ''' <summary>
    ''' Initialize sets the OLE Automation zero date; the illuminance builders stamp their results
    ''' with Now.
    ''' </summary>
    Protected mMeasurementDateTime As Date
    ''' <summary>
    ''' Selects between the single-plane path and the three-plane path in GetColor(Y),
    ''' CreateBitmapTrueColor and the illuminance builders.
    ''' </summary>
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
    ''' Seven slots, indexed 0 to 6 by filter position. OverExposed scans all seven, but
    ''' CloneBaseMembers copies only slots 1 to 6.
    ''' </summary>
    Protected mImageStats(6) As RiImageStats

    ''' <summary>
    ''' Chooses how CreateBitmapFalseColor picks the display range. Only ZeroToMax, MinToMax,
    ''' StdDeviation and Custom have a Case there; None leaves both user limits at their zero
    ''' defaults before the range guard runs.
    ''' </summary>
    Public Enum FalseColorOptions
        ZeroToMax = 0
        MinToMax = 1
        StdDeviation = 2
        Custom = 3
        ' No range chosen yet; the iso plot shows it as ZeroToMax.
        None = 4
        ' Names other code uses: StdDev for StdDeviation, and SymmetricOG100 for the range of the
        ' monochromatic bitmap, 0 to the maximum.
        StdDev = StdDeviation
        ''' <summary>
        ''' Aliases share the underlying value, so a Select Case on ZeroToMax also matches
        ''' SymmetricOG100, and StdDeviation also matches StdDev.
        ''' </summary>
        SymmetricOG100 = ZeroToMax
    End Enum

    ''' <summary>
    ''' Initialize sets Monochromatic. Any value other than TriStimulus makes GetColor(Y) return X =
    ''' Z = 0.
    ''' </summary>
    Public Enum MeasurementContentType
        Monochromatic = 1
        TriStimulus = 3
    End Enum

    ''' <summary>
    ''' Passed to sRGBMatrix to pick the XYZ-to-RGB matrix. In the bitmap builders, only sRGB_D65
    ''' and its alias sRGB_D6500 also get the sRGB transfer curve; the other values are scaled
    ''' linearly.
    ''' </summary>
    Public Enum TransformMethod
        sRGB_D65 = 0
        sRGB_D4500 = 1
        UnityMatrix = 2
        sRGB_D6500 = sRGB_D65
        sRGB_None = UnityMatrix
    End Enum

    ''' <summary>
    ''' Values 0 to 2 select the X, Y or Z plane; the short aliases share those values.
    ''' </summary>
    Public Enum TristimlusType
        TrisX = 0
        TrisY = 1
        TrisZ = 2
        X = TrisX
        Y = TrisY
        Z = TrisZ
    End Enum

    ''' <summary>
    ''' Polar changes two things: bitmap backgrounds draw a black disc of radius mCenterCol around
    ''' the centre, and the false-colour builders clamp FullMinValue to at least 0.
    ''' </summary>
    Public Enum CoordinateSystemType
        Cartesian = 0
        Polar = 1
    End Enum

    ''' <summary>
    ''' Fraction of pixels used for NbrToIgnore in the colour bitmaps. At the default, 1,000,000
    ''' pixels give 10.
    ''' </summary>
    Public Property TopIgnoreFactor As Single = 0.00001F

    ''' <summary>
    ''' Upper and lower bounds for NbrToIgnore. CreateBitmapTrueColor applies both;
    ''' CreateBitmapEnhancedColor applies only MaxIgnore.
    ''' </summary>
    Public Property MaxIgnore As Integer = 20
    Public Property MinIgnore As Integer = 5


#Region "Properties"
    Public Property UGR As Single

    ''' <summary>
    '''   Gets or sets the ImageFilter database id.
    ''' </summary>
    Public Property DatabaseID() As Integer
        Get
            Return Me.mDatabaseID
        End Get

        Set(ByVal Value As Integer)
            Me.mDatabaseID = Value
        End Set
    End Property

    ''' <summary>
    ''' True when any filled stats slot reports over-exposure. With all seven slots Nothing, it
    ''' returns False.
    ''' </summary>
    Public ReadOnly Property OverExposed As Boolean
        Get
            Dim FilterPosition As Short
            Dim Overexposed1 As Boolean
            For FilterPosition = 0 To 6
                ' Slots that were never assigned are Nothing and are skipped rather than
                ' dereferenced.
                If mImageStats(FilterPosition) Is Nothing Then Continue For
                If mImageStats(FilterPosition).OverExposed Then
                    Overexposed1 = True
                    Exit For
                End If
            Next
            Return Overexposed1
        End Get
    End Property

    ''' <summary>
    '''   Gets or sets the measurement content type
    ''' </summary>
    Public Property Content() As MeasurementContentType
        Get
            Return Me.mContent
        End Get
        Set(ByVal Value As MeasurementContentType)
            Me.mContent = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets meaurement date and time
    ''' </summary>
    Public Property MeasurementDateTime() As Date
        Get
            Return Me.mMeasurementDateTime
        End Get
        Set(ByVal Value As Date)
            Me.mMeasurementDateTime = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets ccd temperature
    ''' </summary>
    Public Property CCDTemperature() As Single
        Get
            Return Me.mCCDTemperature
        End Get
        Set(ByVal Value As Single)
            Me.mCCDTemperature = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets Color calibartion name
    ''' </summary>
    Public Property ColorCalibrationName() As String
        Get
            Return Me.mColorCalibrationName
        End Get
        Set(ByVal Value As String)
            Me.mColorCalibrationName = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets Goniometer phi angle 
    ''' </summary>
    Public Property DUTAnglePhiDeg() As Single
        Get
            Return Me.mDUTAnglePhiDeg
        End Get
        Set(ByVal Value As Single)
            Me.mDUTAnglePhiDeg = Value
        End Set
    End Property
    ''' <summary>
    '''   Gets or sets GoniometerPositionX
    ''' </summary>
    Public Property DUTPositionX() As Single
        Get
            Return Me.mDUTPositionX
        End Get
        Set(ByVal Value As Single)
            Me.mDUTPositionX = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets GoniometerPositionY
    ''' </summary>
    Public Property DUTPositionY() As Single
        Get
            Return Me.mDUTPositionY
        End Get
        Set(ByVal Value As Single)
            Me.mDUTPositionY = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets Goniometer distance in meters
    ''' </summary>
    Public Property DUTDistance() As Single
        Get
            Return Me.mDUTDistance
        End Get
        Set(ByVal Value As Single)
            Me.mDUTDistance = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets Goniometer Theta angle 
    ''' </summary>
    Public Property DUTAngleThetaDeg() As Single
        Get
            Return Me.mDUTAngleThetaDeg
        End Get
        Set(ByVal Value As Single)
            Me.mDUTAngleThetaDeg = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets Image Manager elapsed time
    ''' </summary>
    Public Property ElapsedTime() As Double
        Get
            Return Me.mElapsedTime
        End Get
        Set(ByVal Value As Double)
            Me.mElapsedTime = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets user notes
    ''' </summary>
    Public Property Notes() As String
        Get
            Return Me.mNotes
        End Get
        Set(ByVal Value As String)
            Me.mNotes = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets the number of rows
    ''' </summary>
    Public Property BinLevelRow() As Short
        Get
            Return Me.mBinLevelRow
        End Get
        Set(ByVal Value As Short)
            Me.mBinLevelRow = Value
        End Set
    End Property


    ''' <summary>
    '''   Gets or sets the number of colunmns
    ''' </summary>
    Public Property BinLevelCol() As Short
        Get
            Return Me.mBinLevelCol
        End Get
        Set(ByVal Value As Short)
            Me.mBinLevelCol = Value
        End Set
    End Property


    ''' <summary>
    '''   Gets or sets the vertical distancel between rows of pixels in physical units
    ''' </summary>
    ''' <remarks>Multiply by LevelType to compute this</remarks>
    Public Property ScaleFactorRow() As Single
        Get
            Return Me.mScaleFactorRow
        End Get
        Set(ByVal Value As Single)
            Me.mScaleFactorRow = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets the horizontal distancel between columns of pixels in physical units
    ''' </summary>
    ''' <remarks>Multiply by LevelType to compute this</remarks>
    Public Property ScaleFactorCol() As Single
        Get
            Return Me.mScaleFactorCol
        End Get
        Set(ByVal Value As Single)
            Me.mScaleFactorCol = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets first row value, beginning(top) is zero
    ''' </summary>
    Public Property CenterRow() As Integer
        Get
            ' CInt rounds half to even, so a stored centre of 10.5 reads as 10 and 11.5 reads as
            ' 12. The setter stores a whole number, which CenterRowF then returns exactly.
            Return CInt(Me.mCenterRow)
        End Get
        Set(ByVal Value As Integer)
            Me.mCenterRow = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets first column value, beginning(left) is zero
    ''' </summary>
    Public Property CenterCol() As Integer
        Get
            Return CInt(Me.mCenterCol)
        End Get
        Set(ByVal Value As Integer)
            Me.mCenterCol = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets first row value, beginning(top) is zero
    ''' </summary>
    Public Property CenterRowF() As Single
        Get
            ' Shares mCenterRow with CenterRow but returns it without rounding. Translations and
            ' polar backgrounds use this exact value.
            Return Me.mCenterRow
        End Get
        Set(ByVal Value As Single)
            Me.mCenterRow = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets first column value, beginning(left) is zero
    ''' </summary>
    Public Property CenterColF() As Single
        Get
            Return Me.mCenterCol
        End Get
        Set(ByVal Value As Single)
            Me.mCenterCol = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets coordinate system, Cartesian or polar
    ''' </summary>
    Public Property CoordinateSystem() As CoordinateSystemType
        Get
            Return Me.mCoordinateSystem
        End Get
        Set(ByVal Value As CoordinateSystemType)
            Me.mCoordinateSystem = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets goniometer type, TypeA, TypeB, TypeC, GonioTypeC
    ''' </summary>
    Public Property GoniType() As GoniometerType
        Get
            Return Me.mGoniType
        End Get
        Set(ByVal Value As GoniometerType)
            Me.mGoniType = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets DistanceUnitType 
    ''' </summary>
    Public Property DistanceUnit() As DistanceUnitType
        Get
            Return mDistanceUnit
        End Get
        Set(ByVal value As DistanceUnitType)
            ' The raw value is stored first, and the term check below may then replace it. A later
            ' change of PhotometricTerm does not revisit this field.
            mDistanceUnit = value
            ' For these five terms, the stored unit is forced negative whatever sign the caller
            ' passed. An enum value of 3 is stored as -3, and -3 stays -3 because Abs is taken
            ' before negating.
            Select Case mPhotometricTerm
                Case PhotometricTermType.Illuminance, PhotometricTermType.Luminance, PhotometricTermType.SignalLevel, PhotometricTermType.Transmittance, PhotometricTermType.SPD
                    mDistanceUnit = CType(-1 * (Math.Abs((CType(mDistanceUnit, Integer)))), DistanceUnitType)
            End Select
        End Set
    End Property

    '''   Gets or sets averaged count
    Public Property NbrAveraged() As Short
        Get
            Return mNbrAveraged
        End Get
        Set(ByVal Value As Short)
            mNbrAveraged = Value
        End Set
    End Property

    Public Property PhotometricTerm() As PhotometricTermType
        Get
            Return Me.mPhotometricTerm
        End Get
        Set(ByVal Value As PhotometricTermType)
            Me.mPhotometricTerm = Value
        End Set
    End Property

    ''' <summary>
    '''   Gets or sets the units of measurement
    ''' </summary>
    Public Property PhotometricUnit() As PhotometricUnitType
        Get
            Return Me.mPhotometricUnit
        End Get
        Set(ByVal Value As PhotometricUnitType)
            Me.mPhotometricUnit = Value
        End Set
    End Property

    Public Property SpectralResponse() As SpectralResponseType
        Get
            Return Me.mSpectralResponse
        End Get
        Set(ByVal Value As SpectralResponseType)
            Me.mSpectralResponse = Value
        End Set
    End Property

    Public Property MoireRemoved() As Boolean
        Get
            Return mMoireRemoved
        End Get
        Set(ByVal os As Boolean)
            mMoireRemoved = os
        End Set
    End Property
#End Region


#Region "ImageBase Methods"
    ''' <summary>
    ''' Format is passed ByRef, so an implementation can write a format back; callers should read it
    ''' after the call.
    ''' </summary>
    Public MustOverride Function GetCompressedTristimulusArray(ByVal TristimlusIndex As TristimlusType,
                                                               ByRef Format As CompressedFormat,
                                                               Optional ByVal CompressionLevel As Long = 100) As Byte()

    Public MustOverride Function GetCompressedTristimulusArrays(ByRef Format As CompressedFormat,
                                                                Optional ByVal CompressionLevel As Long = 100) As Byte()

    ''' <summary>
    ''' Receives one compressed plane in the given format and with the given size, the reverse of
    ''' GetCompressedTristimulusArray.
    ''' </summary>
    Public MustOverride Sub SetTristimulusArray(ByVal TristimlusIndex As TristimlusType,
                                                ByVal Format As CompressedFormat,
                                                ByVal CompressedBytes() As Byte,
                                                ByVal NbrCols As Integer, ByVal NbrRows As Integer)


    ''' <summary>
    ''' Counterpart of GetCompressedTristimulusArrays: one buffer carrying all planes.
    ''' </summary>
    Public MustOverride Sub SetTristimulusArrayAll(ByVal Format As CompressedFormat, ByVal CompressedBytes() As Byte,
                                                   ByVal NbrCols As Integer, ByVal NbrRows As Integer)

#End Region

#Region "ImageF Methods"
    ''' <summary>
    '''   Get color from a measurement using column,row coordinates
    ''' </summary>
    Public MustOverride Function GetColor(ByVal Col As Integer, ByVal Row As Integer) As CIEColor

    ''' <summary>
    '''   Get color from a measurement using column,row coordinates
    ''' </summary>
    Public MustOverride Function GetColor(ByVal Col As Single, ByVal Row As Single) As CIEColor

    ''' <summary>
    '''   The colour of tristimulus value Y with the chromaticity this measurement has at its
    '''   centre (the sums of X, Y and Z over the 5 x 5 pixels there): X = Y * Xc / Yc and
    '''   Z = Y * Zc / Yc. Example: a centre of (95, 100, 108) and Y = 50 give (47.5, 50, 54).
    '''   Like the pixel overloads, monochromatic content, or a black centre, gives X = Z = 0.
    ''' </summary>
    Public Function GetColor(ByVal Y As Single) As CIEColor
        ' Sums are kept in Double so that 25 Single values add without losing precision before the
        ' ratios are taken.
        Dim SumX, SumY, SumZ As Double
        ' The 5 x 5 window around the rounded centre is clipped to the image. A centre at (0, 0)
        ' reads only the 3 x 3 pixels from (0, 0) to (2, 2).
        For Row As Integer = Math.Max(0, CenterRow - 2) To Math.Min(NbrRows - 1, CenterRow + 2)
            For Col As Integer = Math.Max(0, CenterCol - 2) To Math.Min(NbrCols - 1, CenterCol + 2)
                Dim c As CIEColor = GetColor(Col, Row)
                SumX += c.X
                SumY += c.Y
                SumZ += c.Z
            Next
        Next
        ' SumY <= 0 also covers a window with no pixels, which happens when the centre lies more
        ' than two pixels outside the image; X and Z are then 0.
        If Content <> MeasurementContentType.TriStimulus OrElse SumY <= 0 Then Return New CIEColor(0.0F, Y, 0.0F)
        ' The window size cancels in the ratios, so a clipped window gives the same chromaticity
        ' weighting as a full one.
        Return New CIEColor(CSng(Y * SumX / SumY), Y, CSng(Y * SumZ / SumY))
    End Function

    ''' <summary>
    '''   Returns a CIEColor of the average integrated within the provided unit circle.
    ''' </summary>
    ''' <param name="Region">unit circle of the CIEColor to be averaged</param>
    ''' <returns>CIEColor</returns>
    ''' <remarks></remarks>
    Friend MustOverride Function GetColorInCircle(ByVal Region As RectangleF) As CIEColor

    ''' <summary>
    '''   Returns a CIEColor of the average integrated within the provided unit rectangle.
    ''' </summary>
    ''' <param name="Region">unit rectangle of the CIEColor to be averaged</param>
    ''' <returns>CIEColor</returns>
    ''' <remarks></remarks>
    Friend MustOverride Function GetColorInRectangle(ByVal Region As Rectangle) As CIEColor

    ''' <summary>
    ''' Same regions as the overloads above, with a Transformation passed through to the
    ''' implementation.
    ''' </summary>
    Friend MustOverride Function GetColorInCircle(ByVal Region As RectangleF, T As Transformation) As CIEColor

    Friend MustOverride Function GetColorInRectangle(ByVal Region As Rectangle, T As Transformation) As CIEColor

    ''' <summary>
    '''   Returns a CIEColor of the average integrated within the provided unit ellipse.
    ''' </summary>
    ''' <param name="Region">unit ellipse of the CIEColor to be averaged</param>
    ''' <returns>CIEColor</returns>
    ''' <remarks></remarks>
    Friend MustOverride Function GetColorInEllipse(ByVal Region As RectangleF) As CIEColor

    ''' <summary>
    '''   Returns a CIEColor of the average integrated within the provided unit polygon.
    ''' </summary>
    ''' <param name="Region">unit polygon of the CIEColor to be averaged</param>
    ''' <returns>CIEColor</returns>
    ''' <remarks></remarks>
    Friend MustOverride Function GetColorInPolygon(ByVal Region() As Point) As CIEColor

    ''' <summary>
    '''   Returns the average CIEColor for the entire Measurement.
    ''' </summary>
    ''' <returns>CIEColor of the average illuminance value for the entire Measurement</returns>
    ''' <remarks></remarks>
    Public MustOverride Function GetAverageColor() As CIEColor

    ''' <summary>
    '''   Returns the summary CIEColor of the area integrated within the provided unit circle, 
    '''   also returning the number of pixels summed
    ''' </summary>
    ''' <param name="Region">unit circle of the CIEColor to be summarized</param>
    ''' <param name="PixelCount">number of pixels summed</param>
    ''' <returns>CIEColor</returns>
    ''' <remarks></remarks>
    Friend MustOverride Function GetPixelSumInCircle(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor

    ''' <summary>
    '''   Returns the summary CIEColor of the area integrated within the provided unit rectangle, 
    '''   also returning the number of pixels summed
    ''' </summary>
    ''' <param name="Region">unit rectangle of the CIEColor to be summarized</param>
    ''' <param name="PixelCount">number of pixels summed</param>
    ''' <returns>CIEColor</returns>
    ''' <remarks></remarks>
    Friend MustOverride Function GetPixelSumInRectangle(ByVal Region As Rectangle, ByRef PixelCount As Integer) As CIEColor

    ''' <summary>
    '''   Returns the summary CIEColor of the area integrated within the provided unit ellipse, 
    '''   also returning the number of pixels summed
    ''' </summary>
    ''' <param name="Region">unit ellipse of the CIEColor to be summarized</param>
    ''' <param name="PixelCount">number of pixels summed</param>
    ''' <returns>CIEColor</returns>
    ''' <remarks></remarks>
    Friend MustOverride Function GetPixelSumInEllipse(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor

    ''' <summary>
    '''   Returns the summary CIEColor of the area integrated within the provided unit Polygon, 
    '''   also returning the number of pixels summed
    ''' </summary>
    ''' <param name="Region">unit polygon of the CIEColor to be summarized</param>
    ''' <param name="PixelCount">number of pixels summed</param>
    ''' <returns>CIEColor</returns>
    ''' <remarks></remarks>
    Friend MustOverride Function GetPixelSumInPolygon(ByVal Region() As Point, ByRef PixelCount As Integer) As CIEColor

    ''' <summary>
    ''' These four mirror the GetPixelSum overloads, with the same region shapes and the same ByRef
    ''' pixel count.
    ''' </summary>
    Friend MustOverride Function GetABSPixelSumInCircle(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor

    Friend MustOverride Function GetABSPixelSumInRectangle(ByVal Region As Rectangle, ByRef PixelCount As Integer) As CIEColor

    Friend MustOverride Function GetABSPixelSumInEllipse(ByVal Region As RectangleF, ByRef PixelCount As Integer) As CIEColor

    Friend MustOverride Function GetABSPixelSumInPolygon(ByVal Region() As Point, ByRef PixelCount As Integer) As CIEColor

    ''' <summary>
    '''   Charactenstic color 
    ''' </summary>
    ''' <param name="Threshold">percent between 0 and 1</param>
    Friend MustOverride Function GetThresholdedColorInCircle(ByVal Region As RectangleF, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

    ''' <summary>
    ''' Rectangle and polygon forms that take an area in square metres as well as the threshold.
    ''' </summary>
    Friend MustOverride Function GetCharacterColorInRectangle(ByVal Region As Rectangle, ByVal Threshold As Single, ByVal AreaM2 As Single) As CIEColor
    Friend MustOverride Function GetThresholdedColorInRectangle(ByVal Region As Rectangle, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

    Friend MustOverride Function GetThresholdedColorInEllipse(ByVal Region As RectangleF, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

    Friend MustOverride Function GetCharacterColorInPolygon(ByVal Region() As Point, ByVal Threshold As Single, ByVal AreaM2 As Single) As CIEColor

    Friend MustOverride Function GetThresholdedColorInPolygon(ByVal Region() As Point, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

    ''' <summary>
    '''   Largest and smallest virtual-detector value (VDSize) within the region, for the POI evaluations
    ''' </summary>
    Friend MustOverride Sub GetMaxMinInCircle(ByVal Region As RectangleF, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

    ''' <summary>
    ''' Same contract as GetMaxMinInCircle, for a rectangle.
    ''' </summary>
    Friend MustOverride Sub GetMaxMinInRectangle(ByVal Region As Rectangle, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

    Friend MustOverride Sub GetMaxMinInEllipse(ByVal Region As RectangleF, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

    Friend MustOverride Sub GetMaxMinInPolygon(ByVal Region() As Point, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

    ''' <summary>
    '''   Standard deviation of the virtual-detector values (VDSize) within the region; VDValuesList gets the values
    ''' </summary>
    Friend MustOverride Sub GetStdDevInCircle(ByVal Region As RectangleF, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

    ''' <summary>
    ''' Same contract as GetStdDevInCircle, for a rectangle; the ellipse and polygon forms below
    ''' follow the same pattern.
    ''' </summary>
    Friend MustOverride Sub GetStdDevInRectangle(ByVal Region As Rectangle, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

    Friend MustOverride Sub GetStdDevInEllipse(ByVal Region As RectangleF, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

    Friend MustOverride Sub GetStdDevInPolygon(ByVal Region() As Point, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef VDValuesList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

    ''' <summary>
    '''   Seamlessly mirrors, flips and/or transposes the measurement
    ''' </summary>
    Public MustOverride Sub ModifyOrientation(ByVal Mirror As Boolean, ByVal Flip As Boolean, ByVal Transpose As Boolean)

    ''' <summary>
    '''   Gets an array of single from the Measurement
    ''' </summary>
    ''' <param name="TristimlusIndex">the Tristimulus index to be retrieved</param>
    Public MustOverride Function GetTristimulusArrayF(ByVal TristimlusIndex As TristimlusType) As Single(,)

    ''' <summary>
    '''   Finds the maximum point location and minimum point location within the Measurement, given the SearchArea
    ''' </summary>
    ''' <param name="TristimlusIndex">the Tristimulus index to be searched</param>
    ''' <param name="IntegrationBlockSize">the integration block size for which to search</param>
    ''' <param name="SearchArea">the area to search within</param>
    ''' <param name="MaxValue">the maximum value within the measurement</param>
    ''' <param name="MaxLocation">the location of the maximum value</param>
    ''' <param name="MinValue">the minimum value within the measurement</param>
    ''' <param name="MinLocation">the location of the minumum value</param>
    ''' 
    Public MustOverride Sub FindMinMax(ByVal TristimlusIndex As TristimlusType, ByVal IntegrationBlockSize As Size, ByVal SearchArea As Rectangle,
                                       ByRef MaxValue As Single, ByRef MaxLocation As Point, ByRef MinValue As Single, ByRef MinLocation As Point)

    ''' <summary>
    '''   Crops the Measurement to the provided Rectangle 
    ''' </summary>
    ''' <param name="Rect">the Rectangle to crop the Measurement to</param>
    Public MustOverride Sub Crop(ByVal Rect As Rectangle)

    ''' <summary>
    '''   Bins the measurement 
    ''' </summary>
    Public MustOverride Sub Bin(ByVal BinSize As Size)

    ''' <summary>
    '''   Creates and returns a thumbnail image of the Measurement
    ''' </summary>
    ''' <param name="Size">Thumbnail display</param>
    ''' <param name="WhiteBackground">white background</param>
    ''' <returns>System.Drawing.Bitmap</returns>
    Public MustOverride Function CreateThumbNail(ByVal Size As Integer, ByVal WhiteBackground As Boolean) As System.Drawing.Bitmap


    ''' <summary>
    '''   Rotates the measurement
    ''' </summary>
    ''' <param name="RotationAngleDeg">the angle in degrees which to rotate the measurement</param>
    ''' <param name="CenterOfRotation">the point in which to center the rotation</param>
    Public MustOverride Sub Rotate(ByVal RotationAngleDeg As Single, ByVal CenterOfRotation As Point)

    ''' <summary>
    '''   The number of rows in the Measurement
    ''' </summary>
    Public MustOverride ReadOnly Property NbrRows As Integer

    ''' <summary>
    '''   The number of columns in the Measurement
    ''' </summary>
    Public MustOverride ReadOnly Property NbrCols As Integer

    ''' <summary>
    '''   The resolution, (width, height) of the Measurement
    ''' </summary>
    Public MustOverride ReadOnly Property Resolution As Size


    ''' <summary>
    '''   Returns a CIEColor value within the Measurement 
    '''   using the center column, row of a given RegionofInterest.
    ''' </summary>
    ''' <param name="Region">ROI intance</param>
    ''' <returns>CIEColor at the center of the ROI provided</returns>
    ''' <remarks>Uses the center cordinates of the ROI method for the lookup.</remarks>
    Public MustOverride Function GetColor(ByVal Region As RegionOfInterest) As CIEColor

    ''' <summary>
    '''   Gets the SEMU value
    ''' </summary>
    ''' <param name="mVirtualDetector"></param>
    ''' <returns>Single that is a number.</returns>
    Public MustOverride Function GetSEMU(ByVal mVirtualDetector As RegionOfInterest) As Single

    ''' <summary>
    ''' The false-colour builders index the returned array as (column, row) over NbrCols by NbrRows
    ''' and take the data range from MinValue and MaxValue, so an implementation must fill both.
    ''' </summary>
    Public MustOverride Function BuildQuantityArray(Quantity As QuantityEnum, ByRef MinValue As Single, ByRef MaxValue As Single) As Single(,)

    ''' <summary>
    ''' Renders the X, Y and Z planes as a 24-bit colour image. Each plane is scaled so that the
    ''' largest per-plane limit of mean plus three standard deviations maps to 1.0. An optional
    ''' gamma is applied that keeps colour ratios, then each pixel goes through the XYZ-to-RGB
    ''' matrix and is written as 8 bits per channel. GrayLevelArray receives the scaled Y as 0 to
    ''' 255 when BuildGrayLevelArray is set.
    ''' </summary>
    Public Overridable Function CreateBitmapTrueColor(ByVal TransformMethod As TransformMethod, ByVal RGBFactor() As Single, ByVal WhiteBackground As Boolean, ByVal GammaFactor As Single, ByVal BuildGrayLevelArray As Boolean, ByRef GrayLevelArray(,) As Byte) As Bitmap
        Dim UpperLimit As Single
        Dim LowerLimit As Single
        Dim mMeanGrayLevel As Single
        Dim GrayLevel1 As Single
        Dim NbrToIgnore As Integer

        ' A single-plane measurement has no X and Z to convert, so it is drawn as a grey image of
        ' luminance from 0 to its maximum. LowerLimit and UpperLimit only receive the data range
        ' here.
        If Me.Content = MeasurementContentType.Monochromatic Then
            Return Me.CreateBitmapFalseColor(WhiteBackground, False, False, FalseColorOptions.ZeroToMax, LowerLimit, UpperLimit, 0.0F, 0.0F, QuantityEnum.Luminance, BuildGrayLevelArray, GrayLevelArray)
        End If

        'this code assumes that the content is TriStimulus
        Dim bm As New Bitmap(NbrCols, NbrRows, PixelFormat.Format24bppRgb)
        Dim podata As BitmapData
        Dim rect As New Rectangle(0, 0, bm.Width, bm.Height)
        ' The bitmap stays locked until UnlockBits at the end. The pixel loop writes only into the
        ' managed Buffer, which Marshal.Copy moves into the bitmap in one block.
        podata = bm.LockBits(rect, ImageLockMode.ReadWrite, bm.PixelFormat)
        Dim addr As IntPtr = podata.Scan0
        ' Stride includes row padding, so the buffer covers every byte the locked bitmap exposes.
        Dim iSize As Integer = podata.Stride * bm.Height
        Dim Buffer(iSize - 1) As Byte
        ' GDI+ pads each row to a multiple of 4 bytes. A 5-pixel row holds 15 bytes of colour in a
        ' stride of 16, so pad is 1.
        Dim pad As Integer = podata.Stride - bm.Width * 3
        Dim matrx As New sRGBMatrix(TransformMethod, sRGBMatrix.SRGBTransformType.XYZtoRGB)
        ' C is read below as a 3 x 3 matrix: row i gives channel i as a weighted sum of X, Y and
        ' Z.
        Dim RGBMatrix(,) As Double = matrx.C
        ' The planes are indexed (column, row): GetUpperBound(0) is the last column and
        ' GetUpperBound(1) is the last row.
        Dim TrisX(,) As Single = Me.GetTristimulusArrayF(TristimlusType.TrisX)
        Dim TrisY(,) As Single = Me.GetTristimulusArrayF(TristimlusType.TrisY)
        Dim TrisZ(,) As Single = Me.GetTristimulusArrayF(TristimlusType.TrisZ)
        Dim GrayLevel(,) As Byte = Nothing
        Dim ScaleFactor As Single
        Dim NbrPixels As Integer

        ' Pixel count of the largest of the three planes, so the count holds even if the planes
        ' differ in size.
        NbrPixels = Math.Max((TrisX.GetUpperBound(0) + 1) * (TrisX.GetUpperBound(1) + 1), Math.Max((TrisY.GetUpperBound(0) + 1) * (TrisY.GetUpperBound(1) + 1), (TrisZ.GetUpperBound(0) + 1) * (TrisZ.GetUpperBound(1) + 1)))
        ' Example: 300,000 pixels times 0.00001 gives 3, which the clamp below raises to
        ' MinIgnore, 5. 5,000,000 pixels give 50, which is cut to MaxIgnore, 20.
        NbrToIgnore = CInt(NbrPixels * TopIgnoreFactor)
        NbrToIgnore = Math.Max(Math.Min(NbrToIgnore, MaxIgnore), MinIgnore)
        ' The display ceiling is the mean plus this many standard deviations, so a few very bright
        ' pixels do not darken the whole picture.
        Dim ToIgnore As Single = 3.0F

        ' CalcStdDev returns the standard deviation and writes the plane's mean into
        ' mMeanGrayLevel. Each call overwrites the mean, so each limit pairs its own plane's mean
        ' and spread. A mean of 100 with a spread of 20 gives 160.
        UpperLimit = ToIgnore * SybeRioCS.UnSafe.CalcStdDev(TrisX, mMeanGrayLevel) + mMeanGrayLevel
        GrayLevel1 = UpperLimit

        UpperLimit = ToIgnore * SybeRioCS.UnSafe.CalcStdDev(TrisY, mMeanGrayLevel) + mMeanGrayLevel
        ' GrayLevel1 ends as the largest of the three limits, so all planes share one scale and
        ' their ratios, which carry the colour, are preserved.
        GrayLevel1 = Math.Max(GrayLevel1, UpperLimit)

        UpperLimit = ToIgnore * SybeRioCS.UnSafe.CalcStdDev(TrisZ, mMeanGrayLevel) + mMeanGrayLevel
        GrayLevel1 = Math.Max(GrayLevel1, UpperLimit)

        ' An all-zero image gives a limit of 0; a scale of 1 then avoids dividing by zero and
        ' leaves the values as they are.
        If GrayLevel1 <> 0 Then
            ' With a ceiling of 160, ScaleFactor is 0.00625, so a value of 160 becomes 1.0 and 80
            ' becomes 0.5 before the matrix is applied.
            ScaleFactor = 1.0F / GrayLevel1
        Else
            ScaleFactor = 1.0F
        End If

        ' An empty but non-null array that the lambda can capture; it is replaced by a full-size
        ' array only when the caller asks for grey levels.
        ReDim GrayLevel(-1, -1)
        If BuildGrayLevelArray Then ReDim GrayLevel(0 To NbrCols - 1, 0 To NbrRows - 1)
        ' Each row is one iteration and writes only its own slice of Buffer and its own row of
        ' GrayLevel, so the threads need no locking.
        Parallel.[For](0, TrisY.GetUpperBound(1) + 1, Sub(iy1)
                                                          ' Declared inside the lambda so each row gets its
                                                          ' own scratch arrays and threads never share them.
                                                          Dim dtmp(2) As Double
                                                          Dim stmp(2) As Byte

                                                          Dim ibuf As Integer
                                                          ' Row start in bytes: cols * 3 + pad equals Stride.
                                                          ' With 5 columns and a pad of 1, row 2 starts at
                                                          ' byte 32.
                                                          ibuf = iy1 * (((TrisY.GetUpperBound(0) + 1) * 3) + pad)

                                                          For ix As Integer = 0 To TrisY.GetUpperBound(0)
                                                              Dim X As Single = TrisX(ix, iy1) * ScaleFactor
                                                              Dim Y As Single = TrisY(ix, iy1) * ScaleFactor
                                                              Dim Z As Single = TrisZ(ix, iy1) * ScaleFactor

                                                              ' Multiplying all three by max^(gamma - 1) makes the
                                                              ' largest component max^gamma and keeps their
                                                              ' ratios. With gamma 0.5 and (0.25, 0.16, 0.09), the
                                                              ' factor is 0.25^-0.5 = 2, giving (0.5, 0.32, 0.18).
                                                              ' A gamma of 0 or 1, or Y <= 0, skips this.
                                                              If (GammaFactor <> 1.0F) And (GammaFactor <> 0) And Y > 0 Then
                                                                  Dim MaxValue As Single = Math.Max(X, Math.Max(Y, Z))
                                                                  Dim adj As Single = CType(MaxValue ^ (GammaFactor - 1.0F), Single)
                                                                  X = adj * X
                                                                  Y = adj * Y
                                                                  Z = adj * Z
                                                              End If

                                                              '== Added 04/05/2006
                                                              X = Math.Max(X, 0)
                                                              ' Y is not clamped here; a negative Y instead makes
                                                              ' the channel loop below write black for all three
                                                              ' channels.
                                                              Z = Math.Max(Z, 0)

                                                              ' Grey level is the scaled, gamma-adjusted Y times
                                                              ' 255, clamped to 0 to 255. CByte rounds half to
                                                              ' even, so 0.5 gives 127.5 and then 128.
                                                              If BuildGrayLevelArray Then GrayLevel(ix, iy1) = CByte(Math.Max(Math.Min(Y * 255, 255), 0))

                                                              For i As Integer = 0 To 2
                                                                  If (Y < 0) Then
                                                                      dtmp(i) = 0
                                                                  Else
                                                                      ' The matrix can give negative channel values for
                                                                      ' colours outside the RGB gamut; both branches below
                                                                      ' clamp them to 0.
                                                                      dtmp(i) = RGBMatrix(i, 0) * X + RGBMatrix(i, 1) * Y + RGBMatrix(i, 2) * Z
                                                                  End If

                                                                  ' Only the D65 method gets the sRGB transfer curve:
                                                                  ' linear below 0.0031308, otherwise 1.055 * v^0.4166
                                                                  ' - 0.055. Negative values take the linear branch,
                                                                  ' so no fractional power of a negative number is
                                                                  ' taken. A linear 0.5 becomes about 0.735 and then
                                                                  ' about 187.
                                                                  If (TransformMethod = TransformMethod.sRGB_D65) Then
                                                                      If (dtmp(i) <= 0.0031308) Then
                                                                          dtmp(i) = 12.92 * dtmp(i)
                                                                      Else
                                                                          dtmp(i) = 1.055 * (dtmp(i) ^ 0.4166) - 0.055
                                                                      End If

                                                                      ' RGBFactor is a per-channel gain and must hold at
                                                                      ' least three entries. The result is clamped to 0
                                                                      ' here and to 255 on the next line, before the Byte
                                                                      ' conversion.
                                                                      dtmp(i) = Math.Max((255.0 * dtmp(i) * RGBFactor(i)), 0.0)

                                                                      stmp(i) = CByte(Math.Min(dtmp(i), 255.0))

                                                                  Else
                                                                      ' Other methods map linear values straight to 0 to
                                                                      ' 255 with the same gain and clamps.
                                                                      dtmp(i) = Math.Max((255.0 * dtmp(i) * RGBFactor(i)), 0.0)

                                                                      stmp(i) = CByte(Math.Min(dtmp(i), 255.0))
                                                                  End If
                                                              Next

                                                              ' Only pixels that came out pure black are
                                                              ' recoloured. Any pixel with a non-zero channel
                                                              ' keeps its computed colour.
                                                              If WhiteBackground Then
                                                                  ' CInt makes the sum Integer; a Byte sum such as 200
                                                                  ' + 100 would overflow and throw.
                                                                  If ((CInt(stmp(0)) + stmp(1) + stmp(2)) = 0) Then
                                                                      If Me.CoordinateSystem = CoordinateSystemType.Cartesian Then
                                                                          stmp(0) = Color.LightSteelBlue.R
                                                                          stmp(1) = Color.LightSteelBlue.G
                                                                          stmp(2) = Color.LightSteelBlue.B
                                                                      Else
                                                                          ' In polar mode, black pixels inside a circle
                                                                          ' centred on the image centre, with radius
                                                                          ' mCenterCol, stay black, and those outside it turn
                                                                          ' LightSteelBlue. With the centre at (100, 100),
                                                                          ' pixel (150, 100) is 50 away and stays black, while
                                                                          ' (0, 0) is about 141 away and is recoloured.
                                                                          If (((ix - Me.mCenterCol) ^ 2 + (iy1 - Me.mCenterRow) ^ 2) < (Me.mCenterCol * Me.mCenterCol)) Then
                                                                              stmp(0) = 0
                                                                              stmp(1) = 0
                                                                              stmp(2) = 0
                                                                          Else
                                                                              stmp(0) = Color.LightSteelBlue.R
                                                                              stmp(1) = Color.LightSteelBlue.G
                                                                              stmp(2) = Color.LightSteelBlue.B
                                                                          End If
                                                                      End If
                                                                  End If
                                                              End If

                                                              ' for some reason the windows bitmap demands that the rgb ordering be ordered backward. 
                                                              Buffer(ibuf) = stmp(2)
                                                              ' Format24bppRgb stores each pixel in memory as
                                                              ' blue, green, red, so stmp(2), the red channel,
                                                              ' goes in the first byte.
                                                              Buffer(ibuf + 1) = stmp(1)
                                                              Buffer(ibuf + 2) = stmp(0)
                                                              ibuf = ibuf + 3
                                                          Next
                                                      End Sub)

        ' The caller's array is replaced only on request; otherwise whatever it held is left
        ' untouched.
        If BuildGrayLevelArray Then GrayLevelArray = GrayLevel

        ' Copy the RGB values back to the bitmap
        Marshal.Copy(Buffer, 0, addr, iSize)

        ' Unlock the pixels
        bm.UnlockBits(podata)

        ' The bitmap is already unlocked, so the caller may draw on it or lock it again.
        Return bm

    End Function
    ''' <summary>
    ''' Renders the X, Y and Z planes in colour after pushing each pixel's chromaticity away from
    ''' the image's mean chromaticity by EnhanceColorLevel. The first parallel pass finds the mean
    ''' scaled X, Y and Z per pixel, and the second pass adjusts and converts each pixel as
    ''' CreateBitmapTrueColor does. Unlike that method, it has no single-plane shortcut, no white
    ''' background and no grey-level output.
    ''' </summary>
    Public Function CreateBitmapEnhancedColor(ByVal TransformMethod As TransformMethod, ByVal RGBFactor() As Single, ByVal GammaFactor As Single, ByVal EnhanceColorLevel As Integer) As Bitmap

        Dim bm As New Bitmap(NbrCols, NbrRows, PixelFormat.Format24bppRgb)
        Dim podata As BitmapData
        Dim rect As New Rectangle(0, 0, bm.Width, bm.Height)
        podata = bm.LockBits(rect, ImageLockMode.ReadWrite, bm.PixelFormat)
        Dim addr As IntPtr = podata.Scan0
        Dim iSize As Integer = podata.Stride * bm.Height
        Dim Buffer(iSize - 1) As Byte
        Dim pad As Integer = podata.Stride - bm.Width * 3
        Dim matrx As New sRGBMatrix(TransformMethod, sRGBMatrix.SRGBTransformType.XYZtoRGB)
        Dim RGBMatrix(,) As Double = matrx.C
        Dim TrisX(,) As Single = Me.GetTristimulusArrayF(TristimlusType.TrisX)
        Dim TrisY(,) As Single = Me.GetTristimulusArrayF(TristimlusType.TrisY)
        Dim TrisZ(,) As Single = Me.GetTristimulusArrayF(TristimlusType.TrisZ)
        Dim ScaleFactor As Single
        Dim UpperLimit As Single
        Dim mMeanGrayLevel As Single
        Dim GrayLevel1 As Single
        Dim NbrPixels As Integer
        Dim NbrToIgnore As Integer
        Dim TotalLumens As Double

        NbrPixels = Math.Max((TrisX.GetUpperBound(0) + 1) * (TrisX.GetUpperBound(1) + 1), Math.Max((TrisY.GetUpperBound(0) + 1) * (TrisY.GetUpperBound(1) + 1), (TrisZ.GetUpperBound(0) + 1) * (TrisZ.GetUpperBound(1) + 1)))
        NbrToIgnore = CInt(NbrPixels * TopIgnoreFactor)
        ' Only the upper bound is applied here, so a small image can give a NbrToIgnore below
        ' MinIgnore.
        NbrToIgnore = Math.Min(NbrToIgnore, MaxIgnore)
        Dim ToIgnore As Single = 3.0F
        ' Same ceiling rule as CreateBitmapTrueColor: the largest of the three
        ' mean-plus-three-sigma limits sets ScaleFactor.
        UpperLimit = ToIgnore * SybeRioCS.UnSafe.CalcStdDev(TrisX, mMeanGrayLevel) + mMeanGrayLevel
        GrayLevel1 = UpperLimit

        UpperLimit = ToIgnore * SybeRioCS.UnSafe.CalcStdDev(TrisY, mMeanGrayLevel) + mMeanGrayLevel
        GrayLevel1 = Math.Max(GrayLevel1, UpperLimit)

        UpperLimit = ToIgnore * SybeRioCS.UnSafe.CalcStdDev(TrisZ, mMeanGrayLevel) + mMeanGrayLevel
        GrayLevel1 = Math.Max(GrayLevel1, UpperLimit)

        If GrayLevel1 <> 0 Then
            ScaleFactor = 1.0F / GrayLevel1
        Else
            ScaleFactor = 1.0F
        End If
        ' Lm gathers the sums of scaled X, Y and Z over all pixels; after the division below it
        ' holds their means.
        Dim Lm(2) As Double

        ' The stopwatch spans both passes and prints the elapsed milliseconds to the console.
        Dim stpwtch As New System.Diagnostics.Stopwatch
        stpwtch.Start()
        Dim localCounter = 0
        ' Thread-local form of Parallel.For: the first lambda gives each worker a fresh {0, 0, 0}
        ' accumulator, the second adds one row to it, and the third merges each worker's totals
        ' into Lm once.
        Parallel.[For](0, TrisY.GetUpperBound(1) + 1, Function()
                                                          Return New Double(2) {0, 0, 0}
                                                      End Function,
                        Function(iy, loopState, localXYZ)
                            For ix As Integer = 0 To TrisY.GetUpperBound(0)
                                Dim X As Single
                                Dim Y As Single
                                Dim Z As Single
                                X = TrisX(ix, iy) * ScaleFactor
                                Y = TrisY(ix, iy) * ScaleFactor
                                Z = TrisZ(ix, iy) * ScaleFactor
                                ' Same ratio-preserving gamma as the second pass, so the means
                                ' describe exactly the values that get adjusted.
                                If (GammaFactor <> 1.0F) And (GammaFactor <> 0) And (Y > 0) Then
                                    Dim MaxValue As Single = Math.Max(X, Math.Max(Y, Z))
                                    Dim adj As Single = CType(MaxValue ^ (GammaFactor - 1.0F), Single)
                                    X = adj * X
                                    Y = adj * Y
                                    Z = adj * Z
                                End If
                                '== Added 04/05/2006
                                X = Math.Max(X, 0) : Z = Math.Max(Z, 0)

                                ' X and Z are clamped at 0 above but Y is not, so negative Y
                                ' values lower the Y sum.
                                localXYZ(0) = localXYZ(0) + X
                                localXYZ(1) = localXYZ(1) + Y
                                localXYZ(2) = localXYZ(2) + Z
                            Next
                            Return localXYZ
                        End Function,
                         Sub(localXYZ)
                             ' Interlocked.Exchange on localCounter serves as a spin lock: 0 means
                             ' free, and 1 means a worker is adding. A worker that swaps in 1 and
                             ' gets 0 back owns Lm until it writes 0 again; the others loop until
                             ' they win.
                             While True
                                 If Interlocked.Exchange(localCounter, 1) = 0 Then
                                     Lm(0) = Lm(0) + localXYZ(0)
                                     Lm(1) = Lm(1) + localXYZ(1)
                                     Lm(2) = Lm(2) + localXYZ(2)
                                     Interlocked.Exchange(localCounter, 0)
                                     Exit While
                                 End If
                             End While
                         End Sub)

        Dim j As Integer
        ' Example: a 100 x 50 image divides each sum by 5000.
        For j = 0 To 2
            ' Turns each sum into the mean per pixel.
            Lm(j) = Lm(j) / ((TrisY.GetUpperBound(0) + 1) * (TrisY.GetUpperBound(1) + 1))
        Next
        ' Lm(k) / TotalLumens is then the mean share of component k, the average chromaticity the
        ' enhancement pushes away from.
        TotalLumens = Lm(0) + Lm(1) + Lm(2)

        ' Second pass: each row writes its own slice of Buffer, as in CreateBitmapTrueColor.
        Parallel.[For](0, TrisY.GetUpperBound(1) + 1, Sub(iy)
                                                          Dim buf(2) As Double
                                                          Dim stmp(2) As Byte
                                                          Dim ibuf As Integer
                                                          ibuf = iy * (((TrisY.GetUpperBound(0) + 1) * 3) + pad)
                                                          For ix As Integer = 0 To TrisY.GetUpperBound(0)
                                                              Dim X As Single
                                                              Dim Y As Single
                                                              Dim Z As Single
                                                              Dim TD As Double
                                                              Dim DX As Double
                                                              Dim DZ As Double
                                                              Dim pNewY As Double

                                                              X = TrisX(ix, iy) * ScaleFactor
                                                              Y = TrisY(ix, iy) * ScaleFactor
                                                              Z = TrisZ(ix, iy) * ScaleFactor

                                                              If (GammaFactor <> 1.0F) And (GammaFactor <> 0) And (Y > 0) Then
                                                                  Dim MaxValue As Single = Math.Max(X, Math.Max(Y, Z))
                                                                  Dim AdjustedMaxValue As Single = CType(MaxValue ^ (GammaFactor - 1.0F), Single)
                                                                  X = AdjustedMaxValue * X
                                                                  Y = AdjustedMaxValue * Y
                                                                  Z = AdjustedMaxValue * Z
                                                              End If

                                                              '== Added 04/05/2006
                                                              X = Math.Max(X, 0)
                                                              Z = Math.Max(Z, 0)

                                                              TD = X + Y + Z
                                                              ' Each component becomes c * (1 + (c / TD - mean
                                                              ' share) * EnhanceColorLevel). With (0.5, 0.3, 0.2),
                                                              ' equal mean shares of 1/3 and level 2, this gives
                                                              ' about (0.667, 0.28, 0.147): shares above the mean
                                                              ' grow and shares below shrink, with a floor of 0. A
                                                              ' level of 0 changes nothing.
                                                              If (TD > 0 AndAlso TotalLumens > 0) Then
                                                                  DX = CType(X / TD, Double)
                                                                  pNewY = Lm(0)
                                                                  DX = (X + X * (DX - pNewY / TotalLumens) * EnhanceColorLevel)
                                                                  X = CType(Math.Max(DX, 0), Single)
                                                                  DX = (Y / TD)
                                                                  pNewY = Lm(1)
                                                                  DX = (Y + Y * (DX - pNewY / TotalLumens) * EnhanceColorLevel)
                                                                  Y = CType(Math.Max(DX, 0), Single)
                                                                  DZ = (Z / TD)
                                                                  pNewY = Lm(2)
                                                                  DZ = (Z + Z * (DZ - pNewY / TotalLumens) * EnhanceColorLevel)
                                                                  Z = CType(Math.Max(DZ, 0), Single)
                                                              End If

                                                              ' Conversion to bytes is the same as in
                                                              ' CreateBitmapTrueColor: matrix, optional sRGB
                                                              ' curve, gain and a clamp to 0 to 255.
                                                              For i As Integer = 0 To 2
                                                                  If (Y < 0) Then
                                                                      buf(i) = 0
                                                                  Else
                                                                      buf(i) = RGBMatrix(i, 0) * X + RGBMatrix(i, 1) * Y + RGBMatrix(i, 2) * Z
                                                                  End If
                                                                  If (TransformMethod = TransformMethod.sRGB_D65) Then
                                                                      If (buf(i) <= 0.0031308) Then
                                                                          buf(i) = 12.92 * buf(i)
                                                                      Else
                                                                          buf(i) = 1.055 * (buf(i) ^ 0.4166) - 0.055
                                                                      End If

                                                                      buf(i) = Math.Max((255.0 * buf(i) * RGBFactor(i)), 0.0)

                                                                      stmp(i) = CByte(Math.Min(buf(i), 255))
                                                                  Else
                                                                      buf(i) = Math.Max((255.0 * buf(i) * RGBFactor(i)), 0.0)

                                                                      stmp(i) = CByte(Math.Min(buf(i), 255))
                                                                  End If
                                                              Next
                                                              ' Blue first, as Format24bppRgb stores it.
                                                              Buffer(ibuf) = stmp(2)
                                                              Buffer(ibuf + 1) = stmp(1)
                                                              Buffer(ibuf + 2) = stmp(0)
                                                              ibuf = ibuf + 3
                                                          Next
                                                      End Sub)

        stpwtch.Stop()
        System.Console.WriteLine("Elapsed Time: " & stpwtch.ElapsedMilliseconds.ToString)
        Marshal.Copy(Buffer, 0, addr, iSize) ' Copy the RGB values back to the bitmap
        bm.UnlockBits(podata) ' Unlock the pixels
        Return bm
    End Function

    ''' <summary>
    ''' Builds an 8-bit grey bitmap from a Short array indexed (column, row). Each value is divided
    ''' by 32767, negatives are clamped to 0, and the result is raised to a small exponent that
    ''' brightens dark values strongly. Any exception returns a blank 100 x 100 bitmap instead.
    ''' </summary>
    Public Function CreateBitmapMonochrome(ByVal ImageArray(,) As Short) As Bitmap
        Dim bm As Bitmap
        Dim Data As BitmapData
        Dim Buffer() As Byte
        Dim Exposure As Double
        Dim Addr As IntPtr
        Dim Cols As Integer
        Dim Rows As Integer

        Try
            ' full-sized image
            Cols = ImageArray.GetUpperBound(0) + 1
            Rows = ImageArray.GetUpperBound(1) + 1
            ' grayscale images
            bm = New Bitmap(Cols, Rows, PixelFormat.Format8bppIndexed)

            Dim rect As New Rectangle(0, 0, bm.Width, bm.Height)

            ' Specify the number of bytes in the Manipulated Image
            Data = bm.LockBits(rect, ImageLockMode.ReadWrite, bm.PixelFormat)

            Exposure = 1 / 2.4
            ' The exponent in effect is 1/6: 32767 gives 255, and 32767 / 64, about 512, gives
            ' (1/64)^(1/6) = 0.5, so about 128.
            Exposure = 1 / 6

            ' Access the Manipulated Image
            Dim iSize As Integer = Data.Stride * bm.Height
            Dim pad As Integer
            Dim i As Integer
            Dim j As Integer
            ReDim Buffer(0 To iSize - 1)
            ' For 8 bits per pixel a row holds Width bytes, so pad is the stride's padding alone.
            pad = Data.Stride - bm.Width
            Dim pnt As Integer

            ' create grayscale palette
            Dim Palette = bm.Palette
            For i = 0 To 255
                Palette.Entries(i) = Color.FromArgb(i, i, i)
            Next
            bm.Palette = Palette

            For j = 0 To Rows - 1
                ' Row start: Cols + pad equals Stride for this format.
                pnt = j * (Cols + pad)
                For i = 0 To Cols - 1
                    ' A Short is at most 32767, so the ratio is at most 1 and the byte never
                    ' exceeds 255.
                    Buffer(pnt) = CByte(255.0 * (Math.Max(0.0, ImageArray(i, j) / 32767.0) ^ Exposure))
                    pnt = pnt + 1
                Next
            Next

            ' Acquire pointers to the Manipulated and Modified Images
            Addr = Data.Scan0

            ' Copy the RGB values back to the bitmap
            Marshal.Copy(Buffer, 0, Addr, iSize)

            ' Unlock the pixels
            bm.UnlockBits(Data)

            Return bm

        Catch ex As Exception
            ' The fallback bitmap is new and unlocked; no source data reaches it.
            bm = New Bitmap(100, 100, PixelFormat.Format8bppIndexed)
            Return bm
        End Try
    End Function

    ''' <summary>
    ''' Maps one quantity plane to a grey or false-colour bitmap. The display range comes from
    ''' Options, is kept non-empty and, for log scale, positive, and is written back through
    ''' UserMinValue and UserMaxValue. Values are then mapped linearly, by gamma or by logarithm to
    ''' 0 to 255, and drawn as grey or through FalseColorMap.FalseColorTable. Any exception returns
    ''' a blank 100 x 100 bitmap.
    ''' </summary>
    Public Function CreateBitmapFalseColor(ByVal WhiteBackground As Boolean, ByVal FalseColor As Boolean, ByVal LogScale As Boolean, ByVal Options As FalseColorOptions, ByRef FullMinValue As Single, ByRef FullMaxValue As Single, ByRef UserMinValue As Single, ByRef UserMaxValue As Single, ByVal Quantity As QuantityEnum, ByVal BuildGrayLevelArray As Boolean, ByRef GrayLevelArray(,) As Byte) As Bitmap
        Try
            ' full-sized image
            Dim bm As New Bitmap(NbrCols, NbrRows, PixelFormat.Format24bppRgb)
            Dim Data As BitmapData

            ' Specify the number of bytes in the Manipulated Image
            Dim rect As New Rectangle(0, 0, bm.Width, bm.Height)

            ' Lock the Manipulated Image
            Data = bm.LockBits(rect, ImageLockMode.ReadWrite, bm.PixelFormat)

            ' Access the Manipulated Image
            Dim iSize As Integer
            Dim pad As Integer
            Dim mMeanGraylevel As Single
            Dim MeanValue As Single
            Dim GrayLevel2 As Single
            Dim StdToUse As Single
            Dim gamma As Single
            Dim bValid As Boolean
            Dim UserMinValue1 As Single
            Dim UserMaxValue1 As Single


            Dim ArrayData(,) As Single
            ' Grey images get a 1/2.2 gamma, except for intensity in candela and flux in lumens,
            ' which stay linear; false colour is always linear.
            gamma = 1.0F
            StdToUse = 6.0F
            bValid = True
            If FalseColor Then
                gamma = 1.0F
            Else
                Select Case Me.PhotometricUnit
                    Case PhotometricUnitType.Luminous_Intensity_cd, PhotometricUnitType.Luminous_Flux_Lumens
                        gamma = 1.0F
                    Case Else
                        gamma = 1 / 2.2F
                End Select
            End If


            ' BuildQuantityArray fills FullMinValue and FullMaxValue through ByRef, so the caller
            ' sees the data range even when a user range is drawn.
            ArrayData = Me.BuildQuantityArray(Quantity, FullMinValue, FullMaxValue)
            ' For contrast ratio, the minimum reported by BuildQuantityArray is replaced with the
            ' smallest value actually in the array.
            If mPhotometricUnit = PhotometricUnitType.ContrastRatio Then
                FullMinValue = SybeRioCS.UnSafe.GetMinValue(ArrayData)
            End If

            ' Polar images never report a negative minimum.
            If CoordinateSystem = CoordinateSystemType.Polar Then
                FullMinValue = Math.Max(0, FullMinValue)
            End If

            ' A non-positive maximum would give an empty ZeroToMax range, so 100 is used instead.
            If FullMaxValue <= 0.0F Then
                FullMaxValue = 100.0F
            End If

            Select Case Options
                Case FalseColorOptions.ZeroToMax
                    UserMinValue1 = 0.0F
                    UserMaxValue1 = FullMaxValue
                Case FalseColorOptions.MinToMax
                    UserMinValue1 = FullMinValue
                    UserMaxValue1 = FullMaxValue
                Case FalseColorOptions.StdDeviation
                    Dim sd1 As Single
                    Dim stddev1 As Single
                    stddev1 = SybeRioCS.UnSafe.CalcStdDev(ArrayData, mMeanGraylevel)
                    sd1 = mMeanGraylevel + StdToUse * stddev1
                    ' Mean plus or minus two standard deviations: a mean of 50 with a spread of 10
                    ' shows 30 to 70.
                    UserMinValue1 = mMeanGraylevel - 2.0F * stddev1
                    UserMaxValue1 = mMeanGraylevel + 2.0F * stddev1
                Case FalseColorOptions.Custom
                    UserMinValue1 = UserMinValue
                    UserMaxValue1 = UserMaxValue
            End Select

            ' Keeps the maximum at least 1e-6 above the minimum, so the slope below never divides
            ' by zero. Equal limits of 5 become 5 to about 5.000001.
            UserMaxValue1 = CType(Math.Max(UserMaxValue1, UserMinValue1 + 1.0E-06), Single)

            ' After the guard above, min >= max can only come from Single rounding on large
            ' values. Log scale also needs a positive minimum. Either case sets the minimum to max
            ' / 10000, four decades below: a maximum of 500 gives 0.05.
            If (UserMinValue1 >= UserMaxValue1) Or ((LogScale = True) And (UserMinValue1 <= 0.0F)) Then
                UserMinValue1 = CType(UserMaxValue1 / 10000.0F, Single)
            End If

            ' The range actually used is written back, so legends drawn by the caller match the
            ' pixels.
            UserMinValue = UserMinValue1
            UserMaxValue = UserMaxValue1

            ' Log denominator: with 0.05 to 500 it is ln(10000), about 9.21.
            GrayLevel2 = CType(Math.Log(UserMaxValue1 / UserMinValue1), Single)
            ' Linear slope in grey levels per unit: a range of 0 to 200 gives 1.275.
            MeanValue = 255.0F / (UserMaxValue1 - UserMinValue1)

            If Not bValid Then UserMinValue1 = 0

            Dim addr As IntPtr = Data.Scan0
            iSize = Data.Stride * bm.Height
            Dim Buffer(iSize - 1) As Byte
            pad = Data.Stride - bm.Width * 3

            Dim GrayLevel(,) As Byte
            ReDim GrayLevel(-1, -1)
            If BuildGrayLevelArray Then ReDim GrayLevel(0 To NbrCols - 1, 0 To NbrRows - 1)

            ' One iteration per row, each writing its own slice of Buffer and its own row of
            ' GrayLevel.
            Parallel.For(0, NbrRows, Sub(iy1)
                                         Dim tmpValue As Single
                                         Dim tmpColor As Byte
                                         Dim ibuf As Integer
                                         ibuf = iy1 * ((NbrCols * 3) + pad)

                                         For ix As Integer = 0 To NbrCols - 1
                                             If LogScale Then
                                                 ' A value at the minimum or below gives 0, and the
                                                 ' maximum gives 255. With 0.05 to 500, a value of 5
                                                 ' gives 255 * ln(100) / ln(10000) = 127.5.
                                                 tmpValue = CType(255 * Math.Log(Math.Max(ArrayData(ix, iy1), UserMinValue1) / UserMinValue1), Single) / GrayLevel2
                                             Else
                                                 ' The gamma curve is used only with a non-negative
                                                 ' minimum. A value a quarter of the way up the range
                                                 ' gives 255 * 0.25^(1/2.2), about 136.
                                                 If (gamma <> 1.0F) And (UserMinValue1 >= 0) Then
                                                     tmpValue = 255.0F * CType((Math.Max(0.0F, ArrayData(ix, iy1) - UserMinValue1) / (UserMaxValue1 - UserMinValue1)) ^ gamma, Single)
                                                 Else
                                                     tmpValue = Math.Max(0.0F, ArrayData(ix, iy1) - UserMinValue1) * MeanValue
                                                 End If
                                             End If

                                             ' Values above the range saturate at 255. CType to
                                             ' Byte rounds half to even.
                                             tmpColor = CType(Math.Min(tmpValue, 255), Byte)
                                             If BuildGrayLevelArray Then GrayLevel(ix, iy1) = tmpColor

                                             ' The background test uses the grey level, so any
                                             ' value that maps to 0, including those at or below
                                             ' the range minimum, is treated as background.
                                             If (WhiteBackground AndAlso tmpColor = 0) Then
                                                 If Me.CoordinateSystem = CoordinateSystemType.Cartesian Then
                                                     Buffer(ibuf) = Color.LightSteelBlue.B
                                                     ibuf = ibuf + 1
                                                     Buffer(ibuf) = Color.LightSteelBlue.G
                                                     ibuf = ibuf + 1
                                                     Buffer(ibuf) = Color.LightSteelBlue.R
                                                     ibuf = ibuf + 1
                                                 Else
                                                     ' Same polar rule as CreateBitmapTrueColor: inside a
                                                     ' circle of radius mCenterCol around the centre
                                                     ' stays black, and outside is LightSteelBlue.
                                                     If (((ix - Me.mCenterCol) ^ 2 + (iy1 - Me.mCenterRow) ^ 2) < (Me.mCenterCol * Me.mCenterCol)) Then
                                                         Buffer(ibuf) = 0 : ibuf = ibuf + 1
                                                         Buffer(ibuf) = 0 : ibuf = ibuf + 1
                                                         Buffer(ibuf) = 0 : ibuf = ibuf + 1
                                                     Else
                                                         Buffer(ibuf) = Color.LightSteelBlue.B
                                                         ibuf = ibuf + 1
                                                         Buffer(ibuf) = Color.LightSteelBlue.G
                                                         ibuf = ibuf + 1
                                                         Buffer(ibuf) = Color.LightSteelBlue.R
                                                         ibuf = ibuf + 1
                                                     End If
                                                 End If
                                             ElseIf (FalseColor = True) Then
                                                 ' The 0 to 255 grey level indexes the false-colour
                                                 ' table directly, so the table needs 256 entries.
                                                 Buffer(ibuf) = FalseColorMap.FalseColorTable(CInt(tmpColor)).B
                                                 ibuf = ibuf + 1
                                                 Buffer(ibuf) = FalseColorMap.FalseColorTable(CInt(tmpColor)).G
                                                 ibuf = ibuf + 1
                                                 Buffer(ibuf) = FalseColorMap.FalseColorTable(CInt(tmpColor)).R
                                                 ibuf = ibuf + 1
                                             Else
                                                 ' Grey output writes the same byte to blue, green
                                                 ' and red.
                                                 Buffer(ibuf) = tmpColor : ibuf = ibuf + 1
                                                 Buffer(ibuf) = tmpColor : ibuf = ibuf + 1
                                                 Buffer(ibuf) = tmpColor : ibuf = ibuf + 1
                                             End If
                                         Next
                                     End Sub)

            If BuildGrayLevelArray Then GrayLevelArray = GrayLevel

            ' Copy the RGB values back to the bitmap
            Marshal.Copy(Buffer, 0, addr, iSize)

            ' Unlock the pixels
            bm.UnlockBits(Data)

            Return bm

        Catch ex As Exception
            Dim bm As New Bitmap(100, 100, PixelFormat.Format24bppRgb)
            Return bm
        End Try

    End Function

    ''' <summary>
    '''   Creates a Bitmap for a given Usercurve
    ''' </summary>
    ''' <param name="UserLevelSet">used to create the false color table</param>
    ''' <param name="WhiteBackground">white background</param>
    ''' <param name="FullMinValue">min end of the Usercurve</param>
    ''' <param name="FullMaxValue">max end of the Usercurve</param>
    ''' <param name="UserMinValue">user specified min value</param>
    ''' <param name="UserMaxValue">user specified max value</param>
    ''' <returns>bitmap, used to create the false color table</returns>
    ''' <remarks></remarks>
    Friend Function CreateBitmapFalseColor(ByVal UserLevelSet As UserLevelSet, ByVal WhiteBackground As Boolean, ByRef FullMinValue As Single, ByRef FullMaxValue As Single, ByRef UserMinValue As Single, ByRef UserMaxValue As Single, ByVal Quantity As QuantityEnum, ByVal BuildGrayLevelArray As Boolean, ByRef GrayLevelArray(,) As Byte) As Bitmap
        ' full-sized image
        Dim bm As New Bitmap(NbrCols, NbrRows, PixelFormat.Format24bppRgb)
        ' Maps one quantity plane linearly through the colour table of a UserLevelSet. The range
        ' comes from the set's lowest and highest levels, either as absolute values or as percent
        ' of the data maximum. Values below the lowest level are drawn in a background colour
        ' instead of a table colour.
        Dim Data As BitmapData

        ' Specify the number of bytes in the Manipulated Image
        Dim rect As New Rectangle(0, 0, bm.Width, bm.Height)
        ' Lock the Manipulated Image
        Data = bm.LockBits(rect, ImageLockMode.ReadWrite, bm.PixelFormat)
        ' Fills FullMinValue and FullMaxValue through ByRef, as in the other builders.
        Dim ArrayData(,) As Single = Me.BuildQuantityArray(Quantity, FullMinValue, FullMaxValue)

        If mPhotometricUnit = PhotometricUnitType.ContrastRatio Then
            FullMinValue = SybeRioCS.UnSafe.GetMinValue(ArrayData)
        End If
        If CoordinateSystem = CoordinateSystemType.Polar Then
            FullMinValue = Math.Max(0, FullMinValue)
        End If

        ' The table is indexed with the 0 to 255 value computed below.
        Dim FalseColorTable() As Color = UserLevelSet.FalseColorTable()

        If FullMaxValue <= 0.0F Then
            FullMaxValue = 100.0F
        End If

        Dim UserMaxValue1 As Single = FullMaxValue
        Dim UserMinValue1 As Single
        Dim MeanValue As Single

        ' PercentOfMax levels are scaled by the data maximum: levels 10 to 90 with a maximum of
        ' 2000 give 200 to 1800. Other level types are used as absolute values.
        If UserLevelSet.ColorLevelType = ColorLevelTypeEnum.PercentOfMax Then
            UserMaxValue1 = UserLevelSet.GetMaxLevelValue() * FullMaxValue / 100.0F
            UserMinValue1 = UserLevelSet.GetMinLevelValue() * FullMaxValue / 100.0F
        Else
            UserMaxValue1 = UserLevelSet.GetMaxLevelValue()
            UserMinValue1 = UserLevelSet.GetMinLevelValue()
        End If

        ' Same 1e-6 guard as CreateBitmapFalseColor, so MeanValue never divides by zero.
        UserMaxValue1 = CType(Math.Max(UserMaxValue1, UserMinValue1 + 1.0E-06), Single)

        UserMinValue = UserMinValue1
        UserMaxValue = UserMaxValue1

        MeanValue = 255.0F / (UserMaxValue1 - UserMinValue1)

        ' Colour for values below the lowest level: black, LightSteelBlue on a white background,
        ' or the table's first colour when the lowest level is exactly 0, so that only negative
        ' values reach it.
        Dim NoThresholdColor As Color = Color.Black
        If WhiteBackground Then NoThresholdColor = Color.LightSteelBlue

        If UserMinValue1 = 0 Then NoThresholdColor = FalseColorTable(0)

        Dim addr As IntPtr = Data.Scan0
        Dim iSize As Integer = Data.Stride * bm.Height
        Dim Buffer(iSize - 1) As Byte
        Dim pad As Integer = Data.Stride - bm.Width * 3

        Dim GrayLevel(,) As Byte
        ReDim GrayLevel(-1, -1)
        If BuildGrayLevelArray Then ReDim GrayLevel(0 To NbrCols - 1, 0 To NbrRows - 1)

        ' One iteration per row; each row writes its own slice of Buffer.
        Parallel.For(0, NbrRows, Sub(iy)
                                     Dim tmpValue As Single
                                     Dim tmpColor As Byte
                                     Dim ibuf As Integer
                                     ibuf = iy * ((NbrCols * 3) + pad)

                                     For ix As Integer = 0 To NbrCols - 1
                                         Dim DTemp As Single
                                         ' A negative DTemp means the value is below the lowest
                                         ' level.
                                         DTemp = (ArrayData(ix, iy) - UserMinValue1)
                                         tmpValue = (Math.Max(0.0F, DTemp)) * MeanValue

                                         tmpColor = CType(Math.Min(tmpValue, 255), Byte)

                                         If BuildGrayLevelArray Then GrayLevel(ix, iy) = tmpColor

                                         If DTemp < 0 Then
                                             If Me.CoordinateSystem = CoordinateSystemType.Cartesian Then
                                                 Buffer(ibuf) = NoThresholdColor.B : ibuf += 1
                                                 Buffer(ibuf) = NoThresholdColor.G : ibuf += 1
                                                 Buffer(ibuf) = NoThresholdColor.R : ibuf += 1
                                             Else
                                                 ' In polar mode, below-range pixels inside the
                                                 ' circle of radius mCenterCol stay black whatever
                                                 ' NoThresholdColor is.
                                                 If (((ix - Me.mCenterCol) ^ 2 + (iy - Me.mCenterRow) ^ 2) < (Me.mCenterCol * Me.mCenterCol)) Then
                                                     Buffer(ibuf) = 0 : ibuf += 1
                                                     Buffer(ibuf) = 0 : ibuf += 1
                                                     Buffer(ibuf) = 0 : ibuf += 1
                                                 Else
                                                     Buffer(ibuf) = NoThresholdColor.B : ibuf += 1
                                                     Buffer(ibuf) = NoThresholdColor.G : ibuf += 1
                                                     Buffer(ibuf) = NoThresholdColor.R : ibuf += 1
                                                 End If
                                             End If
                                         Else
                                             ' Values at or above the lowest level take a table
                                             ' colour; values above the highest level saturate at
                                             ' entry 255.
                                             Buffer(ibuf) = FalseColorTable(CInt(tmpColor)).B : ibuf += 1
                                             Buffer(ibuf) = FalseColorTable(CInt(tmpColor)).G : ibuf += 1
                                             Buffer(ibuf) = FalseColorTable(CInt(tmpColor)).R : ibuf += 1
                                         End If
                                     Next
                                 End Sub)

        If BuildGrayLevelArray Then GrayLevelArray = GrayLevel

        ' Copy the RGB values back to the bitmap
        Marshal.Copy(Buffer, 0, addr, iSize)

        ' Unlock the pixels
        bm.UnlockBits(Data)

        Return bm
    End Function

    ''' <summary>
    '''   Creates a Bitmap (BandColorMap) for a given UserLevelSet
    ''' </summary>
    ''' <param name="UserLevelSet">used to create the false color table</param>
    ''' <param name="WhiteBackground">white background</param>
    ''' <param name="FullMinValue">min end of the Usercurve</param>
    ''' <param name="FullMaxValue">max end of the Usercurve</param>
    ''' <param name="UserMinValue">user specified min value</param>
    ''' <param name="UserMaxValue">user specified max value</param>
    ''' <returns>bitmap (BandColorMap)</returns>
    ''' <remarks></remarks>
    Friend Function CreateBitmapFalseColorBands(ByVal UserLevelSet As UserLevelSet, ByVal WhiteBackground As Boolean, ByRef FullMinValue As Single, ByRef FullMaxValue As Single, ByRef UserMinValue As Single, ByRef UserMaxValue As Single, ByVal Quantity As QuantityEnum, ByVal BuildGrayLevelArray As Boolean, ByRef GrayLevelArray(,) As Byte) As Bitmap
        ' full-sized image
        Dim bm As New Bitmap(NbrCols, NbrRows, PixelFormat.Format24bppRgb)
        ' Like the UserLevelSet overload of CreateBitmapFalseColor, but the set is switched to
        ' discrete levels before its table is read, so the image shows stepped bands. It runs on
        ' one thread, and below-range pixels use NoThresholdColor in both coordinate systems.
        Dim Data As BitmapData

        ' Specify the number of bytes in the Manipulated Image
        Dim rect As New Rectangle(0, 0, bm.Width, bm.Height)
        ' Lock the Manipulated Image
        Data = bm.LockBits(rect, ImageLockMode.ReadWrite, bm.PixelFormat)

        ' Access the Manipulated Image
        Dim iSize As Integer
        Dim pad As Integer
        Dim ix As Integer
        Dim iy As Integer
        Dim MeanValue As Single


        Dim log2 As Single = 6
        Dim ArrayData(,) As Single
        ArrayData = Me.BuildQuantityArray(Quantity, FullMinValue, FullMaxValue)

        ' Polar data never reports a negative minimum.
        If CoordinateSystem = CoordinateSystemType.Polar Then
            FullMinValue = Math.Max(0, FullMinValue)
        End If

        ' Set before FalseColorTable is read, so the table is built from the discrete setting.
        UserLevelSet.DiscreteLevels = True

        Dim FalseColorTable() As Color = UserLevelSet.FalseColorTable()

        If FullMaxValue <= 0.0F Then
            FullMaxValue = 100.0F
        End If

        Dim UsrMaxValue As Single = FullMaxValue
        Dim UsrMinValue As Single
        If UserLevelSet.ColorLevelType = ColorLevelTypeEnum.PercentOfMax Then
            UsrMaxValue = UserLevelSet.GetMaxLevelValue() * FullMaxValue / 100.0F
            UsrMinValue = UserLevelSet.GetMinLevelValue() * FullMaxValue / 100.0F
        Else
            UsrMaxValue = UserLevelSet.GetMaxLevelValue()
            UsrMinValue = UserLevelSet.GetMinLevelValue()
        End If

        ' Combined with the clamp above, a polar measurement returns FullMinValue as 0 from this
        ' method.
        If CoordinateSystem = CoordinateSystemType.Polar Then
            FullMinValue = Math.Min(0, FullMinValue)
        End If

        ' Same 1e-6 guard, so MeanValue never divides by zero.
        UsrMaxValue = CType(Math.Max(UsrMaxValue, UsrMinValue + 1.0E-06), Single)

        UserMinValue = UsrMinValue
        UserMaxValue = UsrMaxValue

        MeanValue = 255.0F / (UsrMaxValue - UsrMinValue)

        Dim NoThresholdColor As Color = Color.Black
        If WhiteBackground Then NoThresholdColor = Color.LightSteelBlue
        ' When the lowest level is 0, only negative values are below range, and they take the
        ' table's first colour.
        If UsrMinValue = 0 Then NoThresholdColor = FalseColorTable(0)

        Dim addr As IntPtr = Data.Scan0
        iSize = Data.Stride * bm.Height
        Dim Buffer(iSize - 1) As Byte
        pad = Data.Stride - bm.Width * 3
        ' A single write index runs through the whole buffer; the row padding is skipped at the
        ' end of each row below.
        Dim ibuf As Integer = 0

        Dim tmpValue As Single
        Dim tmpColor As Byte

        ' GrayLevelArray is resized only on request; otherwise the caller's array is left as it
        ' was.
        If BuildGrayLevelArray Then ReDim GrayLevelArray(0 To NbrCols - 1, 0 To NbrRows - 1)
        For iy = 0 To NbrRows - 1
            For ix = 0 To NbrCols - 1
                Dim DTemp As Single
                DTemp = (ArrayData(ix, iy) - UsrMinValue)
                tmpValue = (Math.Max(0.0F, DTemp)) * MeanValue
                tmpColor = CType(Math.Min(tmpValue, 255), Byte)
                If BuildGrayLevelArray Then GrayLevelArray(ix, iy) = tmpColor

                If DTemp < 0 Then
                    Buffer(ibuf) = NoThresholdColor.B : ibuf += 1
                    Buffer(ibuf) = NoThresholdColor.G : ibuf += 1
                    Buffer(ibuf) = NoThresholdColor.R : ibuf += 1
                Else
                    Buffer(ibuf) = FalseColorTable(CInt(tmpColor)).B : ibuf += 1
                    Buffer(ibuf) = FalseColorTable(CInt(tmpColor)).G : ibuf += 1
                    Buffer(ibuf) = FalseColorTable(CInt(tmpColor)).R : ibuf += 1
                End If
            Next
            ' Skips the padding bytes so the next row starts at the stride boundary.
            ibuf += pad
        Next

        ' Copy the RGB values back to the bitmap
        Marshal.Copy(Buffer, 0, addr, iSize)

        ' Unlock the pixels
        bm.UnlockBits(Data)

        Return bm
    End Function

    ''' <summary>
    ''' Initialize is Overridable, so a derived override runs here, before the derived class's own
    ''' field initializers and constructor body.
    ''' </summary>
    Public Sub New()
        Initialize()
    End Sub

    ''' <summary>
    ''' Tests a pixel against a circle given by its bounding rectangle. The radius is half the
    ''' rectangle's height. At the point's row, the half-width is sqrt(r^2 - dy^2), rounded to whole
    ''' columns and clipped to the image. Rows where that is at most 1, or where the square root is
    ''' NaN, count only the centre column.
    ''' </summary>
    Friend Function IsPointInCircle(ByVal Rect As RectangleF, ByVal Point As Point) As Boolean
        Dim CenterPoint As PointF
        CenterPoint.X = CType(Rect.Left + Rect.Right, Single) / 2
        CenterPoint.Y = CType(Rect.Top + Rect.Bottom, Single) / 2
        Dim Radius As Single

        ' Rows run from floor(Top) to floor(Bottom) + 1, clipped to the image.
        Dim cRowTop As Integer = Math.Max(0, CInt(Int(Rect.Top)))
        cRowTop = Math.Min(cRowTop, NbrRows - 1)
        Dim cRowBottom As Integer = Math.Max(0, CInt(Int(Rect.Bottom) + 1))
        cRowBottom = Math.Min(cRowBottom, NbrRows - 1)

        If Point.Y < cRowTop Or Point.Y > cRowBottom Then Return False

        Dim yr2 As Double = ((Rect.Bottom - Rect.Top) / 2) ^ 2
        Dim iRow As Integer = Point.Y
        ' Past the circle's edge, yr2 - dy^2 is negative and Sqrt gives NaN. Example: Rect (10,
        ' 10, 20, 20) has centre (20, 20) and radius 10. Row 26 has dy = 6 and a half-width of 8,
        ' so columns 12 to 28 pass. Row 31 gives NaN, so only column 20 passes.
        Radius = CType(Math.Sqrt(yr2 - CSng((iRow - CenterPoint.Y) ^ 2)), Single)
        Dim CXLeft As Integer
        Dim CXRight As Integer
        ' A comparison with NaN is always False, which is why NaN is tested on its own.
        If Radius <= 1 Or Double.IsNaN(Radius) Then
            CXLeft = CInt(CenterPoint.X)
            CXRight = CInt(CenterPoint.X)
        Else
            CXLeft = CInt(CenterPoint.X - Radius)
            CXRight = CInt(CenterPoint.X + Radius)
        End If

        ' bound by the image boundary
        CXLeft = Math.Max(0, CXLeft)
        CXLeft = Math.Min(NbrCols - 1, CXLeft)
        CXRight = Math.Max(0, CXRight)
        CXRight = Math.Min(NbrCols - 1, CXRight)

        ' Columns beyond the image are clipped above, so a point outside the image is never
        ' inside.
        If Point.X >= CXLeft And Point.X <= CXRight Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Tests a pixel against an ellipse inscribed in an integer rectangle. Right and Bottom are
    ''' treated as inclusive. The half-width at the point's row is sqrt(a * (1 - dy^2 / b)), with a
    ''' and b the squared half-width and half-height.
    ''' </summary>
    Friend Function IsPointinEllipse(ByVal Region As Rectangle, ByVal Point As Point) As Boolean
        Dim ellipseCenter As PointF
        ellipseCenter = New PointF
        Dim Radius As Single

        Dim cColLeft As Integer = Math.Max(Region.Left, 0)
        cColLeft = Math.Min(cColLeft, NbrCols - 1)
        Dim cColRight As Integer = Math.Max(Region.Right, 0)
        cColRight = Math.Min(cColRight, NbrCols - 1)
        Dim cRowTop As Integer = Math.Max(Region.Top, 0)
        cRowTop = Math.Min(cRowTop, NbrRows - 1)
        Dim cRowBottom As Integer = Math.Max(Region.Bottom, 0)
        cRowBottom = Math.Min(cRowBottom, NbrRows - 1)

        ' Rejects points outside the clipped bounding box before any floating-point work.
        If Point.Y < cRowTop Or Point.Y > cRowBottom Or Point.X < cColLeft Or Point.X > cColRight Then Return False
        ellipseCenter.X = CType((CType(Region.Left + Region.Right, Double) / 2), Single)
        ellipseCenter.Y = CType((CType(Region.Top + Region.Bottom, Double) / 2), Single)

        Dim a As Double = ((CType(Region.Left - Region.Right, Double) / 2) ^ 2)
        Dim b As Double = ((CType(Region.Top - Region.Bottom, Double) / 2) ^ 2)

        Dim iRow As Integer = Point.Y
        ' Example: Region (0, 0, 40, 20) has centre (20, 10), a = 400 and b = 100. Row 16 has dy =
        ' 6, giving sqrt(400 * 0.64) = 16, so columns 4 to 36 pass.
        Radius = CType(Math.Sqrt(a * (1 - CSng((iRow - ellipseCenter.Y) ^ 2) / b)), Single)

        Dim CXLeft As Integer
        Dim CXRight As Integer
        ' A thin row near the top or bottom, or a NaN, reduces the span to the centre column.
        If Radius <= 1 Or Double.IsNaN(Radius) Then
            CXLeft = CInt(ellipseCenter.X)
            CXRight = CInt(ellipseCenter.X)
        Else
            CXLeft = CInt(ellipseCenter.X - Radius)
            CXRight = CInt(ellipseCenter.X + Radius)
        End If

        ' bound by the image boundary
        CXLeft = Math.Max(0, CXLeft)
        CXLeft = Math.Min(NbrCols - 1, CXLeft)
        CXRight = Math.Max(0, CXRight)
        CXRight = Math.Min(NbrCols - 1, CXRight)

        If Point.X >= CXLeft And Point.X <= CXRight Then
            Return True
        Else
            Return False
        End If
    End Function

    ' Return true if the point is contained inside the rectangle.
    Friend Function IsPointinRectangle(ByVal Region As Rectangle, ByVal Point As Point) As Boolean
        ' Right and Bottom are inclusive here: Rectangle(0, 0, 10, 10) accepts x and y from 0 to
        ' 10. Every bound is clipped to the image, so points off the image return False.
        Dim cColLeft As Integer = Math.Max(Region.Left, 0)
        cColLeft = Math.Min(cColLeft, NbrCols - 1)
        Dim cColRight As Integer = Math.Max(Region.Right, 0)
        cColRight = Math.Min(cColRight, NbrCols - 1)
        Dim cRowTop As Integer = Math.Max(Region.Top, 0)
        cRowTop = Math.Min(cRowTop, NbrRows - 1)
        Dim cRowBottom As Integer = Math.Max(Region.Bottom, 0)
        cRowBottom = Math.Min(cRowBottom, NbrRows - 1)

        If Point.Y < cRowTop Or Point.Y > cRowBottom Or Point.X < cColLeft Or Point.X > cColRight Then Return False

        Return True
    End Function

    ' Return True if the point is in the polygon.
    Friend Function IsPointinPolygon(ByVal Region() As Point, ByVal Point As Point) As Boolean
        Dim InterceptCount As Integer
        Dim InterceptX() As Integer
        Dim InterceptCode() As Integer
        Dim nInter As Integer = 0
        Dim iY As Integer
        Dim iIntercept As Integer
        Dim pPoint1 As Point
        Dim pPoint2 As Point

        nInter = 0
        ' Intercepts are stored from index 1, and slot 0 is unused. There is room for one
        ' intercept per edge plus one spare; each horizontal edge on the row adds two entries and
        ' grows the arrays by one.
        InterceptX = New Integer(Region.GetUpperBound(0) + 1) {}
        InterceptCode = New Integer(Region.GetUpperBound(0) + 1) {}

        ' get the boundary rectangule from the Region
        Dim rbTop As Integer = Integer.MaxValue, rbLeft As Integer = Integer.MaxValue, rbRight As Integer = Integer.MinValue, rbBottom As Integer = Integer.MinValue
        ' The loop stops one short of the last point, which for a closed outline repeats the
        ' first.
        For i As Integer = 0 To Region.GetUpperBound(0) - 1
            If Region(i).X > rbRight Then rbRight = Region(i).X
            If Region(i).X < rbLeft Then rbLeft = Region(i).X
            If Region(i).Y > rbBottom Then rbBottom = Region(i).Y
            If Region(i).Y < rbTop Then rbTop = Region(i).Y
        Next
        ' bound by the image boundary
        rbLeft = Math.Max(rbLeft, 0)
        rbLeft = Math.Min(rbLeft, NbrCols - 1)
        rbRight = Math.Max(rbRight, 0)
        rbRight = Math.Min(rbRight, NbrCols - 1)
        rbTop = Math.Max(rbTop, 0)
        rbTop = Math.Min(rbTop, NbrRows - 1)
        rbBottom = Math.Max(rbBottom, 0)
        rbBottom = Math.Min(rbBottom, NbrRows - 1)

        ' preceding processing
        If Point.Y < rbTop Or Point.Y > rbBottom Or Point.X < rbLeft Or Point.X > rbRight Then Return False

        ' Only the point's own row is scanned, so the result depends only on the spans of that
        ' row.
        iY = Point.Y
        InterceptCount = 0
        For i As Integer = 0 To Region.GetUpperBound(0) - 1
            pPoint1 = Region(i)
            pPoint2 = Region(i + 1)
            ' InterceptX takes the X intercept and InterceptCode takes a code. The code is 0 when
            ' the row cuts the edge between its ends, 1 when the row passes through the edge's
            ' larger-Y end, 2 when it passes through the smaller-Y end, and -1 for both ends of a
            ' horizontal edge lying on the row.
            nInter = Me.IntersectScanLine(iY, pPoint1, pPoint2, iIntercept)
            ' A result of 0 means the row misses the edge, -1 means a horizontal edge lies on the
            ' row, and any other value means a single crossing at iIntercept.
            If (nInter <> 0) Then
                If ((nInter = -1)) Then
                    InterceptCount = InterceptCount + 1
                    ' Both ends of a horizontal edge are stored, each with code -1. The walk below
                    ' recognises them by that code and treats the run between them as one stretch.
                    InterceptX(InterceptCount) = pPoint1.X
                    InterceptCode(InterceptCount) = -1
                    ReDim Preserve InterceptX(InterceptX.GetUpperBound(0) + 1)
                    ReDim Preserve InterceptCode(InterceptCode.GetUpperBound(0) + 1)
                    InterceptCount = InterceptCount + 1
                    InterceptX(InterceptCount) = pPoint2.X
                    InterceptCode(InterceptCount) = -1
                Else
                    InterceptCount = InterceptCount + 1
                    InterceptX(InterceptCount) = iIntercept
                    ' When the row hits a vertex, each edge meeting there reports the same X, and
                    ' the codes tell the walk whether the outline crosses the row there or only
                    ' touches it.
                    If (iY = pPoint1.Y) Then
                        If (pPoint1.Y > pPoint2.Y) Then
                            InterceptCode(InterceptCount) = 1
                        Else
                            InterceptCode(InterceptCount) = 2
                        End If
                    ElseIf (iY = pPoint2.Y) Then
                        If (pPoint2.Y > pPoint1.Y) Then
                            InterceptCode(InterceptCount) = 1
                        Else
                            InterceptCode(InterceptCount) = 2
                        End If
                    Else
                        InterceptCode(InterceptCount) = 0
                    End If
                End If
            End If
        Next

        ' sort the intercept list from smallest to largest data value.
        Dim TempA As Integer
        Dim TempB As Integer
        Dim j As Integer
        ' Insertion sort over the 1-based entries; codes move with their X values. X values 30,
        ' 10, 20 become 10, 20, 30.
        For i As Integer = 2 To InterceptCount
            TempA = InterceptX(i)
            TempB = InterceptCode(i)
            j = i - 1
            While (j > 0 And InterceptX(j) > TempA)
                InterceptX(j + 1) = InterceptX(j)
                InterceptCode(j + 1) = InterceptCode(j)
                j = j - 1
            End While
            InterceptX(j + 1) = TempA
            InterceptCode(j + 1) = TempB
        Next

        ' Process the sorted intercept list.
        ' Based on the following rules, adjust or eliminate intercept of
        ' local maximum or minimum, so as to transform Y-direction local
        ' extrema into crossings, and to correctly handle X-direction
        ' boundary segments.
        '
        ' Rule 1: A point of local maximum or minimun in the Y direction
        ' should be treated as two crossings.  Keep both intercepts
        ' in the list.
        '
        ' Rule 2: A point of local extremum (may be point of intersection
        ' of the X direction boundary and the scan line) should be treated
        ' as one crossing.  Keep one intercept in the list, and erase
        ' the other.
        '
        ' Rule 3: A segment of X direction boundary should not generate any
        ' crossing by the scan line.  Erase both end-point intercepts.

        Dim InterceptIndex As Integer
        Dim XLeft As Integer
        Dim XRight As Integer
        Dim InterceptsLeft As Integer

        ' Walks the sorted intercepts from index 1. InterceptIndex is the left end of the current
        ' span.
        InterceptIndex = 1
        XRight = -1
        InterceptsLeft = InterceptCount
        While (InterceptIndex < InterceptCount)

            ' InterceptsLeft is the count of intercepts not yet used. With two left there is one span.
            ' With three left the middle one is a duplicate vertex and is dropped. At the same X,
            ' codes that sum to 3 mark a vertex the outline passes through and count once, while
            ' 1+1 or 2+2 mark a local extreme and count twice. Entries of -1 from horizontal edges
            ' are walked past to the far end.
            Select Case InterceptsLeft
                Case 2
                    ' Two left: the span is simply their X range.
                    XLeft = InterceptX(InterceptIndex)
                    XRight = InterceptX(InterceptIndex + 1)
                Case 3
                    ' Rule 2
                    XLeft = InterceptX(InterceptIndex)
                    ' The span runs from the first to the third intercept, and the extra step
                    ' skips the middle one.
                    XRight = InterceptX(InterceptIndex + 2)
                    InterceptIndex = InterceptIndex + 1
                Case 4
                    ' Rule 1
                    XLeft = InterceptX(InterceptIndex)
                    XRight = InterceptX(InterceptIndex + 1)
                    ' When the first two share an X and mark a crossing vertex or a horizontal
                    ' edge, exclusive-or when the second equals the third, all four collapse into
                    ' one span from the first X to the fourth. Example: X values 10, 10, 30, 30
                    ' with codes 1 and 2 in front give one span from 10 to 30.
                    If ((XLeft = XRight) And ((InterceptCode(InterceptIndex) + InterceptCode(InterceptIndex + 1)) = 3 Or InterceptCode(InterceptIndex) = -1 Or InterceptCode(InterceptIndex + 1) = -1)) Xor (XRight = InterceptX(InterceptIndex + 2)) Then
                        InterceptIndex = InterceptIndex + 2
                        XRight = InterceptX(InterceptIndex + 1)
                    End If
                Case Else
                    XLeft = InterceptX(InterceptIndex)
                    XRight = InterceptX(InterceptIndex + 1)
                    ' Two intercepts at one X that sum to 3 are a vertex the outline passes
                    ' through; one is skipped so the span runs on to the next intercept.
                    If (XLeft = XRight And InterceptCode(InterceptIndex) + InterceptCode(InterceptIndex + 1) = 3) Then
                        InterceptIndex = InterceptIndex + 1
                        XRight = InterceptX(InterceptIndex + 1)
                    ElseIf (XLeft = XRight And (InterceptCode(InterceptIndex) = -1 Or InterceptCode(InterceptIndex + 1) = -1)) Then
                        Dim bVal As Integer = 0
                        If InterceptCode(InterceptIndex) <> -1 Then bVal = InterceptCode(InterceptIndex)
                        If InterceptCode(InterceptIndex + 1) <> -1 Then bVal = InterceptCode(InterceptIndex + 1)
                        InterceptIndex = InterceptIndex + 1
                        While (InterceptCode(InterceptIndex + 1) <> -1)
                            InterceptIndex = InterceptIndex + 1
                        End While
                        XRight = InterceptX(InterceptIndex + 1)
                        If (XRight = InterceptX(InterceptIndex + 2) And InterceptCode(InterceptIndex + 2) = bVal) Then
                            InterceptIndex = InterceptIndex + 1
                            XRight = InterceptX(InterceptIndex + 1)
                        End If
                    End If
                    ' When the right end is a vertex the outline passes through, the span
                    ' continues past it.
                    If (XRight = InterceptX(InterceptIndex + 2)) Then
                        If ((InterceptCode(InterceptIndex + 1) + InterceptCode(InterceptIndex + 2)) = 3) Then
                            InterceptIndex = InterceptIndex + 1
                            XRight = InterceptX(InterceptIndex + 1)
                        End If
                    End If
                    ' When the right end shares its X with the next intercept but is not a
                    ' through-vertex, the span stops one column short.
                    If (XRight = InterceptX(InterceptIndex + 2)) Then
                        If ((InterceptCode(InterceptIndex + 1) + InterceptCode(InterceptIndex + 2)) <> 3) Then
                            XRight = XRight - 1
                        End If
                    End If
            End Select

            ' if segment endpoints range is within polygon boundary range, consider it inside.
            If (XLeft <= (NbrCols - 1) And XRight >= 0) Then
                If (XLeft < 0) Then XLeft = 0
                If (XRight >= (NbrCols - 1)) Then XRight = NbrCols - 1
                If (Point.X >= XLeft And Point.X <= XRight) Then Return True
            End If

            ' Moves to the next pair. InterceptsLeft then counts from the new left end to the last
            ' intercept.
            InterceptIndex = InterceptIndex + 2
            InterceptsLeft = InterceptCount - InterceptIndex + 1
        End While

        Return False
    End Function

    ''' <summary>
    ''' Finds where row YLocation meets the edge from Point1 to Point2. It returns 0 when the row
    ''' lies outside the edge's Y range, -1 with XIntercept = -1 for a horizontal edge (which must
    ''' then lie on the row), and otherwise 1 with XIntercept set to the crossing X rounded to an
    ''' integer.
    ''' </summary>
    Private Function IntersectScanLine(ByVal YLocation As Integer, ByVal Point1 As Point, ByVal Point2 As Point, ByRef XIntercept As Integer) As Integer
        Dim Slope As Single

        ' save time, test for y values above or below the segment
        If (YLocation < Point1.Y And YLocation < Point2.Y) Or
           (YLocation > Point1.Y And YLocation > Point2.Y) Then
            Return 0
        End If

        ' After the range test, a horizontal edge can only lie on the row itself.
        If (Point1.Y = Point2.Y) Then
            XIntercept = -1
            Return -1
        End If

        ' A vertical edge has no finite slope, so its X is used directly.
        If (Point1.X = Point2.X) Then
            XIntercept = Point1.X
        Else
            Slope = CSng(Point2.Y - Point1.Y) / CSng(Point2.X - Point1.X)
            ' Example: the edge from (0, 0) to (10, 20) has slope 2, and row 5 gives 2.5, which
            ' CInt rounds half to even to 2.
            XIntercept = CInt(((YLocation - Point1.Y) / Slope) + Point1.X)
        End If

        Return 1
    End Function
    ''' <summary>
    ''' Draws one quantity plane with FalseColorMap.FalseColorBands, or in grey, on one thread. It
    ''' takes the display range from the caller's UserMinValue and UserMaxValue without writing the
    ''' adjusted range back. A white background replaces values at or below 0, rather than those
    ''' mapping to grey level 0.
    ''' </summary>
    Public Function CreateBitmapFalseColorBands(ByVal WhiteBackground As Boolean, ByVal FalseColor As Boolean, ByVal LogScale As Boolean, ByRef FullMinValue As Single, ByRef FullMaxValue As Single, ByRef UserMinValue As Single, ByRef UserMaxValue As Single, ByVal Quantity As QuantityEnum, ByVal BuildGrayLevelArray As Boolean, ByRef GrayLevelArray(,) As Byte) As Bitmap

        ' full-sized image
        Dim bm As New Bitmap(NbrCols, NbrRows, PixelFormat.Format24bppRgb)
        Dim Data As BitmapData

        ' Specify the number of bytes in the Manipulated Image
        Dim rect As New Rectangle(0, 0, bm.Width, bm.Height)
        ' Lock the Manipulated Image
        Data = bm.LockBits(rect, ImageLockMode.ReadWrite, bm.PixelFormat)

        ' Access the Manipulated Image
        Dim iSize As Integer
        Dim pad As Integer
        Dim ix As Integer
        Dim iy As Integer
        Dim StdToUse As Single = 6.0F
        Dim mMeanGraylevel As Single
        Dim MeanValue As Single
        Dim stddev1 As Single
        Dim bValid As Boolean = True
        Dim ArrayData(,) As Single

        ' Fills FullMinValue and FullMaxValue through ByRef; only the polar clamp below changes
        ' them.
        ArrayData = Me.BuildQuantityArray(Quantity, FullMinValue, FullMaxValue)

        If CoordinateSystem = CoordinateSystemType.Polar Then
            FullMinValue = Math.Max(0, FullMinValue)
        End If

        Dim UsrMinValue As Single = UserMinValue
        Dim UsrMaxValue As Single = UserMaxValue
        ' Same 1e-6 guard as the other builders, applied to the caller's values.
        UsrMaxValue = CType(Math.Max(UsrMaxValue, UsrMinValue + 1.0E-06), Single)

        ' Log scale needs a positive minimum, so it becomes max / 10000 when the range is empty or
        ' starts at or below 0.
        If (UsrMinValue >= UsrMaxValue) Or ((LogScale = True) And (UsrMinValue <= 0.0F)) Then
            UsrMinValue = CType(UsrMaxValue / 10000.0F, Single)
        End If
        stddev1 = SybeRioCS.UnSafe.CalcStdDev(ArrayData, mMeanGraylevel)
        Dim sd1 As Single
        sd1 = CType((mMeanGraylevel + StdToUse * stddev1), Single)

        UsrMaxValue = CType(Math.Max(UsrMaxValue, UsrMinValue + 1.0E-06), Single)

        Dim GrayLevel2 As Single
        ' Log denominator, ln(max / min), used by the log branch below.
        GrayLevel2 = CType(Math.Log(UsrMaxValue / UsrMinValue), Single)
        MeanValue = 255.0F / (UsrMaxValue - UsrMinValue)

        If Not bValid Then UsrMinValue = 0

        Dim addr As IntPtr = Data.Scan0
        iSize = Data.Stride * bm.Height
        Dim Buffer(iSize - 1) As Byte
        pad = Data.Stride - bm.Width * 3
        ' A single write index runs through the buffer; padding is skipped at each row's end.
        Dim ibuf As Integer = 0

        Dim tmpValue As Single
        Dim tmpColor As Byte

        ' GrayLevelArray is resized and filled only on request.
        If BuildGrayLevelArray Then ReDim GrayLevelArray(0 To NbrCols - 1, 0 To NbrRows - 1)
        For iy = 0 To NbrRows - 1
            For ix = 0 To NbrCols - 1
                If LogScale Then
                    tmpValue = CType(255 * Math.Log(Math.Max(ArrayData(ix, iy), UsrMinValue) / UsrMinValue), Single) / GrayLevel2
                    ' Positive values that the log maps below 1 are lifted to 1, so they differ
                    ' from zero and negative data in the band image. With a minimum of 0.05, a
                    ' value of 0.01 would give 0 and becomes 1.
                    If (tmpValue < 1 AndAlso ArrayData(ix, iy) > 0) Then tmpValue = 1.0F
                Else
                    tmpValue = Math.Max(0, ArrayData(ix, iy) - UsrMinValue) * MeanValue
                End If
                tmpColor = CType(Math.Min(tmpValue, 255), Byte)

                If BuildGrayLevelArray Then GrayLevelArray(ix, iy) = tmpColor

                ' The white background is chosen by the data value, so only zero and negative data
                ' turn LightSteelBlue.
                If (WhiteBackground = True AndAlso ArrayData(ix, iy) <= 0) Then
                    Buffer(ibuf) = Color.LightSteelBlue.B : ibuf += 1
                    Buffer(ibuf) = Color.LightSteelBlue.G : ibuf += 1
                    Buffer(ibuf) = Color.LightSteelBlue.R : ibuf += 1
                ElseIf (FalseColor = True) Then
                    ' The 0 to 255 level indexes the band table, so it needs 256 entries.
                    Buffer(ibuf) = FalseColorMap.FalseColorBands(CInt(tmpColor)).B : ibuf += 1
                    Buffer(ibuf) = FalseColorMap.FalseColorBands(CInt(tmpColor)).G : ibuf += 1
                    Buffer(ibuf) = FalseColorMap.FalseColorBands(CInt(tmpColor)).R : ibuf += 1
                Else
                    Buffer(ibuf) = tmpColor : ibuf += 1
                    Buffer(ibuf) = tmpColor : ibuf += 1
                    Buffer(ibuf) = tmpColor : ibuf += 1
                End If
            Next
            ' Skips the row padding so the next row starts at the stride boundary.
            ibuf += pad
        Next

        ' Copy the RGB values back to the bitmap
        Marshal.Copy(Buffer, 0, addr, iSize)

        ' Unlock the pixels
        bm.UnlockBits(Data)

        Return bm
    End Function

    ''' <summary>
    ''' Slides a copy of VD in pixel units across the image on a grid whose step is one fifth of
    ''' VD's pixel size, at least 1. At each position it reads the selected quantity from VD's
    ''' colour and returns the smallest and largest values with the Locations where they were read.
    ''' If the image is smaller than VD, no position is tried, and MinValue and MaxValue come back
    ''' as Single.MaxValue and Single.MinValue at (0, 0).
    ''' </summary>
    Public Sub FindMinMaxValues(ByRef MinPosition As Point, ByRef MaxPosition As Point, ByRef MinValue As Single,
                                ByRef MaxValue As Single, ByVal VD As RegionOfInterest, QuanitySelected As QuantityEnum)

        Dim VD1 As RegionOfInterest = VD.Clone(True)
        ' Pixel scale makes the integer column and row set below direct pixel locations.
        VD1.LocationDistanceScale = DistanceScaleType.Pixels

        ' IBS is the step-free margin: positions run from 0 to NbrCols - IBS and to NbrRows - IBS.
        Dim IBS = Math.Max(1, VD.SizePixels(Me))
        ' Example: a 25-pixel VD gives a step of 5. A 1000-column image then has floor(975 / 5) +
        ' 1 = 196 column positions, from 0 to 975.
        Dim slice = Math.Max(1, VD.SizePixels(Me) \ 5)

        ' Start values that any real reading replaces.
        Dim pmax = Single.MinValue
        Dim pmin = Single.MaxValue
        Dim pMinP As New Point
        Dim pMaxP As New Point

        ' Lock object for the merge step at the end of each worker.
        Dim thing As New Object

        ' One iteration per grid column. Each worker keeps its own (min, max, min location, max
        ' location) tuple, and the last lambda merges it into the shared results under the lock.
        Parallel.For(0, CInt(Math.Floor((NbrCols - IBS) / slice)) + 1,
                         Function() Tuple.Create(pmin, pmax, pMinP, pMaxP),
                         Function(i, loopstate, minMaxMinPMaxP)

                             Dim ColS As Integer = i * slice

                             ' A clone per iteration means no two threads move the same region.
                             Dim VDClone As RegionOfInterest = VD1.Clone(False)

                             Dim Luminance1 = minMaxMinPMaxP.Item1
                             Dim LUminance2 = minMaxMinPMaxP.Item2
                             Dim Chk1 = minMaxMinPMaxP.Item3
                             Dim Chk2 = minMaxMinPMaxP.Item4
                             For row = 0 To Me.NbrRows - IBS Step slice
                                 VDClone.Location = New PointF(ColS, row)
                                 Dim QuantityValue As Single
                                 Dim cie = VDClone.GetColor(Me)
                                 ' Unlisted quantities fall back to Y.
                                 Select Case QuanitySelected
                                     Case QuantityEnum.ColorTemp
                                         QuantityValue = cie.CCTemp
                                     Case QuantityEnum.cx
                                         QuantityValue = cie.Cx
                                     Case QuantityEnum.cy
                                         QuantityValue = cie.Cy
                                     Case QuantityEnum.u
                                         QuantityValue = cie.u
                                     Case QuantityEnum.v
                                         QuantityValue = cie.v
                                     Case QuantityEnum.X
                                         QuantityValue = cie.X
                                     Case QuantityEnum.Y
                                         QuantityValue = cie.Y
                                     Case QuantityEnum.Z
                                         QuantityValue = cie.Z
                                     Case Else
                                         QuantityValue = cie.Y
                                 End Select

                                 ' Strict comparisons keep the first position found when values
                                 ' tie.
                                 If QuantityValue < Luminance1 Then
                                     Luminance1 = QuantityValue
                                     Chk1.X = ColS
                                     Chk1.Y = row
                                 End If
                                 If QuantityValue > LUminance2 Then
                                     LUminance2 = QuantityValue
                                     Chk2.X = ColS
                                     Chk2.Y = row
                                 End If
                             Next

                             Return Tuple.Create(Luminance1, LUminance2, Chk1, Chk2)
                         End Function,
                         Sub(minmaxminpmaxp)
                             ' Only one worker at a time may compare with and replace the shared
                             ' extremes.
                             SyncLock thing

                                 If minmaxminpmaxp.Item1 < pmin Then
                                     pmin = minmaxminpmaxp.Item1
                                     pMinP = minmaxminpmaxp.Item3
                                 End If
                                 If minmaxminpmaxp.Item2 > pmax Then
                                     pmax = minmaxminpmaxp.Item2
                                     pMaxP = minmaxminpmaxp.Item4
                                 End If
                             End SyncLock

                         End Sub
                        )

        ' The outputs are written once, after all workers have merged.
        MaxValue = pmax
        MinValue = pmin
        MinPosition = pMinP
        MaxPosition = pMaxP
    End Sub

    ''' <summary>
    ''' Copies the base metadata from MySource to MyClone. CIEReference and each filled stats slot
    ''' are replaced by the result of their Clone, and empty ones become Nothing. Members not
    ''' assigned here, such as mElapsedTime, UGR, the ignore settings and stats slot 0, keep the
    ''' clone's own values.
    ''' </summary>
    Protected Sub CloneBaseMembers(ByRef MyClone As MeasurementBase, ByVal MySource As MeasurementBase)
        MyClone.mBinLevelCol = MySource.mBinLevelCol
        MyClone.mBinLevelRow = MySource.mBinLevelRow
        MyClone.mCCDTemperature = MySource.mCCDTemperature
        MyClone.mCenterCol = MySource.mCenterCol
        MyClone.mCenterRow = MySource.mCenterRow
        MyClone.mColorCalibrationName = MySource.mColorCalibrationName
        MyClone.mContent = MySource.mContent
        MyClone.mCoordinateSystem = MySource.mCoordinateSystem
        MyClone.mDatabaseID = MySource.mDatabaseID
        MyClone.mDescription = MySource.mDescription
        MyClone.mDistanceUnit = MySource.mDistanceUnit
        MyClone.mDUTAnglePhiDeg = MySource.mDUTAnglePhiDeg
        MyClone.mDUTAngleThetaDeg = MySource.mDUTAngleThetaDeg
        MyClone.mDUTDistance = MySource.mDUTDistance
        MyClone.mDUTPositionX = MySource.mDUTPositionX
        MyClone.mDUTPositionY = MySource.mDUTPositionY
        MyClone.mGoniType = MySource.mGoniType
        MyClone.mMeasurementDateTime = MySource.MeasurementDateTime
        MyClone.mNbrAveraged = MySource.mNbrAveraged
        MyClone.mNotes = MySource.Notes
        MyClone.mPhotometricTerm = MySource.mPhotometricTerm
        MyClone.mPhotometricUnit = MySource.mPhotometricUnit
        MyClone.mScaleFactorCol = MySource.mScaleFactorCol
        MyClone.mScaleFactorRow = MySource.mScaleFactorRow
        MyClone.mSpectralResponse = MySource.mSpectralResponse
        ' Cleared first, so a source without a reference leaves the clone without one.
        MyClone.CIEReference = Nothing

        If MySource.CIEReference IsNot Nothing Then
            MyClone.CIEReference = MySource.CIEReference.Clone
        End If
        MyClone.mMoireRemoved = MySource.mMoireRemoved

        Dim flt As Short

        ' Starts at slot 1, so slot 0 of the clone is left as it was.
        For flt = 1 To 6
            MyClone.mImageStats(flt) = Nothing
            If MySource.mImageStats(flt) IsNot Nothing Then
                MyClone.mImageStats(flt) = MySource.mImageStats(flt).Clone
            End If
        Next
    End Sub

    ''' <summary>
    ''' Takes the geometry from an image: centre, scale per pixel, bin levels and DUT distance.
    ''' Units, terms and the other metadata are left unchanged.
    ''' </summary>
    Protected Sub SetMembersFromImage(ByVal Image As RiImageBase)
        Me.mCenterCol = Image.CenterCol
        Me.mCenterRow = Image.CenterRow
        Me.mScaleFactorCol = Image.ScaleFactorCol
        Me.mScaleFactorRow = Image.ScaleFactorRow
        Me.mBinLevelCol = Image.BinLevelCol
        Me.mBinLevelRow = Image.BinLevelRow
        Me.mDUTDistance = Image.DUTDistance
    End Sub

    ''' <summary>
    ''' Default indexer over the seven stats slots; an index outside 0 to 6 raises
    ''' IndexOutOfRangeException.
    ''' </summary>
    Default Public Property ImageStats(ByVal FilterPosition As Short) As RiImageStats
        Get
            Return mImageStats(FilterPosition)
        End Get
        Set(ByVal value As RiImageStats)
            mImageStats(FilterPosition) = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Resets the metadata to defaults: luminance in nits, photometric response, Cartesian
    ''' coordinates, TypeC goniometer, metres, 0.001 per pixel and a single plane. mDistanceUnit is
    ''' assigned directly, so the setter's sign rule is not applied. CIEReference and the stats
    ''' slots are not reset here.
    ''' </summary>
    Public Overridable Sub Initialize()
        mBinLevelCol = 0
        mBinLevelRow = 0
        mCCDTemperature = 0.0F
        mCenterCol = 0.0F
        mCenterRow = 0.0F
        mColorCalibrationName = ""
        mContent = MeasurementContentType.Monochromatic
        mCoordinateSystem = CoordinateSystemType.Cartesian
        mDatabaseID = 0
        mDescription = ""
        mDistanceUnit = DistanceUnitType.Meters
        mDUTAnglePhiDeg = 1.0F
        mDUTAngleThetaDeg = 1.0F
        mDUTDistance = 1.0F
        mDUTPositionX = 0.0F
        mDUTPositionY = 0.0F
        mGoniType = GoniometerType.TypeC
        mMeasurementDateTime = DateTime.FromOADate(0)
        mNbrAveraged = 0
        mNotes = ""
        mPhotometricTerm = PhotometricTermType.Luminance
        mPhotometricUnit = PhotometricUnitType.Luminance_Nit
        mScaleFactorCol = 0.001F
        mScaleFactorRow = 0.001F
        mSpectralResponse = SpectralResponseType.Photometric
        mMoireRemoved = False
    End Sub

#Region "Physical and Pixel Translation"
    ''' <summary>
    '''   Returns the physical width of the Imagef in physical units (assumes DistanceUnit as Basic unit of measure)
    ''' </summary>
    Public Function PhysicalWidth() As Single
        ' Example: 1000 columns at 0.001 with a conversion factor of 1 give 1.0.
        Return Me.NbrCols * mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)
    End Function

    ''' <summary>
    '''   Returns the physical height of the Imagef in physical units (assumes DistanceUnit as Basic unit of measure)
    ''' </summary>
    Public Function PhysicalHeight() As Single
        Return Me.NbrRows * mScaleFactorRow * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)
    End Function

    ''' <summary>
    '''   Returns the physical distance from the center of the Imagef to the left edge of the Imagef (assumes DistanceUnit as Basic unit of measure)
    ''' </summary>
    Public Function PhysicalLeft() As Single
        ' Negative, because the left edge lies in the negative X direction from the centre: a
        ' centre at column 500 with a scale of 0.001 gives -0.5.
        Return -(Me.mCenterCol * mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit))
    End Function

    ''' <summary>
    '''   Returns the physical distance from the center of the Imagef to the right edge of the Imagef (assumes DistanceUnit as Basic unit of measure)
    ''' </summary>
    Public Function PhysicalRight() As Single
        ' Columns from the centre to the right edge, in physical units: 1000 columns with the
        ' centre at 500 give 0.5.
        Return ((Me.NbrCols - Me.mCenterCol) * mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit))
    End Function

    ''' <summary>
    '''   Returns the physical distance from the center of the Imagef to the top edge of the Imagef (assumes DistanceUnit as Basic unit of measure)
    ''' </summary>
    Public Function PhysicalTop() As Single
        ' Physical Y grows upward, so the top edge is positive: rows 0 to 400 above a centre row
        ' of 400 give 0.4.
        Return Me.mCenterRow * mScaleFactorRow * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)
    End Function

    ''' <summary>
    '''   Returns the physical distance from the center of the Imagef to the bottom edge of the Imagef (assumes DistanceUnit as Basic unit of measure)
    ''' </summary>
    Public Function PhysicalBottom() As Single
        ' Negative when the centre lies above the bottom: 800 rows with the centre at 400 give
        ' -0.4.
        Return (Me.mCenterRow - Me.NbrRows) * mScaleFactorRow * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)
    End Function


    ''' <summary>
    '''   Returns the FOV in Degrees (assumes DistanceUnit as Basic unit of measure)
    ''' </summary>
    Public Function FOV() As SizeF
        ' A distance of 0 would make every angle 90 degrees, so 1 is used instead.
        Dim Distance As Single = mDUTDistance
        If Distance = 0 Then
            Distance = 1.0F
        End If
        ' Half-angle from the axis to the edge, in degrees. The width here is not multiplied by
        ' the unit conversion factor. A width of 1.0 at a distance of 1 gives atan(0.5), about
        ' 26.57.
        Dim AngleDeg As Double = 180 * Math.Atan2(((NbrCols * mScaleFactorCol) / 2), Distance) / Math.PI
        Dim AngleDeg2 As Double = 180 * Math.Atan2(((NbrRows * mScaleFactorRow) / 2), Distance) / Math.PI
        Return New SizeF(CType(AngleDeg, Single), CType(AngleDeg2, Single))
    End Function

    ''' <summary>
    '''   Provided the physical location, returns the <c>system.drawing.Point</c> location in pixels of the Imagef
    ''' </summary>
    ''' <param name="PhysicalLocation">physical location to translate to a pixel location</param>
    Public Function PhysicalToPixel(ByVal PhysicalLocation As PointF) As Point
        ' Physical X grows right and Y grows up, while pixel rows grow down, hence the minus sign.
        ' With the centre at (500, 400), a scale of 0.001 and a factor of 1, the point (0.1, 0.2)
        ' maps to pixel (600, 200). CType rounds to the nearest integer.
        Dim retPixPoint As New Point
        retPixPoint.X = CType(Me.mCenterCol + (PhysicalLocation.X / UOM.GetDistanceConversionFactor(Me.mDistanceUnit)) / mScaleFactorCol, Integer)
        retPixPoint.Y = CType(Me.mCenterRow - (PhysicalLocation.Y / UOM.GetDistanceConversionFactor(Me.mDistanceUnit)) / mScaleFactorRow, Integer)
        Return retPixPoint
    End Function

    ''' <summary>
    '''   Provided the physical location, returns the <c>system.drawing.Point</c> location in pixels of the Imagef
    ''' </summary>
    ''' <param name="PhysicalUpperLeftLocation">physical location to translate to a pixel location</param>
    Public Function PhysicalUpperLeftToPixel(ByVal PhysicalUpperLeftLocation As PointF) As Point
        ' Upper-left physical coordinates start at the top-left corner with Y pointing down, so
        ' there is no centre offset and no sign flip.
        Dim retPixPoint As New Point
        retPixPoint.X = CType(PhysicalUpperLeftLocation.X / (UOM.GetDistanceConversionFactor(Me.mDistanceUnit) * mScaleFactorCol), Integer)
        retPixPoint.Y = CType(PhysicalUpperLeftLocation.Y / (UOM.GetDistanceConversionFactor(Me.mDistanceUnit) * mScaleFactorRow), Integer)
        Return retPixPoint
    End Function

    ''' <summary>
    ''' Sizes have no origin, so only the scale and unit apply; the result is rounded to whole
    ''' pixels.
    ''' </summary>
    Public Function PhysicalToPixel(ByVal PhysicalSize As SizeF) As Size
        Dim retSize As New Size
        retSize.Width = CType(PhysicalSize.Width / (UOM.GetDistanceConversionFactor(Me.mDistanceUnit) * mScaleFactorCol), Integer)
        retSize.Height = CType(PhysicalSize.Height / (UOM.GetDistanceConversionFactor(Me.mDistanceUnit) * mScaleFactorRow), Integer)
        Return retSize
    End Function

    ''' <summary>
    '''   Provided the physical location, returns the <c>system.drawing.PointF</c> location in pixels of the Imagef
    ''' </summary>
    ''' <param name="PhysicalLocation">physical location to translate to a pixel location</param>
    Public Function PhysicalToPixelF(ByVal PhysicalLocation As PointF) As PointF
        Dim retPixPoint As New PointF
        ' Same as PhysicalToPixel, without rounding.
        retPixPoint.X = CType(Me.mCenterCol + (PhysicalLocation.X / UOM.GetDistanceConversionFactor(Me.mDistanceUnit)) / mScaleFactorCol, Single)
        retPixPoint.Y = CType(Me.mCenterRow - (PhysicalLocation.Y / UOM.GetDistanceConversionFactor(Me.mDistanceUnit)) / mScaleFactorRow, Single)
        Return retPixPoint
    End Function

    Public Function PhysicalUpperLeftToPixelF(ByVal PhysicalUpperLeftLocation As PointF) As PointF
        Dim retPixPoint As New PointF
        retPixPoint.X = CType(PhysicalUpperLeftLocation.X / (UOM.GetDistanceConversionFactor(Me.mDistanceUnit) * mScaleFactorCol), Single)
        retPixPoint.Y = CType(PhysicalUpperLeftLocation.Y / (UOM.GetDistanceConversionFactor(Me.mDistanceUnit) * mScaleFactorRow), Single)
        Return retPixPoint
    End Function

    Public Function PhysicalToPixelF(ByVal PhysicalSize As SizeF) As SizeF
        Dim retSize As New SizeF
        retSize.Width = CType(PhysicalSize.Width / (UOM.GetDistanceConversionFactor(Me.mDistanceUnit) * mScaleFactorCol), Single)
        retSize.Height = CType(PhysicalSize.Height / (UOM.GetDistanceConversionFactor(Me.mDistanceUnit) * mScaleFactorRow), Single)
        Return retSize
    End Function

    ''' <summary>
    ''' Moves the origin from the centre to the top-left corner and flips Y. With centre offsets
    ''' (0.5, 0.4), the point (0.1, 0.2) becomes (0.6, 0.2).
    ''' </summary>
    Public Function PhysicalToPhysicalUpperLeft(ByVal PhysicalLoc As PointF) As PointF
        Dim retPhysicalLoc As PointF
        retPhysicalLoc.X = CType((Me.mCenterCol * mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)) + PhysicalLoc.X, Single)
        retPhysicalLoc.Y = CType((Me.mCenterRow * mScaleFactorRow * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)) - PhysicalLoc.Y, Single)
        Return retPhysicalLoc
    End Function

    ''' <summary>
    ''' Inverse of PhysicalToPhysicalUpperLeft: (0.6, 0.2) maps back to (0.1, 0.2).
    ''' </summary>
    Public Function PhysicalUpperLeftToPhysical(ByVal PhysicalUpperLeftLoc As PointF) As PointF
        Dim retPhysicalLoc As PointF
        retPhysicalLoc.X = CType(PhysicalUpperLeftLoc.X - (Me.mCenterCol * mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)), Single)
        retPhysicalLoc.Y = CType((Me.mCenterRow * mScaleFactorRow * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)) - PhysicalUpperLeftLoc.Y, Single)
        Return retPhysicalLoc
    End Function

    ''' <summary>
    ''' Inverse of PhysicalToPixel: pixel (600, 200) with the centre at (500, 400) and a scale of
    ''' 0.001 gives (0.1, 0.2).
    ''' </summary>
    Public Function PixelToPhysical(ByVal PixelLoc As Point) As PointF
        Dim retPhysicalLoc As New PointF
        retPhysicalLoc.X = CType(((PixelLoc.X - Me.mCenterCol) * mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)), Single)
        retPhysicalLoc.Y = CType(((Me.mCenterRow - PixelLoc.Y) * mScaleFactorRow * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)), Single)
        Return retPhysicalLoc
    End Function

    ''' <summary>
    ''' Pixel index times scale, measured from the top-left corner with Y pointing down.
    ''' </summary>
    Public Function PixelToPhysicalUpperLeft(ByVal PixelLoc As Point) As PointF
        Dim retPhysicalLoc As New PointF
        retPhysicalLoc.X = CType((PixelLoc.X * mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)), Single)
        retPhysicalLoc.Y = CType((PixelLoc.Y * mScaleFactorRow * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)), Single)
        Return retPhysicalLoc
    End Function

    Public Function PixelFToPhysical(ByVal PixelLoc As PointF) As PointF
        Dim retPhysicalLoc As New PointF
        retPhysicalLoc.X = CType(((PixelLoc.X - Me.mCenterCol) * mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)), Single)
        retPhysicalLoc.Y = CType(((Me.mCenterRow - PixelLoc.Y) * mScaleFactorRow * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)), Single)
        Return retPhysicalLoc
    End Function

    Public Function PixelFToPhysicalUpperLeft(ByVal PixelLoc As PointF) As PointF
        Dim retPhysicalLoc As New PointF
        retPhysicalLoc.X = CType((PixelLoc.X * mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)), Single)
        retPhysicalLoc.Y = CType((PixelLoc.Y * mScaleFactorRow * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)), Single)
        Return retPhysicalLoc
    End Function

    ''' <summary>
    ''' Both dimensions stay positive here.
    ''' </summary>
    Public Function PixelFToPhysical(ByVal PixelSize As SizeF) As SizeF
        Dim retPhysicalSize As New SizeF
        retPhysicalSize.Width = CType(PixelSize.Width * mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit), Single)
        retPhysicalSize.Height = CType(PixelSize.Height * mScaleFactorRow * UOM.GetDistanceConversionFactor(Me.mDistanceUnit), Single)
        Return retPhysicalSize
    End Function

    ''' <summary>
    ''' The height is negated, since a downward pixel extent is a negative physical Y extent. The
    ''' SizeF overload above keeps the sign.
    ''' </summary>
    Public Function PixelToPhysical(ByVal PixelSize As Size) As SizeF
        Dim retPhysicalSize As New SizeF
        retPhysicalSize.Width = CType(PixelSize.Width * mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit), Single)
        retPhysicalSize.Height = CType(-PixelSize.Height * mScaleFactorRow * UOM.GetDistanceConversionFactor(Me.mDistanceUnit), Single)
        Return retPhysicalSize
    End Function

    ''' <summary>
    ''' Dividing by NbrCols - 1 maps the last pixel to exactly 1: in a 1001-column image, column 500
    ''' gives 0.5. VB's / is floating point, so a one-column image gives infinity or NaN rather than
    ''' an exception.
    ''' </summary>
    Public Function PixelToRelative(ByVal PixelLoc As Point) As PointF
        ' note that the "-1" is here because image pixels vary over [0..NbrCols-1, 0..NbrRows-1]
        Dim retRelLoc As New PointF(CType(PixelLoc.X / (Me.NbrCols - 1), Single), CType(PixelLoc.Y / (Me.NbrRows - 1), Single))
        Return retRelLoc
    End Function

    Public Function PixelFToRelative(ByVal PixelLoc As PointF) As PointF
        ' note that the "-1" is here because image pixels vary over [0..NbrCols-1, 0..NbrRows-1]
        Dim retRelLoc As New PointF(PixelLoc.X / (Me.NbrCols - 1), PixelLoc.Y / (Me.NbrRows - 1))
        Return retRelLoc
    End Function

    Public Function PixelFToRelative(ByVal PixelSize As SizeF) As SizeF
        ' note that the "-1" is here because image pixels vary over [0..NbrCols-1, 0..NbrRows-1]
        Dim retRelSize As New SizeF(PixelSize.Width / (Me.NbrCols - 1), PixelSize.Height / (Me.NbrRows - 1))
        Return retRelSize
    End Function

    ''' <summary>
    ''' Inverse of PixelToRelative, rounded to the nearest pixel.
    ''' </summary>
    Public Function RelativeToPixel(ByVal RelativeLoc As PointF) As Point
        Dim retPixLoc As New Point(CType(RelativeLoc.X * (Me.NbrCols - 1), Integer), CType(RelativeLoc.Y * (Me.NbrRows - 1), Integer))
        Return retPixLoc
    End Function

    Public Function RelativeToPixelF(ByVal RelativeLoc As PointF) As PointF
        Dim retPixLoc As New PointF(RelativeLoc.X * (Me.NbrCols - 1), RelativeLoc.Y * (Me.NbrRows - 1))
        Return retPixLoc
    End Function

    Public Function RelativeToPixelF(ByVal SizeF As SizeF) As SizeF
        Dim retPixSize As New SizeF(SizeF.Width * (Me.NbrCols - 1), SizeF.Height * (Me.NbrRows - 1))
        Return retPixSize
    End Function


    ''' <summary>
    ''' Physical to pixel as in PhysicalToPixelF, then divided by NbrCols - 1 and NbrRows - 1.
    ''' </summary>
    Public Function PhysicalToRelative(ByVal PhysicalLocation As PointF) As PointF
        Dim retRelLoc As New PointF
        Dim PixelLoc_x As Single
        Dim PixelLoc_y As Single
        PixelLoc_x = mCenterCol + (PhysicalLocation.X / UOM.GetDistanceConversionFactor(mDistanceUnit)) / mScaleFactorCol
        PixelLoc_y = mCenterRow - (PhysicalLocation.Y / UOM.GetDistanceConversionFactor(mDistanceUnit)) / mScaleFactorRow
        retRelLoc.X = PixelLoc_x / (NbrCols - 1)
        retRelLoc.Y = PixelLoc_y / (NbrRows - 1)
        Return retRelLoc
    End Function

    ''' <summary>
    ''' Upper-left physical to pixel without a centre offset, then to the 0-to-1 range.
    ''' </summary>
    Public Function PhysicalUpperLeftToRelative(ByVal PhysicalUpperLeftLocation As PointF) As PointF
        Dim retRelLoc As New PointF
        Dim PixelLoc_x As Single
        Dim PixelLoc_y As Single

        PixelLoc_x = PhysicalUpperLeftLocation.X / UOM.GetDistanceConversionFactor(mDistanceUnit) / mScaleFactorCol
        PixelLoc_y = PhysicalUpperLeftLocation.Y / UOM.GetDistanceConversionFactor(mDistanceUnit) / mScaleFactorRow
        retRelLoc.X = PixelLoc_x / (NbrCols - 1)
        retRelLoc.Y = PixelLoc_y / (NbrRows - 1)
        Return retRelLoc
    End Function

    Public Function PhysicalToRelative(ByVal PhysicalSize As SizeF) As SizeF
        Dim retRelSize As New SizeF
        Dim PixelLoc_x As Single
        Dim PixelLoc_y As Single

        PixelLoc_x = PhysicalSize.Width / UOM.GetDistanceConversionFactor(mDistanceUnit) / mScaleFactorCol
        PixelLoc_y = PhysicalSize.Height / UOM.GetDistanceConversionFactor(mDistanceUnit) / mScaleFactorRow
        retRelSize.Width = PixelLoc_x / (NbrCols - 1)
        retRelSize.Height = PixelLoc_y / (NbrRows - 1)
        Return retRelSize
    End Function

    ''' <summary>
    ''' Relative to pixel, then pixel to centre-based physical with Y up.
    ''' </summary>
    Public Function RelativeToPhysical(ByVal RelativeLoc As PointF) As PointF
        Dim retPhysicalLoc As New PointF
        Dim PixelLoc_x As Single
        Dim PixelLoc_y As Single

        PixelLoc_x = RelativeLoc.X * (NbrCols - 1)
        PixelLoc_y = RelativeLoc.Y * (NbrRows - 1)
        retPhysicalLoc.X = (PixelLoc_x - mCenterCol) * mScaleFactorCol * UOM.GetDistanceConversionFactor(mDistanceUnit)
        retPhysicalLoc.Y = (mCenterRow - PixelLoc_y) * mScaleFactorRow * UOM.GetDistanceConversionFactor(mDistanceUnit)
        Return retPhysicalLoc
    End Function

    Public Function RelativeToPhysicalUpperLeft(ByVal RelativeLoc As PointF) As PointF
        Dim retPhysicalLoc As New PointF
        Dim PixelLoc_x As Single
        Dim PixelLoc_y As Single

        PixelLoc_x = RelativeLoc.X * (NbrCols - 1)
        PixelLoc_y = RelativeLoc.Y * (NbrRows - 1)
        retPhysicalLoc.X = PixelLoc_x * mScaleFactorCol * UOM.GetDistanceConversionFactor(mDistanceUnit)
        retPhysicalLoc.Y = PixelLoc_y * mScaleFactorRow * UOM.GetDistanceConversionFactor(mDistanceUnit)
        Return retPhysicalLoc
    End Function

    Public Function RelativeToPhysical(ByVal RelativeSize As SizeF) As SizeF
        Dim retPhysicalSize As New SizeF
        Dim PixelLoc_x As Single
        Dim PixelLoc_y As Single

        PixelLoc_x = RelativeSize.Width * (NbrCols - 1)
        PixelLoc_y = RelativeSize.Height * (NbrRows - 1)
        retPhysicalSize.Width = PixelLoc_x * mScaleFactorCol * UOM.GetDistanceConversionFactor(mDistanceUnit)
        retPhysicalSize.Height = PixelLoc_y * mScaleFactorRow * UOM.GetDistanceConversionFactor(mDistanceUnit)
        Return retPhysicalSize
    End Function


    ''' <summary>
    ''' Returns polar coordinates of a pixel about the centre: X is the physical radius and Y is the
    ''' angle in degrees, counter-clockwise from +X with Y up, from 0 up to 360. Physical (-1, 1)
    ''' gives atan(-1) = -45, plus 180, so 135. (1, -1) gives -45 + 360 = 315. The centre itself
    ''' gets 90.
    ''' </summary>
    Public Function PixelToAngle(ByVal PixelLoc As Point) As PointF
        Dim Theta As Single
        Dim Radius As Single
        Dim RetAngle As New PointF

        Dim PhysicalX As Single
        Dim PhysicalY As Single

        PhysicalX = (PixelLoc.X - Me.mCenterCol) * mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)
        PhysicalY = (Me.mCenterRow - PixelLoc.Y) * mScaleFactorRow * UOM.GetDistanceConversionFactor(Me.mDistanceUnit)
        Radius = CType(Math.Sqrt(Math.Pow(PhysicalX, 2) + Math.Pow(PhysicalY, 2)), Single)
        RetAngle.X = Radius

        ' Atan would divide by zero on the vertical axis, so straight up is 90 and straight down
        ' is 270.
        If PhysicalX = 0 Then
            Theta = 90.0F
            If PhysicalY < 0 Then Theta = Theta + 180.0F
        Else
            Theta = CType(Math.Atan(PhysicalY / PhysicalX) * 57.29577F, Single) 'RtoD 
            If PhysicalX < 0 Then
                Theta = Theta + 180.0F
            ElseIf PhysicalY < 0 Then
                Theta = Theta + 360.0F
            End If
        End If

        RetAngle.X = Radius
        RetAngle.Y = Theta
        Return RetAngle
    End Function

    ''' <summary>
    ''' Argument order is the reverse of PixelToAngle's result: AngleLoc.X is the angle in degrees
    ''' and AngleLoc.Y is the physical radius. The column scale converts the radius to pixels on
    ''' both axes. An angle of 90 with a radius of 0.1 at a scale of 0.001 lands 100 rows above the
    ''' centre.
    ''' </summary>
    Public Function AngletoPixel(ByVal AngleLoc As PointF) As PointF
        Dim ReturnLoc As PointF
        Dim pith As Single = AngleLoc.Y / (mScaleFactorCol * UOM.GetDistanceConversionFactor(Me.mDistanceUnit))
        Dim NewX As Single = CType(pith * Math.Cos(0.017453292F * AngleLoc.X) + Me.mCenterCol, Single) 'DtoR
        Dim NewY As Single = CType(Me.mCenterRow - pith * Math.Sin(0.017453292F * AngleLoc.X), Single) 'DtoR
        ReturnLoc = New PointF(NewX, NewY)
        Return ReturnLoc
    End Function

#End Region

#Region "Photometric Calcs"
    ''' <summary>
    '''   Generates Illuminance values on a plane given an Intensity measurement
    ''' </summary>
    ''' <param name="DistanceFromSourceToPlane">distance between the light source and the illuminance plane</param>
    ''' <param name="PlaneWidth">width of the illuminance plane</param>
    ''' <param name="PlaneHeight">height of the illuminance plane</param>
    ''' <param name="ResolutionX">X resolution of the generated plane</param>
    ''' <param name="ResolutionY">Y resolution of the generated plane</param>
    ''' <param name="PhotometricUnit">type of lux to calculate ex:Illuminance_Lux, Illuminance_FootCandles, </param>
    ''' <returns>Illuminance Measurement on an illuminance plane</returns>
    ''' <remarks>This assumes a Distance Unit of Meters!</remarks>
    Public Function CreateIllumOnPlaneFromIntensity(ByVal DistanceFromSourceToPlane As Single, ByVal PlaneWidth As Single, ByVal PlaneHeight As Single, ByVal ResolutionX As Integer, ByVal ResolutionY As Integer, ByVal PhotometricUnit As SybeRio.PhotometricUnitType) As Measurement
        ' Zero sizes, a zero resolution or a zero distance leave nothing to compute, so Nothing is
        ' returned.
        If PlaneHeight = 0 Or PlaneWidth = 0 Or ResolutionX = 0 Or ResolutionY = 0 Or DistanceFromSourceToPlane = 0 Then
            Return Nothing
        End If
        ' The unit's enum name must contain "Illuminance_"; any other unit returns Nothing.
        If Not PhotometricUnit.ToString.Contains("Illuminance_") Then
            Return Nothing
        End If
        ' Only an intensity measurement can be projected onto a plane.
        If Me.PhotometricTerm <> PhotometricTermType.Intensity Then
            Return Nothing
        End If

        Dim IlluminanceMeasurement As New MeasurementF
        IlluminanceMeasurement.DistanceUnit = DistanceUnitType.Meters

        'ensures the result measurement has coordinates as integers
        If (ResolutionX / 2 = Math.Truncate(ResolutionX / 2)) Then
            ResolutionX = ResolutionX + 1
        End If
        If (ResolutionY / 2 = Math.Truncate(ResolutionY / 2)) Then
            ResolutionY = ResolutionY + 1
        End If

        ' Scale uses the raised resolution: 2 m over 101 pixels gives about 0.0198 m per pixel.
        IlluminanceMeasurement.ScaleFactorCol = PlaneWidth / ResolutionX
        IlluminanceMeasurement.ScaleFactorRow = PlaneHeight / ResolutionY
        IlluminanceMeasurement.CenterCol = ResolutionX \ 2
        IlluminanceMeasurement.CenterRow = ResolutionY \ 2
        Dim DummyIlluminanceY(ResolutionX - 1, ResolutionY - 1) As Single

        If Me.Content = MeasurementContentType.Monochromatic Then
            ' One iteration per plane column. Each iteration writes only its own column of the
            ' output arrays, so the threads need no locking.
            Parallel.For(0, DummyIlluminanceY.GetUpperBound(0) + 1,
                               Sub(x)
                                   Dim CirclePY, CirclePosZ, CirclePhi, ThetaAngleDegrees As Single
                                   ' Each worker has its own circle, because its Location is moved
                                   ' for every pixel.
                                   Dim aCircle As New ROICircle(DistanceScaleType.Pixels, 3)
                                   For Row As Integer = 0 To (DummyIlluminanceY.GetUpperBound(1))
                                       ' Distance of the plane pixel from the plane's centre, in
                                       ' metres.
                                       CirclePY = CType(Math.Sqrt((IlluminanceMeasurement.PixelToPhysical(New Point(x, Row)).X ^ 2) + (IlluminanceMeasurement.PixelToPhysical(New Point(x, Row)).Y ^ 2)), Single)
                                       ' Slant distance from the source to the plane pixel.
                                       CirclePosZ = CType(Math.Sqrt((CirclePY ^ 2) + (DistanceFromSourceToPlane ^ 2)), Single)
                                       If CirclePosZ = 0 Then
                                           DummyIlluminanceY(x, Row) = 0
                                       Else
                                           ' CirclePhi is the cosine of the off-axis angle. A
                                           ' pixel 1 m off centre at a distance of 1 m gives r =
                                           ' 1.414, a cosine of 0.7071 and an angle of 45 degrees.
                                           CirclePhi = CType(DistanceFromSourceToPlane / CirclePosZ, Single)
                                           ThetaAngleDegrees = CType(Math.Acos(CirclePhi) * 57.29577F, Single) 'RtoD
                                           ' The plane pixel's azimuth and its off-axis angle are
                                           ' passed to AngletoPixel as angle and radius to find
                                           ' where to sample this measurement.
                                           aCircle.Location = Me.AngletoPixel(New PointF(IlluminanceMeasurement.PixelToAngle(New Point(x, Row)).Y, ThetaAngleDegrees))
                                           Dim MySingleIlluminance As Single = aCircle.GetColor(Me).Lv / Me.PhotometricConversionFactor
                                           DummyIlluminanceY(x, Row) = CType(MySingleIlluminance * CirclePhi / (CirclePosZ ^ 2), Single)
                                       End If
                                   Next
                               End Sub
                              )
            ' Only the Y plane is filled; X and Z are passed as Nothing.
            IlluminanceMeasurement.SetTristimulusArrays(Nothing, DummyIlluminanceY, Nothing)
        Else
            Dim DummyIlluminanceXZ(ResolutionX - 1, ResolutionY - 1) As Single
            Dim DummyIlluminanceZ(ResolutionX - 1, ResolutionY - 1) As Single
            Parallel.For(0, DummyIlluminanceY.GetUpperBound(0) + 1,
                               Sub(x)
                                   Dim CirclePY, CirclePosZ, CirclePhi, ThetaAngleDegrees As Single
                                   Dim aCircle As New ROICircle(DistanceScaleType.Pixels, 3)
                                   For Row As Integer = 0 To (DummyIlluminanceY.GetUpperBound(1))
                                       CirclePY = CType(Math.Sqrt((IlluminanceMeasurement.PixelToPhysical(New Point(x, Row)).X ^ 2) + (IlluminanceMeasurement.PixelToPhysical(New Point(x, Row)).Y ^ 2)), Single)
                                       CirclePosZ = CType(Math.Sqrt((CirclePY ^ 2) + (DistanceFromSourceToPlane ^ 2)), Single)
                                       If CirclePosZ = 0 Then
                                           DummyIlluminanceY(x, Row) = 0
                                       Else
                                           CirclePhi = CType(DistanceFromSourceToPlane / CirclePosZ, Single)
                                           ThetaAngleDegrees = CType(Math.Acos(CirclePhi) * 57.29577F, Single) 'RtoD
                                           aCircle.Location = Me.AngletoPixel(New PointF(IlluminanceMeasurement.PixelToAngle(New Point(x, Row)).Y, ThetaAngleDegrees))
                                           Dim CieColorRGB As CIEColor = aCircle.GetColor(Me)
                                           ' One factor carries both the geometry and the unit
                                           ' conversion, so X, Y and Z scale alike and keep their
                                           ' chromaticity.
                                           Dim CircleFactor As Double = (CirclePhi / (CirclePosZ ^ 2)) / Me.PhotometricConversionFactor
                                           DummyIlluminanceY(x, Row) = CType(CieColorRGB.Lv * CircleFactor, Single)
                                           DummyIlluminanceXZ(x, Row) = CType(CieColorRGB.X * CircleFactor, Single)
                                           DummyIlluminanceZ(x, Row) = CType(CieColorRGB.Z * CircleFactor, Single)
                                       End If
                                   Next
                               End Sub
                              )
            IlluminanceMeasurement.SetTristimulusArrays(DummyIlluminanceXZ, DummyIlluminanceY, DummyIlluminanceZ)
        End If

        ' The result is tagged as illuminance in the requested unit, with a note and description
        ' built from the plane's dimensions.
        IlluminanceMeasurement.PhotometricUnit = PhotometricUnit
        IlluminanceMeasurement.PhotometricTerm = PhotometricTermType.Illuminance
        IlluminanceMeasurement.MeasurementDateTime = Now
        IlluminanceMeasurement.Notes = "Generated Illuminance data on a plane " & DistanceFromSourceToPlane.ToString & " meters from the source, " & PlaneWidth.ToString & " meters wide and " & PlaneHeight.ToString & " meters high."
        IlluminanceMeasurement.Description = Me.Description & " - Illum on a plane " & DistanceFromSourceToPlane.ToString & "m away"
        IlluminanceMeasurement.BinLevelCol = 1
        IlluminanceMeasurement.BinLevelRow = 1

        ' The filled MeasurementF is wrapped in a Measurement, which is what callers receive.
        Dim imgBase As New Measurement(IlluminanceMeasurement, 0)
        Return imgBase
    End Function

    ''' <summary>
    '''   Generates Illuminance values on a plane given an Intensity measurement
    ''' </summary>
    ''' <param name="DistanceFromSourceToPlane">distance between the light source and the illuminance plane</param>
    ''' <param name="PlaneWidth">width of the illuminance plane</param>
    ''' <param name="PlaneHeight">height of the illuminance plane</param>
    ''' <param name="ResolutionX">X resolution of the generated plane</param>
    ''' <param name="ResolutionY">Y resolution of the generated plane</param>
    ''' <param name="PhotometricUnit">type of lux to calculate ex:Illuminance_Lux, Illuminance_FootCandles, </param>
    ''' <returns>Illuminance Measurement on an illuminance plane</returns>
    ''' <remarks>This assumes a Distance Unit of Meters!</remarks>
    Public Function CreateIllumOnPlaneFromIntensity(ByVal DistanceFromSourceToPlane As Single, ByVal PlaneWidth As Single, ByVal PlaneHeight As Single, ByVal ResolutionX As Integer, ByVal ResolutionY As Integer, ByVal PhotometricUnit As SybeRio.PhotometricUnitType, ByVal LUTobj As IllumOnAPlaneLUT) As Measurement
        ' Same rules and plane geometry as the overload above, but each pixel's sample location
        ' and geometric factor come from LUTobj instead of being computed here.
        If PlaneHeight = 0 Or PlaneWidth = 0 Or ResolutionX = 0 Or ResolutionY = 0 Or DistanceFromSourceToPlane = 0 Then
            Return Nothing
        End If
        If Not PhotometricUnit.ToString.Contains("Illuminance_") Then
            Return Nothing
        End If
        If Me.PhotometricTerm <> PhotometricTermType.Intensity Then
            Return Nothing
        End If

        Dim IlluminanceMeasurement As New MeasurementF
        IlluminanceMeasurement.DistanceUnit = DistanceUnitType.Meters

        'ensures the result measurement has coordinates as integers
        If (ResolutionX / 2 = Math.Truncate(ResolutionX / 2)) Then
            ResolutionX = ResolutionX + 1
        End If
        If (ResolutionY / 2 = Math.Truncate(ResolutionY / 2)) Then
            ResolutionY = ResolutionY + 1
        End If

        IlluminanceMeasurement.ScaleFactorCol = PlaneWidth / ResolutionX
        IlluminanceMeasurement.ScaleFactorRow = PlaneHeight / ResolutionY
        IlluminanceMeasurement.CenterCol = ResolutionX \ 2
        IlluminanceMeasurement.CenterRow = ResolutionY \ 2

        ' All inputs, including this measurement and its conversion factor, are assigned before
        ' LUT is read. The conversion factor therefore goes to LUTobj and is not applied in the
        ' loops below.
        LUTobj.horizontalAngle = PlaneWidth
        LUTobj.verticalAngle = PlaneHeight
        LUTobj.horizontalResolution = ResolutionX
        LUTobj.verticalResolution = ResolutionY
        LUTobj.DistanceFromSourceToPlane = DistanceFromSourceToPlane
        LUTobj.PhotometricConversionFactor = Me.PhotometricConversionFactor
        LUTobj.measurement = Me

        Dim IllumPixAray(,) As IllumOnAPlanePixelData = LUTobj.LUT

        Dim DummyIlluminanceY(ResolutionX - 1, ResolutionY - 1) As Single

        If Me.Content = MeasurementContentType.Monochromatic Then
            Parallel.For(0, DummyIlluminanceY.GetUpperBound(0) + 1,
                               Sub(x)
                                   Dim aCircle As New ROICircle(DistanceScaleType.Pixels, 3)
                                   For Row As Integer = 0 To (DummyIlluminanceY.GetUpperBound(1))
                                       ' A geometric factor of 0 marks a pixel with no
                                       ' contribution, and it is written as 0 without sampling.
                                       If IllumPixAray(x, Row).GeometricFactor = 0 Then
                                           DummyIlluminanceY(x, Row) = 0
                                       Else
                                           aCircle.Location = IllumPixAray(x, Row).Location
                                           Dim RetColor As CIEColor = aCircle.GetColor(Me)
                                           Dim Lv As Single = RetColor.Lv
                                           ' Illuminance is the sampled luminous value times the
                                           ' pixel's geometric factor.
                                           DummyIlluminanceY(x, Row) = CType(Lv * IllumPixAray(x, Row).GeometricFactor, Single)
                                       End If
                                   Next
                               End Sub
                              )
            IlluminanceMeasurement.SetTristimulusArrays(Nothing, DummyIlluminanceY, Nothing)
        Else
            Dim DummyIlluminanceXZ(ResolutionX - 1, ResolutionY - 1) As Single
            Dim DummyIlluminanceZ(ResolutionX - 1, ResolutionY - 1) As Single
            Parallel.For(0, DummyIlluminanceY.GetUpperBound(0) + 1,
                               Sub(x)
                                   Dim aCircle As New ROICircle(DistanceScaleType.Pixels, 3)
                                   For Row As Integer = 0 To (DummyIlluminanceY.GetUpperBound(1))
                                       ' The three planes are zeroed together, so a skipped pixel
                                       ' carries no colour.
                                       If IllumPixAray(x, Row).GeometricFactor = 0 Then
                                           DummyIlluminanceY(x, Row) = 0
                                           DummyIlluminanceXZ(x, Row) = 0
                                           DummyIlluminanceZ(x, Row) = 0
                                       Else
                                           aCircle.Location = IllumPixAray(x, Row).Location
                                           Dim RetColor As CIEColor = aCircle.GetColor(Me)
                                           Dim Lv As Single = RetColor.Lv
                                           Dim ColorX As Single = RetColor.X
                                           Dim ColorZ As Single = RetColor.Z
                                           DummyIlluminanceY(x, Row) = CType(Lv * IllumPixAray(x, Row).GeometricFactor, Single)
                                           ' X and Z use the same factor as Y, so the pixel keeps
                                           ' the sampled chromaticity.
                                           DummyIlluminanceXZ(x, Row) = CType(ColorX * IllumPixAray(x, Row).GeometricFactor, Single)
                                           DummyIlluminanceZ(x, Row) = CType(ColorZ * IllumPixAray(x, Row).GeometricFactor, Single)
                                       End If
                                   Next
                               End Sub
                              )
            IlluminanceMeasurement.SetTristimulusArrays(DummyIlluminanceXZ, DummyIlluminanceY, DummyIlluminanceZ)
        End If

        IlluminanceMeasurement.PhotometricUnit = PhotometricUnit
        IlluminanceMeasurement.PhotometricTerm = PhotometricTermType.Illuminance
        IlluminanceMeasurement.MeasurementDateTime = Now
        IlluminanceMeasurement.Notes = "Generated Illuminance data on a plane " & DistanceFromSourceToPlane.ToString & " meters from the source, " & PlaneWidth.ToString & " meters wide and " & PlaneHeight.ToString & " meters high."
        IlluminanceMeasurement.Description = Me.Description & " - Illum on a plane " & DistanceFromSourceToPlane.ToString & "m away"
        IlluminanceMeasurement.BinLevelCol = 1
        IlluminanceMeasurement.BinLevelRow = 1

        Dim imgBase As New Measurement(IlluminanceMeasurement, 0)
        Return imgBase
    End Function

    ''' <summary>
    '''   Generates Illuminance values on a plane given an Intensity measurement
    ''' </summary>
    ''' <param name="DistanceFromSourceToPlane">distance between the light source and the illuminance plane</param>
    ''' <param name="PlaneWidth">width of the illuminance plane</param>
    ''' <param name="PlaneHeight">height of the illuminance plane</param>
    ''' <param name="ResolutionX">X resolution of the generated plane</param>
    ''' <param name="ResolutionY">Y resolution of the generated plane</param>
    ''' <param name="PhotometricUnit">type of lux to calculate ex:Illuminance_Lux, Illuminance_FootCandles, </param>
    ''' <returns>Illuminance Measurement on an illuminance plane</returns>
    ''' <remarks>This assumes a Distance Unit of Meters!</remarks>
    Public Function CreateIllumOnPlaneFromIntensityMirrored(ByVal DistanceFromSourceToPlane As Single, ByVal PlaneWidth As Single, ByVal PlaneHeight As Single, ByVal ResolutionX As Integer, ByVal ResolutionY As Integer, ByVal PhotometricUnit As SybeRio.PhotometricUnitType, ByVal LUTobj As IllumOnAPlaneLUT, ByVal Pixels() As Point) As Measurement
        ' Same setup as the LUT overload, but only the pixels listed in Pixels are computed. Each
        ' one reads the look-up entry of the column mirrored across the plane. Pixels not listed
        ' stay 0.
        If PlaneHeight = 0 Or PlaneWidth = 0 Or ResolutionX = 0 Or ResolutionY = 0 Or DistanceFromSourceToPlane = 0 Then
            Return Nothing
        End If
        If Not PhotometricUnit.ToString.Contains("Illuminance_") Then
            Return Nothing
        End If
        If Me.PhotometricTerm <> PhotometricTermType.Intensity Then
            Return Nothing
        End If

        Dim IlluminanceMeasurement As New MeasurementF
        IlluminanceMeasurement.DistanceUnit = DistanceUnitType.Meters

        'ensures the result measurement has coordinates as integers
        If (ResolutionX / 2 = Math.Truncate(ResolutionX / 2)) Then
            ResolutionX = ResolutionX + 1
        End If
        If (ResolutionY / 2 = Math.Truncate(ResolutionY / 2)) Then
            ResolutionY = ResolutionY + 1
        End If

        IlluminanceMeasurement.ScaleFactorCol = PlaneWidth / ResolutionX
        IlluminanceMeasurement.ScaleFactorRow = PlaneHeight / ResolutionY
        IlluminanceMeasurement.CenterCol = ResolutionX \ 2
        IlluminanceMeasurement.CenterRow = ResolutionY \ 2

        LUTobj.horizontalAngle = PlaneWidth
        LUTobj.verticalAngle = PlaneHeight
        LUTobj.horizontalResolution = ResolutionX
        LUTobj.verticalResolution = ResolutionY
        LUTobj.DistanceFromSourceToPlane = DistanceFromSourceToPlane
        LUTobj.PhotometricConversionFactor = Me.PhotometricConversionFactor
        LUTobj.measurement = Me

        Dim IllumPixAray(,) As IllumOnAPlanePixelData = LUTobj.LUT

        Dim DummyIlluminanceY(ResolutionX - 1, ResolutionY - 1) As Single
        ' A local NbrCols shadows the property and holds the last plane column: a resolution of
        ' 101 gives 100.
        Dim NbrCols As Integer = ResolutionX - 1
        ' Pixels is split into one contiguous range per processor; the loops below treat each
        ' range's End as inclusive.
        Dim sRange = New SybeRioCS.UnSafe.Range(0, UBound(Pixels))

        If Me.Content = MeasurementContentType.Monochromatic Then
            Parallel.ForEach(sRange.CreateSubRanges(Environment.ProcessorCount),
                                    Sub(sRange_i)
                                        Dim aCircle As New ROICircle(DistanceScaleType.Pixels, 3)
                                        For q = sRange_i.Start To sRange_i.End
                                            Dim x = Pixels(q).X
                                            Dim Row = Pixels(q).Y
                                            ' Mirror column: with a last column of 100, x = 10
                                            ' reads entry 90, and x = 100 reads entry 0.
                                            Dim j = NbrCols - x
                                            ' A geometric factor of 0 gives 0 without sampling.
                                            If IllumPixAray(j, Row).GeometricFactor = 0 Then
                                                DummyIlluminanceY(x, Row) = 0
                                            Else
                                                aCircle.Location = IllumPixAray(j, Row).Location
                                                Dim RetColor As CIEColor = aCircle.GetColor(Me)
                                                Dim Lv As Single = RetColor.Lv
                                                DummyIlluminanceY(x, Row) = CType(Lv * IllumPixAray(j, Row).GeometricFactor, Single)
                                            End If
                                        Next
                                    End Sub
                                  )
            IlluminanceMeasurement.SetTristimulusArrays(Nothing, DummyIlluminanceY, Nothing)
        Else
            Dim DummyIlluminanceXZ(ResolutionX - 1, ResolutionY - 1) As Single
            Dim DummyIlluminanceZ(ResolutionX - 1, ResolutionY - 1) As Single
            ' Each worker handles its own slice of Pixels and has its own circle.
            Parallel.ForEach(sRange.CreateSubRanges(Environment.ProcessorCount),
                                    Sub(sRange_i)
                                        Dim aCircle As New ROICircle(DistanceScaleType.Pixels, 3)
                                        For q = sRange_i.Start To sRange_i.End
                                            Dim x = Pixels(q).X
                                            Dim Row = Pixels(q).Y
                                            Dim j = NbrCols - x
                                            If IllumPixAray(j, Row).GeometricFactor = 0 Then
                                                DummyIlluminanceY(x, Row) = 0
                                                DummyIlluminanceXZ(x, Row) = 0
                                                DummyIlluminanceZ(x, Row) = 0
                                            Else
                                                aCircle.Location = IllumPixAray(j, Row).Location
                                                Dim RetColor As CIEColor = aCircle.GetColor(Me)
                                                Dim Lv As Single = RetColor.Lv
                                                Dim ColorX As Single = RetColor.X
                                                Dim ColorZ As Single = RetColor.Z
                                                ' Results are stored at the listed pixel, while the
                                                ' geometry comes from the mirrored entry.
                                                DummyIlluminanceY(x, Row) = CType(Lv * IllumPixAray(j, Row).GeometricFactor, Single)
                                                DummyIlluminanceXZ(x, Row) = CType(ColorX * IllumPixAray(j, Row).GeometricFactor, Single)
                                                DummyIlluminanceZ(x, Row) = CType(ColorZ * IllumPixAray(j, Row).GeometricFactor, Single)
                                            End If
                                        Next
                                    End Sub
                                  )
            IlluminanceMeasurement.SetTristimulusArrays(DummyIlluminanceXZ, DummyIlluminanceY, DummyIlluminanceZ)
        End If

        IlluminanceMeasurement.PhotometricUnit = PhotometricUnit
        IlluminanceMeasurement.PhotometricTerm = PhotometricTermType.Illuminance
        IlluminanceMeasurement.MeasurementDateTime = Now
        IlluminanceMeasurement.Notes = "Generated Illuminance data on a plane " & DistanceFromSourceToPlane.ToString & " meters from the source, " & PlaneWidth.ToString & " meters wide and " & PlaneHeight.ToString & " meters high."
        IlluminanceMeasurement.Description = Me.Description & " - Illum on a plane " & DistanceFromSourceToPlane.ToString & "m away"
        IlluminanceMeasurement.BinLevelCol = 1
        IlluminanceMeasurement.BinLevelRow = 1

        Dim imgBase As New Measurement(IlluminanceMeasurement, 0)
        Return imgBase
    End Function

    ''' <summary>
    '''   returns the Pixel Data from a IllumOnAPlane measurement that corresponds to a given POI list
    ''' </summary>
    ''' <param name="DistanceFromSourceToPlane">distance between the light source and the illuminance plane</param>
    ''' <param name="PlaneWidth">width of the illuminance plane</param>
    ''' <param name="PlaneHeight">height of the illuminance plane</param>
    ''' <param name="ResolutionX">X resolution of the generated plane</param>
    ''' <param name="ResolutionY">Y resolution of the generated plane</param>
    ''' <param name="POIs">List of POIs that holds the ROIs related to the corresponding master ROI of the POI</param>
    ''' <returns>iPoint list containing pixel data for a measurement of size ResolutionX, ResolutionY</returns>
    ''' <remarks>This assumes a Distance Unit of Meters!</remarks>
    Public Shared Function getIllumOnPlanePOIPixelData(ByVal DistanceFromSourceToPlane As Single, ByVal PlaneWidth As Single, ByVal PlaneHeight As Single, ByVal ResolutionX As Integer, ByVal ResolutionY As Integer, ByRef POIs As List(Of POI)) As List(Of Point)
        ' A null list gives an empty result.
        If POIs Is Nothing Then Return New List(Of Point)

        ' Builds an empty plane with the same resolution rounding and geometry as the illuminance
        ' builders, so the returned points index a plane built with the same ResolutionX and
        ' ResolutionY.
        Dim IlluminanceMeasurement As New MeasurementF
        IlluminanceMeasurement.DistanceUnit = DistanceUnitType.Meters

        'ensures the result measurement has coordinates as integers
        If (ResolutionX / 2 = Math.Truncate(ResolutionX / 2)) Then
            ResolutionX = ResolutionX + 1
        End If
        If (ResolutionY / 2 = Math.Truncate(ResolutionY / 2)) Then
            ResolutionY = ResolutionY + 1
        End If

        IlluminanceMeasurement.ScaleFactorCol = PlaneWidth / ResolutionX
        IlluminanceMeasurement.ScaleFactorRow = PlaneHeight / ResolutionY
        IlluminanceMeasurement.CenterCol = ResolutionX \ 2
        IlluminanceMeasurement.CenterRow = ResolutionY \ 2
        Dim DummyIlluminanceY(ResolutionX - 1, ResolutionY - 1) As Single
        ' The Y plane is all zero; it only gives the ROIs a measurement to compute their pixel
        ' lists against.
        IlluminanceMeasurement.SetTristimulusArrays(Nothing, DummyIlluminanceY, Nothing)
        IlluminanceMeasurement.BinLevelCol = 1
        IlluminanceMeasurement.BinLevelRow = 1

        Dim ReturnIPointList As New List(Of Point)
        ' Marks pixels already taken, so a pixel covered by several POIs is returned once, at its
        ' first occurrence.
        Dim PixList(IlluminanceMeasurement.NbrCols - 1, IlluminanceMeasurement.NbrRows - 1) As Byte
        For Each poiItem As POI In POIs
            ' POIs whose geometry is a POIGeomSubset add no pixels.
            If Not TypeOf poiItem.POIGeometry Is POIGeomSubset Then
                Dim ModifiedROIIPoinrList = poiItem.POIGeometry.ROI(IlluminanceMeasurement).PixelList(IlluminanceMeasurement, 0, ImageProcess.ThresholdType.Floor)
                For Each ipoint In ModifiedROIIPoinrList
                    If PixList(ipoint.X, ipoint.Y) = 0 Then
                        PixList(ipoint.X, ipoint.Y) = 1
                        ReturnIPointList.Add(ipoint)
                    End If
                Next
            End If
        Next
        ' Points are in POI order, and each POI's points follow its ROI's pixel list.
        Return ReturnIPointList
    End Function

    ''' <summary>
    '''   returns the label of the photometric term
    ''' </summary>
    ''' <param name="Abbreviate">abbreviate the label</param>
    ''' <returns>String that holds the PhotometricTermType label.</returns>
    ''' <remarks></remarks>
    Public Function PhotometricTermName(Optional ByVal Abbreviate As Boolean = False) As String
        ' The label depends on both the spectral response and the term.
        Return UOM.GetPhotometricTermLabel(mSpectralResponse, mPhotometricTerm, Abbreviate)
    End Function

    ''' <summary>
    '''   returns the label of the photometric unit
    ''' </summary>
    ''' <param name="Abbreviate">abbreviate the label</param>
    ''' <param name="IncludeParenthesis">wrap the label in parenthesis</param>
    ''' <returns>String that holds the PhotometricUnitType label.</returns>
    ''' <remarks></remarks>
    Public Function PhotometricUnitName(ByVal Abbreviate As Boolean, ByVal IncludeParenthesis As Boolean) As String
        ' The label depends on the response, the term and the unit together.
        Return UOM.GetPhotometricUnitLabel(Me.mSpectralResponse, Me.mPhotometricTerm, mPhotometricUnit, Abbreviate, IncludeParenthesis)
    End Function

    ''' <summary>
    '''   returns the label of the distance unit
    ''' </summary>
    ''' <param name="Abbreviate">abbreviate the label</param>
    ''' <param name="IncludeParenthesis">wrap the label in parenthesis</param>
    ''' <returns>String that holds the DistanceUnitType label.</returns>
    ''' <remarks></remarks>
    Public Function DistanceUnitName(ByVal Abbreviate As Boolean, Optional ByVal IncludeParenthesis As Boolean = False) As String
        ' Passes the stored distance unit, which may be the negated form the DistanceUnit setter
        ' keeps for some terms.
        Return UOM.GetDistanceUOMLabel(mDistanceUnit, mPhotometricTerm, Abbreviate, IncludeParenthesis)
    End Function

    ''' <summary>
    '''   returns the Photometric Conversion Factor.
    ''' </summary>
    ''' <returns>Single that holds the conversion factor for Photometric Units.</returns>
    ''' <remarks></remarks>
    Public Function PhotometricConversionFactor() As Single
        ' The same factor the illuminance builders divide by or hand to the look-up table.
        Return UOM.GetPhotometricConversionFactor(mSpectralResponse, mPhotometricTerm, mPhotometricUnit)
    End Function

#End Region

#Region "CIE Reference"
    ''' <summary>
    ''' Optional reference colour. CloneBaseMembers gives the clone the result of its Clone, and
    ''' Initialize leaves it unchanged.
    ''' </summary>
    Protected mCIEReference As CIEColor

    Public Property CIEReference() As CIEColor
        Get
            Return mCIEReference
        End Get
        Set(ByVal value As CIEColor)
            mCIEReference = value
        End Set
    End Property
#End Region
End Class
