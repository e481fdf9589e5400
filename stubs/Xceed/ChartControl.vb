' Stand-in for the Xceed Chart charting component (namespace Xceed.Chart), written for this project.
' A plain renderer: ChartControl is an ordinary Windows Forms control holding the charts, series,
' axes, labels and tools the project gives it, and draws them with GDI+ (line, area and polar series,
' axes with ticks, grid lines, titles, stripes, const lines and labels). The zoom, pan and data cursor
' tools work with the mouse. Settings, Background, Watermarks and Legends are only kept.
' Licenser.LicenseKey is only stored: this stand-in has no licensing of its own.
' Only the members the project calls are here.
Option Strict On

Imports System.Windows.Forms
Imports Xceed.Chart.Core
Imports Xceed.Chart.GraphicsCore
Imports Xceed.Chart.Standard

Namespace Xceed.Chart

    Public NotInheritable Class Licenser
        Private Sub New()
        End Sub

        ''' <summary>Kept as given; nothing reads or checks it.</summary>
        Public Shared Property LicenseKey As String
    End Class

    Public Class ChartControl
        Inherits UserControl

        Private mCharts As New ChartCollection
        Private mOperations As New InteractivityOperationsCollection
        Private mLabels As New ChartLabelCollection
        Private mLegends As New LegendCollection
        Private mSettings As New Settings
        Private mBackground As New Background
        Private mWatermarks As New WatermarkCollection

        Private mDragStart As Point
        Private mDragCurrent As Point
        Private mDragButton As MouseButtons = MouseButtons.None

        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = Color.White
        End Sub

#Region "Contents"

        ' A designer assigns Nothing where it has no stored object; the current content is kept then.

        Public Property Charts As ChartCollection
            Get
                Return mCharts
            End Get
            Set(ByVal value As ChartCollection)
                If value IsNot Nothing Then mCharts = value
            End Set
        End Property

        Public Property InteractivityOperations As InteractivityOperationsCollection
            Get
                Return mOperations
            End Get
            Set(ByVal value As InteractivityOperationsCollection)
                If value IsNot Nothing Then mOperations = value
            End Set
        End Property

        Public Property Labels As ChartLabelCollection
            Get
                Return mLabels
            End Get
            Set(ByVal value As ChartLabelCollection)
                If value IsNot Nothing Then mLabels = value
            End Set
        End Property

        Public Property Legends As LegendCollection
            Get
                Return mLegends
            End Get
            Set(ByVal value As LegendCollection)
                If value IsNot Nothing Then mLegends = value
            End Set
        End Property

        Public Property Settings As Settings
            Get
                Return mSettings
            End Get
            Set(ByVal value As Settings)
                If value IsNot Nothing Then mSettings = value
            End Set
        End Property

        Public Property Background As Background
            Get
                Return mBackground
            End Get
            Set(ByVal value As Background)
                If value IsNot Nothing Then mBackground = value
            End Set
        End Property

        Public Property Watermarks As WatermarkCollection
            Get
                Return mWatermarks
            End Get
            Set(ByVal value As WatermarkCollection)
                If value IsNot Nothing Then mWatermarks = value
            End Set
        End Property

#End Region

#Region "Drawing"

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            For Each c As Core.Chart In mCharts
                LayOut(c)
                If HasPolarSeries(c) Then
                    DrawPolarChart(g, c)
                Else
                    DrawCartesianChart(g, c)
                End If
            Next
            For Each label As ChartLabel In mLabels
                DrawLabel(g, label)
            Next
            If mDragButton = MouseButtons.Left AndAlso FindTool(Of DataZoomTool)() IsNot Nothing Then
                Dim zoom As DataZoomTool = FindTool(Of DataZoomTool)()
                Dim band As Rectangle = DragRectangle()
                Dim fill As FillEffect = If(mDragCurrent.X >= mDragStart.X, zoom.ZoomInFillEffect, zoom.ZoomOutFillEffect)
                Using b As Brush = fill.CreateBrush()
                    If b IsNot Nothing Then g.FillRectangle(b, band)
                End Using
                g.DrawRectangle(Pens.Black, band)
            End If
        End Sub

        ''' <summary>Places the plot area from the margins and works out the range of each axis.</summary>
        Private Sub LayOut(ByVal c As Core.Chart)
            Dim m As RectangleF = c.Margins
            Dim area As New Rectangle(CInt(ClientSize.Width * m.X / 100), CInt(ClientSize.Height * m.Y / 100),
                                      CInt(ClientSize.Width * m.Width / 100), CInt(ClientSize.Height * m.Height / 100))
            If c.MarginMode = MarginMode.Fit Then
                Dim side As Integer = Math.Min(area.Width, area.Height)
                area = New Rectangle(area.Left + (area.Width - side) \ 2, area.Top + (area.Height - side) \ 2, side, side)
            End If
            c.PlotArea = area

            Dim xMin As Double = Double.MaxValue, xMax As Double = Double.MinValue
            Dim yMin As Double = Double.MaxValue, yMax As Double = Double.MinValue
            For Each s As Series In c.Series
                For i As Integer = 0 To s.Values.Items.Count - 1
                    Dim x As Double = s.XAt(i)
                    Dim y As Double = s.Values.Items(i)
                    If Double.IsNaN(y) OrElse Double.IsInfinity(y) Then Continue For
                    xMin = Math.Min(xMin, x) : xMax = Math.Max(xMax, x)
                    yMin = Math.Min(yMin, y) : yMax = Math.Max(yMax, y)
                Next
            Next
            If xMin > xMax Then xMin = 0 : xMax = 1
            If yMin > yMax Then yMin = 0 : yMax = 1
            SetRange(c.Axis(StandardAxis.PrimaryX), xMin, xMax)
            SetRange(c.Axis(StandardAxis.PrimaryY), yMin, yMax)
            SetRange(c.Axis(StandardAxis.Polar), Math.Min(0, yMin), yMax)
        End Sub

        ''' <summary>
        ''' The drawn range: automatic ends from the data, fixed ends as set, a zoomed page where the
        ''' ruler has one; all on the logarithm for a logarithmic axis. An empty range is widened by 1.
        ''' </summary>
        Private Shared Sub SetRange(ByVal a As Axis, ByVal dataMin As Double, ByVal dataMax As Double)
            Dim scale As AxisScaleValue = a.ActiveScale
            Dim lo As Double = If(scale.AutoMin, dataMin, scale.Min)
            Dim hi As Double = If(scale.AutoMax, dataMax, scale.Max)
            If a.ScaleMode = AxisScaleMode.Logarithmic AndAlso lo <= 0 Then lo = Math.Max(hi / 1000000, 0.000000001)
            lo = a.Transform(lo)
            hi = a.Transform(hi)
            If a.Ruler.PagingMode = RulerPagingMode.FixedPage Then
                lo = a.Ruler.PageMin
                hi = a.Ruler.PageMax
            End If
            If hi <= lo Then hi = lo + 1
            a.CurrentMin = lo
            a.CurrentMax = hi
        End Sub

        Private Shared Function HasPolarSeries(ByVal c As Core.Chart) As Boolean
            For Each s As Series In c.Series
                If TypeOf s Is PolarSeries Then Return True
            Next
            Return False
        End Function

        Private Sub DrawCartesianChart(ByVal g As Graphics, ByVal c As Core.Chart)
            Dim area As Rectangle = c.PlotArea
            If area.Width <= 0 OrElse area.Height <= 0 Then Return
            Dim xAxis As Axis = c.Axis(StandardAxis.PrimaryX)
            Dim yAxis As Axis = c.Axis(StandardAxis.PrimaryY)

            For Each stripe As AxisStripe In xAxis.Stripes
                Using b As Brush = stripe.FillEffect.CreateBrush()
                    If b Is Nothing Then Continue For
                    Dim x1 As Double = xAxis.ToPixel(Math.Min(stripe.FromValue, stripe.ToValue))
                    Dim x2 As Double = xAxis.ToPixel(Math.Max(stripe.FromValue, stripe.ToValue))
                    g.FillRectangle(b, CSng(Math.Max(area.Left, x1)), area.Top, CSng(Math.Min(area.Right, x2) - Math.Max(area.Left, x1)), area.Height)
                End Using
            Next

            DrawTicksAndGrid(g, c, xAxis, True)
            DrawTicksAndGrid(g, c, yAxis, False)
            g.DrawRectangle(Pens.Black, area)

            Dim oldClip As Region = g.Clip
            g.SetClip(area)
            For Each s As Series In c.Series
                Dim points As New List(Of PointF)
                For i As Integer = 0 To s.Values.Items.Count - 1
                    Dim y As Double = s.Values.Items(i)
                    If Double.IsNaN(y) OrElse Double.IsInfinity(y) Then Continue For
                    points.Add(New PointF(CSng(xAxis.ToPixel(s.XAt(i))), CSng(yAxis.ToPixel(y))))
                Next
                If points.Count = 0 Then Continue For
                Dim area2 As AreaSeries = TryCast(s, AreaSeries)
                If area2 IsNot Nothing Then
                    Dim polygon As New List(Of PointF)(points)
                    polygon.Add(New PointF(points(points.Count - 1).X, area.Bottom))
                    polygon.Add(New PointF(points(0).X, area.Bottom))
                    Using b As Brush = area2.AreaFillEffect.CreateBrush()
                        If b IsNot Nothing AndAlso polygon.Count >= 3 Then g.FillPolygon(b, polygon.ToArray())
                    End Using
                Else
                    Dim line As LineSeries = TryCast(s, LineSeries)
                    Using p As Pen = If(line Is Nothing, New Pen(Color.Blue), line.LineBorder.CreatePen())
                        If points.Count > 1 Then g.DrawLines(p, points.ToArray()) Else g.DrawEllipse(p, points(0).X - 1, points(0).Y - 1, 2, 2)
                    End Using
                End If
            Next
            DrawConstLines(g, xAxis, True)
            DrawConstLines(g, yAxis, False)
            g.Clip = oldClip

            Using f As New Font("Arial", 8)
                If xAxis.Title <> "" Then
                    Dim size As SizeF = g.MeasureString(xAxis.Title, f)
                    g.DrawString(xAxis.Title, f, Brushes.Black, area.Left + (area.Width - size.Width) / 2, area.Bottom + 16)
                End If
                If yAxis.Title <> "" Then
                    Dim state As Drawing2D.GraphicsState = g.Save()
                    Dim size As SizeF = g.MeasureString(yAxis.Title, f)
                    g.TranslateTransform(Math.Max(0, area.Left - 44 - size.Height), area.Top + (area.Height + size.Width) / 2)
                    g.RotateTransform(-90)
                    g.DrawString(yAxis.Title, f, Brushes.Black, 0, 0)
                    g.Restore(state)
                End If
            End Using
        End Sub

        ''' <summary>Tick labels at round steps, at most MaxTickCount of them, with grid lines where asked.</summary>
        Private Shared Sub DrawTicksAndGrid(ByVal g As Graphics, ByVal c As Core.Chart, ByVal a As Axis, ByVal horizontal As Boolean)
            Dim area As Rectangle = c.PlotArea
            Dim stepSize As Double = NiceStep(a.CurrentMax - a.CurrentMin, Math.Max(1, a.ActiveScale.MaxTickCount))
            If a.ScaleMode = AxisScaleMode.Logarithmic Then stepSize = Math.Max(1, Math.Round(stepSize))
            Dim first As Double = Math.Ceiling(a.CurrentMin / stepSize) * stepSize
            Using f As New Font("Arial", 7), majorPen As Pen = a.MajorGridLine.CreatePen(), minorPen As Pen = a.MinorGridLine.CreatePen()
                Dim minorCount As Integer = a.ActiveScale.MinorTickCount
                Dim v As Double = first
                While v <= a.CurrentMax + stepSize * 0.000001
                    Dim value As Double = a.Untransform(v)
                    Dim pixel As Single = CSng(a.ToPixel(value))
                    Dim text As String = value.ToString("G4", Globalization.CultureInfo.CurrentCulture)
                    Dim size As SizeF = g.MeasureString(text, f)
                    If horizontal Then
                        If a.MajorAtBack Then g.DrawLine(majorPen, pixel, area.Top, pixel, area.Bottom)
                        g.DrawLine(Pens.Black, pixel, area.Bottom, pixel, area.Bottom + 3)
                        g.DrawString(text, f, Brushes.Black, pixel - size.Width / 2, area.Bottom + 3)
                    Else
                        If a.MajorAtBack Then g.DrawLine(majorPen, area.Left, pixel, area.Right, pixel)
                        g.DrawLine(Pens.Black, area.Left - 3, pixel, area.Left, pixel)
                        g.DrawString(text, f, Brushes.Black, area.Left - 4 - size.Width, pixel - size.Height / 2)
                    End If
                    If a.MinorAtBack AndAlso minorCount > 0 Then
                        For k As Integer = 1 To minorCount
                            Dim mv As Double = v + stepSize * k / (minorCount + 1)
                            If mv > a.CurrentMax Then Exit For
                            Dim mp As Single = CSng(a.ToPixel(a.Untransform(mv)))
                            If horizontal Then g.DrawLine(minorPen, mp, area.Top, mp, area.Bottom) Else g.DrawLine(minorPen, area.Left, mp, area.Right, mp)
                        Next
                    End If
                    v += stepSize
                End While
            End Using
        End Sub

        ''' <summary>The step of 1, 2 or 5 times a power of ten that gives at most maxTicks steps.</summary>
        Private Shared Function NiceStep(ByVal span As Double, ByVal maxTicks As Integer) As Double
            Dim raw As Double = span / maxTicks
            Dim magnitude As Double = Math.Pow(10, Math.Floor(Math.Log10(raw)))
            For Each factor As Double In New Double() {1, 2, 5, 10}
                If factor * magnitude >= raw Then Return factor * magnitude
            Next
            Return 10 * magnitude
        End Function

        Private Shared Sub DrawConstLines(ByVal g As Graphics, ByVal a As Axis, ByVal horizontal As Boolean)
            Dim area As Rectangle = a.Owner.PlotArea
            For Each line As AxisConstLine In a.ConstLines
                If Not line.HasValue Then Continue For
                Dim pixel As Single = CSng(a.ToPixel(line.Value))
                Using p As New Pen(line.FillEffect.Color)
                    If horizontal Then g.DrawLine(p, pixel, area.Top, pixel, area.Bottom) Else g.DrawLine(p, area.Left, pixel, area.Right, pixel)
                End Using
            Next
        End Sub

        ''' <summary>Radii on rings around the centre, directions counter-clockwise from BeginAngle.</summary>
        Private Shared Sub DrawPolarChart(ByVal g As Graphics, ByVal c As Core.Chart)
            Dim area As Rectangle = c.PlotArea
            If area.Width <= 0 OrElse area.Height <= 0 Then Return
            Dim axis As PolarAxis = DirectCast(c.Axis(StandardAxis.Polar), PolarAxis)
            Dim center As New PointF(area.Left + area.Width / 2.0F, area.Top + area.Height / 2.0F)
            Dim radius As Single = Math.Min(area.Width, area.Height) / 2.0F
            Dim maxValue As Double = axis.CurrentMax
            Using f As New Font("Arial", 7)
                For ring As Integer = 1 To 4
                    Dim r As Single = radius * ring / 4
                    g.DrawEllipse(Pens.LightGray, center.X - r, center.Y - r, 2 * r, 2 * r)
                    g.DrawString((maxValue * ring / 4).ToString("G4", Globalization.CultureInfo.CurrentCulture), f, Brushes.Black, center.X + 2, center.Y - r)
                Next
            End Using
            For Each s As Series In c.Series
                Dim polar As PolarSeries = TryCast(s, PolarSeries)
                If polar Is Nothing Then Continue For
                Dim points As New List(Of PointF)
                For i As Integer = 0 To Math.Min(polar.Values.Items.Count, polar.Angles.Items.Count) - 1
                    Dim r As Double = If(maxValue > 0, Math.Max(0, polar.Values.Items(i)) / maxValue * radius, 0)
                    Dim angle As Double = (polar.Angles.Items(i) + axis.BeginAngle) * Math.PI / 180
                    points.Add(New PointF(CSng(center.X + r * Math.Cos(angle)), CSng(center.Y - r * Math.Sin(angle))))
                Next
                If points.Count > 1 Then
                    Using p As Pen = polar.PolarBorder.CreatePen()
                        g.DrawLines(p, points.ToArray())
                    End Using
                End If
            Next
        End Sub

        Private Sub DrawLabel(ByVal g As Graphics, ByVal label As ChartLabel)
            If String.IsNullOrEmpty(label.Text) Then Return
            Dim props As TextProperties = label.TextProps
            Dim size As SizeF = g.MeasureString(label.Text, props.Font)
            Dim x As Single = ClientSize.Width * label.HorizontalMargin / 100
            Dim y As Single = ClientSize.Height * label.VerticalMargin / 100
            If label.HorizontalAlignment = ChartHorizontalAlignment.Far Then x = ClientSize.Width - x - size.Width
            If label.VerticalAlignment = ChartVerticalAlignment.Bottom Then y = ClientSize.Height - y - size.Height
            If props.Backplane.Visible Then g.FillRectangle(Brushes.WhiteSmoke, x, y, size.Width, size.Height)
            Using b As Brush = props.FillEffect.CreateBrush()
                g.DrawString(label.Text, props.Font, If(b, Brushes.Black), x, y)
            End Using
        End Sub

#End Region

#Region "Mouse tools"

        Private Function FindTool(Of T As InteractivityOperation)() As T
            For Each op As InteractivityOperation In mOperations
                If TypeOf op Is T Then Return DirectCast(op, T)
            Next
            Return Nothing
        End Function

        Private Function DragRectangle() As Rectangle
            Return Rectangle.FromLTRB(Math.Min(mDragStart.X, mDragCurrent.X), Math.Min(mDragStart.Y, mDragCurrent.Y),
                                      Math.Max(mDragStart.X, mDragCurrent.X), Math.Max(mDragStart.Y, mDragCurrent.Y))
        End Function

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            mDragStart = e.Location
            mDragCurrent = e.Location
            mDragButton = e.Button
            Dim cursor As DataCursorTool = FindTool(Of DataCursorTool)()
            If cursor IsNot Nothing AndAlso e.Button = MouseButtons.Left Then cursor.RaiseBeginDrag(Me)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If mCharts.Count = 0 Then Return
            Dim c As Core.Chart = mCharts(0)
            If mDragButton = MouseButtons.Right AndAlso FindTool(Of DataPanTool)() IsNot Nothing Then
                Pan(c.Axis(StandardAxis.PrimaryX), e.X - mDragCurrent.X, c.PlotArea.Width)
                Pan(c.Axis(StandardAxis.PrimaryY), mDragCurrent.Y - e.Y, c.PlotArea.Height)
            End If
            mDragCurrent = e.Location
            Dim cursor As DataCursorTool = FindTool(Of DataCursorTool)()
            If cursor IsNot Nothing AndAlso c.PlotArea.Contains(e.Location) Then
                Dim h As Axis = c.Axis(cursor.HorizontalAxisId)
                Dim v As Axis = c.Axis(cursor.VerticalAxisId)
                Dim hValue As Double = If(TypeOf h Is YAxisBase, h.FromPixel(e.Y), h.FromPixel(e.X))
                Dim vValue As Double = If(TypeOf v Is XAxisBase, v.FromPixel(e.X), v.FromPixel(e.Y))
                MoveConstLine(h, cursor.HorizontalAxisConstLineIndex, hValue)
                MoveConstLine(v, cursor.VerticalAxisConstLineIndex, vValue)
                cursor.RaiseChange(Me, New DataCusorToolEventArgs(hValue, vValue))
            End If
            If mDragButton <> MouseButtons.None OrElse cursor IsNot Nothing Then Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Dim button As MouseButtons = mDragButton
            mDragButton = MouseButtons.None
            mDragCurrent = e.Location
            Dim cursor As DataCursorTool = FindTool(Of DataCursorTool)()
            If cursor IsNot Nothing AndAlso button = MouseButtons.Left Then cursor.RaiseEndDrag(Me)
            Dim zoom As DataZoomTool = FindTool(Of DataZoomTool)()
            If zoom IsNot Nothing AndAlso button = MouseButtons.Left AndAlso mCharts.Count > 0 Then
                Dim c As Core.Chart = mCharts(0)
                zoom.XAxisObj = c.Axis(StandardAxis.PrimaryX)
                zoom.YAxisObj = c.Axis(StandardAxis.PrimaryY)
                Dim band As Rectangle = DragRectangle()
                If band.Width > 4 AndAlso band.Height > 4 Then
                    If mDragCurrent.X >= mDragStart.X Then
                        ZoomTo(zoom, zoom.XAxisObj, zoom.XAxisObj.FromPixel(band.Left), zoom.XAxisObj.FromPixel(band.Right), zoom.MinHorzPageSize)
                        ZoomTo(zoom, zoom.YAxisObj, zoom.YAxisObj.FromPixel(band.Bottom), zoom.YAxisObj.FromPixel(band.Top), zoom.MinVertPageSize)
                    Else
                        zoom.XAxisObj.Ruler.PagingMode = RulerPagingMode.AutoAxialPage
                        zoom.YAxisObj.Ruler.PagingMode = RulerPagingMode.AutoAxialPage
                    End If
                    Invalidate()
                    zoom.RaiseEndDrag(Me)
                End If
            End If
            Invalidate()
        End Sub

        ''' <summary>Shows the values from lo to hi on the axis (at least minPageSize wide).</summary>
        Private Shared Sub ZoomTo(ByVal zoom As DataZoomTool, ByVal a As Axis, ByVal lo As Double, ByVal hi As Double, ByVal minPageSize As Double)
            Dim tlo As Double = a.Transform(lo)
            Dim thi As Double = a.Transform(hi)
            If thi - tlo < minPageSize Then
                Dim mid As Double = (tlo + thi) / 2
                tlo = mid - minPageSize / 2
                thi = mid + minPageSize / 2
            End If
            If zoom.ClampValuesToRuler Then
                tlo = Math.Max(tlo, a.CurrentMin)
                thi = Math.Min(thi, a.CurrentMax)
            End If
            If thi <= tlo Then Return
            a.Ruler.PageMin = tlo
            a.Ruler.PageMax = thi
            a.Ruler.PagingMode = RulerPagingMode.FixedPage
        End Sub

        Private Shared Sub Pan(ByVal a As Axis, ByVal deltaPixels As Integer, ByVal lengthPixels As Integer)
            If a.Ruler.PagingMode <> RulerPagingMode.FixedPage OrElse lengthPixels <= 0 Then Return
            Dim shift As Double = -deltaPixels / lengthPixels * (a.Ruler.PageMax - a.Ruler.PageMin)
            a.Ruler.PageMin += shift
            a.Ruler.PageMax += shift
        End Sub

        Private Shared Sub MoveConstLine(ByVal a As Axis, ByVal index As Integer, ByVal value As Double)
            If index < 0 OrElse index >= a.ConstLines.Count Then Return
            a.ConstLines(index).Value = value
            a.ConstLines(index).HasValue = True
        End Sub

#End Region

    End Class

End Namespace
