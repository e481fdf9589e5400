Option Strict On
Option Explicit On

''' <summary>
''' What RiBitmapImage and IsoPlot2dImage share: a control that shows a measurement as an image.
''' The quantity is rendered through the measurement's own CreateBitmapFalseColor (grey or false
''' colour, or the user level set's colours), scaled to fit the control, at full resolution or at
''' ImageScale, and the regions of interest, the virtual detector under the mouse, a grid, centre
''' crosshairs, road lines and contour lines are drawn over it. A display pixel p shows image pixel
''' ViewRect.Location + p / ImageScale.
''' </summary>
Friend MustInherit Class MeasurementImageBase
    Inherits UserControl

    Public Event ViewRectangleChanged(ByVal sender As Object, ByVal e As ViewRectangleChangedEventArg)
    Public Event ROIMouseDblClick(ByVal sender As Object, ByVal e As ROIMouseDblClickEventArg)

    Private mMeasurement As MeasurementBase
    Private mBitmap As Bitmap
    Private mGrayLevels(,) As Byte
    Private mDisplayImage As Image
    Private mFullMinValue, mFullMaxValue As Single
    Private mViewRect As Rectangle
    Private mImageScale As New PointF(1, 1)
    Private mLastPaintSize As Size
    Private mCursorPixel As Point = New Point(-1, -1)
    Private mPositionLabelX As String = "X"
    Private mPositionLabelY As String = "Y"
    Friend RoadLinesValue As RiBitmapCtl.RoadLinesType

    Protected Sub New()
        DoubleBuffered = True
        ResizeRedraw = True
    End Sub

#Region "What is shown"

    ''' <summary>
    ''' Assigning a measurement (or Nothing) renders it anew and ends the setting up (Initialized):
    ''' owners switch Initialized off and then assign the measurement they have prepared.
    ''' </summary>
    Public Property Measurement() As MeasurementBase
        Get
            Return mMeasurement
        End Get
        Set(ByVal value As MeasurementBase)
            mMeasurement = value
            Initialized = True
            RefreshBitmap()
        End Set
    End Property

    Public Property Quantity As QuantityEnum = QuantityEnum.Luminance
    Public Property FalseColor As Boolean
    Public Property LogScale As Boolean
    Public Property WhiteBackground As Boolean
    Public Property FalseColorOption As MeasurementBase.FalseColorOptions = MeasurementBase.FalseColorOptions.ZeroToMax
    ''' <summary>The display range used with FalseColorOption Custom; after a rendering, the range used.</summary>
    Public Property FalseColorCustomMinValue As Single
    Public Property FalseColorCustomMaxValue As Single
    ''' <summary>When set, its levels and colours replace the false colour table.</summary>
    Public Property UserLevelSet As UserLevelSet
    Private mROIArray As RegionOfInterest()
    ''' <summary>The regions drawn over the image; setting them redraws it.</summary>
    Public Property ROIArray() As RegionOfInterest()
        Get
            Return mROIArray
        End Get
        Set(ByVal value As RegionOfInterest())
            mROIArray = value
            Invalidate()
        End Set
    End Property
    Public Property VirtualDetector As RegionOfInterest
    Public Property DragMode As RiBitmapDragModeType = RiBitmapDragModeType.Normal
    Public Property GridDisplay As Boolean
    Public Property CrossHairDisplay As Boolean
    Public Property ShowCursor As Boolean = True
    Public Property ShowContourLines As Boolean
    Public Property RoadDisplay As Boolean
    ''' <summary>False while the owner is still setting up; nothing is drawn then.</summary>
    Public Property Initialized As Boolean = True

    ''' <summary>The data range found by the last rendering.</summary>
    Public ReadOnly Property FalseColorFullMinValue() As Single
        Get
            Return mFullMinValue
        End Get
    End Property

    Public ReadOnly Property FalseColorFullMaxValue() As Single
        Get
            Return mFullMaxValue
        End Get
    End Property

    ''' <summary>Display pixels per image pixel, used when the scale mode is Fixed.</summary>
    Public Property ImageScale() As PointF
        Get
            Return mImageScale
        End Get
        Set(ByVal value As PointF)
            If value.X > 0 AndAlso value.Y > 0 Then mImageScale = value
            Invalidate()
        End Set
    End Property

    ''' <summary>The part of the image in view, in image pixels.</summary>
    Public Property ViewRect() As Rectangle
        Get
            Return mViewRect
        End Get
        Set(ByVal value As Rectangle)
            mViewRect = value
            Invalidate()
        End Set
    End Property

    ''' <summary>The picture of the last paint, as shown on screen.</summary>
    Public ReadOnly Property displayImage() As Image
        Get
            Return mDisplayImage
        End Get
    End Property

    ''' <summary>The size in display pixels of the image part drawn at the last paint.</summary>
    Public ReadOnly Property SizeInPixelsOfViewrectOfLastPaint() As Size
        Get
            Return mLastPaintSize
        End Get
    End Property

    ''' <summary>The captions of the X and Y values in the cursor readout.</summary>
    Public Sub SetPositionLabels(ByVal LocX As String, ByVal LocY As String)
        mPositionLabelX = LocX
        mPositionLabelY = LocY
        Invalidate()
    End Sub

    ''' <summary>Renders the measurement again with the current options and repaints.</summary>
    Public Sub RefreshBitmap()
        If mBitmap IsNot Nothing Then mBitmap.Dispose()
        mBitmap = Nothing
        mGrayLevels = Nothing
        If mMeasurement IsNot Nothing Then
            Dim userMin As Single = FalseColorCustomMinValue
            Dim userMax As Single = FalseColorCustomMaxValue
            If Quantity = QuantityEnum.TrueColor AndAlso UserLevelSet Is Nothing Then
                mBitmap = mMeasurement.CreateBitmapTrueColor(MeasurementBase.TransformMethod.sRGB_D65, {1, 1, 1}, WhiteBackground, 1, True, mGrayLevels)
            ElseIf UserLevelSet IsNot Nothing Then
                mBitmap = mMeasurement.CreateBitmapFalseColor(UserLevelSet, WhiteBackground, mFullMinValue, mFullMaxValue, userMin, userMax, Quantity, True, mGrayLevels)
            Else
                mBitmap = mMeasurement.CreateBitmapFalseColor(WhiteBackground, FalseColor, LogScale, FalseColorOption, mFullMinValue, mFullMaxValue, userMin, userMax, Quantity, True, mGrayLevels)
            End If
            If FalseColorOption = MeasurementBase.FalseColorOptions.Custom Then
                FalseColorCustomMinValue = userMin
                FalseColorCustomMaxValue = userMax
            End If
        End If
        Invalidate()
    End Sub

    ''' <summary>0 shows ImageScale, 1 fits the control, 2 shows one display pixel per image pixel.</summary>
    Protected MustOverride ReadOnly Property ScaleKind() As Integer

    ''' <summary>The contour levels, as grey levels 0 to 255 of the rendered image.</summary>
    Protected MustOverride ReadOnly Property ContourLevels() As IList(Of Byte)

    ''' <summary>The pen for regions of interest.</summary>
    Protected Overridable ReadOnly Property RegionPen() As Pen
        Get
            Return Pens.Yellow
        End Get
    End Property

#End Region

#Region "Drawing"

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Not Initialized OrElse mBitmap Is Nothing OrElse mMeasurement Is Nothing Then Return
        Dim scale As PointF = CurrentScale()
        Dim view As Rectangle = CurrentView(scale)
        If view <> mViewRect Then
            mViewRect = view
            RaiseEvent ViewRectangleChanged(Me, New ViewRectangleChangedEventArg(view))
        End If
        Dim target As New Rectangle(0, 0, CInt(view.Width * scale.X), CInt(view.Height * scale.Y))
        mLastPaintSize = target.Size

        Dim picture As New Bitmap(Math.Max(1, ClientSize.Width), Math.Max(1, ClientSize.Height))
        Using g As Graphics = Graphics.FromImage(picture)
            g.Clear(BackColor)
            g.InterpolationMode = If(InterpolateDisplay, Drawing2D.InterpolationMode.Bilinear, Drawing2D.InterpolationMode.NearestNeighbor)
            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
            g.DrawImage(mBitmap, target, view, GraphicsUnit.Pixel)
            g.PixelOffsetMode = Drawing2D.PixelOffsetMode.Default
            DrawOverlays(g, view, scale)
        End Using
        e.Graphics.DrawImageUnscaled(picture, 0, 0)
        If mDisplayImage IsNot Nothing Then mDisplayImage.Dispose()
        mDisplayImage = picture
    End Sub

    ''' <summary>Whether the image is smoothed when enlarged.</summary>
    Protected Overridable ReadOnly Property InterpolateDisplay() As Boolean
        Get
            Return False
        End Get
    End Property

    Private Sub DrawOverlays(ByVal g As Graphics, ByVal view As Rectangle, ByVal scale As PointF)
        Dim m As MeasurementBase = mMeasurement
        Dim toDisplay = Function(x As Single, y As Single) New PointF((x - view.X) * scale.X, (y - view.Y) * scale.Y)

        If ShowContourLines AndAlso mGrayLevels IsNot Nothing Then
            For Each level As Byte In ContourLevels
                Dim tracer As New ContourLines
                tracer.Level = level
                tracer.DataArray = mGrayLevels
                Dim points As New List(Of PointF)
                tracer.GetContourPoints(points)
                For Each p As PointF In points
                    Dim d As PointF = toDisplay(p.X, p.Y)
                    g.FillRectangle(Brushes.Black, d.X, d.Y, 1, 1)
                Next
            Next
        End If

        If GridDisplay Then
            Using gridPen As New Pen(Color.FromArgb(128, Color.White))
                For i As Integer = 1 To 9
                    Dim x As Single = toDisplay(m.NbrCols * i / 10.0F, 0).X
                    Dim y As Single = toDisplay(0, m.NbrRows * i / 10.0F).Y
                    g.DrawLine(gridPen, x, 0, x, mLastPaintSize.Height)
                    g.DrawLine(gridPen, 0, y, mLastPaintSize.Width, y)
                Next
            End Using
        End If

        If CrossHairDisplay Then
            Dim c As PointF = toDisplay(m.CenterCol, m.CenterRow)
            g.DrawLine(Pens.Red, c.X, 0, c.X, mLastPaintSize.Height)
            g.DrawLine(Pens.Red, 0, c.Y, mLastPaintSize.Width, c.Y)
        End If

        If RoadDisplay Then
            For Each physicalX As Single In New Single() {RoadLinesValue.LeftLine, RoadLinesValue.CenterLine, RoadLinesValue.RightLine}
                Dim x As Single = toDisplay(m.PhysicalToPixelF(New PointF(physicalX, 0)).X, 0).X
                g.DrawLine(Pens.White, x, 0, x, mLastPaintSize.Height)
            Next
        End If

        If ROIArray IsNot Nothing Then
            For Each region As RegionOfInterest In ROIArray
                If region IsNot Nothing Then region.Draw(g, RegionPen, view, scale, m)
            Next
        End If
        DrawExtraRegions(g, view, scale)

        If ShowCursor AndAlso mCursorPixel.X >= 0 Then
            Dim value As CIEColor = m.GetColor(mCursorPixel.X, mCursorPixel.Y)
            If VirtualDetector IsNot Nothing Then
                ' The detector is centred on the pixel under the mouse; one placed in other units
                ' is drawn as a copy placed in pixels.
                Dim detector As RegionOfInterest = VirtualDetector
                If detector.LocationDistanceScale <> DistanceScaleType.Pixels Then
                    detector = detector.Clone()
                    detector.ChangeLocationDistanceScaleType(DistanceScaleType.Pixels, m)
                End If
                detector.Center(m) = New PointF(mCursorPixel.X, mCursorPixel.Y)
                detector.Draw(g, Pens.White, view, scale, m)
                value = m.GetColor(detector)
            End If
            If ShowCursorBox Then
                Dim physical As PointF = m.PixelToPhysical(mCursorPixel)
                Dim text As String = mPositionLabelX & " " & physical.X.ToString("G5") & "  " & mPositionLabelY & " " & physical.Y.ToString("G5") & "  Lv " & value.Lv.ToString("G5")
                If m.Content = MeasurementBase.MeasurementContentType.TriStimulus Then text &= "  x " & value.Cx.ToString("F4") & "  y " & value.Cy.ToString("F4")
                Dim size As SizeF = g.MeasureString(text, Font)
                g.FillRectangle(Brushes.White, 2, 2, size.Width, size.Height)
                g.DrawString(text, Font, Brushes.Black, 2, 2)
            End If
        End If
    End Sub

    ''' <summary>Regions a subclass shows besides ROIArray.</summary>
    Protected Overridable Sub DrawExtraRegions(ByVal g As Graphics, ByVal view As Rectangle, ByVal scale As PointF)
    End Sub

    ''' <summary>Whether the position under the mouse is written in the corner.</summary>
    Protected Overridable ReadOnly Property ShowCursorBox() As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>Fit scales both axes alike so that the whole image fits the control.</summary>
    Private Function CurrentScale() As PointF
        Select Case ScaleKind
            Case 1
                Dim s As Single = Math.Min(CSng(ClientSize.Width / mBitmap.Width), CSng(ClientSize.Height / mBitmap.Height))
                If s <= 0 Then s = 1
                Return New PointF(s, s)
            Case 2
                Return New PointF(1, 1)
            Case Else
                Return mImageScale
        End Select
    End Function

    ''' <summary>The image part that fills the control at this scale, kept inside the image.</summary>
    Private Function CurrentView(ByVal scale As PointF) As Rectangle
        Dim width As Integer = Math.Min(mBitmap.Width, CInt(Math.Ceiling(ClientSize.Width / scale.X)))
        Dim height As Integer = Math.Min(mBitmap.Height, CInt(Math.Ceiling(ClientSize.Height / scale.Y)))
        Dim x As Integer = Math.Max(0, Math.Min(mViewRect.X, mBitmap.Width - width))
        Dim y As Integer = Math.Max(0, Math.Min(mViewRect.Y, mBitmap.Height - height))
        If ScaleKind = 1 Then x = 0 : y = 0
        Return New Rectangle(x, y, Math.Max(1, width), Math.Max(1, height))
    End Function

    ''' <summary>The image pixel under a display point, or (-1, -1) outside the image.</summary>
    Protected Function DisplayToImagePixel(ByVal p As Point) As Point
        Dim pixel As Point = DisplayToImagePixelUnclipped(p)
        If mBitmap Is Nothing OrElse pixel.X < 0 OrElse pixel.Y < 0 OrElse pixel.X >= mBitmap.Width OrElse pixel.Y >= mBitmap.Height Then Return New Point(-1, -1)
        Return pixel
    End Function

    ''' <summary>The image pixel under a display point, also where that lies beside the image; (-1, -1) when nothing is shown.</summary>
    Protected Function DisplayToImagePixelUnclipped(ByVal p As Point) As Point
        If mBitmap Is Nothing Then Return New Point(-1, -1)
        Dim scale As PointF = CurrentScale()
        Return New Point(CInt(Math.Floor(mViewRect.X + p.X / scale.X)), CInt(Math.Floor(mViewRect.Y + p.Y / scale.Y)))
    End Function

#End Region

#Region "Mouse"

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        mCursorPixel = DisplayToImagePixel(e.Location)
        If ShowCursor Then Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        mCursorPixel = New Point(-1, -1)
        Invalidate()
    End Sub

    ''' <summary>A double click on a region of ROIArray reports that region and its index.</summary>
    Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseDoubleClick(e)
        Dim pixel As Point = DisplayToImagePixel(e.Location)
        If pixel.X < 0 OrElse ROIArray Is Nothing OrElse mMeasurement Is Nothing Then Return
        For i As Integer = 0 To ROIArray.Length - 1
            If ROIArray(i) IsNot Nothing AndAlso ROIArray(i).IsPointInside(pixel, mMeasurement) Then
                RaiseEvent ROIMouseDblClick(Me, New ROIMouseDblClickEventArg(ROIArray(i), i, e.Button))
                Exit For
            End If
        Next
    End Sub

#End Region

End Class
