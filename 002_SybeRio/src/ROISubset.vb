Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Region built from several other regions, which are held in ROIList. It reports NotImplemented as
''' its type and uses module units.
''' </summary>
Public Class ROISubset
    Inherits RegionOfInterest

    ''' <summary>
    ''' This is where the combination of regions are stored.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ROIList() As List(Of RegionOfInterest)
        Get
            ' The getter yields Nothing and the setter body is empty, so a list assigned here is
            ' not kept and reads back as Nothing.
            Return Nothing
        End Get
        Set(ByVal Value As List(Of RegionOfInterest))

        End Set
    End Property

    Public Sub New()
        _ROIEnumType = RegionOfInterestEnum.NotImplemented
        _DistanceScale = DistanceScaleType.CCDModule

    End Sub

    ''' <summary>
    ''' Sets the same type and scale as the parameterless constructor.
    ''' </summary>
    Public Sub New(ByVal rois As List(Of RegionOfInterest))
        ' The rois argument is not read, so regions passed to this constructor do not reach
        ' ROIList.
        _ROIEnumType = RegionOfInterestEnum.NotImplemented
        _DistanceScale = DistanceScaleType.CCDModule

    End Sub


    Overrides Property Center(ByVal m As MeasurementBase) As PointF
        Get
            ' Returns the inherited _Center field as it stands; the setter below leaves it
            ' unchanged, so assigning Center has no effect on later reads.
            Return _Center
        End Get
        Set(ByVal value As PointF)

        End Set
    End Property

    Public Overrides Function Clone(Optional includeLabels As Boolean = True) As RegionOfInterest
        ' Callers receive Nothing rather than a copy, whatever includeLabels is.
        Return Nothing

    End Function

    ''' <summary>
    ''' Nothing is drawn on g for this region, whatever pen, view rectangle or scale is passed.
    ''' </summary>
    Public Overrides Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)

    End Sub

    Public Overrides Function GetColor(ByVal m As MeasurementBase) As CIEColor
        Return Nothing

    End Function

    Public Overrides Function GetPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        ' PixelCount keeps the value the caller passed in, since the body never assigns it.
        Return Nothing
    End Function

    Public Overrides Function GetABSPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor
        Return Nothing
    End Function
    ''' <summary>
    ''' MaxValue and MinValue keep the values the caller passed, since the body assigns neither.
    ''' </summary>
    Friend Overrides Sub GetMaxMinInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)
    End Sub
    ''' <summary>
    ''' StdDevValue and StdDevVDList likewise keep whatever the caller passed.
    ''' </summary>
    Friend Overrides Sub GetStdDevInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef StdDevVDList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)
    End Sub


    Public Overrides Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor
        ' The result is Nothing for any threshold and either value of Absolute.
        Return Nothing
    End Function

    Public Overrides Function IsPointInside(ByVal Point As Point, ByVal m As MeasurementBase) As Boolean
        ' Every point counts as inside for any measurement, so hit tests always match this region.
        Return True

    End Function

    Public Overrides ReadOnly Property Rectangle(ByVal m As MeasurementBase) As Rectangle
        Get
            ' Nothing converts to the default Rectangle, so callers get location 0,0 with zero
            ' width and height.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single
        Get
            ' Nothing converts to 0 for a Single, so the size in millimetres always reads as zero.
            Return Nothing
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property PixelList(ByVal m As Measurement, ByVal Threshold As Single, Optional ByVal ThresholdType As ImageProcess.ThresholdType = SybeRio.ImageProcess.ThresholdType.Floor) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get
            ' Nothing is returned for any threshold and threshold type, so callers get no list to
            ' iterate.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Returns a list of unique points (removing all duplicates). O(n) operation, so avoid with large sets.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PixelListUnion(ByVal m As Measurement, ByVal Threshold As Single, Optional ByVal ThresholdType As ImageProcess.ThresholdType = SybeRio.ImageProcess.ThresholdType.Floor) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get
            ' Like PixelList, this yields Nothing for every argument.
            Return Nothing
        End Get
    End Property

    Public Overloads Overrides ReadOnly Property SizePixels(ByVal m As MeasurementBase) As Integer
        Get
            ' Nothing converts to 0 for an Integer, so the pixel size always reads as zero.
            Return Nothing

        End Get
    End Property

End Class
