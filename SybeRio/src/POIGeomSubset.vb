''' <summary>
''' Groups other POIs into one geometry. Scale changes, ROI building and comparison all walk
''' POIlist, whose members may themselves be subsets. ROI wraps the members' regions in one
''' ROISubset, so nested subsets become nested ROISubsets.
''' </summary>
Public Class POIGeomSubset
    Inherits POIGeom


#Region " Properties"

    Public Property POIIDlist As New List(Of Integer)   'guid

    Public Property POIlist As List(Of POI)

    Public Property groupType As SubsetType = SubsetType.AVERAGE

    Public Property weighted As Boolean = False

    Public Property showLabels As Boolean = True

#End Region


#Region " Constructors"

    Public Sub New()
        POIlist = New List(Of POI)
    End Sub 'New

    Public Sub New(ByVal listOfPOI As List(Of POI))
        POIlist = listOfPOI
    End Sub 'New

#End Region


#Region " Methods"

    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
        ' Only non-subset members are converted; a nested subset is skipped, so its own members
        ' keep their scale.
        For Each s As POI In POIlist
            If (TypeOf (s.POIGeometry) IsNot POIGeomSubset) Then
                s.POIGeometry.ChangeGeometryDistanceScaleType(DistanceScale, m)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The clone shares the same POIlist object rather than a copy, and POIIDlist is not carried
    ''' over. Only the group settings and the base members are copied.
    ''' </summary>
    Public Overrides Function Clone() As POIGeom
        Dim newGeometry As New POIGeomSubset(POIlist)
        newGeometry.groupType = groupType
        newGeometry.weighted = weighted
        newGeometry.showLabels = showLabels
        ClonePMMeasBaseMembers(newGeometry, Me)
        Return newGeometry
    End Function
    Protected Sub ClonePMMeasBaseMembers(ByRef MyClone As POIGeomSubset, ByVal MySource As POIGeomSubset)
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

    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
        Return New ROISubset(ROIs(mMeasurement))
    End Function

    Public Function ROIs(ByVal mMeasurement As MeasurementBase) As List(Of RegionOfInterest)
        Dim roiList As New List(Of RegionOfInterest)
        For Each s As POI In POIlist
            Dim newROI As RegionOfInterest = s.POIGeometry.ROI(mMeasurement)
            ' Members whose ROI is Nothing are left out, so the list can be shorter than POIlist.
            If newROI IsNot Nothing Then
                roiList.Add(newROI)
            End If
        Next
        Return roiList
    End Function

    ''' <summary>
    ''' Compares member guids in order, not geometries or base members. For example, [A, B] against
    ''' [B, A] is unequal. Two lists of the same POIs in the same order are equal even if a member's
    ''' geometry changed.
    ''' </summary>
    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
        If (TypeOf (compGeo) IsNot POIGeomSubset) Then Return False
        If (POIlist.Count <> DirectCast(compGeo, POIGeomSubset).POIlist.Count) Then Return False
        For i As Integer = 0 To POIlist.Count - 1
            If (POIlist(i).guid <> DirectCast(compGeo, POIGeomSubset).POIlist(i).guid) Then Return False
        Next
        Return True
    End Function

#End Region

End Class
