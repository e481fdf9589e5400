' Turns a fixed table of passing-beam test points into a measurement POI set. The constructor
' fills the point table, and adjustECERegPOISet loads the test distance and lamp settings from
' HeadlampSettings. getECERegPOISet then appends one circular POI per selected point, followed by
' five zone POIs that each depend on a group of those points. Each point POI goes through
' addPOIPoint, which chains preparePOI, prepareGeometryCircle and prepareEvaluation; each zone
' goes through addPOIGroup and the min/max overload of prepareEvaluation. applyProjection reaches
' every POI the instance creates and point_diameter every point circle, so set both before
' building the set.
Imports System.Drawing

Public Class ECERegPassingBeam
    ''' <summary>
    ''' The test-point table is assigned only by the constructor and only read afterwards;
    ''' getECERegPOISet turns 15 of these points into POIs.
    ''' </summary>
    Private PointB50L As ECETestPoint
    Private pointB50R As ECETestPoint
    Private Point75R_Right As ECETestPoint
    Private Point75R_Left As ECETestPoint
    Private Point75L_Right As ECETestPoint
    Private Point75L_Left As ECETestPoint
    Private Point50L_Right As ECETestPoint
    Private Point50L_Left As ECETestPoint
    Private Point50R_Right As ECETestPoint
    Private Point50R_Left As ECETestPoint
    Private Point50V As ECETestPoint
    Private Point25L As ECETestPoint
    Private point25R As ECETestPoint
    Private point1 As ECETestPoint
    Private point2 As ECETestPoint
    Private point3 As ECETestPoint
    Private point4 As ECETestPoint
    Private point5 As ECETestPoint
    Private point6 As ECETestPoint
    Private point7_Right As ECETestPoint
    Private point7_Left As ECETestPoint
    Private point8_Right As ECETestPoint
    Private point8_Left As ECETestPoint

    
   
    ''' <summary>
    ''' Copied into every POI by preparePOI; it defaults to False, and adjustECERegPOISetSimple
    ''' leaves it at that.
    ''' </summary>
    Private _applyProjection As Boolean
    ''' <summary>
    ''' Final diameter of each point circle, set by prepareGeometryCircle; addPOIPoint first creates
    ''' the circle at five times this value, which is then overwritten.
    ''' </summary>
    Private _point_diameter As Single
    Property applyProjection As Boolean
        Get
            Return _applyProjection
        End Get
        Set(ByVal value As Boolean)
            _applyProjection = value

        End Set
    End Property
    Property point_diameter() As Single
        Get
            Return _point_diameter
        End Get
        Set(value As Single)
            _point_diameter = value
        End Set
    End Property

    
    ''' <summary>
    ''' The passing beam's test points: their angles in degrees on the measuring screen (right and up
    ''' positive) and their lux limits for class A and class B lamps (a maximum for the points that
    ''' must stay dark, a minimum for those that must be lit). A _Right point is the point for
    ''' right-hand traffic, its _Left twin the mirror point for left-hand traffic.
    ''' </summary>
    Public Sub New()
        PointB50L = New ECETestPoint(-3.43F, 0.57F, 0.4F, 0.4F, True, "B50L")
        pointB50R = New ECETestPoint(3.43F, 0.57F, 0.4F, 0.4F, True, "B50R")
        ' A False flag stores the pair as minima: 75R must reach 6 lux on a class A lamp and 12 on
        ' a class B lamp, and both of its maxima stay 0.
        Point75R_Right = New ECETestPoint(1.15F, -0.57F, 6.0F, 12.0F, False, "75R")
        Point75R_Left = New ECETestPoint(-1.15F, -0.57F, 6.0F, 12.0F, False, "75R LH")
        Point75L_Right = New ECETestPoint(-3.43F, -0.57F, 12.0F, 12.0F, True, "75L")
        Point75L_Left = New ECETestPoint(3.43F, -0.57F, 12.0F, 12.0F, True, "75L LH")
        Point50L_Right = New ECETestPoint(-3.43F, -0.86F, 15.0F, 15.0F, True, "50L")
        Point50L_Left = New ECETestPoint(3.43F, -0.86F, 15.0F, 15.0F, True, "50L LH")
        Point50R_Right = New ECETestPoint(1.72F, -0.86F, 6.0F, 12.0F, False, "50R")
        Point50R_Left = New ECETestPoint(-1.72F, -0.86F, 6.0F, 12.0F, False, "50R LH")
        Point50V = New ECETestPoint(0.0F, -0.86F, 0.0F, 6.0F, False, "50V")
        Point25L = New ECETestPoint(-9.0F, -1.72F, 1.5F, 2.0F, False, "25L")
        point25R = New ECETestPoint(9.0F, -1.72F, 1.5F, 2.0F, False, "25R")
        point1 = New ECETestPoint(-8.0F, 4.0F, 0.1F, 0.1F, False, "1")
        point2 = New ECETestPoint(0.0F, 4.0F, 0.1F, 0.1F, False, "2")
        point3 = New ECETestPoint(8.0F, 4.0F, 0.1F, 0.1F, False, "3")
        point4 = New ECETestPoint(-4.0F, 2.0F, 0.2F, 0.2F, False, "4")
        point5 = New ECETestPoint(0.0F, 2.0F, 0.2F, 0.2F, False, "5")
        point6 = New ECETestPoint(4.0F, 2.0F, 0.2F, 0.2F, False, "6")
        point7_Right = New ECETestPoint(-8.0F, 0.0F, 0.1F, 0.1F, False, "7")
        point7_Left = New ECETestPoint(8.0F, 0.0F, 0.1F, 0.1F, False, "7 LH")
        point8_Right = New ECETestPoint(-4.0F, 0.0F, 0.2F, 0.2F, False, "8")
        point8_Left = New ECETestPoint(4.0F, 0.0F, 0.2F, 0.2F, False, "8 LH")
    End Sub

    ''' <summary>
    ''' Copied from HeadlampSettings by adjustECERegPOISet; getECERegPOISet reads m_RH_DUTDistance
    ''' as the distance in mm for every point, right- and left-hand alike, so these fields must be
    ''' loaded before it runs.
    ''' </summary>
    Private m_RH_DUTDistance As Single
    Private m_LH_DUTDistance As Single
    Private m_RH_ApplyProjection As Boolean
    Private m_LH_ApplyProjection As Boolean
    Private m_RH_HeadLampClass As ECERegHeadLampClass
    Private m_LH_HeadLampClass As ECERegHeadLampClass

    ''' <summary>
    ''' One-shot entry point on a new instance that carries only the point diameter; p is passed on
    ''' by reference, so a Nothing set comes back as the newly created one.
    ''' </summary>
    Public Shared Sub adjustECERegPOISetSimple(ByRef p As SybeRio.POISet, m As SybeRio.MeasurementBase,
                                               HeadLampClass As ECERegHeadLampClass, regulationType As ECERegulationType, patternType As ECEPatternType, pointDiameter As Single)

        Dim ecePoints As New ECERegPassingBeam
        ecePoints.point_diameter = pointDiameter
        ecePoints.adjustECERegPOISet(Pset:=p, m:=m, HeadLampClass:=HeadLampClass, regulationType:=regulationType, patternType:=patternType)

    End Sub
    ''' <summary>
    ''' Loads the distance, projection and class settings from HeadlampSettings, then builds into
    ''' pSet; the HeadLampClass argument, not the loaded class, picks the limits.
    ''' </summary>
    Public Sub adjustECERegPOISet(ByRef pSet As SybeRio.POISet, m As SybeRio.MeasurementBase, HeadLampClass As ECERegHeadLampClass, regulationType As ECERegulationType, patternType As ECEPatternType)

        m_RH_DUTDistance = HeadlampSettings.RH_DUTDistance_mm
        m_LH_DUTDistance = HeadlampSettings.LH_DUTDistance_mm
        m_RH_ApplyProjection = HeadlampSettings.RH_ApplyProjection
        m_LH_ApplyProjection = HeadlampSettings.LH_ApplyProjection
        m_RH_HeadLampClass = HeadlampSettings.RH_HeadLampClass
        m_LH_HeadLampClass = HeadlampSettings.LH_HeadLampClass

        getECERegPOISet(m:=m, HeadLampClass:=HeadLampClass, regulationType:=regulationType, patternType:=patternType, pPOISet:=pSet)

    End Sub
    ''' <summary>
    ''' Appends 15 point POIs and then 5 zone POIs to pPOISet and returns that same set;
    ''' regulationType and patternType do not change which points are added.
    ''' </summary>
    Public Function getECERegPOISet(m As SybeRio.MeasurementBase, HeadLampClass As ECERegHeadLampClass, regulationType As ECERegulationType, patternType As ECEPatternType, Optional ByRef pPOISet As SybeRio.POISet = Nothing) As SybeRio.POISet
        Dim tp As ECETestPoint
        Dim eval As SybeRio.EvaluationCriteria
        Dim geometry As SybeRio.POIGeomC
        Dim DUTDistance As Single

        Dim pointOfInterest As SybeRio.POI
        Dim ColHeading As String = ""
        Dim RowHeading As String = ""
        Dim topRowPOI As New List(Of SybeRio.POI)
        Dim bottomRowPOI As New List(Of SybeRio.POI)
        Dim point50LRPOI As New List(Of SybeRio.POI)
        Dim point50LLPOI As New List(Of SybeRio.POI)
        Dim middleRowPOI As New List(Of SybeRio.POI)

        ' With no set supplied, a new one is created, and through ByRef it also replaces the
        ' caller's variable.
        If pPOISet Is Nothing Then
            pPOISet = New SybeRio.POISet
        End If

        ' On a new instance that skipped adjustECERegPOISet this field is 0, and the circle
        ' centres from prepareGeometryCircle then fall at 0.
        DUTDistance = m_RH_DUTDistance


        ColHeading = "75R"
        RowHeading = "1U"


        'POINT B50L
        tp = PointB50L
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        ' Takes the POI that addPOIPoint just created as the last entry of the list, so nothing
        ' may add to the set between these two calls.
        middleRowPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))

        'Point 75R
        tp = Point75R_Right
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        ' The top row collects both 75R and both point 7 POIs, which become Zone 2.
        topRowPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))
        tp = Point75R_Left
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        topRowPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))


        'point 7
        tp = point7_Right
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        topRowPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))
        tp = point7_Left
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        topRowPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))


        'POINT 75L
        tp = Point75L_Right
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        ' The bottom row collects both 75L, both point 8 and the 50V POIs, which become Zone 3.
        bottomRowPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))
        tp = Point75L_Left
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        bottomRowPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))



        ' POINT 8
        tp = point8_Right
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        bottomRowPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))
        tp = point8_Left
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        bottomRowPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))

        'POINT 50L
        tp = Point50L_Right
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        ' The right-hand 50L and 50R go into one list and their left-hand twins into another, so
        ' that each traffic side gets its own 50-point zone.
        point50LRPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))
        tp = Point50L_Left
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        point50LLPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))

        ' POINT 50V
        tp = Point50V
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        bottomRowPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))

        'POINT 50R 
        tp = Point50R_Right
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        point50LRPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))
        tp = Point50R_Left
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        point50LLPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))

        'POINT2 
        tp = point2
        addPOIPoint(tp, pPOISet, DUTDistance, HeadLampClass, m)
        middleRowPOI.Add(pPOISet.POIs(pPOISet.POIs.Count - 1))

        ' Elbow group
        addPOIGroup(bottomRowPOI, pPOISet, 1.6, 0.1, "Zone 3")

        ' ZED group
        addPOIGroup(topRowPOI, pPOISet, 1.6, 0.1, "Zone 2")

        ' Zones are appended only after all fifteen points, so each dependency list holds POIs
        ' already in the set. Arguments run maximum then minimum, so Zone 1 (B50L and point 2)
        ' gets Minimum 3.5 and Maximum 80.
        addPOIGroup(middleRowPOI, pPOISet, 80.0, 3.5, "Zone 1")

        ' Left-hand 50L and 50R form Zone 3:50L with 0.7 to 1.5, and the right-hand twins form
        ' Zone 3:50R with 3.0 to 120.
        addPOIGroup(point50LLPOI, pPOISet, 1.5, 0.7, "Zone 3:50L")
        addPOIGroup(point50LRPOI, pPOISet, 120.0, 3.0, "Zone 3:50R")

        Return pPOISet
    End Function


    ''' <summary>
    ''' Builds six points, three per side: the LH begin, midpoint and end at indices 0 to 2, then
    ''' the same for RH at 3 to 5.
    ''' </summary>
    Private Function getRightHandZone3PointList(DUTDistance As Single, m As SybeRio.MeasurementBase, patternType As ECEPatternType) As List(Of PointF)
        Dim liTestPoints As New List(Of PointF)

        ' constants
        Dim r As Single = DUTDistance * Math.Tan((1 / 2) * Math.PI / 180)
        Dim multiplier As Single = 3.0

        Dim r2 As Single = multiplier * r

        ' Zed pattern
        Dim origin_LH As PointF
        ' The origin branch follows the DUTDistance argument (r <= 0 only when it is zero or
        ' negative), while the offsets use the m_LH and m_RH fields.
        If r <= 0 Then
            origin_LH = New PointF(ConvertForDistance(0, m_LH_DUTDistance), 0)
        Else
            origin_LH = New PointF(ConvertForDistance(Math.Tan(-1.0 * Math.PI / 180.0) * m_LH_DUTDistance, m_LH_DUTDistance), ConvertForDistance(Math.Tan(-1.0 * Math.PI / 180.0) * m_LH_DUTDistance, m_LH_DUTDistance))
        End If

        ' LH offsets are subtracted from the origin, which places the line below and to the left
        ' of it.
        Dim begin_LH As PointF = PointF.Subtract(origin_LH, New SizeF(ConvertForDistance(0.5 * Math.PI / 180.0, m_LH_DUTDistance), ConvertForDistance(0.5 * Math.PI / 180.0, m_LH_DUTDistance)))
        Dim end_LH As PointF = PointF.Subtract(origin_LH, New SizeF(ConvertForDistance(4.5 * Math.PI / 180.0, m_LH_DUTDistance), ConvertForDistance(1.5 * Math.PI / 180.0, m_LH_DUTDistance)))


        Dim begin_RH As PointF
        Dim end_RH As PointF
        Dim origin_RH As PointF
        If r <= 0 Then
            origin_RH = New PointF(0, 0)
        Else
            origin_RH = New PointF(ConvertForDistance(Math.Tan(-1.0 * Math.PI / 180.0) * m_RH_DUTDistance, m_RH_DUTDistance), ConvertForDistance(Math.Tan(-1.0 * Math.PI / 180.0) * m_RH_DUTDistance, m_RH_DUTDistance))
        End If

        ' Elbow pattern, mirror of Zed pattern
        begin_RH = PointF.Add(origin_RH, New SizeF(ConvertForDistance(0.5 * Math.PI / 180.0, m_RH_DUTDistance), ConvertForDistance(0.5 * Math.PI / 180.0, m_RH_DUTDistance)))
        ' The RH side adds the offsets that the LH side subtracts, so its line is the LH line
        ' mirrored through its own origin.
        end_RH = PointF.Add(origin_RH, New SizeF(ConvertForDistance(4.5 * Math.PI / 180.0, m_RH_DUTDistance), ConvertForDistance(1.5 * Math.PI / 180.0, m_RH_DUTDistance)))


        liTestPoints.Add(begin_LH)
        ' The middle point is the plain average of begin and end: begin (1, 2) and end (5, 4) give
        ' (3, 3).
        liTestPoints.Add(New PointF((begin_LH.X + end_LH.X) * 0.5, (begin_LH.Y + end_LH.Y) * 0.5))
        liTestPoints.Add(end_LH)

        liTestPoints.Add(begin_RH)
        liTestPoints.Add(New PointF((begin_RH.X + end_RH.X) * 0.5, (begin_RH.Y + end_RH.Y) * 0.5))
        liTestPoints.Add(end_RH)


        Return liTestPoints
    End Function
    ''' <summary>
    ''' Same body as getRightHandZone3PointList, so both return the same six points for the same
    ''' inputs and settings.
    ''' </summary>
    Private Function getLeftHandZone3PointList(DUTDistance As Single, m As SybeRio.MeasurementBase, patternType As ECEPatternType) As List(Of PointF)
        Dim liTestPoints As New List(Of PointF)

        ' constants
        Dim r As Single = DUTDistance * Math.Tan((1 / 2) * Math.PI / 180)
        Dim multiplier As Single = 3.0

        Dim r2 As Single = multiplier * r

        ' Zed pattern
        Dim origin_LH As PointF
        If r <= 0 Then
            origin_LH = New PointF(ConvertForDistance(0, m_LH_DUTDistance), 0)
        Else
            origin_LH = New PointF(ConvertForDistance(Math.Tan(-1.0 * Math.PI / 180.0) * m_LH_DUTDistance, m_LH_DUTDistance), ConvertForDistance(Math.Tan(-1.0 * Math.PI / 180.0) * m_LH_DUTDistance, m_LH_DUTDistance))
        End If

        Dim begin_LH As PointF = PointF.Subtract(origin_LH, New SizeF(ConvertForDistance(0.5 * Math.PI / 180.0, m_LH_DUTDistance), ConvertForDistance(0.5 * Math.PI / 180.0, m_LH_DUTDistance)))
        Dim end_LH As PointF = PointF.Subtract(origin_LH, New SizeF(ConvertForDistance(4.5 * Math.PI / 180.0, m_LH_DUTDistance), ConvertForDistance(1.5 * Math.PI / 180.0, m_LH_DUTDistance)))


        Dim begin_RH As PointF
        Dim end_RH As PointF
        Dim origin_RH As PointF
        If r <= 0 Then
            origin_RH = New PointF(0, 0)
        Else
            origin_RH = New PointF(ConvertForDistance(Math.Tan(-1.0 * Math.PI / 180.0) * m_RH_DUTDistance, m_RH_DUTDistance), ConvertForDistance(Math.Tan(-1.0 * Math.PI / 180.0) * m_RH_DUTDistance, m_RH_DUTDistance))
        End If

        ' Elbow pattern, mirror of Zed pattern
        begin_RH = PointF.Add(origin_RH, New SizeF(ConvertForDistance(0.5 * Math.PI / 180.0, m_RH_DUTDistance), ConvertForDistance(0.5 * Math.PI / 180.0, m_RH_DUTDistance)))
        end_RH = PointF.Add(origin_RH, New SizeF(ConvertForDistance(4.5 * Math.PI / 180.0, m_RH_DUTDistance), ConvertForDistance(1.5 * Math.PI / 180.0, m_RH_DUTDistance)))


        liTestPoints.Add(begin_LH)
        liTestPoints.Add(New PointF((begin_LH.X + end_LH.X) * 0.5, (begin_LH.Y + end_LH.Y) * 0.5))
        liTestPoints.Add(end_LH)

        liTestPoints.Add(begin_RH)
        liTestPoints.Add(New PointF((begin_RH.X + end_RH.X) * 0.5, (begin_RH.Y + end_RH.Y) * 0.5))
        liTestPoints.Add(end_RH)


        Return liTestPoints
    End Function
    Private Function getZone1Eval(headLampClass As ECERegHeadLampClass, m As SybeRio.MeasurementBase, DUTDistance As Single) As SybeRio.EvaluationCriteria
        Dim eval As SybeRio.EvaluationCriteria


        Return eval
    End Function
    ''' <summary>
    ''' Creates one lux POI for tp and fills its preparation, geometry and limits in that order;
    ''' later steps overwrite fields that earlier ones set.
    ''' </summary>
    Private Sub addPOIPoint(ByRef tp As ECETestPoint, ByRef pSet As SybeRio.POISet, DUTDistance As Single, HeadLampClass As ECERegHeadLampClass, m As SybeRio.MeasurementBase)
        Dim geometry As SybeRio.POIGeomC
        Dim eval As SybeRio.EvaluationCriteria
        Dim pointOfInterest As SybeRio.POI

        ' POINT
        geometry = pSet.createPOIGeomCircle(New PointF(tp.locPoint.X, tp.locPoint.Y), _point_diameter * 5)
        pointOfInterest = pSet.createPOI(tp.description, SybeRio.Limit_Direction.Max, geometry, SybeRio.Limit_Scalar_Units.Lux)
        preparePOI(pointOfInterest, tp)
        prepareGeometryCircle(geometry, tp, DUTDistance)
        ' The limits go into the first evaluation entry of the new POI.
        eval = pointOfInterest.EvaluationTypes(0)
        prepareEvaluation(eval, tp, HeadLampClass, m, DUTDistance)
        ' These run after preparePOI and replace the value 2 it set, so point POIs end up centred.
        pointOfInterest.PrimaryHorizontal = SybeRio.Max_Horizontal_Direction.Middle ' default is Left
        pointOfInterest.PrimaryVertical = SybeRio.Max_Vertical_Direction.Middle ' default is Top
        pointOfInterest.Rows = 1
        pointOfInterest.Cols = 1

    End Sub
    ''' <summary>
    ''' Creates a zero-size zone POI whose result comes from the dependent POIs; the limits are
    ''' taken straight from maxLux and minLux, not from the test point built here.
    ''' </summary>
    Private Sub addPOIGroup(dependencies As List(Of SybeRio.POI), ByRef pSet As SybeRio.POISet, maxLux As Single, minLux As Single, description As String)
        Dim geometry As SybeRio.POIGeomC
        Dim eval As SybeRio.EvaluationCriteria
        Dim pointOfInterest As SybeRio.POI
        Dim tp As ECETestPoint

        geometry = pSet.createPOIGeomCircle(New PointF(0, 0), 0)
        pointOfInterest = pSet.createPOI(description, SybeRio.Limit_Direction.Max, geometry, SybeRio.Limit_Scalar_Units.Degree)
        ' preparePOI receives this point but does not read it.
        tp = New ECETestPoint(0, 0, minLux, maxLux, description)
        preparePOI(pointOfInterest, tp)

        geometry.Diameter = 0
        ' Every POI in the list must already belong to pSet; getECERegPOISet guarantees this by
        ' adding zones last.
        pointOfInterest.Dependencies = dependencies
        pointOfInterest.Rows = 1
        pointOfInterest.Cols = 1

        eval = pointOfInterest.EvaluationTypes(0)
        prepareEvaluation(eval, minLux, maxLux)
    End Sub
    ''' <summary>
    ''' Shared by points and zones: copies the instance's projection flag and sets the primary
    ''' directions to 2, which addPOIPoint later overrides for points only.
    ''' </summary>
    Private Sub preparePOI(ByRef pointOfInterest As SybeRio.POI, ByRef tp As ECETestPoint)
        If _applyProjection Then
            pointOfInterest.ApplyProjection = _applyProjection
        End If
        pointOfInterest.ApplyProjection = _applyProjection
        pointOfInterest.PrimaryHorizontal = 2
        pointOfInterest.PrimaryVertical = 2
        pointOfInterest.IntValue2 = 1

    End Sub
    ''' <summary>
    ''' Only classB selects the class B pair; any other value uses class A. Unset limits stay 0: a
    ''' class B lamp gives 75R Minimum 12 and Maximum 0, and B50L Minimum 0 and Maximum 0.4.
    ''' </summary>
    Private Sub prepareEvaluation(ByRef eval As SybeRio.EvaluationCriteria, ByRef tp As ECETestPoint, HeadLampClass As ECERegHeadLampClass, m As SybeRio.MeasurementBase, DUTDistance As Single)

        Dim Min As Single
        Dim Max As Single

        
        ' The limits of the lamp's class; a maximum of 0 is no upper limit.
        If HeadLampClass = ECERegHeadLampClass.classB Then
            Min = tp.classBMinimumLux
            Max = tp.classBMaximumLux
        Else
            Min = tp.classAMinimumLux
            Max = tp.classAMaximumLux
        End If



        eval.CriteriaType = SybeRio.Limit_Range_Criteria_Type.Range
        eval.GraduatedCriteriaEnabled = False


        'AX variables
        eval.Minimum = Min
        eval.Maximum = Max
    End Sub
    ''' <summary>
    ''' Zone overload: sets the same range mode with limits given directly.
    ''' </summary>
    Private Sub prepareEvaluation(ByRef eval As SybeRio.EvaluationCriteria, minimum As Single, maximum As Single)

        eval.CriteriaType = SybeRio.Limit_Range_Criteria_Type.Range
        eval.GraduatedCriteriaEnabled = False


        eval.Minimum = minimum
        eval.Maximum = maximum
    End Sub

    ''' <summary>
    ''' Places the circle where the point's angles meet the measuring screen at the test distance
    ''' (mm), in the geometry's unit; in degrees the angles are the place.
    ''' </summary>
    Private Sub prepareGeometryCircle(ByRef geometry As SybeRio.POIGeomC, tp As ECETestPoint, dutDistance As Single)
        ' Converts mm to the factor's base by dividing by 1000, then scales it into the geometry's
        ' unit; at 25000 mm with a factor of 1 this is 25.
        Dim distance As Double = dutDistance / 1000.0 * SybeRio.UOM.GetDistanceConversionFactor(geometry.GeometryDistanceUnit)
        geometry.GeometryDistanceScale = SybeRio.DistanceScaleType.Physical
        geometry.LocationDistanceScale = SybeRio.DistanceScaleType.Physical
        If geometry.GeometryDistanceUnit <> SybeRio.DistanceUnitType.Degrees Then
            ' Centre is distance × tan(angle): with 25, 75R at (1.15°, -0.57°) lands at about
            ' (0.502, -0.249).
            geometry.CenterLocationX = CSng(distance * Math.Tan(tp.locPoint.X * Math.PI / 180.0))
            geometry.CenterLocationY = CSng(distance * Math.Tan(tp.locPoint.Y * Math.PI / 180.0))
        End If
        ' Replaces the five-fold diameter that addPOIPoint passed to createPOIGeomCircle.
        geometry.Diameter = _point_diameter


    End Sub

    ''' <summary>
    ''' Applies the Single overload to each axis separately.
    ''' </summary>
    Private Function ConvertForDistance(rawPoint As PointF, distanceInMilimeters As Single) As PointF
        Return New PointF(ConvertForDistance(rawPoint.X, distanceInMilimeters), ConvertForDistance(rawPoint.Y, distanceInMilimeters))
    End Function
    Private Function ConvertForDistance(value As Single, distanceInMilimeters As Single) As Single
        Return 0
    End Function

    ''' <summary>
    ''' prepareEvaluation tests only for classB; classA and any other value read the class A limits.
    ''' </summary>
    Public Enum ECERegHeadLampClass
        classA
        classB
    End Enum
    Public Enum ECERegulationType
        ECEReg20RightHandTraffic
        ECEReg20LeftHandTraffic
    End Enum
    Public Enum ECEPatternType
        Elbow
        Zed
    End Enum
End Class
