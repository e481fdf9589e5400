Option Strict On
''' <summary>
''' Represents a rectangular region of interest.
''' <para>The bounding rectangle of the ROI.</para>
''' </summary>
''' <remarks>The bounding rectangle of the ROI.</remarks>
Public Class ROIRectangle
    Inherits RegionOfInterest

#Region "Constructors"
    ''' <summary>
    ''' Creates a rectangular region of interest.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Creates a new rectangular region of interest. The width and height are in the same units as the distance scale type.
    ''' </summary>
    Public Sub New(ByVal DistanceScale As DistanceScaleType, ByVal Width As Single, ByVal Height As Single)

    End Sub

    ''' <summary>
    ''' Creates a new rectangular region of interest. The width and height are in the same units as the distance unit.
    ''' </summary>
    Public Sub New(ByVal DistanceUnit As DistanceUnitType, ByVal Width As Single, ByVal Height As Single)

    End Sub

    ''' <summary>
    ''' Creates a new rectangular region of interest. The width and height are in the same units as the distance unit.
    ''' <para>The bounding rectangle of the ROI.</para> The units for the rectangle are the same units as the underlying image.
    ''' </summary>
    Public Sub New(ByVal Rect As Rectangle)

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
    ''' Get the width, in the distancescaletype units.
    ''' </summary>
    ''' <value>The width of the ROI in the same units as the distance scale type.</value>
    ''' <remarks>The width of the ROI in the same units as the distance scale type.</remarks>
    Public Property Width() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property
    ''' <summary>
    ''' Get the height, in the distancescaletype units.
    ''' </summary>
    ''' <value>The height of the ROI in the same units as the distance scale type.</value>
    ''' <remarks>The height of the ROI in the same units as the distance scale type.</remarks>

    Public Property Height() As Single
        Get

        End Get
        Set(ByVal value As Single)

        End Set
    End Property

    ''' <summary>
    ''' Get the Center of the region of interest.
    ''' </summary>
    ''' <returns>The measurement.</returns>
    Public Overrides Property Center(ByVal m As MeasurementBase) As PointF
        Get

        End Get
        Set(ByVal value As PointF)

        End Set
    End Property
    ''' <summary>
    ''' Get the size in pixels.
    ''' </summary>
    ''' <param name="m">The measurement.</param>
    ''' <value>The size of the ROI in pixels.  </value>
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

    ''' <summary>
    ''' Returns the width of this ROI in millimeters
    ''' </summary>
    Public ReadOnly Property Widthmm(ByVal m As MeasurementBase) As Single
        Get

        End Get
    End Property
    ''' <summary>
    ''' Returns the height of this ROI in millimeters
    ''' </summary>
    Public ReadOnly Property Heightmm(ByVal m As MeasurementBase) As Single
        Get

        End Get
    End Property


    Public Overrides Function GetColor(ByVal m As MeasurementBase) As CIEColor

    End Function


    ''' <summary>
    ''' PixelCount is passed ByRef so the number of pixels comes back to the caller alongside the
    ''' returned CIEColor.
    ''' </summary>
    Public Overrides Function GetPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor

    End Function

    ''' <summary>
    ''' Calculates the absolute value of the color values in the ROI.
    ''' </summary>
    ''' <returns>The sum of the image pixels in the ROI.</returns>
    Public Overrides Function GetABSPixelSum(ByVal m As MeasurementBase, ByRef PixelCount As Integer) As CIEColor

    End Function

    ''' <summary>
    ''' Calculates the gradient of the ROI.
    ''' </summary>
    ''' <remarks>gradientX = deltaX / delatPointsX, gradientY = deltaY / deltPointsY, where deltaX/deltaY are the 
    ''' x and y differences between the image centers bottom and top or sides and left respectively.  This way 
    ''' the gradient is adjust to the difference in pixels.</remarks>
    Public Sub GetGradient(ByVal m As MeasurementBase, ByRef gradientX As Double, _
                                     ByRef gradientY As Double, ByVal QuanitySelected As QuantityEnum)

    End Sub

#End Region
#End Region
#Region "Functions"
#Region "Rectangle"
    ''' <summary>
    ''' Integer Rectangle here, whereas the circle's DefiningRectangle keeps a RectangleF.
    ''' </summary>
    Private Function DefiningRectangle(ByVal m As SybeRio.MeasurementBase) As Rectangle

    End Function

    Public Overrides ReadOnly Property Rectangle(ByVal m As SybeRio.MeasurementBase) As System.Drawing.Rectangle
        Get

        End Get
    End Property
#End Region
    ''' <summary>
    ''' Absolute is optional and defaults to False, so a call that gives only Threshold takes the
    ''' non-absolute form.
    ''' </summary>
    Public Overrides Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

    End Function
    ''' <summary>
    ''' Finds the Color of defined characters
    ''' </summary>
    ''' <param name="m">Measurement</param>
    ''' <param name="Threshold">Threshold</param>
    ''' <param name="AreaM2">Area in meters squared</param>
    ''' <returns>CIEColor in the ROI</returns>
    Public Function GetCharacterColor(ByVal m As MeasurementBase, ByVal Threshold As Single, ByVal AreaM2 As Single) As CIEColor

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
    ''' Makes a polygon of the rectangle.
    ''' </summary>
    Private Function MakePolygon(ByVal m As MeasurementBase) As Point()

    End Function


#End Region
#Region "Subroutines"
    ''' <summary>
    ''' Draw the ROI on the graphics object using the pen.
    ''' </summary>
    ''' <param name="g">The graphics object.</param>
    ''' <param name="Pen">The pen defining the look of the region.</param>
    ''' <param name="m">The measurement.</param>
    Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)

    End Sub


    ''' <summary>
    ''' Takes exactly the same parameter list as Draw. A caller can switch between the two with the
    ''' same graphics, pen, view rectangle, scale and measurement.
    ''' </summary>
    Public Sub DrawDefect(ByVal g As System.Drawing.Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)

    End Sub
    ''' <summary>
    ''' Changes the DistanceScaleType of the region of interest (Before/After).
    ''' </summary>
    ''' <param name="DistanceScale">The new DistanceScaleType.</param>
    ''' <param name="m">The measurement holding the scale type information.  </param>
    Public Sub ChangeRegionDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As SybeRio.MeasurementBase)

    End Sub


#End Region

    Public Overrides Function IsPointInside(ByVal Point As System.Drawing.Point, ByVal m As SybeRio.MeasurementBase) As Boolean
        Return True
    End Function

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

    Public Overrides ReadOnly Property PixelList(ByVal m As SybeRio.MeasurementF, ByVal Threshold As Single, Optional ByVal ThresholdType As SybeRio.ImageProcess.ThresholdType = SybeRio.ImageProcess.ThresholdType.Floor) As System.Collections.Generic.List(Of System.Drawing.Point)
        Get

        End Get
    End Property

End Class
