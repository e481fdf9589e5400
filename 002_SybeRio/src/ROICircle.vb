Option Strict On
''' <summary>
''' Represents a circular regon of interest.
''' </summary>
Public Class ROICircle
    Inherits RegionOfInterest

#Region "Constructors"
    ''' <summary>
    ''' Create a circular ROI.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Create a circular ROI.
    ''' </summary>
    Public Sub New(ByVal DistanceScale As DistanceScaleType, ByVal Diameter As Single)

    End Sub
    ''' <summary>
    ''' Create a circular ROI.
    ''' </summary>
    Public Sub New(ByVal DistanceUnit As DistanceUnitType, ByVal Diameter As Single)

    End Sub
    ''' <summary>
    ''' Clones this object.
    ''' </summary>
    Public Overrides Function Clone(Optional ByVal includeLabels As Boolean = True) As RegionOfInterest

    End Function
#End Region

#Region "Properties"
#Region "Public"
    ''' <summary>
    ''' Get or set the diameter. <para />
    ''' </summary>
    ''' <value>The diameter.</value>
    ''' <returns>The diameter.</returns>
    Public Property Diameter() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property

    Public Property DrawCircleCrosshairs() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    ''' <summary>
    ''' Get the size in pixels.
    ''' </summary>
    ''' <param name="m">The size in pixels.</param>
    ''' <value>The size of the ROI in pixels.</value>
    Public Overrides ReadOnly Property SizePixels(ByVal m As MeasurementBase) As Integer
        Get

        End Get
    End Property
    ''' <summary>
    ''' Get the size in millimeters.
    ''' </summary>
    ''' <param name="m">The measurement.</param>
    ''' <value>The size of the ROI in millimeters.</value>
    Public Overrides ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single
        Get

        End Get
    End Property

    Public Property Radius() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property


    Public Overrides Property Center(ByVal m As MeasurementBase) As System.Drawing.PointF
        Get

        End Get
        Set(ByVal value As PointF)

        End Set
    End Property
#End Region
#End Region
#Region "Functions"
    ''' <summary>
    ''' Calculates the absolute value of the color values in the ROI.
    ''' </summary>
    ''' <returns>The sum of the image pixels in the ROI.</returns>
    Public Overrides Function GetColor(ByVal m As MeasurementBase) As CIEColor

    End Function

    ''' <summary>
    ''' PixelCount is passed ByRef so the number of pixels comes back to the caller alongside the
    ''' returned CIEColor.
    ''' </summary>
    Public Overrides Function GetPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor

    End Function
    ''' <summary>
    ''' Same contract as GetPixelSum: the pixel count comes back through the ByRef PixelCount, next
    ''' to the returned colour.
    ''' </summary>
    Public Overrides Function GetABSPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor

    End Function
    ''' <summary>
    ''' Finds the max and min value around a given point
    ''' </summary>
    ''' <param name="m">Measurement</param>
    ''' <param name="VDSize">Virtual Diode Size</param>
    ''' <param name="MaxValue">Maximum value</param>
    ''' <param name="MinValue">Minimum value</param>
    ''' <param name="ThresholdType">Threshold type</param>
    ''' <param name="ThresholdValue">Threshold value</param>
    Friend Overrides Sub GetMaxMinInRegion(ByVal m As SybeRio.MeasurementBase, ByVal VDSize As SybeRio.ROICircle, ByRef MaxValue As Single, ByRef MinValue As Single, Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

    End Sub

    ''' <summary>
    ''' Finds the standard Deviation around a given point
    ''' </summary>
    ''' <param name="m">Measurement</param>
    ''' <param name="VDSize">Virtual Diode Size</param>
    ''' <param name="StdDevValue">Standard Deviation value</param>
    ''' <param name="StdDevVDList">Standard Deviation Values for the virtual diodes</param>
    ''' <param name="ThresholdType">Threshold Type</param>
    ''' <param name="ThresholdValue">Threshold Value</param>
    Friend Overrides Sub GetStdDevInRegion(ByVal m As SybeRio.MeasurementBase, ByVal VDSize As SybeRio.ROICircle, ByRef StdDevValue As Single, ByRef StdDevVDList As System.Collections.Generic.List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0)

    End Sub

    ''' <summary>
    ''' Absolute is optional and defaults to False, so a call that gives only Threshold takes the
    ''' non-absolute form.
    ''' </summary>
    Public Overrides Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

    End Function
    ''' <summary>
    ''' Makes a polygon of a circle passed in.
    ''' </summary>
    Private Function MakePolygon(ByVal NSides As Integer, ByVal m As MeasurementBase) As Point()

    End Function

    ''' <summary>
    ''' Populates an array with the image with everything inside the Circle ROI being set a new value.
    ''' </summary>
    ''' <param name="m">The Measurement.</param>
    ''' <param name="Dilate">How much to dilate this region by.</param>
    ''' <param name="NewValue">The new color to set all the pixels to.</param>
    Public Function MaskInside(ByVal m As MeasurementF, ByVal Dilate As Integer, ByVal NewValue As Single) As MeasurementF

    End Function

    ''' <summary>
    ''' Populates an array with the image with everything outside the ROI being set to a new value.
    ''' </summary>
    ''' <param name="m">The Measurement.</param>
    ''' <param name="Dilate">How much to dilate this region by.</param>
    ''' <param name="NewValue">The new color to set all the pixels to.</param>
    Public Function MaskOutside(ByVal m As MeasurementF, ByVal Dilate As Integer, ByVal NewValue As Single) As MeasurementF

    End Function

#End Region
#Region "Subroutines"
    ''' <summary>
    ''' Draw the ROI on the graphics object using the pen.
    ''' </summary>
    ''' <param name="g">The graphics object.</param>
    ''' <param name="Pen">The pen defining the look of the region.</param>
    ''' <param name="m">The measurement to get scale factors from.</param>
    Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)

    End Sub
#End Region
#Region "Rectangle"
    ''' <summary>
    ''' Returns a RectangleF, keeping fractional edges. The public Rectangle property below hands
    ''' out the integer System.Drawing.Rectangle form instead.
    ''' </summary>
    Private Function DefiningRectangle(ByVal m As SybeRio.MeasurementBase) As RectangleF

    End Function

    Public Overrides ReadOnly Property Rectangle(ByVal m As SybeRio.MeasurementBase) As System.Drawing.Rectangle
        Get

        End Get
    End Property
#End Region

    Public Overrides Function IsPointInside(ByVal Point As System.Drawing.Point, ByVal m As SybeRio.MeasurementBase) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Changes the DistanceScaleType of the region of interest (Before/After).
    ''' </summary>
    ''' <param name="DistanceScale">The new DistanceScaleType.</param>
    ''' <param name="m">The measurement holding the scale type information.  </param>
    Public Sub ChangeRegionDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As SybeRio.MeasurementBase)

    End Sub

    ''' <summary>
    ''' First of three PixelList overloads. This one takes any MeasurementBase and no threshold. The
    ''' other two take a Measurement or a MeasurementF plus a Threshold, and ThresholdType falls
    ''' back to Floor when left out.
    ''' </summary>
    Public Overrides ReadOnly Property PixelList(ByVal m As SybeRio.MeasurementBase) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get

        End Get
    End Property

    Public Overrides ReadOnly Property PixelList(ByVal m As SybeRio.Measurement, ByVal Threshold As Single, Optional ByVal ThresholdType As SybeRio.ImageProcess.ThresholdType = SybeRio.ImageProcess.ThresholdType.Floor) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get

        End Get
    End Property

    ''' <summary>
    ''' Same as the Measurement overload above, but for a MeasurementF. ThresholdType again defaults
    ''' to Floor.
    ''' </summary>
    Public Overrides ReadOnly Property PixelList(ByVal m As SybeRio.MeasurementF, ByVal Threshold As Single, Optional ByVal ThresholdType As SybeRio.ImageProcess.ThresholdType = SybeRio.ImageProcess.ThresholdType.Floor) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get

        End Get
    End Property

    ''' <summary>
    ''' Unlike Diameter, this needs the measurement passed in, so the value can differ between
    ''' measurements for the same circle.
    ''' </summary>
    Public ReadOnly Property Diametermm(ByVal m As MeasurementBase) As Single
        Get

        End Get
    End Property
End Class
