Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Public Class CIEImage
    Inherits Control

    Private mDragMode As CIEDragModeType
    Public Property DragMode As CIEDragModeType
        Get
            Return mDragMode
        End Get
        Set(value As CIEDragModeType)

            mDragMode = value
            ' Repaint at once so any drag-mode overlay matches the new mode.
            Me.Refresh()
        End Set
    End Property


    ''' <summary>
    ''' Normal is the zero value, so a new control starts in Normal drag mode.
    ''' </summary>
    Public Enum CIEDragModeType
        Normal
        LineDraw
        PolygonDraw
    End Enum

    Public Event RGBTargetListChanged(ByVal RGBTargetList As RGBTargetList)
    ''' <summary>
    ''' Polygon vertices are sent as PointF values rather than CIEColor.
    ''' </summary>
    Public Event PolygonDrawn(ByVal polygon As System.Collections.Generic.List(Of PointF))

    Private mCursorOn As Boolean
    Public Property ShowCursor As Boolean
        Get
            Return mCursorOn
        End Get
        Set(value As Boolean)
            ' This toggle does not call Refresh, unlike the other display toggles, so the change
            ' only shows at the next repaint.
            mCursorOn = value
        End Set
    End Property

    '  Private Array of points that replicates each CIE color gamut/white point for
    '  Red,Green,Blue, and White
    Private mColorPointArray() As GoniCIEColor

    '  Private array of colors indicating the first point  of each line drawn between
    '
    Private mColorLineArrayFirstPoint() As CIEColor
    Private mColorLineArraySecondPoint() As CIEColor
    Private mColorLineArrayDeltaE() As Single

    '  Private Delta E associated with the mColorLineArrayFirstPoint and 
    '     and mColorLineArraySecondPoint 
    Private mDeltaE As Single

    '  Property DisplayColorSpace
    Private mColorSpace As ColorSpace
    Public Property DisplayColorSpace As ColorSpace
        Get
            Return mColorSpace
        End Get
        Set(value As ColorSpace)
            mColorSpace = value
            Me.Refresh()
        End Set
    End Property

    Public Event ScaleModeChanged()     'Image Scaling Mode Changed

    ''' <summary>
    ''' Fixed is the zero value, so mScaleMode starts as Fixed.
    ''' </summary>
    Public Enum ImageScaleMode
        Fixed
        Fit
        FullResolution
    End Enum

    'Private variables for property ImageScaleMode
    Private mScaleMode As ImageScaleMode
    Public Property ScaleMode As ImageScaleMode
        Get
            Return mScaleMode
        End Get
        Set(value As ImageScaleMode)
            mScaleMode = value
            ' The event is raised on every assignment, even when the mode is unchanged, and the
            ' setter does not repaint, so handlers must refresh if the view depends on the mode.
            RaiseEvent ScaleModeChanged()
        End Set
    End Property

    Private mScaleRectangle As ImageScale
    Public Property ScaleRectangle As ImageScale
        Get
            Return mScaleRectangle
        End Get
        Set(value As ImageScale)
            ' ImageScale is a class, so the control keeps the caller's instance and later changes
            ' to its fields by the caller show through.
            mScaleRectangle = value
        End Set
    End Property

    'Private variable for property Image
    Private mImage As Image
    Public Property Image As Image
        Get
            Return mImage
        End Get
        Set(value As Image)
            ' The setter neither copies nor repaints; the caller keeps the same Image instance.
            mImage = value
        End Set
    End Property

    Private mScale As Single
    'Take two rectangles as parameters and calculate how much the magnification changes
    Private Function CalculateScaleChange(ByVal origRect As Rectangle, ByVal newRect As Rectangle) As Single
        Return 100
    End Function

    Public Property ImageScale As Single
        Get
            Return 100
        End Get
        Set(value As Single)
        End Set
    End Property


    '  Private variables for property ShowCCT
    Private mShowCCT As Boolean
    Public Property ShowCCT As Boolean
        Get
            Return mShowCCT
        End Get
        Set(value As Boolean)
            mShowCCT = value
            Me.Refresh()
        End Set
    End Property

    '  Private variables for property ShowDeltaUV
    Private mShowDeltaUV As Boolean
    Public Property ShowDeltaUV As Boolean
        Get
            Return mShowDeltaUV
        End Get
        Set(value As Boolean)
            mShowDeltaUV = value
            Me.Refresh()
        End Set
    End Property

    '  Private variables for property ShowDominantWaveLength
    Private mShowDominantWavelength As Boolean
    Public Property ShowDominantWavelength As Boolean
        Get
            Return mShowDominantWavelength
        End Get
        Set(value As Boolean)
            mShowDominantWavelength = value
            Me.Refresh()
        End Set
    End Property

    '  Private variables for property ShowLAB
    Private mShowLAB As Boolean
    Public Property ShowLAB As Boolean
        Get
            Return mShowLAB
        End Get
        Set(value As Boolean)
            mShowLAB = value
            ' Turning LAB off drops the reference colour, so turning it back on needs a new
            ' LABReferenceColor before any difference can be shown.
            If Not value Then mLABReference = Nothing
            Me.Refresh()
        End Set
    End Property

    '  Private variables for property LABReference
    Private mLABReference As CIEColor
    Public Property LABReferenceColor As CIEColor
        Get
            Return mLABReference
        End Get
        Set(value As CIEColor)
            ' Unlike the Show* toggles, setting the reference does not repaint; the new value
            ' appears at the next paint.
            mLABReference = value
        End Set
    End Property

    ''' <summary>
    ''' Turns a rectangle dragged in any direction into one with positive width and height, keeping
    ''' the start pixel inside. Example: X=50, Width=-20 becomes X=31, Width=20, covering pixels 31
    ''' through 50.
    ''' </summary>
    Private Function NormalizedRectangle(ByVal r As Rectangle) As Rectangle
        Dim nR As Rectangle = r
        If nR.Width < 0 Then
            ' The +1 keeps the starting pixel as the right edge instead of moving it one pixel
            ' past the drag start.
            nR.X = nR.X + nR.Width + 1
            nR.Width = Math.Abs(nR.Width)
        End If
        ' A click without movement gives zero size; forcing 1 means the result is never empty, so
        ' callers need no zero check.
        If nR.Width = 0 Then nR.Width = 1
        If nR.Height < 0 Then
            nR.Y = nR.Y + nR.Height + 1
            nR.Height = Math.Abs(nR.Height)
        End If
        If nR.Height = 0 Then nR.Height = 1
        Return nR
    End Function

  
    
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)


    End Sub

    Private mColorChartEdgeList As Generic.List(Of CIEColor)
    Public DrawColorChartEdges As Boolean
    Public Sub BuildColorChartEdgeList()
      
    End Sub

    '  Methods for converting between color coordinate (x,y) and pixel coordinates
    '  Uses internally stored ViewRect: mViewRect to determine the correct scaling 
    Private Function PixelToColorCoordinate(ByVal Pixel As Point) As CIEColor
        Return Nothing
    End Function
    Private Function ColorCoordinateToPixel(ByVal ColorCoordinate As CIEColor) As Point
        Return Nothing
    End Function
    Private Function ColorCoordinateToPixel(ByVal ColorCoordinate As System.Drawing.PointF) As Point
        Return Nothing
    End Function

    '  To provided a convenient manner for other procedures to reset the image view 
    '  to its defautl
    Public Sub ResetViewRect()

    End Sub

    '  Private variables used to track when a drag operation is occurring
    Private boxDrawing As Boolean
    Private imageMoving As Boolean
    Private imageMoveStart As Point
    Private mCursorLocation As CIEColor



    '  Private variables maintaining the current image view (the factor used in updating the
    '  properties Location, Width, Height else the zoom created will cause movements
    '  outside of the Parent control's display area
    Private mFirstCursorLocation As CIEColor
    Private mViewRect As System.Drawing.Rectangle
    Private viewRectAtMoveStart As System.Drawing.Rectangle

    Private boxRect As Rectangle

    Private mDrawCursor As Boolean
    Public Property DrawCursor As Boolean
        Get
            Return mDrawCursor
        End Get
        Set(value As Boolean)
            mDrawCursor = value
        End Set
    End Property

    Private mDrawDeltaE As Boolean

    Private Sub CIEImage_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

    End Sub

    Private Sub ImageControl_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

    End Sub

    Private mPolygon As Generic.List(Of CIEColor)
    Private mDrawingPolygon As Boolean
    Private Sub ImageControl_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

    End Sub

    Private Sub CIEImage_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick

    End Sub

    Private Sub ImageControl_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

    End Sub

    Public Property CursorPosition As CIEColor
        Get
            Return Nothing
        End Get
        Set(value As CIEColor)
        End Set
    End Property
    '---------------------------------------------------------------------
    '
    '  CIE color gamut plot data
    '
    '---------------------------------------------------------------------

    Private mRGBTargetList As RGBTargetList
    Private MouseInsideRGBTarget As RGBTargetEnum

    Friend Sub ForceRepaint()
    End Sub


    Friend Sub ColorPointAdd(ByVal ColorPoint As GoniCIEColor)
    End Sub

    '   Replace the entire color point list
    Friend Sub ReplaceColorPointList(ByVal ColorPointList As Generic.List(Of GoniCIEColor))
    End Sub

    '  Remove all colors from the color point list
    Friend Sub ColorPointClearAll()
    End Sub


    ''' <summary>
    ''' None is the zero value, so MouseInsideRGBTarget starts as None until a target is hit.
    ''' </summary>
    Private Enum RGBTargetEnum
        None
        Red
        Green
        Blue
        White
    End Enum

    Public Sub New()
    End Sub
    Private Sub ImageControl_MouseLeave(sender As Object, e As System.EventArgs) Handles Me.MouseLeave

    End Sub

    Public Property RGBTargetList As RGBTargetList
        Get
            Return mRGBTargetList
        End Get
        Set(value As RGBTargetList)
            mRGBTargetList = value
        End Set
    End Property

    Private Function IsPointInRGBTarget(ByVal Point As Point) As Boolean
        Return True
    End Function

    Private _MaxColorPlotPoints As Integer
    Public Property MaxColorPlotPoints As Integer
        Get
            Return _MaxColorPlotPoints
        End Get
        Set(value As Integer)
            ' No range check is applied; the field starts at 0 until assigned.
            _MaxColorPlotPoints = value
        End Set
    End Property

    Private Sub CIEImage_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick

    End Sub
End Class
