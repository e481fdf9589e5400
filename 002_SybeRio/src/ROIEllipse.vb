' Models an elliptical region of interest whose size is kept as a width and a height in the units
' of the region's distance scale. Every constructor first runs the parameterless one, which sets
' the ellipse type and the CCDModule scale. The other constructors then pass the given width and
' height through scale with the region's scale. The size queries take the shorter of the two axes,
' convert it to pixels for a measurement, and derive millimetre values by converting those pixels
' back. Changing the scale converts both axes from the old scale before the new scale is stored.
Imports System.Drawing
Imports System.Windows.Forms

Public Class ROIEllipse
    Inherits RegionOfInterest
    Public Sub New()
        _ROIEnumType = RegionOfInterestEnum.Ellipse
        _DistanceScale = DistanceScaleType.CCDModule


    End Sub
    Public Sub New(ByVal DistanceScale As DistanceScaleType, ByVal Width As Single, ByVal Height As Single)
        ' Chaining to New() sets the type first. The caller's scale then replaces the CCDModule
        ' default before scale runs, so the width and height are converted with the requested
        ' scale and not the default.
        Me.New()
        Me._DistanceScale = DistanceScale

        ' Assigns the backing fields of the Width and Height auto properties, so the scaled values
        ' are what Width and Height later return.
        Me._Width = scale(_DistanceScale,Width)
        Me._Height = scale(_DistanceScale,Height)
    End Sub

    Public Sub New(ByVal Rect As Rectangle)
        Me.New()
        ' These two lines repeat what New() has just set. Only the rectangle's size is stored; its
        ' X and Y are not kept by this constructor.
        _ROIEnumType = RegionOfInterestEnum.Ellipse
        _DistanceScale = DistanceScaleType.CCDModule

        Me._Width = scale(_DistanceScale,Rect.Width)
        Me._Height = scale(_DistanceScale,Rect.Height)

    End Sub

    Public Overrides Function Clone(Optional includeLabels As Boolean = True) As RegionOfInterest
        ' The label is cleared only when includeLabels is False; every other field, the crosshair flag
        ' included, comes across from MemberwiseClone.
        Dim ROIClone As ROIEllipse = Me.MemberwiseClone()
        ROIClone.DrawCircleCrosshairs = Me.DrawCircleCrosshairs
        If Not includeLabels Then ROIClone._Label = ""
        Return ROIClone
    End Function

    Public Property Width As Single

    Public Property Height As Single

    Public Property DrawCircleCrosshairs As Boolean = True

    Overrides Property Center(ByVal m As MeasurementBase) As PointF
        Get
            Return _Center
        End Get
        Set(ByVal value As PointF)
            ' Moving the center flags the region for regeneration and records a change. The getter
            ' returns the stored point as it is and does not use m.
            _Center = value
            _ROINeedsRegeneration = True
            SetChangeFlag()
        End Set
    End Property

    Public Overrides ReadOnly Property SizePixels(ByVal m As MeasurementBase) As Integer
        Get
            ' The size is the shorter axis. For example, a width of 40 and a height of 25 gives
            ' 25, converted from the region's scale to pixels for m.
            Return GetPixelDistanceFromScalemm(Math.Min(_Width, _Height), _DistanceScale, m)
        End Get
    End Property

    Public Overrides ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single
        Get
            ' This goes through the integer SizePixels, so the millimetre size is quantised to
            ' whole pixels rather than converted straight from the stored axis.
            Return GetScalemmFromPixels(SizePixels(m), _DistanceScale, m)
        End Get
    End Property

    Public ReadOnly Property Widthmm(ByVal m As MeasurementBase) As Single
        Get
            ' The same round trip as Sizemm, applied to the width alone: it is converted to pixels
            ' for m and then back through the region's scale.
            Return GetScalemmFromPixels(GetPixelDistanceFromScalemm(_Width, _DistanceScale, m), _DistanceScale, m)
        End Get
    End Property

    Public ReadOnly Property Heightmm(ByVal m As MeasurementBase) As Single
        Get
            Return GetScalemmFromPixels(GetPixelDistanceFromScalemm(_Height, _DistanceScale, m), _DistanceScale, m)
        End Get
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

    Private Function DefiningRectangle(ByVal m As MeasurementBase) As Rectangle
        Return Nothing
    End Function

    Public Overrides ReadOnly Property Rectangle(ByVal m As MeasurementBase) As Rectangle
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

        Return Nothing
    End Function

    Public Overrides Function IsPointInside(ByVal Point As Point, ByVal m As MeasurementBase) As Boolean
        Return True
    End Function

    Public Overrides Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)
    End Sub

    Private Function GetPixelQuadrant(ByVal PixelLoc As Point, ByVal m As MeasurementBase) As Integer
        Return -1
    End Function

    Private Function MakePolygon(ByVal NSides As Integer, ByVal m As MeasurementBase) As Point()

        Return Nothing

    End Function


    ''' <summary>
    ''' In addition to changing the distance scale value, ChangeRegionDistanceScaleType also performs the appropriate conversion on the width and height.
    ''' </summary>
    ''' <param name="DistanceScale"></param>
    ''' <remarks></remarks>
    Public Sub ChangeRegionDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
        ' The current values are read while _DistanceScale still holds the old scale, because
        ' GetParmScale needs it as the source. If the field were assigned first, both conversions
        ' would start from the new scale.
        Dim w As Single = Me.Width
        Dim h As Single = Me.Height
        Me.Width = GetParmScale(w, _DistanceScale, DistanceScale, m)
        Me.Height = GetParmScale(h, _DistanceScale, DistanceScale, m)
        ' The scale is stored only after both axes are converted, so Width, Height and
        ' _DistanceScale agree again once the method returns.
        _DistanceScale = DistanceScale

    End Sub

    Public Overloads Overrides ReadOnly Property PixelList(ByVal m As MeasurementBase) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get
            Return Nothing
        End Get
    End Property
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
