' Holds evaluation results and their criteria, and a family of point-of-interest shapes that can
' be saved as XML. The shapes are a rectangle, a circle, an ellipse and a polygon, and each can be
' turned into a measurement region of interest. POIGeom stores a center in one of three distance
' scales (Physical, Relative, Pixels) and a shift in whole pixels. Each shape's ROI adds the
' shift, converted to the location scale, to that center. ChangeGeometryDistanceScaleType goes the
' other way: it builds that region, converts it, reads it back and subtracts the shift. Every
' conversion goes through the MeasurementBase passed to each call, so the same stored geometry can
' give different pixel regions for different measurements.
Imports System.Drawing
#Region "Evaluation"
''' <summary>
''' Holds one evaluated value with its formatted text, its unit, a pass flag and the criteria it was
''' judged against; nothing in this class computes Passing or the formatted strings, so callers fill
''' them in.
''' </summary>
Public Class EvaluationClass

    ''' <summary>
    ''' The copy made by Clone gets its own criteria object through EvaluationCriteria.Clone, so
    ''' changing the copy's bounds does not touch the source.
    ''' </summary>
    Private mEvaluationCriteria As EvaluationCriteria
    Private mFormattedUnit As String
    Private mFormattedValue As String
    Private mPassing As Boolean
    Private mValue As Single
    Public Property EvaluationCriteria() As EvaluationCriteria
        Get
            Return mEvaluationCriteria
        End Get
        Set(ByVal value As EvaluationCriteria)
            mEvaluationCriteria = value
        End Set
    End Property
    Public Property FormattedUnit() As String
        Get
            Return mFormattedUnit
        End Get
        Set(ByVal value As String)
            mFormattedUnit = value
        End Set
    End Property
    Public Property FormattedValue() As String
        Get
            Return mFormattedValue
        End Get
        Set(ByVal value As String)
            mFormattedValue = value
        End Set
    End Property
    Public Property Passing() As Boolean
        Get
            Return mPassing
        End Get
        Set(ByVal value As Boolean)
            mPassing = value
        End Set
    End Property
    Public Property Value() As Single
        Get
            Return mValue
        End Get
        Set(ByVal value As Single)
            mValue = value
        End Set
    End Property
    ''' <summary>
    ''' The new instance is filled field by field from Me; the criteria are called directly, so
    ''' EvaluationCriteria must be set first or Clone throws a NullReferenceException.
    ''' </summary>
    Public Function Clone() As EvaluationClass
        Dim MyClone As New EvaluationClass
        ClonePMMeasBaseMembers(MyClone, Me)
        Return MyClone
    End Function
    ''' <summary>
    ''' The two strings are shared rather than duplicated, which has the same effect because .NET
    ''' strings are immutable; only the criteria get a fresh object.
    ''' </summary>
    Protected Sub ClonePMMeasBaseMembers(ByRef MyClone As EvaluationClass, ByVal MySource As EvaluationClass)
        MyClone.mEvaluationCriteria = MySource.mEvaluationCriteria.Clone()
        MyClone.mFormattedUnit = MySource.mFormattedUnit
        MyClone.mFormattedValue = MySource.mFormattedValue
        MyClone.mPassing = MySource.mPassing
        MyClone.mValue = MySource.mValue
    End Sub
End Class
''' <summary>
''' A plain holder for the kind of evaluation and its Minimum, Maximum and Size values; no code in
''' this class reads the bounds.
''' </summary>
Public Class EvaluationCriteria

    Private mEvaluationType As POISets.EvaluationType
    Private mMaximum As Single
    Private mMinimum As Single
    Private mSize As Single
    Public Property EvaluationType() As POISets.EvaluationType
        Get
            Return mEvaluationType
        End Get
        Set(ByVal value As POISets.EvaluationType)
            mEvaluationType = value
        End Set
    End Property
    Public Property Maximum() As Single
        Get
            Return mMaximum
        End Get
        Set(ByVal value As Single)
            mMaximum = value
        End Set
    End Property
    Public Property Minimum() As Single
        Get
            Return mMinimum
        End Get
        Set(ByVal value As Single)
            mMinimum = value
        End Set
    End Property
    Public Property Size() As Single
        Get
            Return mSize
        End Get
        Set(ByVal value As Single)
            mSize = value
        End Set
    End Property
    ''' <summary>
    ''' All four fields are value types or enums, so the copy made here is fully independent of the
    ''' source.
    ''' </summary>
    Public Function Clone() As EvaluationCriteria
        Dim MyClone As New EvaluationCriteria
        ClonePMMeasBaseMembers(MyClone, Me)
        Return MyClone
    End Function
    ''' <summary>
    ''' The short name of this evaluation, as POISets.GetEvaluationTypeDescription gives it (Lv, or
    ''' Iv when the set sums its pixels).
    ''' </summary>
    Public Function GetEvaluationName(ByVal UsePixelSum As Boolean) As String
        Return POISets.GetEvaluationTypeDescription(mEvaluationType, UsePixelSum)
    End Function
    ''' <summary>
    ''' Copies the four fields one to one; a field added to the class must also be added here, or
    ''' Clone leaves it at its default.
    ''' </summary>
    Protected Sub ClonePMMeasBaseMembers(ByRef MyClone As EvaluationCriteria, ByVal MySource As EvaluationCriteria)
        MyClone.mEvaluationType = MySource.mEvaluationType
        MyClone.mMaximum = MySource.mMaximum
        MyClone.mMinimum = MySource.mMinimum
        MyClone.mSize = MySource.mSize
    End Sub
End Class
#End Region
#Region "PointOfInterest"
''' <summary>
''' The XmlInclude attribute lets XmlSerializer write and read POIGeomM wherever a POIGeom-typed
''' member appears.
''' </summary>
<Serializable, System.Xml.Serialization.XmlInclude(GetType(POIGeomM))> _
Public MustInherit Class POIGeom
    ''' <summary>
    ''' Each shape builds its region in the frame of the given measurement, which supplies every
    ''' pixel, relative and physical conversion.
    ''' </summary>
    Public MustOverride Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
    Public MustOverride Function Clone() As POIGeom
    ''' <summary>
    ''' Implementations return True only when compGeo is the same concrete shape and its base
    ''' members and shape sizes match exactly.
    ''' </summary>
    Public MustOverride Function compareGeom(ByVal compGeo As POIGeom) As Boolean

    ''' <summary>
    ''' Converts the shape's size into DistanceScale, keeping its stored center and shift
    ''' consistent.
    ''' </summary>
    Public MustOverride Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)


    ' the following variables are needed to correlate a given MeasurementPOI's geometry when compared to a another MeasurementPOI from a different point of time 
    'This info is retained within the Geometry itself and not passed up to the Measurement level, 
    'to avoid large data redundancy. (Allows multiple POI's with differing geometries but same name.

    'Suggested usage : 
    'Correlate incoming POI's with saved POI's, 
    'Create the correlation correction factors (Xcorr, Ycorr, Zcorr)
    'Display the MeasurementPOI's Geometry as shifted by the (Xcorr, Ycorr, Zcorr)'s 
    '    XcorrOffset = (Correlation_Centroid_X - correlated_POI_Center_X_Shift)
    '    YcorrOffset = (Correlation_Centroid_Y - correlated_POI_Center_Y_Shift)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Xcorr As Single = 1
    ''' <summary>
    ''' Like Xcorr, these start at 1; XmlIgnore keeps XmlSerializer from writing them, so a
    ''' deserialized geometry comes back with all three at 1.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Ycorr As Single = 1
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Zcorr As Single = 1
    'these may be required if the shifting of the POI's geometries to center on the correlation centroid 
    ' is done dynamically via code. 
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property LvRef As Single
    ''' <summary>
    ''' These default to 0 and are not serialized; the shapes' Clone methods copy them, but
    ''' compareBaseMembers does not look at them.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property CxRef As Single
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property CyRef As Single

    'This feature is intended to 
    'allow the POI's to follow around other POI's. Initially thought of for 
    'following POI's when the part instance is off-center, but may also find 
    'value when evaluating patterns in the part (binning shifts, etc.)

    'SOFTWARE POINT OF INTEREST DEPENDENCY CHAIN DEFINITIONS
    'LOAD ORDER DEPENDENT PointOfInterestSets
    'We must be able to handle:
    '   * a chain of load order dependant POIs: 
    '       S1 depends on S2 
    '           S2 depends on S3 
    '               S3 Permanent
    '   * a chain of mutually independant load order dependant POIs: 
    '       S1 depends on S2   
    '               S2 Permanent
    '       S3 depends on S4
    '               S4 Permanent
    '   * a dissapearing ccomponent chain 
    '       S1 depends on S2 
    '           S2 depends on S1 
    '
    'CANNOT handle:
    '   * a chain of load order dependant POIs where item is whithin itself, valid hierarchy search prohibits this from occuring
    '       S1 depends on S2 
    '           S2 depends on S3 
    '               S3 Permanent
    '                   S2 belongs in S3 - Heirarchy issue
    '   * an orphan depnedancy after a delete command: and S11has now been deleted.
    '       S1 depends on S2 
    '           S2 depends on S11 (does not exist, has beed deleted)
    Private mPOIDependency As POI
    ''' <summary>
    ''' The setter keeps POIDependencyID in step with the referenced POI. Setting Nothing sets the
    ''' ID to -1 and turns UsePOIDependency off. Setting a POI copies its ID but leaves
    ''' UsePOIDependency as it was, so a caller that wants the dependency used must switch it on
    ''' separately.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property POIDependency As POI
        Get
            Return mPOIDependency
        End Get
        Set(ByVal value As POI)
            ' Clearing the reference is the only path that resets the flag and the ID.
            If value Is Nothing Then
                mPOIDependency = value
                Me.POIDependencyID = -1
                Me.UsePOIDependency = False
            Else
                mPOIDependency = value
                Me.POIDependencyID = value.ID
            End If
        End Set
    End Property
    'for now only the measurement POI is enabled for dependancy, but in the future, a register point that lives on a standard POI may become dependant.
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property POI_Dependency_Type As POIDependencyType
    ''' <summary>
    ''' -1 means no dependency, as written by the POIDependency setter; like the other dependency
    ''' members it is XmlIgnore, so no dependency survives an XML round trip.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property POIDependencyID As Integer
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property UsePOIDependency As Boolean

    ' changed distancescale type to GeometryDistanceScale to avoid confusion
    ' with the location of the geometry.
    Private mGeometryDistanceScale As DistanceScaleType
    Private mGeometryDistanceUnit As DistanceUnitType
    Private mLocationDistanceScale As DistanceScaleType
    Private mLocationDistanceUnit As DistanceUnitType
    ''' <summary>
    ''' Center coordinates, held in LocationDistanceScale and not including Shift.
    ''' </summary>
    Private mCenterLocationX As Single
    Private mCenterLocationY As Single
    Public Property GeometryDistanceScale() As DistanceScaleType
        Get
            Return mGeometryDistanceScale
        End Get
        Set(ByVal value As DistanceScaleType)
            mGeometryDistanceScale = value
        End Set
    End Property
    Public Property GeometryDistanceUnit() As DistanceUnitType
        Get
            Return mGeometryDistanceUnit
        End Get
        Set(ByVal value As DistanceUnitType)
            mGeometryDistanceUnit = value
        End Set
    End Property
    Public Property LocationDistanceScale() As DistanceScaleType
        Get
            Return mLocationDistanceScale
        End Get
        Set(ByVal value As DistanceScaleType)
            mLocationDistanceScale = value
        End Set
    End Property
    Public Property LocationDistanceUnit() As DistanceUnitType
        Get
            Return mLocationDistanceUnit
        End Get
        Set(ByVal value As DistanceUnitType)
            mLocationDistanceUnit = value
        End Set
    End Property
    Public Property CenterLocationX() As Single
        Get
            Return mCenterLocationX
        End Get
        Set(ByVal value As Single)
            mCenterLocationX = value
        End Set
    End Property
    Public Property CenterLocationY() As Single
        Get
            Return mCenterLocationY
        End Get
        Set(ByVal value As Single)
            mCenterLocationY = value
        End Set
    End Property
    ''' <summary>
    ''' Converts the stored, unshifted center to a whole pixel point through the measurement. In the
    ''' Pixels case CInt rounds halves to even, so 10.5 becomes 10 and 11.5 becomes 12. A scale that
    ''' matches none of the three cases returns Point.Empty.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property CenterLocationPixel(ByVal m As MeasurementBase) As System.Drawing.Point
        Get
            Dim mPoint As System.Drawing.Point
            Dim mPointF As PointF
            mPointF = New PointF(mCenterLocationX, mCenterLocationY)
            Select Case mLocationDistanceScale
                Case DistanceScaleType.Physical
                    mPoint = m.PhysicalToPixel(mPointF)
                Case DistanceScaleType.Relative
                    mPoint = m.RelativeToPixel(mPointF)
                Case DistanceScaleType.Pixels
                    mPoint = New System.Drawing.Point(CInt(mPointF.X), CInt(mPointF.Y))
            End Select
            Return mPoint
        End Get
    End Property
    ''' <summary>
    ''' In the Pixels case the center is rounded to whole pixels before conversion, so a center of
    ''' (10.4, 3.6) is converted as (10, 4). Shift is not applied here either.
    ''' </summary>
    Public ReadOnly Property CenterLocationPhysical(ByVal m As MeasurementBase) As PointF
        Get
            Dim mPointofInterestMeasurement, mPointofInterestPhysical As PointF
            mPointofInterestMeasurement = New PointF(mCenterLocationX, mCenterLocationY)
            Select Case mLocationDistanceScale
                Case DistanceScaleType.Physical
                    mPointofInterestPhysical = New PointF(mPointofInterestMeasurement.X, mPointofInterestMeasurement.Y)
                Case DistanceScaleType.Relative
                    mPointofInterestPhysical = m.RelativeToPhysical(mPointofInterestMeasurement)
                Case DistanceScaleType.Pixels
                    mPointofInterestPhysical = m.PixelToPhysical(New Point(CInt(mPointofInterestMeasurement.X), CInt(mPointofInterestMeasurement.Y)))
            End Select
            Return mPointofInterestPhysical
        End Get
    End Property

    ''' <summary>
    ''' Re-expresses the stored center in another location scale without moving it. The pixel paths
    ''' use the PixelF conversions, so a fractional pixel center keeps its fraction. Asking for the
    ''' current scale leaves the point unchanged. The location unit and Shift are left as they are.
    ''' </summary>
    Public Sub ChangeLocationDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
        Dim mLoc As New PointF(mCenterLocationX, mCenterLocationY)

        ' The branch is chosen by the old scale, and the new scale is stored only after the
        ' conversion, so this order must be kept.
        Select Case mLocationDistanceScale
            Case DistanceScaleType.Physical
                If DistanceScale = DistanceScaleType.Pixels Then
                    mLoc = m.PhysicalToPixelF(mLoc)
                ElseIf DistanceScale = DistanceScaleType.Relative Then
                    mLoc = m.PhysicalToRelative(mLoc)
                End If
            Case DistanceScaleType.Pixels
                If DistanceScale = DistanceScaleType.Physical Then
                    mLoc = m.PixelFToPhysical(mLoc)
                ElseIf DistanceScale = DistanceScaleType.Relative Then
                    mLoc = m.PixelFToRelative(mLoc)
                End If
            Case DistanceScaleType.Relative
                If DistanceScale = DistanceScaleType.Physical Then
                    mLoc = m.RelativeToPhysical(mLoc)
                ElseIf DistanceScale = DistanceScaleType.Pixels Then
                    mLoc = m.RelativeToPixelF(mLoc)
                End If
        End Select
        CenterLocationX = mLoc.X
        CenterLocationY = mLoc.Y
        mLocationDistanceScale = DistanceScale
    End Sub
    ''' <summary>
    ''' The shift is stored in whole pixels whatever the location scale is; ShiftinUnits converts it
    ''' each time it is used.
    ''' </summary>
    Private mShift As Size
    Public Property Shift() As Size
        Get
            Return mShift
        End Get
        Set(ByVal value As Size)
            mShift = value
        End Set
    End Property
    ''' <summary>
    ''' Converts the pixel shift into the location scale so ROI can add it to the center. In the
    ''' Physical case the pixel shift becomes physical size in the measurement's unit, then it is
    ''' scaled by the ratio of the two unit conversion factors and its height is negated. Example:
    ''' if PixelFToPhysical turns a (4, 2) pixel shift into (0.4, 0.2) and the ratio is 2, the
    ''' result is (0.8, -0.4). Pixels returns the shift unchanged; an unmatched scale returns an
    ''' empty size.
    ''' </summary>
    Public Function ShiftinUnits(ByVal m As MeasurementBase) As SizeF
        Dim mSizeF, mShiftinUnits As SizeF
        Dim mScale As Single
        Select Case mLocationDistanceScale
            Case DistanceScaleType.Physical
                ' The ratio is the conversion factor of the center's own unit over the
                ' measurement's unit, so the shift comes out in the same unit as CenterLocationX
                ' and CenterLocationY.
                mScale = UOM.GetDistanceConversionFactor(mLocationDistanceUnit) / UOM.GetDistanceConversionFactor(m.DistanceUnit)
                mSizeF = m.PixelFToPhysical(CType(mShift, SizeF))
                'This sets if the positive shift direction is down or up for physical dimensions.
                mShiftinUnits = New SizeF(mSizeF.Width * mScale, (mSizeF.Height * mScale) * -1)
            Case DistanceScaleType.Pixels
                mShiftinUnits = CType(mShift, SizeF)
            Case DistanceScaleType.Relative
                mShiftinUnits = m.PixelFToRelative(CType(mShift, SizeF))
        End Select
        Return mShiftinUnits
    End Function


    ''' <summary>
    ''' Compares the center, both scale and unit pairs, and the three correlation factors with exact
    ''' floating-point equality. Shift, the reference values and the dependency members are not
    ''' compared, so two shapes that differ only in shift compare equal.
    ''' </summary>
    Protected Function compareBaseMembers(ByVal compGeo As POIGeom) As Boolean
        If Me.CenterLocationX <> compGeo.CenterLocationX OrElse _
            Me.CenterLocationY <> compGeo.CenterLocationY OrElse _
            Me.GeometryDistanceScale <> compGeo.GeometryDistanceScale OrElse _
            Me.GeometryDistanceUnit <> compGeo.GeometryDistanceUnit OrElse _
            Me.LocationDistanceScale <> compGeo.LocationDistanceScale OrElse _
            Me.LocationDistanceUnit <> compGeo.LocationDistanceUnit OrElse _
            Me.Xcorr <> compGeo.Xcorr OrElse _
            Me.Ycorr <> compGeo.Ycorr OrElse _
            Me.Zcorr <> compGeo.Zcorr Then
            Return False
        Else
            Return True
        End If
    End Function
End Class
''' <summary>
''' A rectangle held as Width and Height in the geometry scale; it maps to and from ROIRectangle.
''' </summary>
Public Class POIGeomR
    Inherits POIGeom
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Only the size is set; the scales, units and center stay at their defaults until set.
    ''' </summary>
    Public Sub New(ByVal Width As Single, ByVal Height As Single)
        mWidth = Width
        mHeight = Height
    End Sub
    Public Sub New(ByVal ROIRectangle As ROIRectangle, ByVal m As Measurement)
        SetPropsfromRoiRect(ROIRectangle, m)
    End Sub

    Private mWidth, mHeight As Single
    Public Property Width() As Single
        Get
            Return mWidth
        End Get
        Set(ByVal Value As Single)
            mWidth = Value
        End Set
    End Property
    Public Property Height() As Single
        Get
            Return mHeight
        End Get
        Set(ByVal Value As Single)
            mHeight = Value
        End Set
    End Property
    ''' <summary>
    ''' Copies the size, both scale and unit pairs, and the center from a region. When the region
    ''' came from ROI, its center already includes the shift, which is why
    ''' ChangeGeometryDistanceScaleType subtracts it afterwards.
    ''' </summary>
    Private Sub SetPropsfromRoiRect(ByVal ROIRectangle As ROIRectangle, ByVal mMeasurement As MeasurementBase)
        GeometryDistanceScale = ROIRectangle.DistanceScale
        GeometryDistanceUnit = ROIRectangle.DistanceUnit

        mWidth = ROIRectangle.Width
        mHeight = ROIRectangle.Height

        LocationDistanceScale = ROIRectangle.LocationDistanceScale
        LocationDistanceUnit = ROIRectangle.LocationDistanceUnit


        CenterLocationX = ROIRectangle.Center(mMeasurement).X
        CenterLocationY = ROIRectangle.Center(mMeasurement).Y
    End Sub
    ''' <summary>
    ''' The region's center is the stored center plus the shift in location units, so the region
    ''' shows the displaced shape while the stored center stays unshifted. Example: a center of (50,
    ''' 40) in pixels with a shift of (3, -2) gives a region centered at (53, 38).
    ''' </summary>
    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
        Dim ROIRectangle As New ROIRectangle(Me.GeometryDistanceScale, mWidth, mHeight)


        ROIRectangle.DistanceUnit = GeometryDistanceUnit
        ROIRectangle.LocationDistanceScale = Me.LocationDistanceScale
        ROIRectangle.LocationDistanceUnit = Me.LocationDistanceUnit

        ROIRectangle.Center(mMeasurement) = New PointF(Me.CenterLocationX + Me.ShiftinUnits(mMeasurement).Width, Me.CenterLocationY + Me.ShiftinUnits(mMeasurement).Height)
        Return ROIRectangle
    End Function

    ''' <summary>
    ''' This is a round trip: it builds the region, converts it, then reads the size, scales and
    ''' center back from the converted region, less the shift that ROI adds to the center.
    ''' </summary>
    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
        Dim mRect As ROIRectangle = CType(ROI(m), ROIRectangle)
        mRect.ChangeRegionDistanceScaleType(DistanceScale, m)
        SetPropsfromRoiRect(mRect, m)
        ' ShiftinUnits now reads the location scale and unit just copied from the region, so the
        ' shift removed is in the same terms as the center that was read back.
        CenterLocationX -= ShiftinUnits(m).Width
        CenterLocationY -= ShiftinUnits(m).Height
    End Sub
#Region "Clone"
    ''' <summary>
    ''' The size goes through the constructor and the base members are copied after it. Shift,
    ''' POIDependency, POIDependencyID, UsePOIDependency and POI_Dependency_Type are not copied, so
    ''' the clone starts with no shift and no dependency.
    ''' </summary>
    Public Overrides Function Clone() As POIGeom
        Dim MyClone As New POIGeomR(Width, Height)
        ClonePMMeasBaseMembers(MyClone, Me)
        Return CType(MyClone, POIGeom)
    End Function
    ''' <summary>
    ''' Copies the center, the scale and unit pairs, the correlation factors and the reference
    ''' values one by one.
    ''' </summary>
    Protected Sub ClonePMMeasBaseMembers(ByRef MyClone As POIGeomR, ByVal MySource As POIGeomR)

        MyClone.CenterLocationX = MySource.CenterLocationX
        MyClone.CenterLocationY = MySource.CenterLocationY
        MyClone.GeometryDistanceScale = MySource.GeometryDistanceScale
        MyClone.GeometryDistanceUnit = MySource.GeometryDistanceUnit
        MyClone.LocationDistanceScale = MySource.LocationDistanceScale
        MyClone.LocationDistanceUnit = MySource.LocationDistanceUnit
        MyClone.Xcorr = MySource.Xcorr
        MyClone.Ycorr = MySource.Ycorr
        MyClone.Zcorr = MySource.Zcorr
        MyClone.LvRef = MySource.LvRef
        MyClone.CxRef = MySource.CxRef
        MyClone.CyRef = MySource.CyRef


    End Sub
#End Region
    ''' <summary>
    ''' The type test comes first, so the casts below cannot fail. The size is then compared
    ''' exactly, after the shared base members.
    ''' </summary>
    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
        If Not TypeOf compGeo Is POIGeomR Then
            Return False
        End If
        If Not Me.compareBaseMembers(compGeo) Then
            Return False
        End If
        If Me.Width <> CType(compGeo, POIGeomR).Width OrElse _
            Me.Height <> CType(compGeo, POIGeomR).Height Then
            Return False
        End If
        Return True
    End Function
End Class
''' <summary>
''' A circle held as one Diameter in the geometry scale; it maps to and from ROICircle.
''' </summary>
Public Class POIGeomC
    Inherits POIGeom

    Public Sub New()

    End Sub
    Public Sub New(ByVal Diameter As Single)
        mDiameter = Diameter
    End Sub
    Public Sub New(ByVal ROICircle As ROICircle, ByVal m As Measurement)
        SetPropsfromRoiCircle(ROICircle, m)
    End Sub

    Private mDiameter As Single
    Public Property Diameter() As Single
        Get
            Return mDiameter
        End Get
        Set(ByVal Value As Single)
            mDiameter = Value
        End Set
    End Property
    ''' <summary>
    ''' Same mapping as the rectangle: size, scales and center come from the region, and the center
    ''' includes any shift that ROI added.
    ''' </summary>
    Private Sub SetPropsfromRoiCircle(ByVal ROICircle As ROICircle, ByVal mMeasurement As MeasurementBase)
        GeometryDistanceScale = ROICircle.DistanceScale
        GeometryDistanceUnit = ROICircle.DistanceUnit

        mDiameter = ROICircle.Diameter

        LocationDistanceScale = ROICircle.LocationDistanceScale
        LocationDistanceUnit = ROICircle.LocationDistanceUnit


        CenterLocationX = ROICircle.Center(mMeasurement).X
        CenterLocationY = ROICircle.Center(mMeasurement).Y
    End Sub
    ''' <summary>
    ''' The center gets the same shift offset as the other shapes, so the circle is drawn displaced
    ''' while its stored center is not.
    ''' </summary>
    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
        Dim ROICircle As New ROICircle(Me.GeometryDistanceScale, mDiameter)
        ROICircle.DistanceUnit = GeometryDistanceUnit

        ROICircle.LocationDistanceScale = Me.LocationDistanceScale
        ROICircle.LocationDistanceUnit = Me.LocationDistanceUnit

        ROICircle.Center(mMeasurement) = New PointF(Me.CenterLocationX + Me.ShiftinUnits(mMeasurement).Width, Me.CenterLocationY + Me.ShiftinUnits(mMeasurement).Height)
        Return ROICircle
    End Function

    ''' <summary>
    ''' Builds the region, converts it, reads it back, then removes the shift that ROI added to the
    ''' center.
    ''' </summary>
    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
        Dim mCircle As ROICircle = CType(ROI(m), ROICircle)
        mCircle.ChangeRegionDistanceScaleType(DistanceScale, m)
        SetPropsfromRoiCircle(mCircle, m)
        CenterLocationX -= ShiftinUnits(m).Width
        CenterLocationY -= ShiftinUnits(m).Height
    End Sub
#Region "Clone"
    ''' <summary>
    ''' Like the rectangle clone, this copies the diameter and base members but not the shift or
    ''' dependency members.
    ''' </summary>
    Public Overrides Function Clone() As POIGeom
        Dim MyClone As New POIGeomC(Diameter)
        ClonePMMeasBaseMembers(MyClone, Me)
        Return CType(MyClone, POIGeom)
    End Function
    Protected Sub ClonePMMeasBaseMembers(ByRef MyClone As POIGeomC, ByVal MySource As POIGeomC)
        MyClone.CenterLocationX = MySource.CenterLocationX
        MyClone.CenterLocationY = MySource.CenterLocationY
        MyClone.GeometryDistanceScale = MySource.GeometryDistanceScale
        MyClone.GeometryDistanceUnit = MySource.GeometryDistanceUnit
        MyClone.LocationDistanceScale = MySource.LocationDistanceScale
        MyClone.LocationDistanceUnit = MySource.LocationDistanceUnit
        MyClone.Xcorr = MySource.Xcorr
        MyClone.Ycorr = MySource.Ycorr
        MyClone.Zcorr = MySource.Zcorr
        MyClone.LvRef = MySource.LvRef
        MyClone.CxRef = MySource.CxRef
        MyClone.CyRef = MySource.CyRef

    End Sub
#End Region
    ''' <summary>
    ''' Only another POIGeomC with equal base members and an exactly equal diameter matches.
    ''' </summary>
    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
        If Not TypeOf compGeo Is POIGeomC Then
            Return False
        End If
        If Not Me.compareBaseMembers(compGeo) Then
            Return False
        End If
        If Me.Diameter <> CType(compGeo, POIGeomC).Diameter Then
            Return False

        End If
        Return True
    End Function
End Class
''' <summary>
''' An ellipse held as Width and Height in the geometry scale; it maps to and from ROIEllipse.
''' </summary>
Public Class POIGeomE
    Inherits POIGeom

    Public Sub New()

    End Sub
    Public Sub New(ByVal Width As Single, ByVal Height As Single)
        mWidth = Width
        mHeight = Height
    End Sub
    Public Sub New(ByVal ROIEllipse As ROIEllipse, ByVal m As Measurement)
        SetPropsfromRoiEllipse(ROIEllipse, m)
    End Sub

    Private mWidth, mHeight As Single
    Public Property Width() As Single
        Get
            Return mWidth
        End Get
        Set(ByVal Value As Single)
            mWidth = Value
        End Set
    End Property
    Public Property Height() As Single
        Get
            Return mHeight
        End Get
        Set(ByVal Value As Single)
            mHeight = Value
        End Set
    End Property
    ''' <summary>
    ''' Same mapping as the other shapes; the center read here includes the shift when the region
    ''' came from ROI.
    ''' </summary>
    Private Sub SetPropsfromRoiEllipse(ByVal ROIEllipse As ROIEllipse, ByVal mMeasurement As MeasurementBase)
        GeometryDistanceScale = ROIEllipse.DistanceScale
        GeometryDistanceUnit = ROIEllipse.DistanceUnit

        mWidth = ROIEllipse.Width
        mHeight = ROIEllipse.Height

        LocationDistanceScale = ROIEllipse.LocationDistanceScale
        LocationDistanceUnit = ROIEllipse.LocationDistanceUnit


        CenterLocationX = ROIEllipse.Center(mMeasurement).X
        CenterLocationY = ROIEllipse.Center(mMeasurement).Y
    End Sub
    ''' <summary>
    ''' Builds the ellipse region with its center displaced by ShiftinUnits, as the rectangle does.
    ''' </summary>
    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
        Dim ROIEllipse As New ROIEllipse(Me.GeometryDistanceScale, mWidth, mHeight)
        ROIEllipse.DistanceUnit = GeometryDistanceUnit

        ROIEllipse.LocationDistanceScale = Me.LocationDistanceScale
        ROIEllipse.LocationDistanceUnit = Me.LocationDistanceUnit

        ROIEllipse.Center(mMeasurement) = New PointF(Me.CenterLocationX + Me.ShiftinUnits(mMeasurement).Width, Me.CenterLocationY + Me.ShiftinUnits(mMeasurement).Height)
        Return ROIEllipse
    End Function

    ''' <summary>
    ''' A round trip like the rectangle's: convert the region, read it back, then subtract the
    ''' shift.
    ''' </summary>
    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
        Dim mEllipse As ROIEllipse = CType(ROI(m), ROIEllipse)
        mEllipse.ChangeRegionDistanceScaleType(DistanceScale, m)
        SetPropsfromRoiEllipse(mEllipse, m)
        CenterLocationX -= ShiftinUnits(m).Width
        CenterLocationY -= ShiftinUnits(m).Height
    End Sub
#Region "Clone"
    ''' <summary>
    ''' The shift and dependency members are not carried into the clone.
    ''' </summary>
    Public Overrides Function Clone() As POIGeom
        Dim MyClone As New POIGeomE(Width, Height)
        ClonePMMeasBaseMembers(MyClone, Me)
        Return CType(MyClone, POIGeom)
    End Function
    Protected Sub ClonePMMeasBaseMembers(ByRef MyClone As POIGeomE, ByVal MySource As POIGeomE)
        MyClone.CenterLocationX = MySource.CenterLocationX
        MyClone.CenterLocationY = MySource.CenterLocationY
        MyClone.GeometryDistanceScale = MySource.GeometryDistanceScale
        MyClone.GeometryDistanceUnit = MySource.GeometryDistanceUnit
        MyClone.LocationDistanceScale = MySource.LocationDistanceScale
        MyClone.LocationDistanceUnit = MySource.LocationDistanceUnit
        MyClone.Xcorr = MySource.Xcorr
        MyClone.Ycorr = MySource.Ycorr
        MyClone.Zcorr = MySource.Zcorr
        MyClone.LvRef = MySource.LvRef
        MyClone.CxRef = MySource.CxRef
        MyClone.CyRef = MySource.CyRef

    End Sub
#End Region
    ''' <summary>
    ''' The casts are safe after the type test; width and height must match exactly.
    ''' </summary>
    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
        If Not TypeOf compGeo Is POIGeomE Then
            Return False
        End If
        If Not Me.compareBaseMembers(compGeo) Then
            Return False
        End If
        If Me.Width <> CType(compGeo, POIGeomE).Width OrElse _
            Me.Height <> CType(compGeo, POIGeomE).Height Then
            Return False
        End If
        Return True
    End Function

End Class

''' <summary>
''' A polygon held as an array of vertices; it maps to and from ROIPolygon.
''' </summary>
Public Class POIGeomP
    Inherits POIGeom
    Public Sub New()

    End Sub
    ''' <summary>
    ''' The array is stored as given, without copying or rounding, so later edits to the caller's
    ''' array show through in this shape.
    ''' </summary>
    Public Sub New(ByVal Points() As PointF)
        mPoints = Points
    End Sub
    Public Sub New(ByVal ROIPoly As ROIPolygon, ByVal m As Measurement)
        SetPropsfromRoiPoly(ROIPoly, m)
    End Sub
    ''' <summary>
    ''' A new instance starts with one vertex at (0, 0), so GetUpperBound and PointVals work before
    ''' any points are set.
    ''' </summary>
    Private mPoints() As PointF = New PointF(0) {}
    ''' <summary>
    ''' Both accessors copy and round every coordinate with CInt, which rounds halves to even, so
    ''' (1.5, 2.5) comes back as (2, 2). The getter makes a new array on each read, so callers
    ''' cannot change mPoints through it.
    ''' </summary>
    Public Property PointVals() As PointF()
        Get
            Dim ret(mPoints.GetUpperBound(0)) As PointF
            Dim i As Integer = 0
            For Each point As PointF In mPoints

                ret(i) = New PointF(CInt(point.X), CInt(point.Y))
                i += 1
            Next
            Return ret
        End Get
        Set(ByVal Value As PointF())
            ' A zero-length Value gives an upper bound of -1, and ReDim then makes mPoints empty;
            ' a Nothing value throws.
            ReDim mPoints(Value.GetUpperBound(0))
            Dim i As Integer = 0
            For Each Point As PointF In Value
                mPoints(i) = New PointF(CInt(Point.X), CInt(Point.Y))
                i += 1
            Next
        End Set
    End Property
    ''' <summary>
    ''' Takes the region's PointVals array as it is, then copies the scales and center like the
    ''' other shapes.
    ''' </summary>
    Private Sub SetPropsfromRoiPoly(ByVal ROIPoly As ROIPolygon, ByVal mMeasurement As MeasurementBase)
        GeometryDistanceScale = ROIPoly.DistanceScale
        GeometryDistanceUnit = ROIPoly.DistanceUnit

        mPoints = ROIPoly.PointVals

        LocationDistanceScale = ROIPoly.LocationDistanceScale
        LocationDistanceUnit = ROIPoly.LocationDistanceUnit


        CenterLocationX = ROIPoly.Center(mMeasurement).X
        CenterLocationY = ROIPoly.Center(mMeasurement).Y
    End Sub
    ''' <summary>
    ''' Each vertex is copied into a list for the ROIPolygon constructor. The constructor is given
    ''' the location scale, and DistanceScale is then set to the geometry scale. The center is
    ''' displaced by the shift, as in the other shapes.
    ''' </summary>
    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
        Dim MyPoints As New List(Of PointF)
        For imc As Integer = 0 To mPoints.GetUpperBound(0)
            MyPoints.Add(mPoints(imc))
        Next
        Dim ROIPolygon As New ROIPolygon(Me.LocationDistanceScale, MyPoints)
        ROIPolygon.DistanceUnit = GeometryDistanceUnit
        ROIPolygon.DistanceScale = GeometryDistanceScale
        ROIPolygon.LocationDistanceScale = Me.LocationDistanceScale
        ROIPolygon.LocationDistanceUnit = Me.LocationDistanceUnit

        ROIPolygon.Center(mMeasurement) = New PointF(Me.CenterLocationX + Me.ShiftinUnits(mMeasurement).Width, Me.CenterLocationY + Me.ShiftinUnits(mMeasurement).Height)
        Return ROIPolygon
    End Function

    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
        ' Rebuilds the polygon region from the stored points and reads its scales, points and
        ' center back through SetPropsfromRoiPoly.
        Dim mPoly As ROIPolygon = CType(ROI(m), ROIPolygon)
        'youcan not change a polys scale type if it contains the same number of points.
        SetPropsfromRoiPoly(mPoly, m)
        ' The center read back includes the shift that ROI added, so it is subtracted here to
        ' restore the unshifted center.
        CenterLocationX -= ShiftinUnits(m).Width
        CenterLocationY -= ShiftinUnits(m).Height
    End Sub
#Region "Clone"
    ''' <summary>
    ''' Passing PointVals gives the clone a rounded copy of the points, so the two polygons never
    ''' share an array.
    ''' </summary>
    Public Overrides Function Clone() As POIGeom
        Dim MyClone As New POIGeomP(PointVals)
        ClonePMMeasBaseMembers(MyClone, Me)
        Return CType(MyClone, POIGeom)
    End Function
    Protected Sub ClonePMMeasBaseMembers(ByRef MyClone As POIGeomP, ByVal MySource As POIGeomP)
        MyClone.CenterLocationX = MySource.CenterLocationX
        MyClone.CenterLocationY = MySource.CenterLocationY
        MyClone.GeometryDistanceScale = MySource.GeometryDistanceScale
        MyClone.GeometryDistanceUnit = MySource.GeometryDistanceUnit
        MyClone.LocationDistanceScale = MySource.LocationDistanceScale
        MyClone.LocationDistanceUnit = MySource.LocationDistanceUnit
        MyClone.Xcorr = MySource.Xcorr
        MyClone.Ycorr = MySource.Ycorr
        MyClone.Zcorr = MySource.Zcorr
        MyClone.LvRef = MySource.LvRef
        MyClone.CxRef = MySource.CxRef
        MyClone.CyRef = MySource.CyRef

    End Sub
#End Region
    ''' <summary>
    ''' Vertices are compared through PointVals, that is after rounding, so (1.4, 0) and (1.2, 0)
    ''' both become (1, 0) and count as equal. PointVals builds a fresh array on every access in the
    ''' loop.
    ''' </summary>
    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
        If Not TypeOf compGeo Is POIGeomP Then
            Return False
        End If
        If Not Me.compareBaseMembers(compGeo) Then
            Return False
        End If
        If Me.PointVals.Length <> CType(compGeo, POIGeomP).PointVals.Length Then
            Return False
        End If
        Dim ni As Integer
        For ni = 0 To Me.PointVals.Length - 1
            If Me.PointVals(ni) <> CType(compGeo, POIGeomP).PointVals(ni) Then
                Return False
            End If
        Next
        Return True
    End Function

End Class
#End Region
