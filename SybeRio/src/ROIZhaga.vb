Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

''' <summary>
''' Round module-outline region. Its size is the single Diameter value, held in the units of
''' DistanceScale, which defaults to pixels.
''' </summary>
Public Class ROIZhaga
    Inherits RegionOfInterest

    ''' <summary>
    ''' Pixel scale; Diameter keeps its zero default. _Diameter is the backing field of the
    ''' Diameter auto property.
    ''' </summary>
    Public Sub New()
        MyBase.New(DistanceScaleType.Pixels)
    End Sub

    ''' <summary>
    ''' The diameter is given in DistanceScale, which becomes the scale of the region and of its
    ''' location.
    ''' </summary>
    Public Sub New(ByVal DistanceScale As DistanceScaleType, ByVal Diameter As Single)
        MyBase.New(DistanceScale)
        Me._Diameter = Diameter
    End Sub

    ''' <summary>
    ''' The diameter is given in DistanceUnit, on the physical scale.
    ''' </summary>
    Public Sub New(ByVal DistanceUnit As DistanceUnitType, ByVal Diameter As Single)
        MyBase.New(DistanceUnit)
        Me._Diameter = Diameter
    End Sub

    Public Overrides Function Clone(Optional includeLabels As Boolean = True) As RegionOfInterest

        ' MemberwiseClone copies every field, the crosshair flag included; the label is cleared
        ' only when includeLabels is False.
        Dim ROIClone As ROIZhaga = Me.MemberwiseClone()
        ROIClone.DrawCircleCrosshairs = Me.DrawCircleCrosshairs
        If Not includeLabels Then ROIClone.mLabel = New ROILabel(String.Empty, Color.Transparent)

        Return ROIClone
    End Function

    Public Property Diameter As Single

    Public Property DrawCircleCrosshairs As Boolean = True


    Public Overloads Overrides ReadOnly Property SizePixels(ByVal m As MeasurementBase) As Integer
        Get
            ' Only the X scale is used, as for ROICircle.
            Return _Diameter * FriendFunctions.GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit).X
        End Get
    End Property

    Public Overrides ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single
        Get
            ' Goes through the integer pixel count, so the result is quantised to whole pixels
            ' rather than taken straight from Diameter.
            ' ScaleFactorCol is meters a pixel; a measurement in degrees is returned unscaled.
            Return SizePixels(m) * m.ScaleFactorCol * If(m.DistanceUnit = DistanceUnitType.Degrees, 1, 1000)
        End Get
    End Property

    Public Property Radius As Single

    Public Overrides Property Center(ByVal m As MeasurementBase) As PointF
        Get
            ' The location is the top-left corner of the bounding square, so the center lies one
            ' radius (converted from region to location units) right and down of it, up for a
            ' physical location whose Y runs opposite to the rows.
            Dim RegionScale As PointF = FriendFunctions.GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit)
            Dim LocationScale As PointF = FriendFunctions.GetDistanceToPixelsScaleFactor(mLocationDistanceScale, m, mLocationDistanceUnit)
            Dim dY As Single = _Diameter * RegionScale.Y / (2 * LocationScale.Y)
            Return New PointF(mLocation.X + _Diameter * RegionScale.X / (2 * LocationScale.X), If(mLocationDistanceScale = DistanceScaleType.Physical, mLocation.Y - dY, mLocation.Y + dY))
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
        ' assigning the scale first would make the conversion start from the wrong scale.
        Dim d As Single = Me.Diameter
        Me.Diameter = d * FriendFunctions.GetDistanceToPixelsScaleFactor(mRegionDistanceScale, m, mRegionDistanceUnit).X / FriendFunctions.GetDistanceToPixelsScaleFactor(DistanceScale, m, mRegionDistanceUnit).X
        mRegionDistanceScale = DistanceScale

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
