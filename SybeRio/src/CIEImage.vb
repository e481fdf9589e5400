Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

''' <summary>
''' The chromaticity chart: the spectral locus in CIE 1931 x, y or CIE 1976 u', v' with its axes,
''' an optional background image in chart coordinates, the colour points, the RGB targets, the
''' drawn lines and polygon, and a cursor with its colour values. The view (mViewRect) is held in
''' thousandths of the coordinates; the scale is ImageScale pixels per 0.01, or whatever fits the
''' control in Fit mode.
''' </summary>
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
            ' Each space has its own range, so the view starts over.
            ResetViewRect()
            BuildColorChartEdgeList()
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
            ' The event is raised on every assignment, even when the mode is unchanged. The chart
            ' is drawn again at the new scale.
            RaiseEvent ScaleModeChanged()
            Me.Refresh()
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
            ' The setter does not copy; the caller keeps the same Image instance. The image lies
            ' in chart coordinates, one pixel a thousandth, its bottom row at 0 (see OnPaint).
            mImage = value
            Me.Refresh()
        End Set
    End Property

    Private mScale As Single
    'Take two rectangles as parameters and calculate how much the magnification changes
    Private Function CalculateScaleChange(ByVal origRect As Rectangle, ByVal newRect As Rectangle) As Single
        Return 100
    End Function

    ''' <summary>
    ''' Pixels per 0.01 of the chart coordinates in Fixed mode, e.g. 5 draws x from 0 to 0.8 over
    ''' 400 pixels. Read in Fit mode it gives the scale that fits; FullResolution is 10.
    ''' </summary>
    Public Property ImageScale As Single
        Get
            Return ChartScale() * 10
        End Get
        Set(value As Single)
            mScale = value
            Me.Refresh()
        End Set
    End Property

    ' Room around the chart for the axis labels, in pixels.
    Private Const MarginLeft As Integer = 34
    Private Const MarginTop As Integer = 8
    Private Const MarginRight As Integer = 8
    Private Const MarginBottom As Integer = 22

    ''' <summary>
    ''' Pixels per 0.001 of the chart coordinates.
    ''' </summary>
    Private Function ChartScale() As Single
        Select Case mScaleMode
            Case ImageScaleMode.Fit
                Dim w As Single = (ClientSize.Width - MarginLeft - MarginRight) / CSng(Math.Max(1, mViewRect.Width))
                Dim h As Single = (ClientSize.Height - MarginTop - MarginBottom) / CSng(Math.Max(1, mViewRect.Height))
                Return Math.Max(0.01F, Math.Min(w, h))
            Case ImageScaleMode.FullResolution
                Return 1
            Case Else
                Return Math.Max(0.01F, mScale / 10)
        End Select
    End Function

    ''' <summary>
    ''' The size the chart takes at the current scale, axis labels included.
    ''' </summary>
    Public ReadOnly Property ChartSize As Size
        Get
            Dim s As Single = ChartScale()
            Return New Size(CInt(mViewRect.Width * s) + MarginLeft + MarginRight, CInt(mViewRect.Height * s) + MarginTop + MarginBottom)
        End Get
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

  
    
    ''' <summary>
    ''' Draws the axes and grid every 0.1, the background image, the spectral locus, the targets,
    ''' the colour points (the last one larger and red), the lines with their difference, the
    ''' polygon being drawn, the cursor and the values of the cursor or of the last point.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        g.Clear(BackColor)
        g.SmoothingMode = SmoothingMode.AntiAlias
        Dim s As Single = ChartScale()
        Dim Chart As New Rectangle(MarginLeft, MarginTop, CInt(mViewRect.Width * s), CInt(mViewRect.Height * s))

        Using f As New Font("Arial", 7), GridPen As New Pen(Color.Gainsboro)
            For t As Integer = CInt(Math.Ceiling(mViewRect.Left / 100.0)) * 100 To mViewRect.Right Step 100
                Dim px As Integer = ColorCoordinateToPixel(New PointF(t / 1000.0F, 0)).X
                g.DrawLine(GridPen, px, Chart.Top, px, Chart.Bottom)
                g.DrawString((t / 1000.0).ToString("0.0"), f, Brushes.Black, px - 8, Chart.Bottom + 2)
            Next
            For t As Integer = CInt(Math.Ceiling(mViewRect.Top / 100.0)) * 100 To mViewRect.Bottom Step 100
                Dim py As Integer = ColorCoordinateToPixel(New PointF(0, t / 1000.0F)).Y
                g.DrawLine(GridPen, Chart.Left, py, Chart.Right, py)
                g.DrawString((t / 1000.0).ToString("0.0"), f, Brushes.Black, Chart.Left - 20, py - 6)
            Next
            Dim Names() As String = If(mColorSpace = ColorSpace.CIE1976uv, New String() {"u'", "v'"}, New String() {"x", "y"})
            g.DrawString(Names(0), f, Brushes.Black, Chart.Right - 10, Chart.Bottom + 10)
            g.DrawString(Names(1), f, Brushes.Black, 2, Chart.Top)
        End Using
        g.DrawRectangle(Pens.Gray, Chart)

        Dim OldClip As Region = g.Clip
        g.SetClip(Chart)

        If mImage IsNot Nothing Then
            Dim TopLeft As Point = ColorCoordinateToPixel(New PointF(0, mImage.Height / 1000.0F))
            Dim BottomRight As Point = ColorCoordinateToPixel(New PointF(mImage.Width / 1000.0F, 0))
            g.DrawImage(mImage, Rectangle.FromLTRB(TopLeft.X, TopLeft.Y, BottomRight.X, BottomRight.Y))
        End If

        If DrawColorChartEdges AndAlso mColorChartEdgeList IsNot Nothing AndAlso mColorChartEdgeList.Count > 2 Then
            Dim Edge(mColorChartEdgeList.Count - 1) As Point
            For i As Integer = 0 To Edge.Length - 1
                Edge(i) = ColorCoordinateToPixel(mColorChartEdgeList(i))
            Next
            g.DrawPolygon(Pens.Black, Edge)
            ' Wavelength marks every 20 nm from 460 to 620 nm; the list starts at 380 nm.
            Using f As New Font("Arial", 6)
                For nm As Integer = 460 To 620 Step 20
                    Dim p As Point = Edge(nm - 380)
                    g.FillEllipse(Brushes.Black, p.X - 2, p.Y - 2, 4, 4)
                    g.DrawString(nm.ToString, f, Brushes.DimGray, p.X + 3, p.Y - 4)
                Next
            End Using
        End If

        If mRGBTargetList IsNot Nothing Then DrawRGBTargets(g)

        If mColorPointArray IsNot Nothing Then
            For i As Integer = 0 To mColorPointArray.Length - 1
                Dim p As Point = ColorCoordinateToPixel(mColorPointArray(i))
                If i = mColorPointArray.Length - 1 Then
                    g.FillEllipse(Brushes.Red, p.X - 3, p.Y - 3, 7, 7)
                Else
                    g.FillEllipse(Brushes.DimGray, p.X - 2, p.Y - 2, 4, 4)
                End If
            Next
        End If

        If mColorLineArrayFirstPoint IsNot Nothing Then
            Using f As New Font("Arial", 7)
                For i As Integer = 0 To mColorLineArrayFirstPoint.Length - 1
                    Dim p1 As Point = ColorCoordinateToPixel(mColorLineArrayFirstPoint(i))
                    Dim p2 As Point = ColorCoordinateToPixel(mColorLineArraySecondPoint(i))
                    g.DrawLine(Pens.Blue, p1, p2)
                    g.DrawString(mColorLineArrayDeltaE(i).ToString("0.0000"), f, Brushes.Blue, (p1.X + p2.X) \ 2 + 3, (p1.Y + p2.Y) \ 2)
                Next
            End Using
        End If
        If mDrawDeltaE AndAlso mFirstCursorLocation IsNot Nothing AndAlso mCursorLocation IsNot Nothing Then
            g.DrawLine(Pens.Blue, ColorCoordinateToPixel(mFirstCursorLocation), ColorCoordinateToPixel(mCursorLocation))
        End If

        If mPolygon IsNot Nothing AndAlso mPolygon.Count > 0 Then
            Dim Vertices As New List(Of Point)
            For Each c As CIEColor In mPolygon
                Vertices.Add(ColorCoordinateToPixel(c))
            Next
            If mDrawingPolygon AndAlso mCursorLocation IsNot Nothing Then Vertices.Add(ColorCoordinateToPixel(mCursorLocation))
            If Vertices.Count > 1 Then g.DrawLines(Pens.DarkGreen, Vertices.ToArray())
        End If

        If (mCursorOn OrElse mDrawCursor) AndAlso mCursorLocation IsNot Nothing Then
            Dim p As Point = ColorCoordinateToPixel(mCursorLocation)
            g.DrawLine(Pens.DarkGray, Chart.Left, p.Y, Chart.Right, p.Y)
            g.DrawLine(Pens.DarkGray, p.X, Chart.Top, p.X, Chart.Bottom)
        End If
        g.Clip = OldClip

        DrawColorValues(g, Chart)
    End Sub

    ''' <summary>
    ''' The values of the cursor position, or of the last colour point: the coordinates, and the
    ''' CCT, the distance from the Planckian locus, the dominant wavelength and L*a*b* against
    ''' LABReferenceColor where shown.
    ''' </summary>
    Private Sub DrawColorValues(ByVal g As Graphics, ByVal Chart As Rectangle)
        Dim c As CIEColor = mCursorLocation
        If c Is Nothing AndAlso mColorPointArray IsNot Nothing AndAlso mColorPointArray.Length > 0 Then c = mColorPointArray(mColorPointArray.Length - 1)
        If c Is Nothing Then Exit Sub
        Dim Lines As New List(Of String)
        Lines.Add("x " & c.Cx.ToString("0.0000") & "  y " & c.Cy.ToString("0.0000"))
        Lines.Add("u' " & c.u.ToString("0.0000") & "  v' " & c.v.ToString("0.0000"))
        If mShowCCT Then Lines.Add("CCT " & c.CCTemp.ToString("0") & " K")
        If mShowDeltaUV Then
            Dim LocusColor As CIEColor = Nothing
            Lines.Add("duv " & CCT.ComputeDeltaUVfromCCT(c.u, c.v * 2 / 3, LocusColor).ToString("0.0000"))
        End If
        If mShowDominantWavelength Then Lines.Add("Dom. wavelength " & c.DominantWavelength & " nm")
        If mShowLAB AndAlso mLABReference IsNot Nothing Then
            Lines.Add("L* " & c.Lstar(mLABReference).ToString("0.0") & "  a* " & c.astar(mLABReference).ToString("0.0") & "  b* " & c.bstar(mLABReference).ToString("0.0"))
        End If
        Using f As New Font("Arial", 7)
            Dim y As Single = Chart.Top + 2
            For Each Line As String In Lines
                Dim w As Single = g.MeasureString(Line, f).Width
                g.FillRectangle(Brushes.White, Chart.Right - w - 4, y, w + 2, 11)
                g.DrawString(Line, f, Brushes.Black, Chart.Right - w - 3, y)
                y += 11
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Each target as a circle of its module delta u'v' (at least 4 pixels) in its colour, with the
    ''' module averages as crosses and the lines to the colour cloud extremes where asked for.
    ''' </summary>
    Private Sub DrawRGBTargets(ByVal g As Graphics)
        Dim Targets() As Target = {mRGBTargetList.RedTarget, mRGBTargetList.GrnTarget, mRGBTargetList.BluTarget, mRGBTargetList.WhtTarget}
        Dim Averages() As CIEColor = {mRGBTargetList.RedModuleAvg, mRGBTargetList.GrnModuleAvg, mRGBTargetList.BluModuleAvg, mRGBTargetList.WhtModuleAvg}
        Dim Colors() As Color = {Color.Red, Color.Green, Color.Blue, Color.Gray}
        For i As Integer = 0 To 3
            Using p As New Pen(Colors(i), 2)
                If Targets(i) IsNot Nothing Then
                    Dim Center As Point = ColorCoordinateToPixel(Targets(i))
                    Dim r As Integer = TargetRadius(Targets(i))
                    g.DrawEllipse(p, Center.X - r, Center.Y - r, 2 * r, 2 * r)
                End If
                If mRGBTargetList.DrawModuleAvg AndAlso Averages(i) IsNot Nothing Then
                    Dim a As Point = ColorCoordinateToPixel(Averages(i))
                    g.DrawLine(p, a.X - 4, a.Y, a.X + 4, a.Y)
                    g.DrawLine(p, a.X, a.Y - 4, a.X, a.Y + 4)
                End If
            End Using
        Next
        If mRGBTargetList.DrawCloudExtremeLines Then
            Dim Pairs()() As CIEColor = {New CIEColor() {mRGBTargetList.RedColorCloudExtremeGrn, mRGBTargetList.GrnColorCloudExtremeRed},
                                         New CIEColor() {mRGBTargetList.GrnColorCloudExtremeBlu, mRGBTargetList.BluColorCloudExtremeGrn},
                                         New CIEColor() {mRGBTargetList.BluColorCloudExtremeRed, mRGBTargetList.RedColorCloudExtremeBlu}}
            For Each Pair As CIEColor() In Pairs
                If Pair(0) IsNot Nothing AndAlso Pair(1) IsNot Nothing Then g.DrawLine(Pens.DarkOrange, ColorCoordinateToPixel(Pair(0)), ColorCoordinateToPixel(Pair(1)))
            Next
        End If
    End Sub

    ''' <summary>
    ''' The radius of a target's circle in pixels: its module delta u'v' on the u' axis scale.
    ''' </summary>
    Private Function TargetRadius(ByVal t As Target) As Integer
        Return Math.Max(4, CInt(t.DeltaUVModule * 1000 * ChartScale()))
    End Function

    Private mColorChartEdgeList As Generic.List(Of CIEColor)
    Public DrawColorChartEdges As Boolean
    ''' <summary>
    ''' The spectral locus from 380 to 780 nm in 1 nm steps, the colour of one unit of each
    ''' wavelength through the CIE 1931 colour matching functions; drawn closed by the line of
    ''' purples when DrawColorChartEdges is set.
    ''' </summary>
    Public Sub BuildColorChartEdgeList()
        mColorChartEdgeList = New Generic.List(Of CIEColor)
        For nm As Integer = 380 To 780
            mColorChartEdgeList.Add(New CIEColor(CIE1931.XBar(nm), CIE1931.YBar(nm), CIE1931.ZBar(nm)))
        Next
    End Sub

    '  Methods for converting between color coordinate (x,y) and pixel coordinates
    '  Uses internally stored ViewRect: mViewRect to determine the correct scaling 
    '  The chart's left edge is at MarginLeft and its top at MarginTop; a coordinate c lies
    '  (1000 c - view start) times ChartScale pixels from the left edge, or from the top edge
    '  down from the view's upper end. Example: a view of x from 0 to 0.8 and y from 0 to 0.9 at
    '  5 pixels per 0.01 puts x = 0.3127, y = 0.3290 at (34 + 156, 8 + 285) = (190, 293).
    Private Function PixelToColorCoordinate(ByVal Pixel As Point) As CIEColor
        Dim s As Single = ChartScale()
        Dim a As Single = (mViewRect.Left + (Pixel.X - MarginLeft) / s) / 1000
        Dim b As Single = (mViewRect.Bottom - (Pixel.Y - MarginTop) / s) / 1000
        If mColorSpace = ColorSpace.CIE1976uv Then Return New CIEColor(a, b, ColorSpace.CIE1976uv)
        Return New CIEColor(a, b)
    End Function
    Private Function ColorCoordinateToPixel(ByVal ColorCoordinate As CIEColor) As Point
        If mColorSpace = ColorSpace.CIE1976uv Then Return ColorCoordinateToPixel(New PointF(ColorCoordinate.u, ColorCoordinate.v))
        Return ColorCoordinateToPixel(ColorCoordinate.CxCy)
    End Function
    Private Function ColorCoordinateToPixel(ByVal ColorCoordinate As System.Drawing.PointF) As Point
        Dim s As Single = ChartScale()
        Return New Point(CInt(MarginLeft + (ColorCoordinate.X * 1000 - mViewRect.Left) * s), CInt(MarginTop + (mViewRect.Bottom - ColorCoordinate.Y * 1000) * s))
    End Function

    '  To provided a convenient manner for other procedures to reset the image view 
    '  to its defautl: x from 0 to 0.8 and y from 0 to 0.9, or u' from 0 to 0.65 and v' from 0
    '  to 0.6, in thousandths.
    Public Sub ResetViewRect()
        If mColorSpace = ColorSpace.CIE1976uv Then
            mViewRect = New Rectangle(0, 0, 650, 600)
        Else
            mViewRect = New Rectangle(0, 0, 800, 900)
        End If
        Me.Refresh()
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

    ' Which target a drag moves.
    Private mDraggedTarget As Target

    ''' <summary>
    ''' Escape drops the polygon or line being drawn.
    ''' </summary>
    Private Sub CIEImage_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then
            mDrawingPolygon = False
            mPolygon = Nothing
            mDrawDeltaE = False
            Me.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' In LineDraw mode the left button starts a line; in Normal mode it picks up a target when
    ''' dragging targets is allowed.
    ''' </summary>
    Private Sub ImageControl_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If e.Button <> MouseButtons.Left Then Exit Sub
        Select Case mDragMode
            Case CIEDragModeType.LineDraw
                mFirstCursorLocation = PixelToColorCoordinate(e.Location)
                mCursorLocation = mFirstCursorLocation
                mDrawDeltaE = True
            Case CIEDragModeType.Normal
                If mRGBTargetList IsNot Nothing AndAlso mRGBTargetList.AllowTargetDrag AndAlso IsPointInRGBTarget(e.Location) Then
                    mDraggedTarget = New Target() {mRGBTargetList.RedTarget, mRGBTargetList.GrnTarget, mRGBTargetList.BluTarget, mRGBTargetList.WhtTarget}(CInt(MouseInsideRGBTarget) - 1)
                End If
        End Select
    End Sub

    Private mPolygon As Generic.List(Of CIEColor)
    Private mDrawingPolygon As Boolean
    ''' <summary>
    ''' Ends a line, keeping it with its u'v' difference, or ends a target drag, which reports the
    ''' changed targets.
    ''' </summary>
    Private Sub ImageControl_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If mDrawDeltaE Then
            mDrawDeltaE = False
            Dim Second As CIEColor = PixelToColorCoordinate(e.Location)
            Dim n As Integer = If(mColorLineArrayFirstPoint Is Nothing, 0, mColorLineArrayFirstPoint.Length)
            ReDim Preserve mColorLineArrayFirstPoint(n)
            ReDim Preserve mColorLineArraySecondPoint(n)
            ReDim Preserve mColorLineArrayDeltaE(n)
            mColorLineArrayFirstPoint(n) = mFirstCursorLocation
            mColorLineArraySecondPoint(n) = Second
            mDeltaE = mFirstCursorLocation.DeltaUV(Second)
            mColorLineArrayDeltaE(n) = mDeltaE
            Me.Refresh()
        End If
        If mDraggedTarget IsNot Nothing Then
            mDraggedTarget = Nothing
            RaiseEvent RGBTargetListChanged(mRGBTargetList)
        End If
    End Sub

    ''' <summary>
    ''' In PolygonDraw mode each click adds a vertex; a double click closes the polygon.
    ''' </summary>
    Private Sub CIEImage_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        If mDragMode <> CIEDragModeType.PolygonDraw OrElse e.Button <> MouseButtons.Left Then Exit Sub
        If Not mDrawingPolygon Then
            mPolygon = New Generic.List(Of CIEColor)
            mDrawingPolygon = True
        End If
        mPolygon.Add(PixelToColorCoordinate(e.Location))
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Follows the cursor, and moves a dragged target with it.
    ''' </summary>
    Private Sub ImageControl_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        mCursorLocation = PixelToColorCoordinate(e.Location)
        If mDraggedTarget IsNot Nothing Then
            mDraggedTarget.SetLxy(mDraggedTarget.Lv, mCursorLocation.Cx, mCursorLocation.Cy)
        End If
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The colour under the cursor; Nothing while the mouse is outside the chart. Setting it moves
    ''' the cursor to that colour.
    ''' </summary>
    Public Property CursorPosition As CIEColor
        Get
            Return mCursorLocation
        End Get
        Set(value As CIEColor)
            mCursorLocation = value
            Me.Refresh()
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
        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Adds a point; with MaxColorPlotPoints set, the oldest points go once there are more.
    ''' </summary>
    Friend Sub ColorPointAdd(ByVal ColorPoint As GoniCIEColor)
        Dim Points As New Generic.List(Of GoniCIEColor)
        If mColorPointArray IsNot Nothing Then Points.AddRange(mColorPointArray)
        Points.Add(ColorPoint)
        If _MaxColorPlotPoints > 0 AndAlso Points.Count > _MaxColorPlotPoints Then Points.RemoveRange(0, Points.Count - _MaxColorPlotPoints)
        mColorPointArray = Points.ToArray()
        Me.Refresh()
    End Sub

    '   Replace the entire color point list
    Friend Sub ReplaceColorPointList(ByVal ColorPointList As Generic.List(Of GoniCIEColor))
        mColorPointArray = If(ColorPointList Is Nothing, Nothing, ColorPointList.ToArray())
        Me.Refresh()
    End Sub

    '  Remove all colors from the color point list, and the lines and polygon drawn
    Friend Sub ColorPointClearAll()
        mColorPointArray = Nothing
        mColorLineArrayFirstPoint = Nothing
        mColorLineArraySecondPoint = Nothing
        mColorLineArrayDeltaE = Nothing
        mPolygon = Nothing
        mDrawingPolygon = False
        Me.Refresh()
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

    ''' <summary>
    ''' CIE 1931 x, y, fitted to the control, with the spectral locus drawn.
    ''' </summary>
    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        BackColor = Color.White
        mColorSpace = ColorSpace.CIE1931xy
        mScaleMode = ImageScaleMode.Fit
        mScale = 5
        DrawColorChartEdges = True
        ResetViewRect()
        BuildColorChartEdgeList()
    End Sub

    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        Me.New()
        Container.Add(Me)
    End Sub

    Private Sub ImageControl_MouseLeave(sender As Object, e As System.EventArgs) Handles Me.MouseLeave
        mCursorLocation = Nothing
        Me.Refresh()
    End Sub

    Public Property RGBTargetList As RGBTargetList
        Get
            Return mRGBTargetList
        End Get
        Set(value As RGBTargetList)
            mRGBTargetList = value
        End Set
    End Property

    ''' <summary>
    ''' Whether Point lies in the circle of a target, which MouseInsideRGBTarget then names.
    ''' </summary>
    Private Function IsPointInRGBTarget(ByVal Point As Point) As Boolean
        MouseInsideRGBTarget = RGBTargetEnum.None
        If mRGBTargetList Is Nothing Then Return False
        Dim Targets() As Target = {mRGBTargetList.RedTarget, mRGBTargetList.GrnTarget, mRGBTargetList.BluTarget, mRGBTargetList.WhtTarget}
        For i As Integer = 0 To 3
            If Targets(i) Is Nothing Then Continue For
            Dim c As Point = ColorCoordinateToPixel(Targets(i))
            Dim r As Integer = TargetRadius(Targets(i))
            If (Point.X - c.X) ^ 2 + (Point.Y - c.Y) ^ 2 <= r * r Then
                MouseInsideRGBTarget = CType(i + 1, RGBTargetEnum)
                Return True
            End If
        Next
        Return False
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

    ''' <summary>
    ''' Closes the polygon being drawn and reports its vertices in CIE 1931 x, y.
    ''' </summary>
    Private Sub CIEImage_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick
        If Not mDrawingPolygon OrElse mPolygon Is Nothing Then Exit Sub
        mDrawingPolygon = False
        Dim Vertices As New Generic.List(Of PointF)
        For Each c As CIEColor In mPolygon
            Vertices.Add(c.CxCy)
        Next
        RaiseEvent PolygonDrawn(Vertices)
        Me.Refresh()
    End Sub
End Class
