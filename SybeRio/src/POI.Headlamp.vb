''' <summary>
''' POIs of a headlamp regulation test (TelriLor's ECERegPassingBeam): circular test points checked
''' against a range, and zone POIs whose check covers the test points they depend on.
''' </summary>
Partial Public Class POISet

    ''' <summary>
    ''' A circle geometry of the given diameter centred on Center, in the set's geometry unit.
    ''' </summary>
    Public Function createPOIGeomCircle(ByVal Center As PointF, ByVal Diameter As Single) As POIGeomC
        Dim geometry As New POIGeomC(Diameter)
        geometry.GeometryDistanceUnit = GeometryDistanceUnit
        geometry.LocationDistanceUnit = GeometryDistanceUnit
        geometry.CenterLocationX = Center.X
        geometry.CenterLocationY = Center.Y
        Return geometry
    End Function

    ''' <summary>
    ''' Adds a POI with the geometry to the set and returns it. Its one evaluation looks at the
    ''' maximum within the POI (Direction Max) in the given unit; its limits are set afterwards.
    ''' </summary>
    Public Function createPOI(ByVal Description As String, ByVal Direction As Limit_Direction, ByVal Geometry As POIGeom, ByVal Units As Limit_Scalar_Units) As POI
        Dim point As New POI(Me)
        point.Description = Description
        point.POIGeometry = Geometry
        point.EvaluationTypes.Add(New EvaluationCriteria With {.EvaluationType = POISets.EvaluationType.MaxinRegion, .ScalarUnits = Units})
        POIs.Add(point)
        Return point
    End Function

End Class

Partial Public Class POI

    ''' <summary>
    ''' Where in the POI its value is taken, across and down (the middle of a test point).
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Property PrimaryHorizontal As Max_Horizontal_Direction
    <Xml.Serialization.XmlIgnore()> Public Property PrimaryVertical As Max_Vertical_Direction

    ''' <summary>
    ''' The rows and columns of cells the POI is divided into (1 by 1: the POI as a whole).
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Property Rows As Integer = 1
    <Xml.Serialization.XmlIgnore()> Public Property Cols As Integer = 1

    ''' <summary>
    ''' The POIs a zone POI covers: its check is passed when theirs are.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Property Dependencies As List(Of POI)

    ''' <summary>
    ''' True when the POI's location is projected onto the measuring screen at the test distance.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Property ApplyProjection As Boolean

    ''' <summary>
    ''' A second integer setting of the POI, kept with it for the regulation's report.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> Public Property IntValue2 As Integer

End Class

Partial Public Class EvaluationCriteria

    ''' <summary>
    ''' How Minimum and Maximum are applied; Range: the value must lie between them.
    ''' </summary>
    Public Property CriteriaType As Limit_Range_Criteria_Type

    ''' <summary>
    ''' When False the check is a plain pass or fail against Minimum and Maximum.
    ''' </summary>
    Public Property GraduatedCriteriaEnabled As Boolean

    ''' <summary>
    ''' The unit of the evaluated value.
    ''' </summary>
    Public Property ScalarUnits As Limit_Scalar_Units

End Class

Public Enum Limit_Direction
    Max
End Enum

Public Enum Limit_Scalar_Units
    Lux
    Degree
End Enum

Public Enum Limit_Range_Criteria_Type
    Range
End Enum

Public Enum Max_Horizontal_Direction
    Left
    Middle
    Right
End Enum

Public Enum Max_Vertical_Direction
    Top
    Middle
    Bottom
End Enum
