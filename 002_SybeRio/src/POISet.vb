Imports System.Data.SqlServerCe
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms


''' <summary>
''' Binary serialization copies every private field not marked NonSerialized. That means every field
''' type declared here must itself be serializable.
''' </summary>
<Serializable()>
Public Class POISet


#Region "Private variables"
    Private _ID As Integer
    Private _POISetDescription As String
    Private _SpectralResponseType As SpectralResponseType
    Private _PhotometricTermType As PhotometricTermType
    Private _PhotometricUnitType As PhotometricUnitType
    Private _GeometryDistanceUnit As DistanceUnitType
    Private _Notes As String
    Private _UsePixelSum As Boolean
    Private _PassColor As Color
    Private _FailColor As Color
    Private _Transformation As Transformation
    ''' <summary>
    ''' These fields are skipped by binary serialization. A deserialized or cloned-by-serialization
    ''' set therefore has no measurement attached until one is assigned again.
    ''' </summary>
    <NonSerialized(), Xml.Serialization.XmlIgnore()>
    Friend AbsMeasurement As MeasurementBase
    <NonSerialized(), Xml.Serialization.XmlIgnore()>
    Friend TempMeasurement As MeasurementBase
    Private _POIs As List(Of POI)
#End Region


#Region "Properties"
    Public Property ID As Integer
        Get
        End Get
        Set(value As Integer)
        End Set
    End Property

    Public Property POISetDescription As String
        Get
        End Get
        Set(value As String)
        End Set
    End Property

    Public Property SpectralResponseType As SpectralResponseType
        Get
        End Get
        Set(value As SpectralResponseType)
        End Set
    End Property

    Public Property PhotometricTermType As PhotometricTermType
        Get
        End Get
        Set(value As PhotometricTermType)
        End Set
    End Property

    Public Property PhotometricUnitType As PhotometricUnitType
        Get
        End Get
        Set(value As PhotometricUnitType)
        End Set
    End Property

    Public Property GeometryDistanceUnit As DistanceUnitType
        Get
        End Get
        Set(value As DistanceUnitType)
        End Set
    End Property

    Public Property Notes As String
        Get
        End Get
        Set(value As String)
        End Set
    End Property

    Public Property UsePixelSum As Boolean
        Get
            Return True
        End Get
        Set(value As Boolean)
        End Set
    End Property


#Region "Serialization"
    ''' <summary>
    ''' System.Drawing.Color does not round-trip through XmlSerializer, so this property is excluded
    ''' from XML. XmlPassColor carries the value instead, as a string.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property PassColor As Color
        Get
        End Get
        Set(value As Color)
        End Set
    End Property

    <System.ComponentModel.Browsable(False), Xml.Serialization.XmlElement("PassColor")> _
    Public Property XmlPassColor As String
        Get
        End Get
        Set(value As String)
        End Set
    End Property

    ''' <summary>
    ''' FailColor is excluded from XML for the same reason as PassColor; XmlFailColor carries it.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property FailColor As Color
        Get
        End Get
        Set(value As Color)
        End Set
    End Property

    ''' <summary>
    ''' This is written under the element name "FailColor", so renaming the element breaks reading
    ''' existing XML files. It is hidden from property grids like XmlPassColor.
    ''' </summary>
    <System.ComponentModel.Browsable(False), Xml.Serialization.XmlElement("FailColor")> _
    Public Property XmlFailColor As String
        Get
        End Get
        Set(value As String)
        End Set
    End Property

    ''' <summary>
    ''' Transformation is left out of XML output, so a set loaded from XML comes back without one.
    ''' The private field is still included in binary serialization.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property Transformation As Transformation
        Get
        End Get
        Set(value As Transformation)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' XmlSerializer writes the list as one wrapping element containing an element per POI. On load
    ''' it needs the public setter, or an existing list, to restore the points.
    ''' </summary>
    <Xml.Serialization.XmlArray()>
    Public Property POIs As List(Of POI)
        Get
        End Get
        Set(value As List(Of POI))
        End Set
    End Property

#End Region

#Region " -- Cloning --"


    Public Function Clone() As POISet

    End Function

    Protected Sub CloneBaseMembers(ByRef MyClone As POISet, ByVal MySource As POISet)

    End Sub
#End Region

#Region "Function to reorgnise array of ROI in measurement based on the ROI-measurement pairing determined by currentPOISet"
    'needed as a patch in order to support using "ROI" instead of "ROI-measurement pair"

    <Xml.Serialization.XmlIgnore()> _
    Default Public ReadOnly Property ROIArraywithLabels(ByVal mMeasurement As MeasurementBase) As RegionOfInterest()
        Get
        End Get
    End Property

    Public ReadOnly Property ROIArray(ByVal mMeasurement As MeasurementBase) As RegionOfInterest()
        Get
        End Get
    End Property

    Public ReadOnly Property ROIArraywithValues(ByVal Measurement As MeasurementBase) As RegionOfInterest()
        Get
        End Get
    End Property

#End Region

#Region "Generate PDI as text symbol in csv exported file"

    Private Shared Function getDependencyTypeSymbol(ByVal dType As POIDependencyType) As String

    End Function


#End Region


#Region "Set POI Dectector  Size"


    Public Sub SetPOIDetectorSize(ByVal DetectorSizeMM As Single, ByVal POISets As POISets)


    End Sub

    <Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property PixelMask(ByVal m As Measurement) As Short(,)
        Get
        End Get
    End Property

#End Region


#Region "Functions for deleting/clearing POIs from POISet"

    Public Sub ClearAllCurrentPOIs()

    End Sub

    Public Sub ChangeLocationUnitScalings(ByVal NewDistanceUnit As DistanceUnitType)

    End Sub

#End Region




    Public Function IsPointInsideofPOI(ByVal Point As Point, ByVal m As MeasurementBase) As Integer

    End Function


    <Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property FormattedBrightnessUnit As String
        Get
        End Get
    End Property

#Region "Functions for clearing out stored low-level evaluations"

    Public Sub ClearAllStoredEvaluations()

    End Sub

    Public Sub ClearAllStoredEvaluationsReferencePOI(ByVal aPOI As POI)


    End Sub

#End Region

#Region "Pull up function for checking parent-child relationship in the PDI definition form"
    Public Shared Function isPOIValidChild(ByVal parent As POI, ByVal child As POI) As Boolean
        Return True
    End Function

#End Region


    Public Shared Sub fillPOIDependencyComboBox(ByRef cb As ComboBox, ByVal iPOI As POI)
    End Sub

    Private Function SerializeColor(ByVal Color As Color) As String
    End Function

    Private Function DeserializeColor(ByVal colorName As String) As Color

    End Function
End Class
