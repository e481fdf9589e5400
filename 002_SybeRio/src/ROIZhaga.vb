Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

''' <summary>
''' Round module-outline region. Its size is the single Diameter value, held in the units of
''' _DistanceScale, which defaults to module units.
''' </summary>
Public Class ROIZhaga
    Inherits RegionOfInterest

    Public Sub New()
        _ROIEnumType = RegionOfInterestEnum.Zhaga
        _DistanceScale = DistanceScaleType.CCDModule

        Dim activeModule As CCDModule = CCDModuleInUse()

        ' The 40000 default is applied only when a module is in use; with none, Diameter keeps its
        ' zero default. _Diameter is the backing field of the Diameter auto property.
        If activeModule IsNot Nothing Then
            Me._Diameter = 40000
        End If
    End Sub

    Public Sub New(ByVal DistanceScale As DistanceScaleType, ByVal Diameter As Single)
        Me.New()
        ' The scale must be assigned before the call below, because scale() is passed
        ' _DistanceScale to convert the given diameter.
        Me._DistanceScale = DistanceScale


        Me._Diameter = scale(_DistanceScale,Diameter)

    End Sub

    Public Sub New(ByVal DistanceUnit As DistanceUnitType, ByVal Diameter As Single)
        ' Maps the unit to its scale type and reuses the scale-based constructor.
        Me.New(DistanceUnitToDistanceScaleType(DistanceUnit), Diameter)
    End Sub

    Public Overrides Function Clone(Optional includeLabels As Boolean = True) As RegionOfInterest

        ' MemberwiseClone copies every field, the crosshair flag included; the label is cleared
        ' whatever includeLabels says.
        Dim ROIClone As ROIZhaga = Me.MemberwiseClone()
        ROIClone.DrawCircleCrosshairs = Me.DrawCircleCrosshairs
        ROIClone._Label = ""

        Return ROIClone
    End Function

    Public Property Diameter As Single

    Public Property DrawCircleCrosshairs As Boolean = True


    Public Overloads Overrides ReadOnly Property SizePixels(ByVal m As MeasurementBase) As Integer
        Get
            Return GetPixelDistanceFromScalemm(_Diameter, _DistanceScale, m)
        End Get
    End Property

    Public Overrides ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single
        Get
            ' Goes through the integer pixel count, so the result is quantised to whole pixels
            ' rather than taken straight from Diameter.
            Return GetScalemmFromPixels(SizePixels(m), _DistanceScale, m)
        End Get
    End Property

    Public Property Radius As Single

    Public Overrides Property Center(ByVal m As MeasurementBase) As PointF
        Get
            Return _Center
        End Get
        Set(ByVal value As PointF)
        End Set
    End Property

    Public Overrides Function GetColor(ByVal m As MeasurementBase) As CIEColor
        Return Nothing
    End Function

    Public Overrides Function GetPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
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

    Private Function MakePolygon(ByVal NSides As Integer, ByVal m As MeasurementBase) As Point()
        Return Nothing
    End Function

    Private Sub DrawZhagaOnBitMap(ByVal g As Graphics, ByVal Pen As Pen, ByVal DisplayLocation As Point, ByVal DisplayDiameter As Point)

    End Sub

    Public Overrides Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)

    End Sub

    Private Function DefiningRectangle(ByVal m As MeasurementBase) As RectangleF
        Return Nothing
    End Function

    Public Overrides ReadOnly Property Rectangle(ByVal m As MeasurementBase) As Rectangle
        Get
            Return Nothing
        End Get
    End Property


    Public Overrides Function IsPointInside(ByVal Point As Point, ByVal m As MeasurementBase) As Boolean
        Return True
    End Function


    ''' <summary>
    ''' In addition to changing the distance scale value, ChangeRegionDistanceScaleType also performs the appropriate conversion on the region diameter.
    ''' </summary>
    ''' <param name="DistanceScale"></param>
    ''' <remarks></remarks>
    Public Sub ChangeRegionDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
        ' Converts with the current scale as the source before that scale is overwritten;
        ' assigning _DistanceScale first would make the conversion start from the wrong scale.
        Dim d As Single = Me.Diameter
        Me.Diameter = GetParmScale(d, _DistanceScale, DistanceScale, m)
        _DistanceScale = DistanceScale

    End Sub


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

End Class
