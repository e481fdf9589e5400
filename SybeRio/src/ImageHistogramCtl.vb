' Shows a histogram chart of a measurement's image statistics and lets the user pick which of up
' to six images to include, the bin count and how each axis is scaled. Setting Measurement labels
' and shows one check box per available image, then GenerateGraph rebuilds the whole chart. It
' hands the current control settings to an ImageHistogram and runs its analysis. It then writes
' the derived ranges and bin size back into the controls and adds one semi-transparent area series
' and one label per result. Every control change handler leads into GenerateGraph, which guards
' itself with mInitialized and mInHere so that its own writes to those controls do not redraw
' recursively.
Option Explicit On

Imports Xceed.Chart.Core
Imports Xceed.Chart.Standard
Imports Xceed.Chart.GraphicsCore

Public Class ImageHistogramCtl
    Public Enum XScaleOption
        ZeroToMax
        MinToMax
        Fixed
    End Enum

    Public Enum YScaleOption
        ZeroToMax
        MinToMax
        Fixed
    End Enum

    ''' <summary>
    ''' Bin count read from the up-down on the latest GenerateGraph run.
    ''' </summary>
    Private mNbrBins As Integer
    Private mMeasurement As MeasurementBase
    ''' <summary>
    ''' False until a measurement has been loaded; GenerateGraph does nothing while it is False.
    ''' </summary>
    Private mInitialized As Boolean = False
    Private mRectPositionChanged As Boolean = False
    Private mXScale As XScaleOption = XScaleOption.MinToMax
    Private mYScale As YScaleOption = YScaleOption.ZeroToMax
    ''' <summary>
    ''' Declared WithEvents so that when GenerateGraph replaces the tool, the EndDrag handler is
    ''' attached to the new instance.
    ''' </summary>
    Private WithEvents mDataZoomTool As DataZoomTool
    Private WithEvents mDataPanTool As DataPanTool
    ''' <summary>
    ''' Re-entry guard: set while GenerateGraph runs so that ValueChanged events raised by its own
    ''' writes to the spin boxes and the bin count return at once.
    ''' </summary>
    Private mInHere As Boolean = False
    ''' <summary>
    ''' Read only in Load, so HelpButtonDisplay must be set before the control loads to affect the
    ''' toolbar.
    ''' </summary>
    Private HelpButtonVisible As Boolean = False

    Public Property Measurement() As MeasurementBase
        Get
            Return mMeasurement
        End Get
        Set(value As MeasurementBase)
            ' A Nothing value is ignored, and the previous measurement and chart stay.
            If (Not value Is Nothing) Then
                mMeasurement = value
                ' While mInitialized is False the image boxes' CheckChanged and the bin count's
                ' ValueChanged do not redraw; the single GenerateGraph call below then builds the
                ' chart once.
                mInitialized = False
                Me.SetupFilterRiCheckBox()
                ' Resets the bin count to 100 for each new measurement.
                NbrBinsNumericUpDown.Value = 100
                mInitialized = True
                GenerateGraph()
            End If
        End Set
    End Property

    Private Sub SetupFilterRiCheckBox()
        Dim CheckBox As ToolStripRiCheckBox
        Dim Item As ToolStripSeparator
        Dim i As Short
        Dim FilterPosition As String()
        ' Index 0 is never read; the loop uses indices 1 to 6, so FilterPosition(i) yields the
        ' image resource text followed by i as a fallback label.
        FilterPosition = {My.Resources.NothingString, My.Resources.ImageString + "1", My.Resources.ImageString + "2", My.Resources.ImageString + "3", My.Resources.ImageString + "4", My.Resources.ImageString + "5", My.Resources.ImageString + "6"}

        ' Pairs each image slot with its check box and the separator after it, so both are shown
        ' or hidden together.
        For i = 1 To 6
            Select Case i
                Case 1
                    CheckBox = image1RiCheckBox
                    Item = ToolStripSeparator2
                Case 2
                    CheckBox = image2RiCheckBox
                    Item = ToolStripSeparator3
                Case 3
                    CheckBox = image3RiCheckBox
                    Item = ToolStripSeparator4
                Case 4
                    CheckBox = image4RiCheckBox
                    Item = ToolStripSeparator5
                Case 5
                    CheckBox = image5RiCheckBox
                    Item = ToolStripSeparator6
                Case 6
                    CheckBox = image6RiCheckBox
                    Item = ToolStripSeparator7
                Case Else
                    CheckBox = image1RiCheckBox
                    Item = ToolStripSeparator7
            End Select
            ' ImageStats is indexed 1 to 6; a missing slot hides and unchecks its check box so
            ' GenerateGraph never includes an image without statistics.
            If (Not (mMeasurement.ImageStats(i) Is Nothing)) Then
                If (mMeasurement.ImageStats(i).FilterPositionDescr <> "") Then
                    CheckBox.Text = mMeasurement.ImageStats(i).FilterPositionDescr
                Else
                    CheckBox.Text = FilterPosition(i)
                End If
                CheckBox.Visible = True
                Item.Visible = True
            Else
                CheckBox.Checked = False
                CheckBox.Visible = False
                Item.Visible = False
            End If
        Next
        ' Checks the first available image so the chart has at least one series; check boxes of
        ' other available images keep whatever state they had.
        If (Not (mMeasurement.ImageStats(1) Is Nothing)) Then
            image1RiCheckBox.Checked = True
        ElseIf (Not (mMeasurement.ImageStats(2) Is Nothing)) Then
            image2RiCheckBox.Checked = True
        ElseIf (Not (mMeasurement.ImageStats(3) Is Nothing)) Then
            image3RiCheckBox.Checked = True
        ElseIf (Not (mMeasurement.ImageStats(4) Is Nothing)) Then
            image4RiCheckBox.Checked = True
        ElseIf (Not (mMeasurement.ImageStats(5) Is Nothing)) Then
            image5RiCheckBox.Checked = True
        ElseIf (Not (mMeasurement.ImageStats(6) Is Nothing)) Then
            image6RiCheckBox.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Builds a borderless bold label with no backplane; verticalMargin sets its vertical position,
    ''' which GenerateGraph steps by 4 per label so the labels stack.
    ''' </summary>
    Private Function CreateChartLabel(ByVal text As String, ByVal color As Color, ByVal verticalMargin As Single) As Xceed.Chart.Standard.ChartLabel
        Dim chartLabel As New Xceed.Chart.Standard.ChartLabel()
        chartLabel.Text = text
        chartLabel.TextProps.Border = New LineProperties(0, Color.Transparent)
        chartLabel.TextProps.Backplane.Visible = False
        chartLabel.HorizontalMargin = 10.3F
        chartLabel.VerticalMargin = verticalMargin
        chartLabel.TextProps.HorzAlign = HorzAlign.Center
        chartLabel.TextProps.VertAlign = VertAlign.Center
        chartLabel.TextProps.Font = New Font("Arial", 10, FontStyle.Bold)
        chartLabel.TextProps.FillEffect.SetSolidColor(color)
        Return chartLabel
    End Function

    Private Sub GenerateGraph()
        Dim imageCounts As ImageHistogramAnalysisBase
        Dim ySpan As Double
        Dim nbrBins As Integer
        Dim sync As Object
        ' Returns without drawing in the designer, before a measurement is set, during the
        ' Measurement setter, or on a nested call.
        If (Not Me.DesignMode) AndAlso (Not (mMeasurement Is Nothing)) AndAlso (mInitialized) AndAlso (Not mInHere) Then
            mInHere = True
            ' The chart and its zoom and pan tools are rebuilt from scratch on each call, so any
            ' earlier zoom state is discarded.
            HistogramChartControl.Charts.Clear()
            Dim Chart As Chart = HistogramChartControl.Charts.Add
            Chart.MarginMode = MarginMode.Pixels
            Chart.Margins = New RectangleF(10, 10, 80, 80)
            mDataZoomTool = New DataZoomTool()
            mDataZoomTool.MinHorzPageSize = 0.1F
            mDataZoomTool.MinVertPageSize = 0.1F
            mDataZoomTool.ZoomInFillEffect.Color = Color.Empty
            mDataZoomTool.ZoomOutFillEffect.Color = Color.Empty
            mDataPanTool = New DataPanTool()
            HistogramChartControl.InteractivityOperations.Clear()
            HistogramChartControl.InteractivityOperations.Add(mDataZoomTool)
            HistogramChartControl.InteractivityOperations.Add(mDataPanTool)
            ' -1 is passed to ImageHistogram when the Y limit is not fixed; likewise xmax is -1 in
            ' both automatic X modes, and xmin is 0 for zero-to-max or -1 for min-to-max.
            If (YAxisFixedRadioButton.Checked()) Then
                ySpan = YMaxRiDouble.Value()
            Else
                ySpan = -1
            End If
            Dim xmax, xmin As Double
            If XAxisFixedRadioButton.Checked() Then
                xmax = XMaxRiDouble.Value()
                xmin = XMinRiDouble.Value()
            ElseIf (XAxisAuto0MaxRadioButton.Checked = True) Then
                xmax = -1
                xmin = 0
            Else
                xmax = -1
                xmin = -1
            End If
            imageCounts = Nothing

            mNbrBins = Convert.ToInt32(NbrBinsNumericUpDown.Value)
            imageCounts = New ImageHistogram(Me.Measurement, mNbrBins, image1RiCheckBox.Checked, image2RiCheckBox.Checked, _
                                             image3RiCheckBox.Checked, image4RiCheckBox.Checked, image5RiCheckBox.Checked, _
                                             image6RiCheckBox.Checked, ySpan, xmax, xmin)
            sync = New Object
            imageCounts.Analyze()
            ' Width of the data range in whole values, e.g. MinValue 0 and MaxValue 255 give 256.
            nbrBins = imageCounts.MaxValue() - imageCounts.MinValue() + 1
            ' The bin count is clamped to that width; the write raises ValueChanged but mInHere
            ' blocks the redraw. Continuing the example, a bin count of 300 drops to 256, and a
            ' count of 100 gives a bin size of CInt(256 / 100) = 3.
            If (NbrBinsNumericUpDown.Value > nbrBins) And (nbrBins > 1) Then
                NbrBinsNumericUpDown.Value = nbrBins
            End If
            If (nbrBins > 1) Then
                BinSizeRiDouble.Value = CInt(nbrBins / NbrBinsNumericUpDown.Value)
            Else
                ' A single-value range gives bin size 0 and leaves the bin count unchanged.
                BinSizeRiDouble.Value = 0
            End If
            Chart.Axis(StandardAxis.PrimaryY).MinorTickLength = 0
            Chart.Axis(StandardAxis.PrimaryY).SetMinorShowAtWall(ChartWallType.Back, True)
            Chart.Axis(StandardAxis.PrimaryY).MinorGridLine.Pattern = Xceed.Chart.GraphicsCore.LinePattern.WidePunctuated
            ' Log mode: one major tick per decade with nine minor ticks between.
            If (YAxisLogRadioButton.Checked) Then
                Chart.Axis(StandardAxis.PrimaryY).ScaleMode = AxisScaleMode.Logarithmic
                Chart.Axis(StandardAxis.PrimaryX).ScaleMode = AxisScaleMode.Numeric
                Chart.Axis(StandardAxis.PrimaryY).LogarithmicScale.MajorTickMode = MajorTickModeLogarithmic.Step
                Chart.Axis(StandardAxis.PrimaryY).LogarithmicScale.CustomStep = 1
                Chart.Axis(StandardAxis.PrimaryY).LogarithmicScale.AutoMinorTicks = True
                Chart.Axis(StandardAxis.PrimaryY).LogarithmicScale.MinorTickCount = 9
                If (YAxisFixedRadioButton.Checked) Then
                    Chart.Axis(StandardAxis.PrimaryY).LogarithmicScale.AutoMax = False
                    Chart.Axis(StandardAxis.PrimaryY).LogarithmicScale.AutoMin = False
                    Chart.Axis(StandardAxis.PrimaryY).LogarithmicScale.Max = YMaxRiDouble.Value()
                Else
                    ' In automatic mode the spin box shows the analysis's Y maximum; the lower
                    ' bound is 0.01 because a logarithmic axis cannot reach zero.
                    YMaxRiDouble.Value = imageCounts.YMaxValue
                    Chart.Axis(StandardAxis.PrimaryY).LogarithmicScale.AutoMax = True
                    Chart.Axis(StandardAxis.PrimaryY).LogarithmicScale.AutoMin = False
                    Chart.Axis(StandardAxis.PrimaryY).LogarithmicScale.Min = 0.01
                End If
            Else
                Chart.Axis(StandardAxis.PrimaryX).ScaleMode = AxisScaleMode.Numeric
                Chart.Axis(StandardAxis.PrimaryY).NumericScale.MinorTickCount = 4
                If (YAxisFixedRadioButton.Checked) Then
                    Chart.Axis(StandardAxis.PrimaryY).NumericScale.AutoMax = False
                    Chart.Axis(StandardAxis.PrimaryY).NumericScale.AutoMin = False
                    Chart.Axis(StandardAxis.PrimaryY).NumericScale.Max = YMaxRiDouble.Value()
                Else
                    ' Linear automatic mode starts at zero and lets the chart pick the top; the
                    ' spin box then displays the analysis's Y maximum.
                    Chart.Axis(StandardAxis.PrimaryY).NumericScale.AutoMax = True
                    Chart.Axis(StandardAxis.PrimaryY).NumericScale.AutoMin = False
                    Chart.Axis(StandardAxis.PrimaryY).NumericScale.Min = 0
                    YMaxRiDouble.Value = imageCounts.YMaxValue
                End If
            End If

            Chart.Axis(StandardAxis.PrimaryY).OuterTickLength = 0.01
            Chart.Axis(StandardAxis.PrimaryX).OuterTickLength = 0.01
            Chart.Axis(StandardAxis.PrimaryY).Title = My.Resources.PixelNumberString
            Chart.Axis(StandardAxis.PrimaryX).SetMajorShowAtWall(ChartWallType.Back, True)

            Chart.Axis(StandardAxis.PrimaryY).MajorGridLine.Pattern = Xceed.Chart.GraphicsCore.LinePattern.WidePunctuated
            Chart.Axis(StandardAxis.PrimaryX).MajorGridLine.Pattern = Xceed.Chart.GraphicsCore.LinePattern.WidePunctuated
            ' Only fixed mode sets the X scale; in both automatic modes the axis keeps the new
            ' chart's own scaling, and the spin boxes only display the range, from 0 or MinValue
            ' up to MaxValue.
            If (XAxisFixedRadioButton.Checked) Then
                Chart.Axis(StandardAxis.PrimaryX).NumericScale.AutoMax = False
                Chart.Axis(StandardAxis.PrimaryX).NumericScale.AutoMin = False
                Chart.Axis(StandardAxis.PrimaryX).NumericScale.Min = XMinRiDouble.Value()
                Chart.Axis(StandardAxis.PrimaryX).NumericScale.Max = XMaxRiDouble.Value()
            ElseIf (XAxisAuto0MaxRadioButton.Checked) Then
                XMinRiDouble.Value = 0
                XMaxRiDouble.Value = imageCounts.MaxValue()
            Else
                XMinRiDouble.Value = imageCounts.MinValue
                XMaxRiDouble.Value = imageCounts.MaxValue
            End If
            Chart.Axis(StandardAxis.PrimaryX).Title = imageCounts.XAxisTitle()
            ' One area series per returned data series, plotted at its own X values with 50
            ' percent transparency so overlapping images stay visible.
            For Each histogramDataSeries As HistogramDataSeries In imageCounts.ChartDataSeries()
                Dim areaSeries As AreaSeries = CType(Chart.Series.Add(SeriesType.Area), AreaSeries)
                areaSeries.DataLabels.Mode = DataLabelsMode.Off
                areaSeries.Legend.Mode = SeriesLegendMode.None
                areaSeries.AreaFillEffect.Color = histogramDataSeries.Color
                areaSeries.Values.FillFromEnumerable(histogramDataSeries.Values)
                areaSeries.XValues.FillFromEnumerable(histogramDataSeries.ValuesX)
                areaSeries.UseXValues = True
                areaSeries.AreaFillEffect.SetTransparencyPercent(50)
            Next


            HistogramChartControl.Labels.Clear()
            Dim y As Integer = 10
            ' Labels start at vertical margin 10 and move 4 further down for each one.
            For Each histogramLabel As HistogramLabel In imageCounts.ChartLabels()
                HistogramChartControl.Labels.Add(CreateChartLabel(histogramLabel.Text, histogramLabel.Color, y))
                y += 4
            Next


            HistogramChartControl.Refresh()
            ' Marks size-to-fit as active, since the chart was just rebuilt without any zoom.
            SizeToFitToolStripButton.Checked = True
            mInHere = False
        End If
    End Sub

    Public Sub New()
        ' The license key is assigned before InitializeComponent creates the chart control.
        Xceed.Chart.Licenser.LicenseKey = "YOUR-XCEED-CHART-LICENSE-KEY"
        ' The tools exist before the first GenerateGraph, so the WithEvents fields are not Nothing
        ' once the control is constructed.
        mDataZoomTool = New DataZoomTool()
        mDataPanTool = New DataPanTool()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Enables the Y maximum box only in fixed mode, then redraws.
    ''' </summary>
    Private Sub chkSetYAxis_CheckedChanged(sender As Object, e As EventArgs) Handles YAxisFixedRadioButton.CheckedChanged, YAxisLogRadioButton.CheckedChanged, YAxis0MaxRadioButton.CheckedChanged
        If (YAxisFixedRadioButton.Checked = True) Then
            YMaxRiDouble.Enabled = True
        Else
            YMaxRiDouble.Enabled = False
        End If
        GenerateGraph()
    End Sub

    ''' <summary>
    ''' Shared handler for every numeric input; during a redraw these events are absorbed by the
    ''' mInHere guard.
    ''' </summary>
    Private Sub Changed(sender As Object, e As EventArgs) Handles YMaxRiDouble.ValueChanged, NbrBinsNumericUpDown.ValueChanged, BinSizeRiDouble.ValueChanged, XMinRiDouble.ValueChanged, XMaxRiDouble.ValueChanged
        GenerateGraph()
    End Sub

    Private Sub ToolStripRiCheckBox_CheckChanged(sender As Object, e As EventArgs) Handles image1RiCheckBox.CheckChanged, image2RiCheckBox.CheckChanged, image3RiCheckBox.CheckChanged, image4RiCheckBox.CheckChanged, image5RiCheckBox.CheckChanged, image6RiCheckBox.CheckChanged
        ' Resets the size-to-fit state before redrawing with the new image selection.
        SizeToFitToolStripButton.Checked = True
        GenerateGraph()
    End Sub

    ''' <summary>
    ''' Undoes any zoom or pan by returning both axes to automatic paging; expects GenerateGraph to
    ''' have added a chart already.
    ''' </summary>
    Private Sub tsSizeToFit_Click(sender As Object, e As EventArgs) Handles SizeToFitToolStripButton.Click
        Dim chart As Chart = HistogramChartControl.Charts(0)
        chart.Axis(StandardAxis.PrimaryX).Ruler.PagingMode = RulerPagingMode.AutoAxialPage
        chart.Axis(StandardAxis.PrimaryY).Ruler.PagingMode = RulerPagingMode.AutoAxialPage
        HistogramChartControl.Refresh()
    End Sub

    ''' <summary>
    ''' After a zoom drag, the button shows whether the X axis is still at automatic paging, that
    ''' is, not zoomed.
    ''' </summary>
    Private Sub dataZoomTool_EndDrag(ByVal sender As Object, ByVal e As EventArgs) Handles mDataZoomTool.EndDrag
        Dim chart As Chart = HistogramChartControl.Charts(0)

        If (chart.Axis(StandardAxis.PrimaryX).Ruler.PagingMode = RulerPagingMode.AutoAxialPage) Then
            SizeToFitToolStripButton.Checked = True
        Else
            SizeToFitToolStripButton.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Applies the initial enabled state of the range boxes, matching the CheckedChanged handlers,
    ''' and shows or hides the help button and its separator.
    ''' </summary>
    Private Sub ImageHistogramCtl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If (YAxisFixedRadioButton.Checked) Then
            YMaxRiDouble.Enabled = True
        Else
            YMaxRiDouble.Enabled = False
        End If
        If (XAxisFixedRadioButton.Checked) Then
            XMaxRiDouble.Enabled = True
            XMinRiDouble.Enabled = True
        Else
            XMaxRiDouble.Enabled = False
            XMinRiDouble.Enabled = False
        End If
        HelpToolStripButton.Visible = HelpButtonVisible
        ToolStripSeparator8.Visible = HelpButtonVisible
    End Sub

    Private Sub HelpToolStripButton_Click(sender As Object, e As EventArgs) Handles HelpToolStripButton.Click
        ' Opens the same help topic as the HelpRequested handler below.
        Help.ShowHelp(Me, CommonFunctions.HelpPath, HelpNavigator.Topic, CommonFunctions.HelpTopicPrefix & "Image Histogram.htm")
    End Sub

    ''' <summary>
    ''' Only stores the flag; it takes effect at Load.
    ''' </summary>
    Public Property HelpButtonDisplay() As Boolean
        Get
            Return HelpButtonVisible
        End Get
        Set(value As Boolean)
            HelpButtonVisible = value
        End Set
    End Property

    ''' <summary>
    ''' Enables both X range boxes only in fixed mode, then redraws.
    ''' </summary>
    Private Sub XAxisAutoMinMaxRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles XAxisAutoMinMaxRadioButton.CheckedChanged, XAxisFixedRadioButton.CheckedChanged, XAxisAuto0MaxRadioButton.CheckedChanged
        If (XAxisAuto0MaxRadioButton.Checked = True) Or (XAxisAutoMinMaxRadioButton.Checked = True) Then
            XMaxRiDouble.Enabled = False
            XMinRiDouble.Enabled = False
        ElseIf (XAxisFixedRadioButton.Checked = True) Then
            XMaxRiDouble.Enabled = True
            XMinRiDouble.Enabled = True
        End If
        GenerateGraph()
    End Sub

    ''' <summary>
    ''' Handles F1 help requests by opening the image histogram help topic.
    ''' </summary>
    Private Sub ImageHistogramCtl_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, CommonFunctions.HelpPath(), HelpNavigator.Topic, CommonFunctions.HelpTopicPrefix() & "Image Histogram.htm")
    End Sub
End Class
