''' <summary>
''' for POI subsets. this is a collection of rectangles per subset
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class POIGeomSubset
    Inherits POIGeom

    Private _POISubSetType As POISubSetTypeEnum
    Public Property POISubSetType() As POISubSetTypeEnum
        Get
            Return _POISubSetType
        End Get
        Set(ByVal value As POISubSetTypeEnum)
            _POISubSetType = value
        End Set
    End Property

    ''' <summary>
    ''' Written as an XML array element. The getter returns the stored list itself, so callers that
    ''' add or remove IDs change this subset directly.
    ''' </summary>
    Private _POIIDlist As List(Of Integer)
    <Xml.Serialization.XmlArrayAttribute()> _
    Public Property POIIDlist() As List(Of Integer)
        Get
            Return _POIIDlist
        End Get
        Set(ByVal value As List(Of Integer))
            _POIIDlist = value
        End Set
    End Property

    ''' <summary>
    ''' Also written as an XML array. Like POIIDlist, the list reference is shared with callers, and
    ''' nothing in this class keeps the two lists in step.
    ''' </summary>
    Private _POIlist As List(Of POI)
    <Xml.Serialization.XmlArrayAttribute()> _
    Public Property POIlist() As List(Of POI)
        Get
            Return _POIlist
        End Get
        Set(ByVal value As List(Of POI))
            _POIlist = value
        End Set
    End Property

    Private _groupType As SubsetType
    Public Property groupType() As SubsetType
        Get
            Return _groupType
        End Get
        Set(ByVal value As SubsetType)
            _groupType = value
        End Set
    End Property

    Private _weighted As Boolean
    Public Property weighted() As Boolean
        Get
            Return _weighted
        End Get
        Set(ByVal value As Boolean)
            _weighted = value
        End Set
    End Property

    Private _showLabels As Boolean = True
    Public Property showLabels() As Boolean
        Get
            Return _showLabels
        End Get
        Set(ByVal value As Boolean)
            _showLabels = value
        End Set
    End Property

    '------------------------------------------------------
    Public Sub New()

    End Sub
    Public Sub New(ByVal listOfPOI As List(Of POI))
    End Sub

    'this just returns 0.0 if not requested
    <Xml.Serialization.XmlIgnore()> _
    Public Overloads Property diameter(ByVal m As MeasurementBase) As Single
        Get
            ' Every measurement gets 0 here, and the setter below drops whatever value is
            ' assigned.
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Private mCenter As Drawing.PointF
    Private mCenterLocation As Drawing.PointF
    Private Function FindPolygonCenter(ByVal poi As POI) As Drawing.PointF
    End Function

    ''' <summary>
    ''' center of this geometry
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Property CenterLocation(ByVal m As MeasurementBase) As System.Drawing.PointF
        Get
        End Get
        Set(ByVal Value As System.Drawing.PointF)
        End Set
    End Property

    ''' <summary>
    ''' need to call this from child
    ''' </summary>
    ''' <param name="DistanceScale"></param>
    ''' <param name="m"></param>
    ''' <remarks></remarks>
    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
    End Sub

#Region "Clone"
    ''' <summary>
    ''' The overridable clone method
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>copies all calculated properties at time clone is created</remarks>
    Public Overrides Function Clone() As POIGeom
    End Function

    ''' <summary>
    ''' MyClone is ByRef, so this helper can replace the caller's clone reference as well as fill in
    ''' its members.
    ''' </summary>
    Protected Sub ClonePMMeasBaseMembers(ByRef MyClone As POIGeomSubset, ByVal MySource As POIGeomSubset)
    End Sub
#End Region
    ''' <summary>
    ''' returns a regionofinterest for this geometry
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
    End Function

    ''' <summary>
    ''' returns a regionofinterest for this geometry
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ROIs(ByVal mMeasurement As MeasurementBase) As List(Of RegionOfInterest)
    End Function

    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
    End Function

End Class
