Imports System.Xml.Serialization

''' <summary>
''' Marked Serializable so formatters can persist instances of this geometry.
''' </summary>
<Serializable()> _
Public Class POIGeomI
    Inherits POIGeom

    ''' <summary>
    ''' XmlSerializer requires a public parameterless constructor like this one.
    ''' </summary>
    Public Sub New()

    End Sub
    Public Overrides Sub ChangeGeometryDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)

    End Sub
    ''' <summary>
    ''' Returns Nothing, not a copy.
    ''' </summary>
    Public Overrides Function Clone() As POIGeom

        Return Nothing
    End Function
    ''' <summary>
    ''' Reports a match for every argument, Nothing included.
    ''' </summary>
    Public Overrides Function compareGeom(ByVal compGeo As POIGeom) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Gives Nothing for any measurement.
    ''' </summary>
    Public Overrides Function ROI(ByVal mMeasurement As MeasurementBase) As RegionOfInterest
        Return Nothing
    End Function

    Private Sub ClonePMMeasBaseMembers(ByVal MyClone As POIGeomI, ByVal MySource As POIGeomI)

    End Sub
End Class
