Imports System.Drawing.Drawing2D

''' <summary>
''' A RegionOfInterest that defines a crosshair at its center.
''' </summary>
Public Class ROIMarker
    Inherits RegionOfInterest

#Region "Constructors"
    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
        ' MarkerSize is never set by any constructor, so it stays 0 until assigned.
        Me.New(DistanceScaleType.VDScale, DefaultCrossSizemm)
    End Sub
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="DistanceScale"></param>
    ''' <param name="CrossSize"></param>
    Public Sub New(ByVal DistanceScale As DistanceScaleType, ByVal CrossSize As Single)
        ' The base constructor runs first, and then CrossSize is assigned.
        MyBase.New(DistanceScale)
        Me.CrossSize = CrossSize
    End Sub
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <param name="DistanceUnit"></param>
    ''' <param name="CrossSize"></param>
    Public Sub New(ByVal DistanceUnit As DistanceUnitType, ByVal CrossSize As Single)
        MyBase.New(DistanceUnit)
        Me.CrossSize = CrossSize
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Gets or sets the center of this RegionOfInterest
    ''' </summary>
    ''' <value>The center.</value>
    Overrides Property Center(ByVal m As MeasurementBase) As PointF
        Get
            Return _Center
        End Get
        Set(ByVal Value As PointF)
            ' The value is not stored here. It is passed with m to GetCornerFromCenterPixels, so
            ' the getter returns _Center only as that call leaves it.
            GetCornerFromCenterPixels(Value, m)
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the Cross Size in Real World Coordinates is mm
    ''' </summary>
    ''' <value>The size of the cross.</value>
    Property CrossSize() As Single
    ''' <summary>
    ''' Gets or sets the Marker Size in Real World Coordinates is mm
    ''' </summary>
    ''' <value>The size of the marker.</value>
    Property MarkerSize() As Single
#End Region

#Region "Methods"
    Public Overrides Function Clone(Optional ByVal includeLabels As Boolean = True) As RegionOfInterest
        ' The copy starts from the default constructor; its distance scale and center are copied
        ' below along with the listed properties and the notes.
        Dim r As New ROIMarker
        r._DistanceScale = _DistanceScale
        r._Center = _Center
        'Return the Cloned ROI
        r.Name = Name
        r.PageNumber = PageNumber
        r.ShowWholeROI = ShowWholeROI
        r.Color = Color
        r.DrawMode = DrawMode
        r.DefaultMeasurementID = DefaultMeasurementID
        r.CrossSize = CrossSize
        r.MarkerSize = MarkerSize
        r.SetNotes(GetNotes)

        Return r
    End Function
    ''' <summary>
    ''' Draws an ROI on a specified Graphics surface
    ''' </summary>
    ''' <param name="g"></param>
    ''' <param name="Pen"></param>
    ''' <param name="ViewRect"></param>
    ''' <param name="Scale"></param>
    ''' <param name="m"></param>
    ''' <remarks>Converts between screen coordinates and Real world coordinates</remarks>
    Public Overrides Sub Draw(ByVal g As Graphics, ByVal Pen As Pen, ByVal ViewRect As Rectangle, ByVal Scale As PointF, ByVal m As MeasurementBase)
        ' The center is shifted by the view origin and then scaled. With center (120,80), ViewRect
        ' at (100,50) and scale (2,2), this gives (40,60).
        Dim ScaledC As PointF = New PointF((Center(m).X - ViewRect.X) * Scale.X, (Center(m).Y - ViewRect.Y) * Scale.Y)
        ' The circle is centered on ScaledC, and MarkerSize is scaled per axis, so unequal X and Y
        ' scales give an ellipse. With ScaledC (40,60), MarkerSize 10 and scale (2,2), the
        ' rectangle is (30,50,20,20).
        Dim MarkerRect As RectangleF = New RectangleF(ScaledC.X - MarkerSize * Scale.X / 2, ScaledC.Y - MarkerSize * Scale.Y / 2, MarkerSize * Scale.X, MarkerSize * Scale.Y)
        ' Only the marker circle is drawn, and CrossSize plays no part in it. A MarkerSize of 0
        ' gives an empty rectangle.
        g.DrawEllipse(Pen, MarkerRect)
    End Sub
    ''' <summary>
    ''' Returns ROI color
    ''' </summary>
    ''' <param name="m"></param>
    Public Overrides Function GetColor(ByVal m As MeasurementBase) As CIEColor
        '/nop
        Return Nothing
    End Function
    ''' <summary>
    ''' Calculates the Maximum and Minimmum in the region of interest
    ''' VDSize is not required
    ''' </summary>
    ''' <param name="m"></param>
    ''' <param name="VDSize"></param>
    ''' <param name="MaxValue"></param>
    ''' <param name="MinValue"></param>
    Friend Overrides Sub GetMaxMinInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle,
                                           ByRef MaxValue As Single, ByRef MinValue As Single,
                                           Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0.0F)
        ' do nothing
    End Sub
    ''' <summary>
    ''' Calculates the StdDev in the region of interest
    ''' VDSize is not required
    ''' </summary>
    ''' <param name="m"></param>
    ''' <param name="VDSize"></param>
    ''' <param name="StdDevValue"></param>
    Friend Overrides Sub GetStdDevInRegion(ByVal m As MeasurementBase, ByVal VDSize As ROICircle, ByRef StdDevValue As Single, ByRef StdDevVDList As List(Of Single), Optional ByVal ThresholdType As ROIThresholdTypeEnum = ROIThresholdTypeEnum.None, Optional ByVal ThresholdValue As Single = 0.0F)
        '/nop
    End Sub
    ''' <summary>
    ''' Returns the color of the ROI at the specified threshold
    ''' </summary>
    ''' <param name="m"></param>
    ''' <param name="Threshold"></param>
    ''' <param name="Absolute"></param>
    Public Overrides Function GetThresholdedColor(ByVal m As MeasurementBase, ByVal Threshold As Single, Optional ByVal Absolute As Boolean = False) As CIEColor
        '/nop
        Return Nothing
    End Function
    ''' <summary>
    ''' Check if a point in the screen is inside the ROI
    ''' </summary>
    ''' <param name="Point">The point in screen coordinate</param>
    ''' <param name="m"></param>
    Public Overrides Function IsPointInside(ByVal Point As Point, ByVal m As MeasurementBase) As Boolean

        ' Every point counts as inside, whatever Point and m are.
        Return True

    End Function
#End Region

#Region "Private Methods"
    Private Function DefiningRectangle(ByVal m As MeasurementBase) As RectangleF
        ' This is a square of side CrossSize centered on Center(m). With center (50,40) and
        ' CrossSize 10, it is (45,35,10,10).
        Return New RectangleF(Center(m).X - CrossSize / 2, Center(m).Y - CrossSize / 2,
            CrossSize, CrossSize)
    End Function
#End Region

    ''' <summary>
    ''' CInt rounds each value to the nearest integer, with ties going to the even one, so 44.5
    ''' becomes 44 and 45.5 becomes 46. The size is the larger of CrossSize and MarkerSize.
    ''' </summary>
    Public Overrides ReadOnly Property Rectangle(ByVal m As MeasurementBase) As Rectangle
        Get
            ' Gets an outerRectangle that bounds the outline of the ROI
            ' Note that this rectangle is used for dirty region calculations
            ' so that it should also take into the width of the pen used to draw
            ' the outline of the region
            Dim s As Single = Math.Max(CrossSize, MarkerSize)
            Return New Rectangle(CInt(Center(m).X - s / 2),
                                 CInt(Center(m).Y - s / 2),
                                   CInt(s), CInt(s))
        End Get
    End Property
    ''' <summary>
    ''' Gets the size in mm of the defined ROI;
    ''' </summary>
    ''' <param name="m"></param>
    Public Overrides ReadOnly Property Sizemm(ByVal m As MeasurementBase) As Single
        Get
            ' This is always CrossSize and does not depend on m.
            Return DefiningRectangle(m).Width
        End Get
    End Property
    ''' <summary>
    ''' Gets the size in pixels of the defined ROI;
    ''' </summary>
    ''' <param name="m"></param>
    Public Overrides ReadOnly Property SizePixels(ByVal m As MeasurementBase) As Integer
        Get
            ' Note: the width and height should be the same
            ' (we use the maximum of the two, just in case)
            Return Math.Max(Rectangle(m).Height, Rectangle(m).Width)
        End Get
    End Property
    ''' <summary>
    ''' Changes the Region distance scale type
    ''' </summary>
    ''' <param name="DistanceScale">The new Distance Scale</param>
    ''' <param name="m"></param>
    ''' <remarks>Does the conversion from Pixel to Millimeter and vice versa
    ''' based on the new Distance scale type.
    ''' After exiting this method conversion to and from
    ''' Millimeter and Pixels without specifying a Distance 
    ''' scale will result in the new scale being used</remarks>
    Public Overloads Sub ChangeRegionDistanceScaleType(ByVal DistanceScale As DistanceScaleType, ByVal m As MeasurementBase)
        'Convert the center to pixels based on the current
        'distance scale type
        Dim _Center As PointF = Center(m)
        ' set the new distance scale
        DistanceScaleType = DistanceScale
        'convert from the pixels to mms based on the new distance scale
        Center(m) = _Center
    End Sub

End Class
