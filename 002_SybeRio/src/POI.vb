Imports System.Xml.Serialization
Imports System.ComponentModel
Imports SybeRio.Utils.UtilityFunctions
Imports SybeRio.AdditionalFunctions

<Serializable()> _
Public Class POI

#Region "Private Variables"
    ''' <summary>
    ''' XmlSerializer skips non-public fields, so this is not written to XML. The parameterless
    ''' constructor assigns a new value, so a POI read back from XML carries a freshly generated
    ''' GUID rather than the one it was saved with. Binary serialization through Serializable keeps
    ''' the field.
    ''' </summary>
    Protected mGUID As Guid
#End Region

    Public Overrides Function Equals(obj As Object) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Once = is overloaded, a test like "poi = Nothing" runs this operator instead of a reference
    ''' comparison, so use Is and IsNot to check for Nothing or identity. Visual Basic requires =
    ''' and &lt;&gt; to be declared as a pair.
    ''' </summary>
    Public Shared Operator =(POI1 As POI, POI2 As POI) As Boolean
        Return True
    End Operator

    Public Shared Operator <>(POI1 As POI, POI2 As POI) As Boolean
        Return True
    End Operator

    ''' <summary>
    ''' Read-only and XmlIgnore, so the GUID never round-trips through XML. Its only storage is
    ''' mGUID.
    ''' </summary>
    <Browsable(False)>
    <XmlIgnore()>
    Public ReadOnly Property guid As Guid
        Get
            Return mGUID
        End Get
    End Property

    Friend Sub SetGUID(pGUID As Guid)

    End Sub

#Region "Public Variables"

    ''' <summary>
    ''' Poi description
    ''' </summary>
    ''' <value></value>
    <Browsable(False)>
    Public Property Description As String

    ''' <summary>
    ''' Poi ID
    ''' </summary>
    ''' <value></value>
    <Browsable(False)>
    Public Property ID As Integer

    ''' <summary>
    ''' Poi Geometry either point, rect or ellipse
    ''' </summary>
    ''' <value></value>
    <Browsable(False)>
    Public Property POIGeometry As POIGeom

    ''' <summary>
    ''' POI selected by the user
    ''' </summary>
    ''' <value></value>
    <Browsable(False)>
    Public Property Selected As Boolean = False

    ''' <summary>
    ''' Currently selected poi
    ''' </summary>
    ''' <value></value>
    <Browsable(False)>
    <XmlIgnore()>
    Public Property CurrentPOI As Boolean = False

    ''' <summary>
    ''' POI Parent Object, set in the POI class constructor
    ''' </summary>
    ''' <value></value>
    <XmlIgnore()>
    <Browsable(False)>
    Public Property POISetObj As POISet

    ''' The EvaluationTypes collection stores a collection of EvaluationCriteria classes which define
    ''' the evaluation results obtained for each type
    <XmlArray()>
    <Browsable(False)>
    Public EvaluationTypes As List(Of EvaluationCriteria)


    ''' <summary>
    ''' ROI area in square millimeters for entered Area values
    ''' </summary>
    ''' <value></value>
    <Browsable(False)>
    Public Property Area As Single

    ''' <summary>
    ''' any screen colors if true then color comes from entry fields
    ''' </summary>
    ''' <value></value>
    <Browsable(False)>
    Public Property AreaEntry As Boolean = False

    ''' <summary>
    ''' areaEntry us thresholded
    ''' </summary>
    ''' <value></value>
    <Browsable(False)>
    Public Property Thresholded As Boolean = False

    ''' <summary>
    ''' Unlike the XmlIgnore members, ThresholdValue, ThresholdType and the LAB reference values
    ''' below are saved with the POI. They are still hidden from the property grid.
    ''' </summary>
    <Browsable(False)>
    Public Property ThresholdValue As Single

    <Browsable(False)>
    Public Property ThresholdType As ROIThresholdTypeEnum

    <Browsable(False)>
    Public Property LABLvRef As Single

    <Browsable(False)>
    Public Property LABCxRef As Single

    <Browsable(False)>
    Public Property LABCyRef As Single

#End Region

#Region "Private Variables"

    ''' <summary>
    ''' Being private, this would already be skipped by XmlSerializer. XmlIgnore makes it explicit
    ''' that POIEvaluationVals never reaches the saved XML.
    ''' </summary>
    <XmlIgnore()>
    <Browsable(False)>
    Private Property POIEvaluationVals As POIEvaluations

#End Region


    ''' <summary>
    ''' Excluded from XML, so it is never restored from a saved file. The LAB values that are stored
    ''' are LABLvRef, LABCxRef and LABCyRef.
    ''' </summary>
    <XmlIgnore()>
    <Browsable(False)>
    Public ReadOnly Property LABRefColor As CIEColor
        Get
            Return Nothing
        End Get
    End Property

#Region "Regions of interest"

    ''' <summary>
    ''' As the default property, poi(measurement) is shorthand for
    ''' poi.RegionofInterest(measurement). XmlIgnore keeps this indexed property out of
    ''' serialization.
    ''' </summary>
    <XmlIgnore()>
    <Browsable(False)>
    Default Public ReadOnly Property RegionofInterest(mMeasurement As MeasurementBase) As RegionOfInterest
        Get
            Return Nothing
        End Get

    End Property

#End Region

    <XmlIgnore()>
    <Browsable(False)>
    Public ReadOnly Property GeometryROIType As POISets.GeometryROIType
        Get
        End Get
    End Property

    Public Function HasEvaluation(EvaluationType As POISets.EvaluationType, m As MeasurementBase) As Boolean
        Return True
    End Function

#Region "Area "

    Public Function AreainMeasurementUnits(Measurement As MeasurementBase) As Single

    End Function

    Public Sub SetAreainMeasurementUnits(Measurement As MeasurementBase, AreaUserUnits As Single)

    End Sub

#End Region

    ''' <summary>
    ''' XmlSerializer needs this public parameterless constructor to rebuild a POI. Area starts at
    ''' -1, which no real area in square millimetres can take.
    ''' </summary>
    Public Sub New()
        Me.Area = -1
        Me.AreaEntry = False
        mGUID = Guid.NewGuid()
    End Sub
    ''' <summary>
    ''' Within this class, only this constructor sets POISetObj. Because that property is XmlIgnore,
    ''' a POI read back from XML has no parent until one is assigned.
    ''' </summary>
    Public Sub New(ByRef POISetObj As POISet)
        Me.New()
        Me.POISetObj = POISetObj

    End Sub
    Public Function Clone() As POI

    End Function

    Public Shared Sub CloneBaseMembers(ByRef MyClone As POI,
                                       MySource As POI)

    End Sub

    ''' <summary>
    ''' The defaults of -1 for pThresholdValue and None for pThresholdType are the same as in
    ''' GetStdDevInRegionValues and GetEvaluation. Callers that omit them get matching defaults
    ''' across these methods.
    ''' </summary>
    Private Sub GetMaxMinVals(Measurement As MeasurementBase,
                              VDSize As Single,
                              ByRef MaxValue As Single,
                              ByRef MinValue As Single,
                              Optional ByRef VDListAvg As Single = 0,
                              Optional pThresholdValue As Single = -1,
                              Optional pThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None)


    End Sub

    Private Sub GetStdDevInRegionValues(Measurement As MeasurementBase,
                                                VDSize As Single,
                                                ByRef StdDevValue As Single,
                                                Optional ByRef VDListAvg As Single = 0,
                                                Optional pThresholdValue As Single = -1,
                                                Optional pThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None)

    End Sub

    Public Sub clearStoredEvaluations()

    End Sub

    <XmlIgnore()>
    <Browsable(False)>
    Public ReadOnly Property IsModule() As Boolean
        Get
            Return True
        End Get
    End Property


    ''' <summary>
    ''' Returns and actual evaluation value.
    ''' </summary>
    ''' <param name="TestMeasurement"></param>
    ''' <param name="EvaluationCritera"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getEvalValue(TestMeasurement As MeasurementBase,
                                  aPOI As POI,
                                  EvaluationCritera As EvaluationCriteria,
                                  pThresholdValue As Single,
                                  pThresholdType As ROIThresholdTypeEnum,
                                  pUseAreaEntry As Boolean,
                                  bAlwaysCalcEval As Boolean) As Single
    End Function
#Region "GetEvaluation"


    ''' <summary>
    ''' Calculates or returns an evaluation based upon the test measurement and spefied color space and
    '''   evaluation criteria 
    ''' </summary>
    ''' <param name="TestMeasurement"></param>
    ''' <param name="EvaluationCritera"></param>
    ''' <returns></returns>
    ''' <remarks>If there is no test measurment to evaluate then returns a nothing evaluation</remarks>
    Private Enum CalcEvalVal
        ''' <summary>
        ''' The explicit values 0, 1 and 2 keep each member's meaning stable if the members are
        ''' reordered or handled as integers.
        ''' </summary>
        doNotCalcVal = 0
        CalcVal = 1
        AlwaysCalcVal = 2
    End Enum
    ''' <summary>
    ''' EvalVal is ByRef, so the method can hand a value back to the caller besides the returned
    ''' EvaluationClass.
    ''' </summary>
    Private Function GetEvaluation(TestMeasurement As MeasurementBase,
                                       aPOI As POI,
                                       EvaluationCritera As EvaluationCriteria,
                                       bGetEvaluation As Boolean,
                                       bCalcEvalVal As CalcEvalVal,
                                       ByRef EvalVal As Single,
                                       Optional pThresholdValue As Single = -1,
                                       Optional pthresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None,
                                       Optional pUseAreaEntry As Boolean = False,
                                       Optional pLABRefColor As CIEColor = Nothing) As EvaluationClass

    End Function


#End Region

    ' Return the Zhaga criterion values for a POI

    Public Function GetZhagaEvaluations(iPOI As POI, TestMeasurement As MeasurementBase, Zhaga_type As String) As Single
    End Function

    ' Calculate overall uniformity for a Zhaga light engine (diode array)

    Private Function GetZhagaUniformity(tmp_POI As POI, TestMeasurement As MeasurementBase) As Single
    End Function


    Public Function GetEvaluations(Measurement As MeasurementBase, Optional bAlwaysCalcEval As Boolean = False) _
        As EvaluationClass()

    End Function


    ''' <summary>
    ''' Standard evaluation
    '''     Used for specific situations within a Point/Rectangle or Ellipse
    ''' </summary>
    ''' <param name="Measurement"></param>
    ''' <param name="evalType"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getGroupEvaluationSpecial(ByRef tcolors As List(Of CIEColor),
                                               propName As String,
                                               evalType As SubsetType,
                                               Optional scaler As Single = 1) As Single
    End Function


    Private Function calcGroupSpecial(values As List(Of Single),
                                          evalType As SubsetType) As Single
    End Function


    ''' <summary>
    ''' Standard deviation of the colors within the limits that met the threshold conditions
    ''' 
    ''' </summary>
    ''' <param name="Measurement"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function getStandardDeviation(ByRef tColors As List(Of CIEColor),
                                          propName As String,
                                          Optional scaler As Single = 1) As Single
    End Function


    Private Function calcStanDev(ByRef values As List(Of Single)) As Single
    End Function


#Region "GetCIE Colors"


    '*******************************************************************************************************
    '* This function returns a list of all the CIE COLORS found in POI
    '* This list is used by the STD section of Quantitative Colorimetric Analysis
    '* For STD section of QCA tool
    '*******************************************************************************************************

    Private Function GetCIEColorForGroupEval(Measurement As MeasurementBase,
                                          Optional aPOI As POI = Nothing) As List(Of CIEColor)
    End Function


    ''' <summary>
    ''' Attempt to get the average color of the POI/ROI if the measurement supports it.
    ''' </summary>
    ''' <param name="Measurement">Valid device measurement</param>
    ''' <returns> Returns the average color or nothing</returns>
    ''' <remarks></remarks>
    Public Function GetCIEPixelSum(Measurement As MeasurementBase,
                                       ByRef PixelCount As Integer) As CIEColor
    End Function


    Public Function GetCIEColor(Measurement As MeasurementBase,
                                Optional threshold As Single = -1,
                                Optional Absolute As Boolean = False,
                                Optional ApplyVACorrection As Boolean = True,
                                Optional pAreaEntry As Boolean = False) As CIEColor
    End Function
#End Region

#Region "Format Descriptor strings for POI roi values and geometry properties"

    <XmlIgnore()>
    <Browsable(False)>
    Public ReadOnly Property ROITypeLabel() As String
        Get
            Return Nothing
        End Get
    End Property

    Public Function GetDistanceLabel(PhotoTerm As PhotometricTermType) As String
    End Function

#End Region

#Region "Pixels Inclusive"
    Public Function IsPointInside(Point As Point, m As MeasurementBase) As Boolean
        Return True
    End Function


    ''' <summary>
    ''' The overload is chosen by the argument's compile-time type: a Measurement gives a Short mask
    ''' and a MeasurementF gives a Single mask. Both are Overridable, so derived classes can supply
    ''' their own mask.
    ''' </summary>
    <XmlIgnore()>
    Public Overridable ReadOnly Property PixelMask(m As Measurement) As Short(,)
        Get
            Return Nothing
        End Get
    End Property

    <XmlIgnore()>
    Public Overridable ReadOnly Property PixelMask(m As MeasurementF) As Single(,)
        Get
            Return Nothing
        End Get
    End Property

    <XmlIgnore()>
    Public Overridable ReadOnly Property PixelList(m As MeasurementBase) As List(Of Point)
        Get
            Return Nothing
        End Get
    End Property
#End Region

End Class

''' <summary>
''' Serializable, with a public parameterless constructor, so XmlSerializer can rebuild it. Every
''' property is public read/write and is written out.
''' </summary>
<Serializable()>
Public Class EvaluationClass
    Public Sub New()

    End Sub

#Region "Properties"
    Public Property EvaluationCriteria As EvaluationCriteria

    ''' <summary>
    ''' ''the unit of measure for the evaluation unit of measure
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FormattedUnit As String

    ''' <summary>
    ''' ''the forammated evaluatino value including the unit of measure
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FormattedValue As String

    ''' <summary>
    ''' ''Is this criteria passing based upon the Min/max values
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Passing As Boolean

    ''' <summary>
    ''' ''the unformatted value of the evaluation criteria
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Value As Single
#End Region

#Region "Clone"
    Public Function Clone() As EvaluationClass
    End Function

    Protected Sub CloneMyBaseMembers(ByRef MyClone As EvaluationClass,
                                     MySource As EvaluationClass)
    End Sub

#End Region
End Class

''' <summary>
''' This class has the same XML requirements as EvaluationClass. The public parameterless
''' constructor and the public read/write properties are what get serialized.
''' </summary>
<Serializable()>
Public Class EvaluationCriteria
    Public Sub New()

    End Sub

#Region "Enum properties"
    Public Property EvaluationType As POISets.EvaluationType
#End Region

#Region "Min Max Values"

    ''' <summary>
    ''' The maximum value for a specific evaluation criteria
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Maximum As Single

    ''' <summary>
    ''' The minimum value for a specific evaluation criteria
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Minimum As Single

    ''' <summary>
    ''' The size of the criteria
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Should we just get rid of this and have the min and max always be the enforced
    '''          size.  This current implements implies and sign on the sign for the min
    '''</remarks>
    Public Property Size As Single

#End Region

#Region "Clone"
    Public Function Clone() As EvaluationCriteria
    End Function

    Protected Sub CloneMyBaseMembers(ByRef MyClone As EvaluationCriteria,
                                     MySource As EvaluationCriteria)
    End Sub

    ''' <summary>
    ''' As with POI, these overloads replace reference comparison for this type, so compare with Is
    ''' or IsNot when checking for Nothing.
    ''' </summary>
    Public Shared Operator =(EvalCrit1 As EvaluationCriteria, EvalCrit2 As EvaluationCriteria) As Boolean
        Return True
    End Operator

    Public Shared Operator <>(EvalCrit1 As EvaluationCriteria, EvalCrit2 As EvaluationCriteria) As Boolean
        Return True
    End Operator

#End Region

End Class
