Option Strict On
Option Explicit On

''' <summary>
''' The image area of RiBitmapCtl: shows the measurement (see MeasurementImageBase) with its regions
''' of interest; the selected region is drawn in red, the others with Pen. The virtual detector
''' options, blob, defect, legend and colour options are kept here for RiBitmapCtl, which reads and
''' sets them.
''' </summary>
Friend Class RiBitmapImage
    Inherits MeasurementImageBase

    ''' <summary>The mouse events of the image: the pixel under the mouse and the measurement's colour there.</summary>
    Public Event RiMouseMove(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    Public Event RiMouseDown(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    Public Event RiMouseUp(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    Public Event RiMouseClick(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    ''' <summary>The region the user has drawn in the current DragMode, in image pixels.</summary>
    Public Event RegionDrawn(ByVal sender As Object, ByVal e As RegionDrawnEventArg)

    Private mScaleMode As RiBitmapCtl.ImageScaleMode = RiBitmapCtl.ImageScaleMode.Fit
    Private mLoading As Boolean
    ' The drag under way: the pixels where it began and where the mouse is now; and the corners of
    ' the polygon being drawn.
    Private mDragging As Boolean
    Private mDragStart, mDragEnd As Point
    Private ReadOnly mPolygonPoints As New List(Of Point)

    Public Property ScaleMode() As RiBitmapCtl.ImageScaleMode
        Get
            Return mScaleMode
        End Get
        Set(ByVal value As RiBitmapCtl.ImageScaleMode)
            mScaleMode = value
            Invalidate()
        End Set
    End Property

    ''' <summary>While True (a measurement is being loaded) nothing is drawn.</summary>
    Public Property Loading() As Boolean
        Get
            Return mLoading
        End Get
        Set(ByVal value As Boolean)
            mLoading = value
            Initialized = Not value
            Invalidate()
        End Set
    End Property

    Public Property DoubleBuffering() As Boolean
        Get
            Return DoubleBuffered
        End Get
        Set(ByVal value As Boolean)
            DoubleBuffered = value
        End Set
    End Property

    ''' <summary>Grey levels (0 to 255 of the rendered image) at which contour lines are drawn.</summary>
    Public Property ContourLevelList As List(Of Byte)
    Public Property ContourList As List(Of ContourLineF)
    Public Property InterpolateImage As Boolean
    Public Property HideCursorBox As Boolean
    ''' <summary>The pen for the regions of interest; Nothing draws them yellow.</summary>
    Public Property Pen As Pen
    ''' <summary>A region drawn besides ROIArray.</summary>
    Public Property RegionOfInterest As RegionOfInterest
    Public Property ROISelectedIndex As Integer = -1
    Public Property ROISelectionEnabled As Boolean
    Public Property BlobDrawShape As RiBitmapCtl.BlobDrawShapeEnum = RiBitmapCtl.BlobDrawShapeEnum.Contours
    Public Property DefectList As List(Of Defect)
    Public Property DefectsSelectable As Boolean
    Public Property ShowBlobInfo As Boolean
    Public Property ShowMinMax As Boolean
    Public Property DisplayLegend As Boolean
    Public Property EnhanceColorLevel As Integer
    Public Property GammaLevel As Single = 0.7F
    Public Property LABColorReference As CIEColor
    Public Property LocationDigits As Integer = -1
    Public Property VDColorSpace As ColorSpace
    Public Property VDShowCCT As Boolean
    Public Property VDShowLAB As Boolean
    Public Property VDShowPixelLocation As Boolean
    Public Property VDShowSEMU As Boolean
    Public Property VDShowTristimulus As Boolean

    Protected Overrides ReadOnly Property ScaleKind() As Integer
        Get
            Return CInt(mScaleMode)
        End Get
    End Property

    Protected Overrides ReadOnly Property ContourLevels() As IList(Of Byte)
        Get
            If ContourLevelList Is Nothing Then Return New List(Of Byte)
            Return ContourLevelList
        End Get
    End Property

    Protected Overrides ReadOnly Property RegionPen() As Pen
        Get
            If Pen Is Nothing Then Return Pens.Yellow
            Return Pen
        End Get
    End Property

    Protected Overrides ReadOnly Property InterpolateDisplay() As Boolean
        Get
            Return InterpolateImage
        End Get
    End Property

    Protected Overrides ReadOnly Property ShowCursorBox() As Boolean
        Get
            Return Not HideCursorBox
        End Get
    End Property

    Protected Overrides Sub DrawExtraRegions(ByVal g As Graphics, ByVal view As Rectangle, ByVal scale As PointF)
        If RegionOfInterest IsNot Nothing Then RegionOfInterest.Draw(g, RegionPen, view, scale, Measurement)
        If ROIArray IsNot Nothing AndAlso ROISelectedIndex >= 0 AndAlso ROISelectedIndex < ROIArray.Length AndAlso ROIArray(ROISelectedIndex) IsNot Nothing Then
            ROIArray(ROISelectedIndex).Draw(g, Pens.Red, view, scale, Measurement)
        End If
        DrawRubberBand(g, view, scale)
    End Sub

#Region "Mouse and drawn regions"

    ''' <summary>
    ''' The shape being drawn, as it would be reported now: a line, a rectangle, the ellipse in the
    ''' dragged rectangle, the circle round the start point through the mouse, or the polygon's
    ''' sides so far and on to the mouse.
    ''' </summary>
    Private Sub DrawRubberBand(ByVal g As Graphics, ByVal view As Rectangle, ByVal scale As PointF)
        Dim toDisplay = Function(p As Point) New PointF((p.X - view.X) * scale.X, (p.Y - view.Y) * scale.Y)
        Using band As New Pen(Color.White)
            band.DashStyle = Drawing2D.DashStyle.Dash
            If DragMode = RiBitmapDragModeType.PolygonDraw AndAlso mPolygonPoints.Count > 0 Then
                Dim corners As New List(Of PointF)
                For Each p As Point In mPolygonPoints
                    corners.Add(toDisplay(p))
                Next
                corners.Add(toDisplay(mDragEnd))
                g.DrawLines(band, corners.ToArray)
                Return
            End If
            If Not mDragging Then Return
            Dim a As PointF = toDisplay(mDragStart)
            Dim b As PointF = toDisplay(mDragEnd)
            Dim box As RectangleF = RectangleF.FromLTRB(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X), Math.Max(a.Y, b.Y))
            Select Case DragMode
                Case RiBitmapDragModeType.LineDraw
                    g.DrawLine(band, a, b)
                Case RiBitmapDragModeType.RectangleDraw
                    g.DrawRectangle(band, box.X, box.Y, box.Width, box.Height)
                Case RiBitmapDragModeType.EllipseDraw
                    g.DrawEllipse(band, box)
                Case RiBitmapDragModeType.CircleDraw
                    Dim r As Single = DragRadius()
                    g.DrawEllipse(band, a.X - r * scale.X, a.Y - r * scale.Y, 2 * r * scale.X, 2 * r * scale.Y)
            End Select
        End Using
    End Sub

    ''' <summary>The distance in pixels from the drag's start to the mouse.</summary>
    Private Function DragRadius() As Single
        Return CSng(Math.Sqrt((mDragEnd.X - mDragStart.X) ^ 2 + (mDragEnd.Y - mDragStart.Y) ^ 2))
    End Function

    ''' <summary>
    ''' The data of a mouse event: the image pixel under the mouse, whether it lies on the image,
    ''' and the measurement's colour there (Nothing off the image).
    ''' </summary>
    Private Function MouseArg(ByVal e As MouseEventArgs) As RiMouseMoveEventArg
        Dim pixel As Point = DisplayToImagePixelUnclipped(e.Location)
        Dim valid As Boolean = Measurement IsNot Nothing AndAlso DisplayToImagePixel(e.Location).X >= 0
        Dim color As CIEColor = Nothing
        If valid Then color = Measurement.GetColor(pixel.X, pixel.Y)
        Return New RiMouseMoveEventArg(color, pixel, valid, e.Button)
    End Function

    ''' <summary>The pixel under the mouse, kept on the image, so that a drag past the edge ends at the edge.</summary>
    Private Function ImagePixelOnImage(ByVal p As Point) As Point
        Dim pixel As Point = DisplayToImagePixelUnclipped(p)
        Return New Point(Math.Max(0, Math.Min(Measurement.NbrCols - 1, pixel.X)), Math.Max(0, Math.Min(Measurement.NbrRows - 1, pixel.Y)))
    End Function

    ''' <summary>
    ''' A left press on the image starts a drag in the line, rectangle, ellipse, circle and marker
    ''' modes; in polygon mode each single click adds a corner.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        RaiseEvent RiMouseDown(Me, MouseArg(e))
        If DragMode <> RiBitmapDragModeType.PolygonDraw Then mPolygonPoints.Clear()
        If Measurement Is Nothing OrElse e.Button <> MouseButtons.Left OrElse DisplayToImagePixel(e.Location).X < 0 Then Return
        Select Case DragMode
            Case RiBitmapDragModeType.LineDraw, RiBitmapDragModeType.RectangleDraw, RiBitmapDragModeType.EllipseDraw, RiBitmapDragModeType.CircleDraw, RiBitmapDragModeType.MarkerDraw
                mDragging = True
                mDragStart = ImagePixelOnImage(e.Location)
                mDragEnd = mDragStart
            Case RiBitmapDragModeType.PolygonDraw
                mDragEnd = ImagePixelOnImage(e.Location)
                If e.Clicks = 1 Then mPolygonPoints.Add(mDragEnd)
                Invalidate()
        End Select
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        RaiseEvent RiMouseMove(Me, MouseArg(e))
        If Measurement IsNot Nothing AndAlso (mDragging OrElse mPolygonPoints.Count > 0) Then
            mDragEnd = ImagePixelOnImage(e.Location)
            Invalidate()
        End If
    End Sub

    ''' <summary>Releasing the left button ends a drag and reports the region drawn.</summary>
    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If mDragging AndAlso e.Button = MouseButtons.Left Then
            mDragging = False
            If Measurement IsNot Nothing Then
                mDragEnd = ImagePixelOnImage(e.Location)
                RaiseEvent RegionDrawn(Me, New RegionDrawnEventArg(DraggedRegion()))
            End If
            Invalidate()
        End If
        RaiseEvent RiMouseUp(Me, MouseArg(e))
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        RaiseEvent RiMouseClick(Me, MouseArg(e))
    End Sub

    ''' <summary>A double click closes the polygon being drawn once it has three corners.</summary>
    Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        If DragMode <> RiBitmapDragModeType.PolygonDraw OrElse mPolygonPoints.Count < 3 OrElse Measurement Is Nothing Then Return
        ' The corners are given as offsets from their mean, which becomes the polygon's centre.
        Dim cx, cy As Single
        For Each p As Point In mPolygonPoints
            cx += p.X / CSng(mPolygonPoints.Count)
            cy += p.Y / CSng(mPolygonPoints.Count)
        Next
        Dim offsets As New List(Of PointF)
        For Each p As Point In mPolygonPoints
            offsets.Add(New PointF(p.X - cx, p.Y - cy))
        Next
        mPolygonPoints.Clear()
        Dim polygon As New ROIPolygon(DistanceScaleType.Pixels, offsets)
        polygon.Center(Measurement) = New PointF(cx, cy)
        Invalidate()
        RaiseEvent RegionDrawn(Me, New RegionDrawnEventArg(polygon))
    End Sub

    ''' <summary>
    ''' The region of the finished drag, in image pixels: the line from start to end; the rectangle,
    ''' or the ellipse in it, with those two corners; the circle round the start through the end; or
    ''' a marker (the virtual detector's, when that is one) centred where the button was released.
    ''' </summary>
    Private Function DraggedRegion() As RegionOfInterest
        Dim bounds As Rectangle = Rectangle.FromLTRB(Math.Min(mDragStart.X, mDragEnd.X), Math.Min(mDragStart.Y, mDragEnd.Y), Math.Max(mDragStart.X, mDragEnd.X), Math.Max(mDragStart.Y, mDragEnd.Y))
        Select Case DragMode
            Case RiBitmapDragModeType.LineDraw
                Return New ROILine(DistanceScaleType.Pixels, mDragStart, mDragEnd)
            Case RiBitmapDragModeType.RectangleDraw
                Return New ROIRectangle(bounds)
            Case RiBitmapDragModeType.EllipseDraw
                Return New ROIEllipse(bounds)
            Case RiBitmapDragModeType.CircleDraw
                Dim circle As New ROICircle(DistanceScaleType.Pixels, 2 * DragRadius())
                circle.Center(Measurement) = mDragStart
                Return circle
            Case Else
                Dim marker As ROIMarker = TryCast(VirtualDetector, ROIMarker)
                marker = If(marker Is Nothing, New ROIMarker(), CType(marker.Clone(), ROIMarker))
                marker.ChangeLocationDistanceScaleType(DistanceScaleType.Pixels, Measurement)
                marker.Center(Measurement) = mDragEnd
                Return marker
        End Select
    End Function

#End Region
End Class
