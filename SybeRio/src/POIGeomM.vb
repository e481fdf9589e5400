''' <summary>
''' Marker-type POI geometry that holds a cross size and a marker size on top of the base location
''' and unit settings. ROI turns it into an ROIMarker whose centre is the stored centre plus the
''' measurement's shift. SetPropsfromRoiMarker copies a marker's values back, and
''' ChangeGeometryDistanceScaleType round-trips through both to convert units. Clone and compareGeom
''' are what POIEvaluations uses to detect changes.
''' </summary>
<Serializable()> _
Public Class POIGeomM
    Inherits POIGeom

    ''' <summary>
    ''' Both sizes start at 0, and the parameterless constructor leaves them there.
    ''' </summary>
    Private mMarkerSize As Single = 0
    Private mCrossSize As Single = 0

    Public Property MarkerSize() As Single
        Get
            Return mMarkerSize
        End Get
        Set(ByVal value As Single)
            mMarkerSize = value
        End Set
    End Property

    Public Property CrossSize() As Single
        Get
            Return mCrossSize
        End Get
        Set(ByVal value As Single)
            mCrossSize = value
        End Set
    End Property

#Region "Construcors"
    Sub New()

    End Sub 'New

    Sub New(ByVal CrossSize As Single)
        mCrossSize = CrossSize
    End Sub

    ''' <summary>
    ''' Every value is taken from the marker; the centre is stored as the marker reports it, with no
    ''' shift removed.
    ''' </summary>
    Sub New(ByVal ROIMarker As ROIMarker, ByVal m As Measurement)
        SetPropsfromRoiMarker(ROIMarker, m)
    End Sub
#End Region

    ''' <summary>
    ''' The marker does the unit conversion. Its converted sizes, units and location are then copied
    ''' back, so this object ends up holding values in the new scale. The shift that ROI adds to
    ''' the location is taken off again, so the stored centre stays unshifted.
    ''' </summary>
    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
        Dim myMarker As ROIMarker = ROI(m)
        myMarker.ChangeRegionDistanceScaleType(DistanceScale, m)
        SetPropsfromRoiMarker(myMarker, m)
        CenterLocationX -= ShiftinUnits(m).Width
        CenterLocationY -= ShiftinUnits(m).Height
    End Sub


    ''' <summary>
    ''' CrossSize passes through the constructor; the rest, including the correction and reference
    ''' values, is copied by ClonePMMeasBaseMembers.
    ''' </summary>
    Public Overrides Function Clone() As POIGeom
        Dim newGeometry As New POIGeomM(CrossSize)
        newGeometry.MarkerSize = MarkerSize
        ClonePMMeasBaseMembers(newGeometry, Me)
        Return newGeometry
    End Function

    ''' <summary>
    ''' Equal means the same type, the same base members and the same cross size. MarkerSize is not
    ''' checked, so a change in marker size alone keeps the POIEvaluations cache.
    ''' </summary>
    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
        If (TypeOf (compGeo) IsNot POIGeomM) Then Return False
        If Not MyBase.compareBaseMembers(compGeo) Then Return False
        If (Me.mCrossSize <> DirectCast(compGeo, POIGeomM).CrossSize) Then Return False
        Return True
    End Function

    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
        Dim mROIMarker As New ROIMarker(Me.GeometryDistanceScale, mCrossSize)
        mROIMarker.DistanceUnit = GeometryDistanceUnit
        mROIMarker.MarkerSize = MarkerSize
        mROIMarker.LocationDistanceScale = LocationDistanceScale
        mROIMarker.LocationDistanceUnit = LocationDistanceUnit
        ' For example, a stored centre X of 10 with a shift width of 2 gives a marker centre X of
        ' 12. ChangeGeometryDistanceScaleType subtracts the shift again after copying back.
        mROIMarker.Center(mMeasurement) = New PointF(CenterLocationX + ShiftinUnits(mMeasurement).Width, CenterLocationY + ShiftinUnits(mMeasurement).Height)
        Return mROIMarker
    End Function

#Region "Private Methods"
    ''' <summary>
    ''' This is the inverse of ROI for the size and unit fields. The centre is copied without taking
    ''' off the shift, which callers do themselves when needed.
    ''' </summary>
    Private Sub SetPropsfromRoiMarker(ByVal ROIMarker As ROIMarker, ByVal mMeasurement As MeasurementBase)
        Me.GeometryDistanceScale = ROIMarker.DistanceScale
        Me.GeometryDistanceUnit = ROIMarker.DistanceUnit
        mCrossSize = ROIMarker.CrossSize
        mMarkerSize = ROIMarker.MarkerSize
        Me.LocationDistanceScale = ROIMarker.LocationDistanceScale
        Me.LocationDistanceUnit = ROIMarker.LocationDistanceUnit
        CenterLocationX = ROIMarker.Center(mMeasurement).X
        CenterLocationY = ROIMarker.Center(mMeasurement).Y
    End Sub

    Private Sub ClonePMMeasBaseMembers(ByVal MyClone As POIGeomM, ByVal MySource As POIGeomM)
        MyClone.CenterLocationX = MySource.CenterLocationX
        MyClone.CenterLocationY = MySource.CenterLocationY
        MyClone.MarkerSize = MySource.MarkerSize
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

End Class
