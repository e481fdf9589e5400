' Holds a serializable set of points of interest (POIs) that share photometric settings, pass and
' fail display colours and an optional transformation. The set owns the POI list. The region-array
' properties build one region per POI for a given measurement, in list order, so index i of every
' returned array pairs with POI i. Colours reach XML only through string wrapper properties.
' Cached POI evaluations must be cleared whenever their inputs change, such as a new detector size
' or an edited reference POI, and reference chains are followed to find every affected POI.
Imports System.Data.SqlServerCe
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms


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
    ''' Neither measurement is written by the binary or the XML serializer; Clone copies both
    ''' references as they are, so the copy shares them with its source.
    ''' </summary>
    <NonSerialized(), Xml.Serialization.XmlIgnore()>
    Friend AbsMeasurement As MeasurementBase
    <NonSerialized(), Xml.Serialization.XmlIgnore()>
    Friend TempMeasurement As MeasurementBase
    ''' <summary>
    ''' Starts as an empty list so a new set can be iterated at once.
    ''' </summary>
    Private _POIs As New List(Of POI)
#End Region


#Region "Properties"
    Public Property ID As Integer
        Get
            Return _ID
        End Get
        Set(value As Integer)
            _ID = value
        End Set
    End Property

    Public Property POISetDescription As String
        Get
            Return _POISetDescription
        End Get
        Set(value As String)
            _POISetDescription = value
        End Set
    End Property

    Public Property SpectralResponseType As SpectralResponseType
        Get
            Return _SpectralResponseType
        End Get
        Set(value As SpectralResponseType)
            _SpectralResponseType = value
        End Set
    End Property

    Public Property PhotometricTermType As PhotometricTermType
        Get
            Return _PhotometricTermType
        End Get
        Set(value As PhotometricTermType)
            _PhotometricTermType = value
        End Set
    End Property

    Public Property PhotometricUnitType As PhotometricUnitType
        Get
            Return _PhotometricUnitType
        End Get
        Set(value As PhotometricUnitType)
            _PhotometricUnitType = value
        End Set
    End Property

    Public Property GeometryDistanceUnit As DistanceUnitType
        Get
            Return _GeometryDistanceUnit
        End Get
        Set(value As DistanceUnitType)
            _GeometryDistanceUnit = value
        End Set
    End Property

    Public Property Notes As String
        Get
            Return _Notes
        End Get
        Set(value As String)
            _Notes = value
        End Set
    End Property

    Public Property UsePixelSum As Boolean
        Get
            Return _UsePixelSum
        End Get
        Set(value As Boolean)
            _UsePixelSum = value
        End Set
    End Property


#Region "Serialization"
    <Xml.Serialization.XmlIgnore()> _
    Public Property PassColor As Color
        Get
            Return _PassColor
        End Get
        Set(value As Color)
            _PassColor = value
        End Set
    End Property

    ''' <summary>
    ''' Hidden from property grids and written to XML as the "PassColor" element, so the colour
    ''' round-trips as text through SerializeColor and DeserializeColor.
    ''' </summary>
    <System.ComponentModel.Browsable(False), Xml.Serialization.XmlElement("PassColor")> _
    Public Property XmlPassColor As String
        Get
            Return SerializeColor(_PassColor)
        End Get
        Set(value As String)
            _PassColor = DeserializeColor(value)
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property FailColor As Color
        Get
            Return _FailColor
        End Get
        Set(value As Color)
            _FailColor = value
        End Set
    End Property

    <System.ComponentModel.Browsable(False), Xml.Serialization.XmlElement("FailColor")> _
    Public Property XmlFailColor As String
        Get
            Return SerializeColor(_FailColor)
        End Get
        Set(value As String)
            _FailColor = DeserializeColor(value)
        End Set
    End Property

    ''' <summary>
    ''' Excluded only from XML; the backing field is not marked NonSerialized, so binary
    ''' serialization still includes it.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property Transformation As Transformation
        Get
            Return _Transformation
        End Get
        Set(value As Transformation)
            _Transformation = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' XmlSerializer writes the list as one array element that wraps each POI.
    ''' </summary>
    <Xml.Serialization.XmlArray()>
    Public Property POIs As List(Of POI)
        Get
            Return _POIs
        End Get
        Set(value As List(Of POI))
            _POIs = value
        End Set
    End Property

#End Region

#Region " -- Cloning --"


    ''' <summary>
    ''' A copy with its own list of cloned POIs, each linked to the copy.
    ''' </summary>
    Public Function Clone() As POISet
        Dim MyClone As New POISet
        CloneBaseMembers(MyClone, Me)
        Return MyClone
    End Function

    ''' <summary>
    ''' Copies scalars and the Transformation and measurement references directly, so those are
    ''' shared with the source. The POIs are rebuilt as a new list of clones, so adding or removing
    ''' POIs in the copy leaves the source list untouched.
    ''' </summary>
    Protected Sub CloneBaseMembers(ByRef MyClone As POISet, ByVal MySource As POISet)
        MyClone._ID = MySource._ID
        MyClone._POISetDescription = MySource._POISetDescription
        MyClone._SpectralResponseType = MySource._SpectralResponseType
        MyClone._PhotometricTermType = MySource._PhotometricTermType
        MyClone._PhotometricUnitType = MySource._PhotometricUnitType
        MyClone._GeometryDistanceUnit = MySource._GeometryDistanceUnit
        MyClone._Notes = MySource._Notes
        MyClone._UsePixelSum = MySource._UsePixelSum
        MyClone._PassColor = MySource._PassColor
        MyClone._FailColor = MySource._FailColor
        MyClone._Transformation = MySource._Transformation
        MyClone.AbsMeasurement = MySource.AbsMeasurement
        MyClone.TempMeasurement = MySource.TempMeasurement
        ' A fresh list is created even when the source list is Nothing, so the copy is always
        ' iterable.
        MyClone._POIs = New List(Of POI)
        If MySource._POIs IsNot Nothing Then
            For Each p As POI In MySource._POIs
                Dim c As POI = p.Clone()
                ' Re-points each cloned POI at the new set so it refers to the copy, not the
                ' source.
                c.POISetObj = MyClone
                MyClone._POIs.Add(c)
            Next
        End If
    End Sub
#End Region

#Region "Function to reorgnise array of ROI in measurement based on the ROI-measurement pairing determined by currentPOISet"
    'needed as a patch in order to support using "ROI" instead of "ROI-measurement pair"

    <Xml.Serialization.XmlIgnore()> _
    Default Public ReadOnly Property ROIArraywithLabels(ByVal mMeasurement As MeasurementBase) As RegionOfInterest()
        Get
            ' Relies on ROIArray returning one region per POI in list order, so ROIs(i) is
            ' labelled with _POIs(i)'s description and drawn in that region's own pen colour.
            Dim ROIs() As RegionOfInterest = ROIArray(mMeasurement)
            For i As Integer = 0 To ROIs.Length - 1
                ROIs(i).Label = New ROILabel(_POIs(i).Description, ROIs(i).PenColor.Color)
            Next
            Return ROIs
        End Get
    End Property

    ''' <summary>
    ''' The region of every POI on the measurement, in the order of the POIs.
    ''' </summary>
    Public ReadOnly Property ROIArray(ByVal mMeasurement As MeasurementBase) As RegionOfInterest()
        Get
            Dim ROIs As New List(Of RegionOfInterest)
            For Each p As POI In _POIs
                Dim r As RegionOfInterest = p.RegionofInterest(mMeasurement)
                ' The set's transformation overrides the region's only when one is set; otherwise
                ' the region keeps whatever RegionofInterest gave it.
                If _Transformation IsNot Nothing Then r.Transformation = _Transformation
                ROIs.Add(r)
            Next
            Return ROIs.ToArray()
        End Get
    End Property

    ''' <summary>
    ''' The regions labelled with the POI description and, below it, one line for each evaluation
    ''' (value and unit), in the pass or fail colour of that evaluation.
    ''' </summary>
    Public ReadOnly Property ROIArraywithValues(ByVal Measurement As MeasurementBase) As RegionOfInterest()
        Get
            ' Starts from the labelled regions and then attaches the value lines. For example, a
            ' POI with two evaluations, only the first passing, gets two lines: the first in
            ' _PassColor and the second in _FailColor.
            Dim ROIs() As RegionOfInterest = ROIArraywithLabels(Measurement)
            For i As Integer = 0 To ROIs.Length - 1
                Dim Lines As New List(Of ROILabel)
                Dim Evals() As EvaluationClass = _POIs(i).GetEvaluations(Measurement)
                If Evals IsNot Nothing Then
                    For Each ev As EvaluationClass In Evals
                        Lines.Add(New ROILabel(ev.FormattedValue & " " & ev.FormattedUnit, If(ev.Passing, _PassColor, _FailColor)))
                    Next
                End If
                ' A POI without evaluations gets an empty array here, not Nothing.
                ROIs(i).LabelList = Lines.ToArray()
            Next
            Return ROIs
        End Get
    End Property

#End Region

#Region "Generate PDI as text symbol in csv exported file"

    ''' <summary>
    ''' Supplies the symbol shown in the dependency combo box text. Ratio maps to "/", and every
    ''' other type maps to "-", so a ratio item reads "ratio (/)".
    ''' </summary>
    Private Shared Function getDependencyTypeSymbol(ByVal dType As POIDependencyType) As String
        Select Case dType
            Case POIDependencyType.ratio
                Return "/"
            Case Else
                Return "-"
        End Select
    End Function


#End Region


#Region "Set POI Dectector  Size"


    ''' <summary>
    ''' Gives every evaluation of every POI the virtual detector size DetectorSizeMM and stores the
    ''' set through POISets when one is given.
    ''' </summary>
    Public Sub SetPOIDetectorSize(ByVal DetectorSizeMM As Single, ByVal POISets As POISets)
        ' Every criterion of every POI gets the new size. Each POI's stored evaluations are then
        ' cleared, since they were computed with the old size.
        For Each p As POI In _POIs
            For Each ec As EvaluationCriteria In p.EvaluationTypes
                ec.Size = DetectorSizeMM
            Next
            p.clearStoredEvaluations()
        Next
        ' With Nothing the change stays in memory only; otherwise the whole set is written back
        ' through POISets.
        If POISets IsNot Nothing Then POISets.WritePOISet(Me)
    End Sub

    ''' <summary>
    ''' 1 for the pixels inside any POI of the set, 0 elsewhere.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property PixelMask(ByVal m As Measurement) As Short(,)
        Get
            ' Builds a columns-by-rows mask with x as the first index, as the union of all POI
            ' masks. The loops stop at the smaller bound of each dimension, so a POI mask of a
            ' different size cannot index past either array. For example, a 640×480 measurement
            ' gives bounds 639 and 479, and a 700×500 POI mask is cut to those.
            Dim Mask(m.NbrCols - 1, m.NbrRows - 1) As Short
            For Each p As POI In _POIs
                Dim PoiMask(,) As Short = p.PixelMask(m)
                ' POIs that return no mask add nothing to the union.
                If PoiMask Is Nothing Then Continue For
                For x As Integer = 0 To Math.Min(Mask.GetUpperBound(0), PoiMask.GetUpperBound(0))
                    For y As Integer = 0 To Math.Min(Mask.GetUpperBound(1), PoiMask.GetUpperBound(1))
                        If PoiMask(x, y) <> 0 Then Mask(x, y) = 1
                    Next
                Next
            Next
            Return Mask
        End Get
    End Property

#End Region


#Region "Functions for deleting/clearing POIs from POISet"

    ''' <summary>
    ''' Only empties the in-memory list; nothing is written back, unlike SetPOIDetectorSize.
    ''' </summary>
    Public Sub ClearAllCurrentPOIs()
        _POIs.Clear()
    End Sub

    ''' <summary>
    ''' Converts the physical locations of all POIs to NewDistanceUnit, e.g. 25.4 mm to 1 inch.
    ''' </summary>
    Public Sub ChangeLocationUnitScalings(ByVal NewDistanceUnit As DistanceUnitType)
        For Each p As POI In _POIs
            Dim g As POIGeom = p.POIGeometry
            ' Skips POIs without geometry, POIs whose location scale is not physical, and POIs
            ' already in the target unit. Because the unit is updated after scaling, a second call
            ' with the same unit changes nothing.
            If g Is Nothing OrElse g.LocationDistanceScale <> DistanceScaleType.Physical OrElse g.LocationDistanceUnit = NewDistanceUnit Then Continue For
            ' The factor is the ratio of the two units' conversion factors. It multiplies both
            ' centre coordinates, and the sizes are left unchanged.
            Dim Factor As Single = UOM.GetDistanceConversionFactor(NewDistanceUnit) / UOM.GetDistanceConversionFactor(g.LocationDistanceUnit)
            g.CenterLocationX *= Factor
            g.CenterLocationY *= Factor
            g.LocationDistanceUnit = NewDistanceUnit
        Next
    End Sub

#End Region




    ''' <summary>
    ''' Index of the first POI whose region holds the pixel Point, or -1.
    ''' </summary>
    Public Function IsPointInsideofPOI(ByVal Point As Point, ByVal m As MeasurementBase) As Integer
        ' Regions are tested in list order, so where regions overlap the earliest POI wins. The
        ' index returned matches the POIs list.
        For i As Integer = 0 To _POIs.Count - 1
            If _POIs(i).RegionofInterest(m).IsPointInside(Point, m) Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The set's photometric unit as shown beside evaluation values, e.g. "(cd/m2)".
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property FormattedBrightnessUnit As String
        Get
            Return UOM.GetPhotometricUnitLabel(_SpectralResponseType, _PhotometricTermType, _PhotometricUnitType, True, True)
        End Get
    End Property

#Region "Functions for clearing out stored low-level evaluations"

    ''' <summary>
    ''' Clears the cache of every POI, for changes that affect the whole set.
    ''' </summary>
    Public Sub ClearAllStoredEvaluations()
        For Each p As POI In _POIs
            p.clearStoredEvaluations()
        Next
    End Sub

    ''' <summary>
    ''' Clears the stored evaluations of aPOI and of every POI that depends on it, directly or
    ''' through other POIs, since their values are computed from aPOI's.
    ''' </summary>
    Public Sub ClearAllStoredEvaluationsReferencePOI(ByVal aPOI As POI)
        ' The given POI is always cleared. The scan then clears each other POI whose reference
        ' chain reaches it.
        aPOI.clearStoredEvaluations()
        For Each p As POI In _POIs
            If p IsNot aPOI AndAlso DependsOn(p, aPOI) Then p.clearStoredEvaluations()
        Next
    End Sub

    ''' <summary>
    ''' Walks up the reference chain, starting at child's reference POI rather than at child itself,
    ''' and returns True as soon as parent is reached. Seen stops the walk on a loop. For example,
    ''' if C references B and B references A, DependsOn(C, A) visits B and then A and returns True.
    ''' A loop A→B→A that never meets parent returns False.
    ''' </summary>
    Private Shared Function DependsOn(ByVal child As POI, ByVal parent As POI) As Boolean
        Dim Seen As New List(Of POI)
        Dim p As POI = If(child.POIGeometry Is Nothing, Nothing, child.POIGeometry.POIDependency)
        While p IsNot Nothing AndAlso Not Seen.Contains(p)
            If p Is parent Then Return True
            Seen.Add(p)
            p = If(p.POIGeometry Is Nothing, Nothing, p.POIGeometry.POIDependency)
        End While
        Return False
    End Function

#End Region

#Region "Pull up function for checking parent-child relationship in the PDI definition form"
    ''' <summary>
    ''' Whether child may serve as the reference POI of parent: not parent itself, and not a POI
    ''' that already depends on parent (which would close a loop).
    ''' </summary>
    Public Shared Function isPOIValidChild(ByVal parent As POI, ByVal child As POI) As Boolean
        ' Null POIs and a POI referencing itself are refused outright. For example, if B already
        ' references A, isPOIValidChild(A, B) returns False, because making B the reference of A
        ' would form a loop.
        If parent Is Nothing OrElse child Is Nothing OrElse parent Is child Then Return False
        Return Not DependsOn(child, parent)
    End Function

#End Region


    ''' <summary>
    ''' Lists the dependency types (difference, ratio) in enum order and selects iPOI's.
    ''' </summary>
    Public Shared Sub fillPOIDependencyComboBox(ByRef cb As ComboBox, ByVal iPOI As POI)
        ' Items are added in [Enum].GetValues order, and the selection below uses the enum value
        ' as the item index. The two line up only while the enum values run 0, 1, 2 and so on.
        cb.Items.Clear()
        For Each t As POIDependencyType In [Enum].GetValues(GetType(POIDependencyType))
            cb.Items.Add(t.ToString() & " (" & getDependencyTypeSymbol(t) & ")")
        Next
        ' Without a POI or geometry, nothing is selected after the clear.
        If iPOI IsNot Nothing AndAlso iPOI.POIGeometry IsNot Nothing Then
            cb.SelectedIndex = CInt(iPOI.POIGeometry.POI_Dependency_Type)
        End If
    End Sub

    ''' <summary>
    ''' Named colours by name, others as #AARRGGBB.
    ''' </summary>
    Private Function SerializeColor(ByVal Color As Color) As String
        ' Named colours such as Red are written by name and read back through FromName. Any other
        ' colour is written as eight hex ARGB digits, so opaque green (0, 128, 0) becomes
        ' "#FF008000".
        If Color.IsNamedColor Then Return Color.Name
        Return "#" & Color.ToArgb().ToString("X8")
    End Function

    Private Function DeserializeColor(ByVal colorName As String) As Color
        ' A missing or empty element gives Color.Empty.
        If String.IsNullOrEmpty(colorName) Then Return Color.Empty
        ' Base-16 Convert.ToInt32 reads "FF008000" as a negative Int32, which is the same ARGB bit
        ' pattern that FromArgb expects, so an alpha of FF survives the round trip.
        If colorName.StartsWith("#") Then Return Color.FromArgb(Convert.ToInt32(colorName.Substring(1), 16))
        Return Color.FromName(colorName)
    End Function
End Class
