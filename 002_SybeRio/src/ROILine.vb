Option Strict On
''' <summary>
''' Represents a line region of interest.
''' </summary>
Public Class ROILine
    Inherits RegionOfInterest

#Region "Constructors"
    ''' <summary>
    ''' Represents a line region of interest.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    ''' Represents a line region of interest.
    ''' </summary>
    Public Sub New(ByVal DistanceScale As DistanceScaleType, ByVal BegPoint As PointF, ByVal EndPoint As PointF)

    End Sub
    ''' <summary>
    ''' Represents a line region of interest.
    ''' </summary>
    Public Sub New(ByVal DistanceUnit As DistanceUnitType, ByVal BegPoint As PointF, ByVal EndPoint As PointF)

    End Sub
#End Region
#Region "Properties"
#Region "Public"
    ''' <summary>
    ''' Get the end point of the line.
    ''' <para>Set and Get the Line End Point.</para>
    ''' </summary>
    ''' <value>The end point of the line.  </value>
    Public Property EndPoint() As PointF
        Get

        End Get
        Set(ByVal value As PointF)

        End Set
    End Property
    ''' <summary>
    ''' Get the size in pixels.
    ''' </summary>
    ''' <param name="m">The measurement. </param>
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

    ''' <summary>
    ''' Get the rectangle.
    ''' </summary>
    ''' <param name="m">The measurement.</param>
    ''' <value>The region of interest rectangle.</value>
    ''' <remarks>Returns an empty rectangle.  </remarks>
    Public Overrides ReadOnly Property Rectangle(ByVal m As MeasurementBase) As System.Drawing.Rectangle
        Get

        End Get
    End Property

    ''' <summary>
    ''' Get the center of the line.
    ''' <para>Returns the center of the line.</para>
    ''' </summary>
    ''' <param name="m">The measurement.</param>
    ''' <value>The center. </value>
    ''' <returns>Floored center point of the line.  </returns>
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
    ''' Get the image pixel color.
    ''' </summary>
    ''' <param name="m">The measurement.</param>
    ''' <returns>The color of the image.</returns>
    Public Overrides Function GetColor(ByVal m As MeasurementBase) As CIEColor

    End Function

    ''' <summary>
    ''' Absolute is optional and defaults to False, so a call that gives only Threshold takes the
    ''' non-absolute form.
    ''' </summary>
    Public Overrides Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor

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
    ''' <summary>
    ''' Clone the class.
    ''' </summary>
    Public Overrides Function Clone(Optional ByVal includeLabels As Boolean = True) As RegionOfInterest

    End Function
#End Region

    Public Overrides Function IsPointInside(ByVal Point As System.Drawing.Point, ByVal m As SybeRio.MeasurementBase) As Boolean
        Return True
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
End Class
