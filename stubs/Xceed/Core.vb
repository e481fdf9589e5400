' Stand-in for the Xceed Chart charting component (namespace Xceed.Chart.Core), written for this
' project: charts, their axes and scales, series, and the zoom, pan and data cursor tools. They hold
' what the project gives them; ChartControl.vb draws them plainly and drives the tools with the mouse.
' Only the members the project calls are here.
Option Strict On

Imports Xceed.Chart.GraphicsCore

Namespace Xceed.Chart.Core

#Region "Enums"

    ''' <summary>The axes of a chart. Left and Bottom are the primary Y and X axes.</summary>
    Public Enum StandardAxis
        PrimaryY = 0
        PrimaryX = 1
        Polar = 2
        Left = PrimaryY
        Bottom = PrimaryX
    End Enum

    Public Enum AxisScaleMode
        Numeric
        Logarithmic
    End Enum

    Public Enum ChartWallType
        Back
    End Enum

    ''' <summary>How the margins are used: Fit keeps the plot square, the others fill them.</summary>
    Public Enum MarginMode
        Stretch
        Fit
        Pixels
    End Enum

    Public Enum MajorTickModeLogarithmic
        Auto
        [Step]
    End Enum

    ''' <summary>FitAxis and AutoAxialPage show the whole axis; FixedPage a zoomed part of it.</summary>
    Public Enum RulerPagingMode
        AutoAxialPage
        FitAxis
        FixedPage
    End Enum

    Public Enum SeriesType
        Line
        Area
        Polar
    End Enum

    Public Enum DataLabelsMode
        None
        Off = None
    End Enum

    Public Enum SeriesLegendMode
        None
    End Enum

    Public Enum ConstLineStyle
        None
    End Enum

    Public Enum DataCursorMode
        AllSeries
    End Enum

    Public Enum ToolVisibility
        Visible
        Collapsed
    End Enum

    Public Enum ToolState
        Enabled
        Disabled
    End Enum

    Public Enum ChartSnapLine
        XAxisLine
        YAxisLine
    End Enum

#End Region

#Region "Chart"

    ''' <summary>
    ''' One chart: its axes, its series and where it sits in the control. Margins are in percent of
    ''' the control: left, top, width and height.
    ''' </summary>
    Public Class Chart
        Private ReadOnly mAxes As New Dictionary(Of StandardAxis, Axis)
        Public ReadOnly Property Series As New SeriesCollection
        Public Property Width As Single = 100
        Public Property Height As Single = 100
        Public Property MarginMode As MarginMode = MarginMode.Stretch
        Public Property Margins As RectangleF = New RectangleF(10, 10, 80, 80)
        ''' <summary>The plot area of the last paint, in pixels.</summary>
        Friend PlotArea As Rectangle

        Public Sub New()
            mAxes(StandardAxis.PrimaryY) = New YAxisBase(Me)
            mAxes(StandardAxis.PrimaryX) = New XAxisBase(Me)
            mAxes(StandardAxis.Polar) = New PolarAxis(Me)
        End Sub

        Public ReadOnly Property Axis(ByVal id As StandardAxis) As Axis
            Get
                Return mAxes(id)
            End Get
        End Property
    End Class

    Public Class ChartCollection
        Inherits System.Collections.ObjectModel.Collection(Of Chart)

        ''' <summary>Adds a new chart with empty axes and returns it.</summary>
        Public Overloads Function Add() As Chart
            Dim c As New Chart
            MyBase.Add(c)
            Return c
        End Function
    End Class

    Public Class LegendCollection
    End Class

    ''' <summary>The control's rendering settings.</summary>
    Public Class Settings
    End Class

#End Region

#Region "Axes"

    ''' <summary>
    ''' An axis: its scale settings, grid lines, title, const lines and stripes. The range drawn is
    ''' worked out at each paint from the data and the scale settings (CurrentMin, CurrentMax).
    ''' </summary>
    Public Class Axis
        Friend ReadOnly Owner As Chart
        Friend CurrentMin As Double = 0
        Friend CurrentMax As Double = 1
        Friend MajorAtBack As Boolean
        Friend MinorAtBack As Boolean

        Public Property ScaleMode As AxisScaleMode = AxisScaleMode.Numeric
        Public Property MinorTickLength As Single = 2
        Public Property OuterTickLength As Single = 3
        Public Property Title As String = ""
        Public ReadOnly Property MinorGridLine As New LineProperties(1, Color.LightGray)
        Public ReadOnly Property MajorGridLine As New LineProperties(1, Color.Gray)
        Public ReadOnly Property NumericScale As New NumericAxisScale
        Public ReadOnly Property LogarithmicScale As New LogarithmicAxisScale
        Public ReadOnly Property DimensionScale As New DimensionAxisScale
        Public ReadOnly Property ConstLines As New AxisConstLineCollection
        Public ReadOnly Property Stripes As New AxisStripeCollection
        Public ReadOnly Property Ruler As New AxisRuler

        Friend Sub New(ByVal owner As Chart)
            Me.Owner = owner
        End Sub

        Public Sub SetMinorShowAtWall(ByVal wall As ChartWallType, ByVal show As Boolean)
            MinorAtBack = show
        End Sub

        Public Sub SetMajorShowAtWall(ByVal wall As ChartWallType, ByVal show As Boolean)
            MajorAtBack = show
        End Sub

        ''' <summary>
        ''' The value's place along the axis range drawn last, from 0 at its start to 100 at its end
        ''' (on the logarithm of the value for a logarithmic axis).
        ''' </summary>
        Public Function ConvertScaleToModelCoordinate(ByVal relative As Boolean, ByVal value As Double) As Single
            Dim span As Double = CurrentMax - CurrentMin
            If span = 0 Then Return 0
            If relative Then Return CSng(Transform(value) / span * 100)
            Return CSng((Transform(value) - CurrentMin) / span * 100)
        End Function

        ''' <summary>The pixel of the value in the plot area of the last paint.</summary>
        Public Function ValueToPixels(ByVal value As Double) As Single
            Return CSng(ToPixel(value))
        End Function

        ''' <summary>Value on the drawn scale: the logarithm on a logarithmic axis.</summary>
        Friend Function Transform(ByVal value As Double) As Double
            If ScaleMode = AxisScaleMode.Logarithmic Then Return Math.Log10(Math.Max(value, 0.000000001))
            Return value
        End Function

        Friend Function Untransform(ByVal value As Double) As Double
            If ScaleMode = AxisScaleMode.Logarithmic Then Return Math.Pow(10, value)
            Return value
        End Function

        Friend Overridable Function ToPixel(ByVal value As Double) As Double
            Return 0
        End Function

        Friend Overridable Function FromPixel(ByVal pixel As Double) As Double
            Return 0
        End Function

        ''' <summary>The scale whose settings apply in the current ScaleMode.</summary>
        Friend ReadOnly Property ActiveScale As AxisScaleValue
            Get
                If ScaleMode = AxisScaleMode.Logarithmic Then Return LogarithmicScale
                Return NumericScale
            End Get
        End Property
    End Class

    Public Class XAxisBase
        Inherits Axis

        Friend Sub New(ByVal owner As Chart)
            MyBase.New(owner)
        End Sub

        Friend Overrides Function ToPixel(ByVal value As Double) As Double
            Dim area As Rectangle = Owner.PlotArea
            If CurrentMax = CurrentMin Then Return area.Left
            Return area.Left + (Transform(value) - CurrentMin) / (CurrentMax - CurrentMin) * area.Width
        End Function

        Friend Overrides Function FromPixel(ByVal pixel As Double) As Double
            Dim area As Rectangle = Owner.PlotArea
            If area.Width = 0 Then Return CurrentMin
            Return Untransform(CurrentMin + (pixel - area.Left) / area.Width * (CurrentMax - CurrentMin))
        End Function
    End Class

    Public Class YAxisBase
        Inherits Axis

        Friend Sub New(ByVal owner As Chart)
            MyBase.New(owner)
        End Sub

        Friend Overrides Function ToPixel(ByVal value As Double) As Double
            Dim area As Rectangle = Owner.PlotArea
            If CurrentMax = CurrentMin Then Return area.Bottom
            Return area.Bottom - (Transform(value) - CurrentMin) / (CurrentMax - CurrentMin) * area.Height
        End Function

        Friend Overrides Function FromPixel(ByVal pixel As Double) As Double
            Dim area As Rectangle = Owner.PlotArea
            If area.Height = 0 Then Return CurrentMin
            Return Untransform(CurrentMin + (area.Bottom - pixel) / area.Height * (CurrentMax - CurrentMin))
        End Function
    End Class

    ''' <summary>The radial axis of a polar chart; BeginAngle turns the zero angle, in degrees counter-clockwise.</summary>
    Public Class PolarAxis
        Inherits Axis

        Public Property BeginAngle As Single

        Friend Sub New(ByVal owner As Chart)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class AxisScale
        Public Property MinorTickCount As Integer = 0
        Public Property MaxTickCount As Integer = 10
    End Class

    ''' <summary>Automatic or fixed ends of a scale. A fixed end is used as given.</summary>
    Public Class AxisScaleValue
        Inherits AxisScale

        Public Property AutoMin As Boolean = True
        Public Property AutoMax As Boolean = True
        Public Property Min As Double
        Public Property Max As Double
    End Class

    Public Class NumericAxisScale
        Inherits AxisScaleValue
    End Class

    Public Class LogarithmicAxisScale
        Inherits AxisScaleValue

        Public Property MajorTickMode As MajorTickModeLogarithmic = MajorTickModeLogarithmic.Auto
        Public Property CustomStep As Double = 1
        Public Property AutoMinorTicks As Boolean
    End Class

    Public Class DimensionAxisScale
        Inherits AxisScale

        Public Property NumberOfDataPointsBetweenLabels As Integer = 1
        Public Property NumberOfDataPointsBetweenTicks As Integer = 1
    End Class

    ''' <summary>The paging of an axis: the whole axis, or the page a zoom or pan chose.</summary>
    Public Class AxisRuler
        Friend PageMin As Double
        Friend PageMax As Double

        Public Property PagingMode As RulerPagingMode = RulerPagingMode.AutoAxialPage
    End Class

    ''' <summary>A line across the chart at one value of its axis; the data cursor tool moves it.</summary>
    Public Class AxisConstLine
        Friend Value As Double
        Friend HasValue As Boolean

        Public ReadOnly Property FillEffect As New FillEffect(Color.Red)
        Public Property Style As ConstLineStyle = ConstLineStyle.None
    End Class

    Public Class AxisConstLineCollection
        Inherits System.Collections.ObjectModel.Collection(Of AxisConstLine)
    End Class

    ''' <summary>A band across the chart between two values of its axis.</summary>
    Public Class AxisStripe
        Friend ReadOnly FromValue As Double
        Friend ReadOnly ToValue As Double

        Public ReadOnly Property FillEffect As New FillEffect(Color.LightGray)

        Friend Sub New(ByVal fromValue As Double, ByVal toValue As Double)
            Me.FromValue = fromValue
            Me.ToValue = toValue
        End Sub
    End Class

    Public Class AxisStripeCollection
        Inherits System.Collections.ObjectModel.Collection(Of AxisStripe)

        Public Overloads Function Add(ByVal fromValue As Double, ByVal toValue As Double) As AxisStripe
            Dim stripe As New AxisStripe(fromValue, toValue)
            MyBase.Add(stripe)
            Return stripe
        End Function
    End Class

#End Region

#Region "Series"

    ''' <summary>The numbers of one series.</summary>
    Public Class DataSeries
        Friend ReadOnly Items As New List(Of Double)

        ''' <summary>Replaces the values with those enumerated, each converted to Double.</summary>
        Public Sub FillFromEnumerable(ByVal values As System.Collections.IEnumerable)
            Items.Clear()
            For Each v As Object In values
                Items.Add(Convert.ToDouble(v, Globalization.CultureInfo.InvariantCulture))
            Next
        End Sub
    End Class

    Public Class DataLabels
        Public Property Mode As DataLabelsMode = DataLabelsMode.None
    End Class

    Public Class SeriesLegend
        Public Property Mode As SeriesLegendMode = SeriesLegendMode.None
    End Class

    ''' <summary>A series: its values and, when UseXValues is set, their X values (else 0, 1, 2 ...).</summary>
    Public Class Series
        Public ReadOnly Property DataLabels As New DataLabels
        Public ReadOnly Property Legend As New SeriesLegend
        Public ReadOnly Property Values As New DataSeries
        Public ReadOnly Property XValues As New DataSeries
        Public Property UseXValues As Boolean

        Friend Function XAt(ByVal index As Integer) As Double
            If UseXValues AndAlso index < XValues.Items.Count Then Return XValues.Items(index)
            Return index
        End Function
    End Class

    Public Class LineSeries
        Inherits Series

        Public ReadOnly Property LineBorder As New LineProperties(1, Color.Blue)
    End Class

    Public Class AreaSeries
        Inherits Series

        Public ReadOnly Property AreaFillEffect As New FillEffect(Color.Blue)
    End Class

    ''' <summary>Values are radii, Angles their directions in degrees.</summary>
    Public Class PolarSeries
        Inherits Series

        Public ReadOnly Property PolarBorder As New LineProperties(1, Color.Blue)
        Public ReadOnly Property Angles As New DataSeries
    End Class

    Public Class SeriesCollection
        Inherits System.Collections.ObjectModel.Collection(Of Series)

        Public Overloads Function Add(ByVal type As SeriesType) As Series
            Dim s As Series
            Select Case type
                Case SeriesType.Area
                    s = New AreaSeries
                Case SeriesType.Polar
                    s = New PolarSeries
                Case Else
                    s = New LineSeries
            End Select
            MyBase.Add(s)
            Return s
        End Function
    End Class

#End Region

#Region "Tools"

    ''' <summary>A mouse tool of the control (zoom, pan or data cursor).</summary>
    Public Class InteractivityOperation
    End Class

    Public Class InteractivityOperationsCollection
        Inherits System.Collections.ObjectModel.Collection(Of InteractivityOperation)
    End Class

    ''' <summary>
    ''' Dragging a rectangle left to right with the left button zooms both primary axes to it;
    ''' dragging right to left shows the whole axes again. EndDrag follows either.
    ''' </summary>
    Public Class DataZoomTool
        Inherits InteractivityOperation

        Public Event EndDrag As EventHandler

        Public Property MinHorzPageSize As Double
        Public Property MinVertPageSize As Double
        Public ReadOnly Property ZoomInFillEffect As New FillEffect(Color.FromArgb(60, Color.Blue))
        Public ReadOnly Property ZoomOutFillEffect As New FillEffect(Color.FromArgb(60, Color.Red))
        ''' <summary>Keeps a zoomed page inside the range of the data.</summary>
        Public Property ClampValuesToRuler As Boolean
        Friend XAxisObj As Axis
        Friend YAxisObj As Axis

        Public ReadOnly Property XAxis As Axis
            Get
                Return XAxisObj
            End Get
        End Property

        Public ReadOnly Property YAxis As Axis
            Get
                Return YAxisObj
            End Get
        End Property

        Friend Sub RaiseEndDrag(ByVal sender As Object)
            RaiseEvent EndDrag(sender, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>Dragging with the right button moves a zoomed page.</summary>
    Public Class DataPanTool
        Inherits InteractivityOperation
    End Class

    ''' <summary>The values under the mouse, on the cursor tool's horizontal and vertical axes.</summary>
    Public Class DataCusorToolEventArgs
        Inherits EventArgs

        Public ReadOnly Property HorizontalAxisValue As Double
        Public ReadOnly Property VerticalAxisValue As Double

        Public Sub New(ByVal horizontalValue As Double, ByVal verticalValue As Double)
            HorizontalAxisValue = horizontalValue
            VerticalAxisValue = verticalValue
        End Sub
    End Class

    ''' <summary>
    ''' Follows the mouse over the plot: moves the given const lines of its axes to the values under
    ''' the mouse and raises DataCursorChange with those values; BeginDrag and EndDrag follow the left
    ''' button.
    ''' </summary>
    Public Class DataCursorTool
        Inherits InteractivityOperation

        Public Event DataCursorChange As EventHandler
        Public Event BeginDrag As EventHandler
        Public Event EndDrag As EventHandler

        Public Property HorizontalAxisId As StandardAxis = StandardAxis.PrimaryX
        Public Property VerticalAxisId As StandardAxis = StandardAxis.PrimaryY
        Public Property HorizontalAxisConstLineIndex As Integer = -1
        Public Property VerticalAxisConstLineIndex As Integer = -1
        Public Property DataCursorMode As DataCursorMode = DataCursorMode.AllSeries
        Public Property SnapLines As ChartSnapLine = ChartSnapLine.XAxisLine
        Public Property Visibility As ToolVisibility = ToolVisibility.Visible
        Public Property CanRectSnap As Boolean = True
        Public Property CanRectDrag As ToolState = ToolState.Enabled
        Public Property CanSetNewSnapLoc As ToolState = ToolState.Enabled

        Friend Sub RaiseChange(ByVal sender As Object, ByVal e As DataCusorToolEventArgs)
            RaiseEvent DataCursorChange(sender, e)
        End Sub

        Friend Sub RaiseBeginDrag(ByVal sender As Object)
            RaiseEvent BeginDrag(sender, EventArgs.Empty)
        End Sub

        Friend Sub RaiseEndDrag(ByVal sender As Object)
            RaiseEvent EndDrag(sender, EventArgs.Empty)
        End Sub
    End Class

#End Region

End Namespace
