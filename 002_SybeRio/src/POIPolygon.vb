Imports System.Xml.Serialization

''' <summary>
''' Every concrete shape must be listed here so XmlSerializer can write and read it through a
''' POIGeom-typed reference; a new subclass left off this list fails to serialize.
''' </summary>
<Serializable()> _
<XmlInclude(GetType(POIGeomE)), _
XmlInclude(GetType(POIGeomR)), _
XmlInclude(GetType(POIGeomP)), _
XmlInclude(GetType(POIGeomM)), _
XmlInclude(GetType(POIGeomI)), _
XmlInclude(GetType(POIGeomSubset)), _
XmlInclude(GetType(POIGeomC))> _
Public MustInherit Class POIGeom
    ''' <summary>
    ''' Fields are written by binary serialization because of the Serializable attribute, so any
    ''' type held here, including the dependency POI, must be serializable as well.
    ''' </summary>
    Private _Xcorr As Single 'px correction coefficient X 
    Private _Ycorr As Single 'px correction coefficient Y
    Private _Zcorr As Single 'px correction coefficient Z
    Private _LvRef As Single
    Private _CxRef As Single
    Private _CyRef As Single
    Private mPOIDependency As POI
    Private _POI_Dependency_Type As POIDependencyType
    Private _POIDependencyID As Integer
    Private _UsePOIDependency As Boolean
    ''' <summary>
    ''' The size and the centre each keep their own distance scale and unit, so one can be in pixels
    ''' while the other is physical.
    ''' </summary>
    Private _GeometryDistanceScale As DistanceScaleType
    Private _GeometryDistanceUnit As DistanceUnitType
    Private _LocationDistanceScale As DistanceScaleType
    Private _LocationDistanceUnit As DistanceUnitType
    Private _CenterLocationX As Single 'location x
    Private _CenterLocationY As Single 'location y
    Private _Shift As Size

    'abstract non implemented region of interest creator
    Public MustOverride Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
    Public MustOverride Function Clone() As POIGeom
    Public MustOverride Function compareGeom(ByVal compGeo As POIGeom) As Boolean
    Public MustOverride Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
    ''' <summary>
    ''' The correction coefficients, references and dependency settings carry XmlIgnore, so they are
    ''' not written to or read from XML.
    ''' </summary>
    <XmlIgnore()> _
    Public Property Xcorr() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    <XmlIgnore()> _
    Public Property Ycorr() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    <XmlIgnore()> _
    Public Property Zcorr() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    <XmlIgnore()> _
    Public Property LvRef() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    <XmlIgnore()> _
    Public Property CxRef() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    <XmlIgnore()> _
    Public Property CyRef As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    ''' <summary>
    ''' XmlIgnore keeps the linked POI object out of XML.
    ''' </summary>
    <XmlIgnore()> _
    Public Property POIDependency() As POI
        Get
            Return Nothing
        End Get
        Set(ByVal value As POI)

        End Set
    End Property
    <XmlIgnore()> _
    Public Property POI_Dependency_Type As POIDependencyType
        Get

        End Get
        Set(ByVal value As POIDependencyType)

        End Set
    End Property
    <XmlIgnore()> _
    Public Property POIDependencyID() As Integer
        Get

        End Get
        Set(ByVal value As Integer)

        End Set
    End Property
    <XmlIgnore()> _
    Public Property UsePOIDependency() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    Public Property GeometryDistanceScale As DistanceScaleType
        Get

        End Get
        Set(ByVal value As DistanceScaleType)

        End Set
    End Property
    Public Property GeometryDistanceUnit As DistanceUnitType
        Get

        End Get
        Set(ByVal value As DistanceUnitType)

        End Set
    End Property
    Public Property LocationDistanceScale As DistanceScaleType
        Get

        End Get
        Set(ByVal value As DistanceScaleType)

        End Set
    End Property
    Public Property LocationDistanceUnit As DistanceUnitType
        Get

        End Get
        Set(ByVal value As DistanceUnitType)

        End Set
    End Property
    ''' <summary>
    ''' Overridable, so a shape can change how its centre is stored or validated.
    ''' </summary>
    Public Overridable Property CenterLocationX() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    Public Overridable Property CenterLocationY() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property

    ''' <summary>
    ''' Default property, so geom(m) reads the centre relative to the given measurement; XmlIgnore
    ''' because a property taking a parameter cannot be written to XML.
    ''' </summary>
    <XmlIgnore()> _
    Default Public Overridable Property CenterLocation(ByVal m As MeasurementBase) As PointF
        Get

        End Get
        Set(ByVal value As PointF)

        End Set
    End Property

    ''' <summary>
    ''' Point holds whole numbers, so this pixel centre has no fractional part, unlike the PointF
    ''' from CenterLocationPhysical.
    ''' </summary>
    Public ReadOnly Property CenterLocationPixel(ByVal m As MeasurementBase) As Point
        Get

        End Get
    End Property
    Public ReadOnly Property CenterLocationPhysical(ByVal m As MeasurementBase) As PointF
        Get

        End Get
    End Property
    Public Sub ChangeLocationDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)

    End Sub

    ''' <summary>
    ''' System.Drawing.Size holds integer width and height, so the shift moves only in whole steps;
    ''' ShiftinUnits gives it as SizeF in the measurement's units.
    ''' </summary>
    Public Property Shift As Size
        Get

        End Get
        Set(ByVal value As Size)

        End Set
    End Property
    Public Function ShiftinUnits(ByVal m As MeasurementBase) As SizeF
    End Function
    ''' <summary>
    ''' Protected, so only subclasses can call it from their compareGeom.
    ''' </summary>
    Protected Function compareBaseMembers(ByVal compGeo As POIGeom) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor on each serialized class.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' With this overload, geom = Nothing calls the operator instead of comparing references; use
    ''' Is Nothing for a null test.
    ''' </summary>
    Public Shared Operator =(ByVal POIGeom1 As POIGeom, ByVal POIGeom2 As POIGeom) As Boolean
        Return True
    End Operator
    ''' <summary>
    ''' Visual Basic requires = and &lt;&gt; to be overloaded together.
    ''' </summary>
    Public Shared Operator <>(ByVal POIGeom1 As POIGeom, ByVal POIGeom2 As POIGeom) As Boolean
        Return True
    End Operator
End Class


<Serializable()> _
Public Class POIGeomR
    Inherits POIGeom
    Private _RectWidth As Single
    Private _RectHeight As Single

    Public Property RectWidth() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    Public Property RectHeight() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    ''' <summary>
    ''' Public parameterless constructor needed by XmlSerializer.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(ByVal Width As Single, ByVal Height As Single)

    End Sub
    Public Sub New(ByVal ROIRectangle As ROIRectangle, ByVal m As MeasurementBase)

    End Sub
    Private Sub SetPropsfromRoiRect(ByVal ROIRectangle As ROIRectangle, ByVal mMeasurement As MeasurementBase)

    End Sub

    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
        Return Nothing
    End Function
    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)

    End Sub
    Public Overrides Function Clone() As POIGeom

        Return Nothing
    End Function
    ''' <summary>
    ''' ByRef lets the target reference itself be replaced, not only its members.
    ''' </summary>
    Protected Sub ClonePMMeasBaseMembers(ByRef MyClone As POIGeomR, ByVal MySource As POIGeomR)

    End Sub
    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
        Return True
    End Function

End Class

<Serializable()> _
Public Class POIGeomC
    Inherits POIGeom
    Private _Diameter As Single

    Public Property Diameter() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    ''' <summary>
    ''' Public parameterless constructor needed by XmlSerializer.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(ByVal Diameter As Single)

    End Sub
    Public Sub New(ByVal ROICircle As ROICircle, ByVal m As MeasurementBase)

    End Sub
    Private Sub SetPropsfromRoiCircle(ByVal ROICircle As ROICircle, ByVal mMeasurement As MeasurementBase)

    End Sub

    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
        Return Nothing
    End Function
    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)

    End Sub
    Public Overrides Function Clone() As POIGeom

        Return Nothing
    End Function
    Protected Sub ClonePMMeasBaseMembers(ByRef MyClone As POIGeomC, ByVal MySource As POIGeomC)

    End Sub
    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
        Return True
    End Function
End Class

<Serializable()> _
Public Class POIGeomE
    Inherits POIGeom
    Private _EllipseWidth As Single
    Private _EllipseHeight As Single

    Public Property EllipseWidth() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    Public Property EllipseHeight() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    ''' <summary>
    ''' Public parameterless constructor needed by XmlSerializer.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(ByVal Width As Single, ByVal Height As Single)

    End Sub
    Public Sub New(ByVal ROIEllipse As ROIEllipse, ByVal m As MeasurementBase)

    End Sub
    Private Sub SetPropsfromRoiEllipse(ByVal ROIEllipse As ROIEllipse, ByVal mMeasurement As MeasurementBase)

    End Sub

    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
        Return Nothing
    End Function
    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)

    End Sub
    Public Overrides Function Clone() As POIGeom

        Return Nothing
    End Function
    Protected Sub ClonePMMeasBaseMembers(ByRef MyClone As POIGeomE, ByVal MySource As POIGeomE)

    End Sub
    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
        Return True
    End Function
End Class

<Serializable()> _
Public Class POIGeomP
    Inherits POIGeom
    Private _ActualPoints() As PointF
    ''' <summary>
    ''' Only ActualPoints is written to XML; PointVals carries XmlIgnore.
    ''' </summary>
    <XmlArray()> _
    Public Property ActualPoints() As PointF()
        Get
            Return Nothing
        End Get
        Set(ByVal value As PointF())

        End Set
    End Property
    <XmlIgnore()> _
    Public Property PointVals() As PointF()
        Get
            Return Nothing
        End Get
        Set(ByVal value As PointF())

        End Set
    End Property
    ''' <summary>
    ''' Public parameterless constructor needed by XmlSerializer.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(ByVal Points() As PointF)

    End Sub
    Public Sub New(ByVal ROIPoly As ROIPolygon, ByVal m As MeasurementBase)

    End Sub
    Private Sub SetPropsfromRoiPoly(ByVal ROIPoly As ROIPolygon, ByVal mMeasurement As MeasurementBase)

    End Sub
    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
        Return Nothing
    End Function
    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)

    End Sub
    Public Overrides Function Clone() As POIGeom

        Return Nothing
    End Function
    Protected Sub ClonePMMeasBaseMembers(ByRef MyClone As POIGeomP, ByVal MySource As POIGeomP)

    End Sub
    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
        Return True
    End Function
End Class

<Serializable()> _
Public Class POIGeomM
    Inherits POIGeom
    Private _MarkerSize As Single
    Private _CrossSize As Single

    Public Property MarkerSize() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    Public Property CrossSize() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    ''' <summary>
    ''' Public parameterless constructor needed by XmlSerializer.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Sub New(ByVal CrossSize As Single)

    End Sub
    Public Sub New(ByVal ROIMarker As ROIMarker, ByVal m As MeasurementBase)

    End Sub
    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)

    End Sub
    Public Overrides Function Clone() As POIGeom

        Return Nothing
    End Function
    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
        Return True
    End Function
    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
        Return Nothing
    End Function

    Private Sub SetPropsfromRoiMarker(ByVal ROIMarker As ROIMarker, ByVal mMeasurement As MeasurementBase)

    End Sub
    ''' <summary>
    ''' Private and ByVal, unlike the protected ByRef helpers of the other shapes, so subclasses
    ''' cannot call it and it can only change members of the passed object.
    ''' </summary>
    Private Sub ClonePMMeasBaseMembers(ByVal MyClone As POIGeomM, ByVal MySource As POIGeomM)

    End Sub
End Class

''' <summary>
''' Holds no size fields of its own, only the base centre, shift, scale and correction members.
''' </summary>
<Serializable()> _
Public Class POIGeomI
    Inherits POIGeom

    Public Sub New()

    End Sub
    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)

    End Sub
    Public Overrides Function Clone() As POIGeom

        Return Nothing
    End Function
    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
        Return True
    End Function
    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
        Return Nothing
    End Function

    ''' <summary>
    ''' Private and ByVal, so subclasses cannot call it and it can only change members of the passed
    ''' object.
    ''' </summary>
    Private Sub ClonePMMeasBaseMembers(ByVal MyClone As POIGeomI, ByVal MySource As POIGeomI)

    End Sub
End Class
