' Models a polygonal region of interest whose vertices are held in the _Points array, with an
' optional parallel _PointNames array. Every constructor chains to the parameterless one. That
' constructor sets the polygon type and the CCDModule scale, and adds a three-vertex default only
' when a CCD module is in use. The chained constructors then rebuild _Points from the caller's
' list, and UpdatePoints later resizes and overwrites it in place. Clone gives the copy its own
' vertex and name arrays, so editing one region leaves the other unchanged.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class ROIPolygon
    Inherits RegionOfInterest

    Public Sub New()
        _ROIEnumType = RegionOfInterestEnum.Polygon
        _DistanceScale = DistanceScaleType.CCDModule

        ' The default triangle at (-10000,-10000), (-10000,10000) and (10000,-10000) is created
        ' only when CCDModuleInUse returns a module. Otherwise _Points is left as the base class
        ' set it.
        Dim activeModule As CCDModule = CCDModuleInUse()

        If activeModule IsNot Nothing Then
            ReDim _Points(2)
            _Points(0) = New PointF(-10000, -10000)
            _Points(1) = New PointF(-10000, 10000)
            _Points(2) = New PointF(10000, -10000)
        End If


    End Sub

    Public Sub New(ByVal DistanceScale As DistanceScaleType, ByVal Points As List(Of PointF))
        ' Any default triangle from New() is discarded by the ReDim below, which does not use
        ' Preserve. The caller's scale is stored first so that scale converts each point with it.
        Me.New()
        Me._DistanceScale = DistanceScale

        ' An empty list gives ReDim _Points(-1), which is a zero-length array, and the loop body
        ' never runs.
        ReDim _Points(Points.Count - 1)
        For i As Integer = 0 To Points.Count - 1
            Me._Points(i) = scale(_DistanceScale, Points(i))
        Next

    End Sub
    Public Sub New(ByVal Points As List(Of Point))
        Me.New()

        ' Unlike the PointF overload, these integer points are copied without scale and widened to
        ' PointF. They are taken to already be in the CCDModule scale set here.
        Me._ROIEnumType = RegionOfInterestEnum.Polygon

        Me._DistanceScale = DistanceScaleType.CCDModule

        ReDim _Points(Points.Count - 1)
        For i As Integer = 0 To Points.Count - 1
            Me._Points(i) = Points(i)
        Next


    End Sub

    Public Sub UpdatePoints(ByVal points As List(Of Point))

        ' ReDim Preserve shrinks or grows the array to the list's length. Every kept slot is then
        ' overwritten by the loop, so the result matches the list exactly. _PointNames is left
        ' unchanged, so its length can differ from the new vertex count.
        ReDim Preserve Me._Points(points.Count - 1)
        Dim index As Integer = 0
        For Each pt In points
            Me._Points(index) = pt
            index += 1
        Next

    End Sub

    Public Sub New(ByVal Points As List(Of Point), ByVal PointNames As List(Of String))
        ' The points are stored through the chained constructor, and the names go into a separate
        ' array by index. Nothing here checks that the two lists have the same count.
        Me.New(Points)
        ReDim _PointNames(PointNames.Count - 1)
        For i As Integer = 0 To PointNames.Count - 1
            _PointNames(i) = PointNames(i)
        Next

    End Sub

    Public ReadOnly Overloads Overrides Property SizePixels(ByVal m As MeasurementBase) As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Rectangle(ByVal m As MeasurementBase) As Rectangle
        Get
            Return Nothing
        End Get
    End Property

    Public Overloads ReadOnly Property Rectangle(ByVal m As MeasurementBase, ByVal CheckBounds As Boolean) As Rectangle
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides Property Center(ByVal m As MeasurementBase) As PointF
        Get
            Return _Center
        End Get
        Set(ByVal value As PointF)
        End Set
    End Property

    Public Overrides Function GetColor(ByVal m As MeasurementBase) As CIEColor
        GetColor = Nothing
    End Function

    Public Overrides Function GetPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As SybeRio.CIEColor
        Return Nothing
    End Function

    Public Overrides Function GetABSPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        Return Nothing
    End Function

    Friend Overrides Sub GetMaxMinInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

    End Sub

    Friend Overrides Sub GetStdDevInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef StdDevVDList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

    End Sub

    Public Overrides Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor
        Return Nothing
    End Function

    Public Function GetCharacterColor(ByVal m As MeasurementBase, ByVal Threshold As Single, ByVal AreaM2 As Single) As CIEColor
        Return Nothing

    End Function

    Public Function PolyPoints(ByVal m As MeasurementBase) As System.Drawing.Point()
        Return Nothing
    End Function

    Public Function PointNames() As String()
        Return Nothing
    End Function
    Private Function TransformPolyPoints(ByVal m As MeasurementBase, ByRef PolyPoints As Point()) As Point()
        Return Nothing
    End Function
    Private Function GetRegionCCDLocationF(ByVal m As MeasurementBase, ByVal Location As PointF) As PointF


    End Function

    Public Overrides Function IsPointInside(ByVal Point As Point, ByVal m As MeasurementBase) As Boolean
        Return True
    End Function


    Public Overrides Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)

    End Sub


    Private Function GetVertexCCDLocationF(ByVal m As MeasurementBase, ByVal Location As PointF) As PointF
    End Function

    Public Property PointVals() As PointF()
        Get
            Return Nothing
        End Get
        Set(ByVal Value As System.Drawing.PointF())
        End Set
    End Property


    Public Overrides Function Clone(Optional includeLabels As Boolean = True) As RegionOfInterest
        Dim ROIClone As ROIPolygon = Me.MemberwiseClone()
        ' MemberwiseClone copies the array reference, so a new array is needed. Otherwise moving a
        ' vertex on the clone would also move it on the original. PointF is a structure, so each
        ' element assignment copies the value.
        ReDim ROIClone._Points(Me._Points.Length - 1)
        For i As Integer = 0 To Me._Points.Length - 1
            ROIClone._Points(i) = Me._Points(i)
        Next
        ' _PointNames stays Nothing unless the names overload of the constructor was used, so it
        ' is copied only when present.
        If Me._PointNames IsNot Nothing Then
            ReDim ROIClone._PointNames(Me._PointNames.Length - 1)
            For i As Integer = 0 To Me._PointNames.Length - 1
                ROIClone._PointNames(i) = Me._PointNames(i)
            Next
        End If

        ' Without labels, both the label text and the per-vertex names are dropped, and the copy
        ' made just above is discarded.
        If Not includeLabels Then
            ROIClone._Label = ""
            ROIClone._PointNames = Nothing
        End If

        Return ROIClone
    End Function

    Public Overloads Overrides ReadOnly Property PixelList(ByVal m As Measurement, ByVal Threshold As Single, Optional ByVal ThresholdType As ImageProcess.ThresholdType = SybeRio.ImageProcess.ThresholdType.Floor) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get
            Return Nothing
        End Get
    End Property
    Public Overloads Overrides ReadOnly Property PixelList(ByVal m As MeasurementF, ByVal Threshold As Single, Optional ByVal ThresholdType As ImageProcess.ThresholdType = SybeRio.ImageProcess.ThresholdType.Floor) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get
            Return Nothing
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property PixelList(ByVal m As MeasurementBase) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get
            Return Nothing
        End Get
    End Property
    Public ReadOnly Property EdgePixelList(ByVal m As Measurement) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get
            Return Nothing
        End Get
    End Property


    Public Function FindClosestEdgeLocation(ByVal m As Measurement, ByVal InputLocation As Point) As Point
        Return Nothing
    End Function

End Class
