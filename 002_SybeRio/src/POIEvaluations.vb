''' <summary>
''' POI Evaluation is a class that holds the passing/failing criteria for a specific POI between two
''' ROIs. This class will check the current ROI of the POI to see if the ROI changed and if the 
''' pass/fail criteria should be recalculated. 
''' 
''' There is a second feature to this class, and this has to do with Cumulative evaluations. Since
''' a cumulative evaluations is based on a group of POIs from the same set, it is more efficient 
''' to store the evaluation results at the POI level. This provides much better performance for both
''' the mapped values and the plots. Therefore, when storing a cumulative evaluation it will be stored at 
''' the POI level. 
''' </summary>
Public Class POIEvaluations

    Private myPOI As POI
    ''' <summary>
    ''' There is one cached value per evaluation type. Storing again for a type already present must
    ''' replace the entry, because Dictionary.Add throws on a duplicate key.
    ''' </summary>
    Private evalDict As Dictionary(Of POISets.EvaluationType, Single)
    Private detectorDict As Dictionary(Of POISets.EvaluationType, Single)
    ''' <summary>
    ''' These fields and the ones below hold the measurement, threshold, area-entry and LAB
    ''' reference settings of the cached results. haveCircumstancesChanged takes the same inputs, so
    ''' a change in any of them decides whether cached values still hold.
    ''' </summary>
    Private measHashValue As Integer
    Private measCenterCol As Integer
    Private measCenterRow As Integer
    Private measDUTDistance As Single
    Private myGeometryClone As POIGeom ' store the geometry here
    Private listOfGroup As List(Of POIGeom)
    Private myAreaEntry As Boolean
    Private myThresholdValue As Single
    Private myThresholdType As ROIThresholdTypeEnum
    Private mLabRef As CIEColor
    Private dependencyGeom As POIGeom
    Public Sub New(ByVal aPOI As POI)
    End Sub

    ''' <summary>
    ''' evalValue is ByRef, so the value comes back through it, while the Boolean is the call's own
    ''' result.
    ''' </summary>
    Public Overloads Function getEvaluation(ByVal evalType As POISets.EvaluationType, ByVal measurement As SybeRio.MeasurementBase, ByRef evalValue As Single, ByVal detector As Single, ByVal pThresholdValue As Single, ByVal pThresholdType As ROIThresholdTypeEnum, ByVal pUseAreaEntry As Boolean, ByVal LABRefColor As SybeRio.CIEColor) As Boolean
    End Function

    Public Sub setEvaluation(ByVal evalType As POISets.EvaluationType, ByVal evalValue As Single, ByVal detector As Single)
    End Sub

    Private Function haveCircumstancesChanged(ByVal meas As MeasurementBase, ByVal pThresholdValue As Single, ByVal pThresholdType As ROIThresholdTypeEnum,
                                              ByVal pUseAreaEntry As Boolean, ByVal labrefcolor As CIEColor) As Boolean
    End Function
    ''' <summary>
    ''' returns a list of the poi in the subset that are within range of the point of interest
    ''' </summary>
    ''' <param name="subset"></param>
    ''' <param name="cloneMembers"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function getRangePOI(ByVal subset As POIGeomSubset, ByVal cloneMembers As Boolean) As List(Of POIGeom)
    End Function

End Class
