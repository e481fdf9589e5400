''' <summary>
''' Caches evaluation results for one POI and discards them whenever the measurement, the geometry
''' or the evaluation parameters differ from the snapshot taken at the last reset. getEvaluation
''' calls haveCircumstancesChanged, which returns True only when everything still matches. On any
''' difference it takes a new snapshot, empties both dictionaries and returns False. After a miss
''' the caller computes the value and stores it with setEvaluation, which files it under that new
''' snapshot. Subset POIs are compared member by member through getRangePOI.
''' </summary>
Public Class POIEvaluations

#Region "Member Variables -----------------------------------------------------------"

    Private myPOI As POI
    ''' <summary>
    ''' Cached value per evaluation type; detectorDict holds, under the same key, the detector that
    ''' value was computed for.
    ''' </summary>
    Private evalDict As New Dictionary(Of POISets.EvaluationType, Single)
    Private detectorDict As New Dictionary(Of POISets.EvaluationType, Single)
    ''' <summary>
    ''' Measurement snapshot. Even if a first measurement matched these start values, the Nothing
    ''' geometry snapshot would still force a reset.
    ''' </summary>
    Private measHashValue As Integer = 0
    Private measCenterCol As Integer = -1
    Private measCenterRow As Integer = -1
    Private measDUTDistance As Single = -1

    '-- Make a copy of the geometry to be compared if changed
    Private myGeometryClone As POIGeom
    ''' <summary>
    ''' Clones of a subset POI's leaf geometries in flattened order; Nothing until a reset has
    ''' happened for a subset.
    ''' </summary>
    Private listOfGroup As List(Of POIGeom)

    '-- Current parametrics evaluated
    Private myAreaEntry As Boolean
    Private myThresholdValue As Single
    Private myThresholdType As ROIThresholdTypeEnum
    Private mLabRef As CIEColor
    Private dependencyGeom As POIGeom

#End Region


    Public Sub New(ByVal aPOI As POI)
        myPOI = aPOI
    End Sub

    Public Function getEvaluation(ByVal evalType As POISets.EvaluationType, _
                    ByVal measurement As MeasurementBase, _
                    ByRef evalValue As Single, _
                    ByVal detector As Single, _
                    ByVal pThresholdValue As Single, _
                    ByVal pThresholdType As ROIThresholdTypeEnum, _
                    ByVal pUseAreaEntry As Boolean, _
                    ByVal LABRefColor As CIEColor) As Boolean
        '-- if anything has changed, throw away the cached evaluations
        If haveCircumstancesChanged(measurement, pThresholdValue, pThresholdType, pUseAreaEntry, LABRefColor) Then
            ' A hit also needs a matching detector. For example, a value stored for detector 1 and
            ' requested for detector 2 is a miss, and storing the detector 2 result replaces it.
            Dim foundKey As Boolean = evalDict.ContainsKey(evalType) AndAlso detectorDict.ContainsKey(evalType) AndAlso detectorDict(evalType) = detector
            If foundKey Then
                evalValue = evalDict(evalType)
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' The last write for each type wins. Call this after getEvaluation, since only that call
    ''' refreshes the snapshot the value belongs to.
    ''' </summary>
    Public Sub setEvaluation(ByVal evalType As POISets.EvaluationType, ByVal evalValue As Single, ByVal detector As Single)
        If evalDict.ContainsKey(evalType) Then
            evalDict(evalType) = evalValue
        Else
            evalDict.Add(evalType, evalValue)
        End If
        If detectorDict.ContainsKey(evalType) Then
            detectorDict(evalType) = detector
        Else
            detectorDict.Add(evalType, detector)
        End If
    End Sub

    Private Function haveCircumstancesChanged(ByVal meas As MeasurementBase, _
                ByVal pThresholdValue As Single, _
                ByVal pThresholdType As ROIThresholdTypeEnum, _
                ByVal pUseAreaEntry As Boolean, _
                ByVal labrefcolor As CIEColor) As Boolean

        ' flag means unchanged; each failed check clears it.
        Dim flag As Boolean = True
        '-- always compare center row/col, then geometry
        If meas.GetHashCode <> measHashValue OrElse meas.CenterCol <> measCenterCol OrElse _
                meas.CenterRow <> measCenterRow OrElse meas.DUTDistance <> measDUTDistance Then
            flag = False
        ElseIf TypeOf (myPOI.POIGeometry) Is POIGeomSubset Then
            '-- special here, deal with traversing list
            If listOfGroup Is Nothing Then
                flag = False
            Else
                ' For subsets the member geometries are compared, flattened through nested
                ' subsets in order, together with threshold, area entry and reference colour.
                Dim listOfGeom As New List(Of POIGeom)
                listOfGeom.AddRange(getRangePOI(myPOI.POIGeometry, False))
                ' This is reached only after a reset for a subset, so mLabRef has been assigned.
                ' The count check keeps the index loop within listOfGroup. Pairs are compared by
                ' position, so reordered members count as a change.
                If listOfGeom.Count <> listOfGroup.Count OrElse myAreaEntry <> pUseAreaEntry OrElse _
                    myThresholdValue <> pThresholdValue OrElse myThresholdType <> pThresholdType OrElse _
                    mLabRef.Lv <> labrefcolor.Lv OrElse mLabRef.Cx <> labrefcolor.Cx OrElse _
                    mLabRef.Cy <> labrefcolor.Cy Then
                    flag = False
                Else
                    For idx As Integer = 0 To listOfGeom.Count - 1
                        If Not listOfGeom(idx).compareGeom(listOfGroup(idx)) Then
                            flag = False
                            Exit For
                        End If
                    Next
                End If
            End If
        Else
            '-- Normal geometry
            If myGeometryClone Is Nothing Then
                flag = False
            ElseIf Not myPOI.POIGeometry.compareGeom(myGeometryClone) Then
                flag = False
            Else
                '-- check parametrics
                If myAreaEntry <> pUseAreaEntry OrElse myThresholdValue <> pThresholdValue OrElse _
                    myThresholdType <> pThresholdType OrElse mLabRef.Lv <> labrefcolor.Lv OrElse _
                    mLabRef.Cx <> labrefcolor.Cx OrElse mLabRef.Cy <> labrefcolor.Cy Then
                    flag = False
                End If
            End If
        End If

        '-- if changed, redo everything
        If flag Then
            Return True
        Else
            ' A clone is kept so that later edits of the live geometry are seen by compareGeom.
            myGeometryClone = myPOI.POIGeometry.Clone
            measHashValue = meas.GetHashCode
            measCenterCol = meas.CenterCol
            measCenterRow = meas.CenterRow
            measDUTDistance = meas.DUTDistance
            ' Replacing both dictionaries empties the whole cache at once.
            evalDict = New Dictionary(Of POISets.EvaluationType, Single)
            detectorDict = New Dictionary(Of POISets.EvaluationType, Single)

            '-- update parameters
            myAreaEntry = pUseAreaEntry
            myThresholdValue = pThresholdValue
            myThresholdType = pThresholdType
            mLabRef = labrefcolor
            If TypeOf (myPOI.POIGeometry) Is POIGeomSubset Then
                '-- special
                listOfGroup = New List(Of POIGeom)
                listOfGroup.AddRange(getRangePOI(myPOI.POIGeometry, True))
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Depth-first flattening: a nested subset adds its leaf geometries in its place, never itself.
    ''' With False the live objects are returned for comparing; with True clones are returned and
    ''' stored as the snapshot.
    ''' </summary>
    Private Shared Function getRangePOI(ByVal subset As POIGeomSubset, ByVal cloneMembers As Boolean) As List(Of POIGeom)
        Dim listOfPOI As New List(Of POIGeom)
        For Each aPOI As POI In subset.POIlist
            If TypeOf (aPOI.POIGeometry) Is POIGeomSubset Then
                listOfPOI.AddRange(getRangePOI(aPOI.POIGeometry, cloneMembers))
            Else
                If cloneMembers Then
                    listOfPOI.Add(aPOI.POIGeometry.Clone)
                Else
                    listOfPOI.Add(aPOI.POIGeometry)
                End If
            End If
        Next
        Return listOfPOI
    End Function
End Class
