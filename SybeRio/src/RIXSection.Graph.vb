' Builds the cross-section graph for a measurement image. LinePositionChanged turns the four rows
' of the lines grid, or a line drawn on the bitmap, into XSectionLine objects in mXSectionLine.
' GenerateGraph passes that array to a quantity-specific analysis object and plots its series as
' Cartesian line series or as polar series. UpdateChartOptions adds crosshair constant lines and
' up to two marker stripes, whose edges FindMarkerPosition finds in the first series.
' GenerateGraph does nothing until mInitialized is set, and it needs a Quantity selected in the
' quantity list.
Option Strict Off
Imports Xceed.Chart.Core
Imports Xceed.Chart.GraphicsCore
Imports SybeRio.XSection

Partial Public Class RIXSection
    Inherits System.Windows.Forms.UserControl

#Region "Private Declarations"
    ''' <summary>
    ''' Four slots, indices 0 to 3, one for each row of LinesDataGridView. A slot is Nothing while
    ''' its row is hidden. The array is handed to the bitmap control as its ROIArray and to each
    ''' analysis object's constructor.
    ''' </summary>
    Private mXSectionLine() As XSectionLine = New XSectionLine(3) {}
    Private mNbrOfMarkers As Integer = 2
    ''' <summary>
    ''' GenerateGraph draws nothing while this is False.
    ''' </summary>
    Private mInitialized As Boolean = False
    Private mLinePositionChanged As Boolean = False
    Private mYScale As YScaleOption = YScaleOption.ZeroToMax
    ''' <summary>
    ''' Sized by mNbrOfMarkers, which is set first because field initializers run in declaration
    ''' order. The bounds are 0 to 2, and only indices 1 and 2 are filled and read, for marker 1 and
    ''' marker 2.
    ''' </summary>
    Private mMarker(mNbrOfMarkers) As MarkerInfo
    Private mRightTitle As String = ""
    ''' <summary>
    ''' When True, the next GenerateGraph shows the edited titles and then clears the flag, so later
    ''' redraws fall back to the default left label.
    ''' </summary>
    Private mEditTitleClicked As Boolean = False
    Private HelpButtonVisible As Boolean = False
    ''' <summary>
    ''' Handed to the analysis object before every Analyze call.
    ''' </summary>
    Private mVirtualDetector As RegionOfInterest
    Private mInitialQuantity As Integer = -1

    ''' <summary>
    ''' Rebuilds the chart from scratch on every call. A new chart replaces the old one, fresh zoom
    ''' and pan tools join the shared data cursor tool, and a new analysis object computes the
    ''' series for mXSectionLine. Series, marker stripes, statistics and titles are then laid onto
    ''' the chart. The whole body is skipped in design mode, when no measurement or line array
    ''' exists, or before mInitialized is set.
    ''' </summary>
    Private Sub GenerateGraph()
        If Not Me.DesignMode AndAlso XSectionRiBitmapCtl.Measurement IsNot Nothing AndAlso mXSectionLine IsNot Nothing Then
            If mInitialized Then
                tsSizeToFit.Checked = True
                XSectionChartControl.Charts.Clear()
                mChart = XSectionChartControl.Charts.Add
                Dim InteractivityOperation As InteractivityOperation = Nothing
                Dim VertAxis As StandardAxis = Nothing
                ' Polar plotting needs both a polar measurement and the polar button checked; a
                ' polar measurement with the button off is plotted as Cartesian. In the Cartesian
                ' branch VertAxis keeps the default value that Nothing gives a StandardAxis, and
                ' the tick, grid and scale settings below go to that axis.
                If mMeasurement.CoordinateSystem = MeasurementBase.CoordinateSystemType.Polar AndAlso PolarChartToolStripButton.Checked Then
                    VertAxis = StandardAxis.Polar
                    mChart.Width = 100
                    mChart.Height = 100
                    mChart.MarginMode = MarginMode.Fit
                Else
                    mChart.MarginMode = MarginMode.Stretch
                End If
                mChart.Margins = New System.Drawing.RectangleF(11, 7, 84, 81)

                ' The data cursor tool is created once in the constructor and reused, while the
                ' zoom and pan tools are recreated on each call. The list is cleared first so
                ' tools do not pile up across calls.
                InteractivityOperation = mDataCursorTool
                mDataZoomTool = New DataZoomTool
                mDataZoomTool.MinHorzPageSize = 0.1
                mDataZoomTool.MinVertPageSize = 0.1

                mDataZoomTool.ZoomInFillEffect.Color = Color.Empty
                mDataZoomTool.ZoomOutFillEffect.Color = Color.Empty

                mDataPanTool = New DataPanTool

                mDataZoomTool.ClampValuesToRuler = True
                XSectionChartControl.InteractivityOperations.Clear()
                XSectionChartControl.InteractivityOperations.Add(mDataZoomTool)
                XSectionChartControl.InteractivityOperations.Add(mDataPanTool)
                XSectionChartControl.InteractivityOperations.Add(InteractivityOperation)

                ' Reads the ID of the selected Quantity, so one must be selected. An ID outside
                ' these cases leaves mAnalysisBase holding the object from the previous call.
                Select Case DirectCast(QuantityToolStripComboBox.SelectedItem, Quantity).ID
                    Case QuantityEnum.Luminance
                        mAnalysisBase = New LuminanceXSection(XSectionRiBitmapCtl.Measurement, mXSectionLine)
                    Case QuantityEnum.PercentOfCenterLuminance
                        mAnalysisBase = New PercentOfCenterLuminanceXSection(XSectionRiBitmapCtl.Measurement, mXSectionLine)
                    Case QuantityEnum.PercentOfMaxLuminance
                        mAnalysisBase = New PercentOfMaxLuminanceXSection(XSectionRiBitmapCtl.Measurement, mXSectionLine)
                    Case QuantityEnum.CIE1931xy
                        mAnalysisBase = New CIE1931XSection(XSectionRiBitmapCtl.Measurement, mXSectionLine)
                    Case QuantityEnum.CIE1976uvPrime
                        mAnalysisBase = New CIE1976XSection(XSectionRiBitmapCtl.Measurement, mXSectionLine)
                    Case QuantityEnum.DeltaUV
                        mAnalysisBase = New DeltaUVXSection(XSectionRiBitmapCtl.Measurement, mXSectionLine)
                    Case QuantityEnum.CCT
                        mAnalysisBase = New CCTXSection(XSectionRiBitmapCtl.Measurement, mXSectionLine)
                    Case QuantityEnum.Tristimulus
                        mAnalysisBase = New TristimulusXSection(XSectionRiBitmapCtl.Measurement, mXSectionLine)
                End Select

                mAnalysisBase.ShowCosineCurve = CosineCurveCheckBox.Checked

                mChart.Axis(StandardAxis.PrimaryX).ScaleMode = AxisScaleMode.Numeric
                mChart.Axis(VertAxis).MinorTickLength = 0
                mChart.Axis(VertAxis).SetMinorShowAtWall(ChartWallType.Back, True)
                mChart.Axis(VertAxis).MinorGridLine.Pattern = LinePattern.Dot
                DirectCast(mChart.Axis(VertAxis).NumericScale, AxisScale).MinorTickCount = 4

                ' Fixed takes both limits from the Y min and max inputs. Autorange lets the chart
                ' pick both. ZeroToMax pins the minimum at 0 and lets only the maximum float.
                Select Case mYScale
                    Case YScaleOption.Fixed
                        DirectCast(mChart.Axis(VertAxis).NumericScale, AxisScaleValue).AutoMax = False
                        DirectCast(mChart.Axis(VertAxis).NumericScale, AxisScaleValue).AutoMin = False
                        DirectCast(mChart.Axis(VertAxis).NumericScale, AxisScaleValue).Max = YMaxRiDouble.Value
                        DirectCast(mChart.Axis(VertAxis).NumericScale, AxisScaleValue).Min = YMinRiDouble.Value
                    Case YScaleOption.Autorange
                        DirectCast(mChart.Axis(VertAxis).NumericScale, AxisScaleValue).AutoMax = True
                        DirectCast(mChart.Axis(VertAxis).NumericScale, AxisScaleValue).AutoMin = True
                    Case YScaleOption.ZeroToMax
                        DirectCast(mChart.Axis(VertAxis).NumericScale, AxisScaleValue).AutoMax = True
                        DirectCast(mChart.Axis(VertAxis).NumericScale, AxisScaleValue).AutoMin = False
                        DirectCast(mChart.Axis(VertAxis).NumericScale, AxisScaleValue).Min = 0
                End Select

                mChart.Axis(StandardAxis.PrimaryX).Title = Measurement.DistanceUnitName(False, False)
                mXTitle = Measurement.DistanceUnitName(False, False)
                mChart.Axis(StandardAxis.PrimaryX).SetMajorShowAtWall(ChartWallType.Back, True)
                mChart.Axis(StandardAxis.PrimaryX).MajorGridLine.Pattern = LinePattern.Dot
                mChart.Axis(VertAxis).MajorGridLine.Pattern = LinePattern.Dot

                mAnalysisBase.VirtualDetector = mVirtualDetector
                ' The series, extremes, Y title and statistics lines are all read from the
                ' analysis object after this call.
                mAnalysisBase.Analyze()

                mYTitle = mAnalysisBase.YAxisTitle
                ' With Option Strict Off the division result is converted implicitly. For example,
                ' 200 points put a label every 20 points and, by integer division, a tick every
                ' 10.
                mChart.Axis(StandardAxis.PrimaryX).DimensionScale.NumberOfDataPointsBetweenLabels = mAnalysisBase.NbrOfPoints / 10
                mChart.Axis(StandardAxis.PrimaryX).DimensionScale.NumberOfDataPointsBetweenTicks = mChart.Axis(StandardAxis.PrimaryX).DimensionScale.NumberOfDataPointsBetweenLabels \ 2

                ' Runs before any series is added. The chart is new, so its constant lines and
                ' stripes start empty.
                UpdateChartOptions(mAnalysisBase)

                'Update the min/max values after the cartesian/polar translation (after .Analyze()
                If mYScale <> YScaleOption.Fixed Then
                    ' Copying the computed range into the inputs means a later switch to Fixed
                    ' starts from the last plotted range.
                    YMaxRiDouble.Value = mAnalysisBase.MaxValueY
                    YMinRiDouble.Value = mAnalysisBase.MinValueY
                End If

                If mMeasurement.CoordinateSystem = MeasurementBase.CoordinateSystemType.Polar AndAlso PolarChartToolStripButton.Checked Then
                    ' Each series becomes a polar series whose radius values are the Y values and
                    ' whose angles are ValuesX, with the polar axis BeginAngle set to 90.
                    CType(mChart.Axis(StandardAxis.Polar), PolarAxis).BeginAngle = 90
                    For Each dataseries As XSectionDataSeries In mAnalysisBase.ChartDataSeries
                        Dim polSeries As PolarSeries
                        polSeries = CType(mChart.Series.Add(SeriesType.Polar), PolarSeries)
                        polSeries.DataLabels.Mode = DataLabelsMode.None
                        polSeries.Legend.Mode = SeriesLegendMode.None
                        polSeries.PolarBorder.Color = dataseries.Color
                        polSeries.Values.FillFromEnumerable(dataseries.Values)
                        polSeries.Angles.FillFromEnumerable(dataseries.ValuesX)
                    Next
                Else
                    ' UseXValues places each point at its ValuesX position instead of at evenly
                    ' spaced indices.
                    For Each dataseries As XSectionDataSeries In mAnalysisBase.ChartDataSeries
                        Dim lineSeries As LineSeries
                        lineSeries = CType(mChart.Series.Add(SeriesType.Line), LineSeries)
                        lineSeries.DataLabels.Mode = DataLabelsMode.None
                        lineSeries.Legend.Mode = SeriesLegendMode.None
                        lineSeries.LineBorder.Color = dataseries.Color
                        lineSeries.Values.FillFromEnumerable(dataseries.Values)
                        lineSeries.XValues.FillFromEnumerable(dataseries.ValuesX)
                        lineSeries.UseXValues = True
                    Next
                End If

                LineStats1Label.Text = mAnalysisBase.LineStats1
                LineStats2Label.Text = mAnalysisBase.LineStats2
                LineStats3Label.Text = mAnalysisBase.LineStats3

                XSectionChartControl.Labels.Clear()
                ' After a title edit, the header, right label, bottom axis title and left label
                ' come from the edited fields. Otherwise only a left label with the analysis Y
                ' title is shown.
                If mEditTitleClicked Then
                    XSectionChartControl.Labels.Add(CreateHeader(mTopTitle))
                    XSectionChartControl.Labels.Add(CreateRightLabel(mRightTitle))
                    mChart.Axis(StandardAxis.PrimaryX).Title = mBottomTitle
                    XSectionChartControl.Labels.Add(CreateLeftLabel(mLeftTitle))
                    mEditTitleClicked = False
                Else
                    XSectionChartControl.Labels.Add(CreateLeftLabel(mYTitle))
                End If

                XSectionChartControl.Refresh()

                ' Computed after the refresh, from the analysis extremes converted through the
                ' chart's axes.
                mAxisSizeInChartCoordinates = ComputeAxisSize()
                tsSizeToFit.Checked = True
                EndDragTimer.Enabled = True
            End If ' Initialized
        End If
    End Sub


    ''' <summary>
    ''' Converts the analysis X and Y extremes to model coordinates through the primary axes and
    ''' returns the spans as width and height. It relies on mChart and mAnalysisBase from the
    ''' current GenerateGraph call.
    ''' </summary>
    Private Function ComputeAxisSize() As System.Drawing.PointF
        Dim MinX As Single
        Dim MaxX As Single
        Dim MinY As Single
        Dim MaxY As Single

        MinX = mChart.Axis(StandardAxis.PrimaryX).ConvertScaleToModelCoordinate(False, mAnalysisBase.MinValueX)
        MaxX = mChart.Axis(StandardAxis.PrimaryX).ConvertScaleToModelCoordinate(False, mAnalysisBase.MaxValueX)
        MinY = mChart.Axis(StandardAxis.PrimaryY).ConvertScaleToModelCoordinate(False, mAnalysisBase.MinValueY)
        MaxY = mChart.Axis(StandardAxis.PrimaryY).ConvertScaleToModelCoordinate(False, mAnalysisBase.MaxValueY)
        Return New System.Drawing.PointF(MaxX - MinX, MaxY - MinY)
    End Function
    ''' <summary>
    ''' Adds overlays to the current chart: crosshair constant lines when requested, and a
    ''' translucent stripe for each active marker, with the stripe width written to that marker's
    ''' label.
    ''' </summary>
    Private Sub UpdateChartOptions(ByVal analysisBase As XSectionAnalysisBase)
        Dim MinValue As Single
        Dim MaxVal As Single
        Dim CrosshairStyle As ConstLineStyle = ConstLineStyle.None
        ' Red goes on X and green on Y, each at index 0 of its axis. That is the index
        ' SetUpDataCursorTool gives the data cursor tool. Both styles are set to None here.
        If tsCrosshairs.Checked Then
            Dim ConstLine As AxisConstLine
            ConstLine = New AxisConstLine
            ConstLine.FillEffect.SetSolidColor(System.Drawing.Color.FromArgb(255, 0, 0))
            mChart.Axis(StandardAxis.PrimaryX).ConstLines.Add(ConstLine)
            ConstLine = New AxisConstLine
            ConstLine.FillEffect.SetSolidColor(System.Drawing.Color.FromArgb(0, 255, 0))
            mChart.Axis(StandardAxis.PrimaryY).ConstLines.Add(ConstLine)
            mChart.Axis(StandardAxis.PrimaryX).ConstLines.Item(0).Style = CrosshairStyle
            mChart.Axis(StandardAxis.PrimaryY).ConstLines.Item(0).Style = CrosshairStyle
        Else
            mChart.Axis(StandardAxis.PrimaryX).ConstLines.Clear()
            mChart.Axis(StandardAxis.PrimaryY).ConstLines.Clear()
        End If

        For X As Integer = 1 To mNbrOfMarkers
            If mMarker(X).TypeOption <> MarkerOption.Off Then
                ' FindMarkerPosition puts the left edge in its first ByRef argument and the right
                ' edge in its second, so after this call MaxVal holds the left edge and MinValue
                ' the right. The stripe therefore runs left to right, and MinValue - MaxVal is the
                ' marker width; edges at -3.2 and 4.8 give 8.0.
                FindMarkerPosition(MaxVal, MinValue, mMarker(X).Level, mMarker(X).TypeOption, analysisBase)
                Dim Stripe As AxisStripe = mChart.Axis(StandardAxis.PrimaryX).Stripes.Add(MaxVal, MinValue)
                Select Case X
                    Case 1
                        MarkerWidth1Label.Text = FriendFunctions.RiFormat(MinValue - MaxVal)
                        Stripe.FillEffect.SetSolidColor(System.Drawing.Color.Red)
                    Case 2
                        MarkerWidth2Label.Text = FriendFunctions.RiFormat(MinValue - MaxVal)
                        Stripe.FillEffect.SetSolidColor(System.Drawing.Color.Blue)
                End Select
                ' Both marker colors get the same 80 percent transparency.
                Stripe.FillEffect.SetTransparencyPercent(80)
            End If
        Next
        XSectionChartControl.Refresh()
    End Sub

    ''' <summary>
    ''' Finds where the first data series drops below Level percent of a reference, walking left and
    ''' then right from a start index. The results come back through MinValue (left) and MaxVal
    ''' (right). Each edge is the X of the first sample below the threshold, not an interpolated
    ''' crossing. If the start sample is already below the threshold, both edges land on it. The
    ''' series must hold at least one point.
    ''' </summary>
    Private Sub FindMarkerPosition(ByRef MinValue As Single, ByRef MaxVal As Single, ByVal Level As Single, ByVal MarkerType As MarkerOption, ByVal analysisBase As XSectionAnalysisBase)
        Dim YValue As Single
        Dim Index, Nbr As Integer
        Dim XSectionDS As XSectionDataSeries = analysisBase.ChartDataSeries(0)
        Dim YValues As List(Of Single) = XSectionDS.Values
        Dim Max As Single = -9999
        ' PercentOfCenter starts at the middle index; CInt of Count/2 turns 101 points into 50.5,
        ' rounded to 50. PercentOfMax starts at the first sample holding the largest value. Any
        ' other type leaves the threshold at 0 and the start at index 0.
        Select Case MarkerType
            Case RIXSection.MarkerOption.PercentOfCenter
                ' For example, Level 50 with a center value of 200 gives a threshold of 100.
                YValue = CSng(analysisBase.CenterValue * Level / 100)
                Index = CInt(YValues.Count / 2)
            Case RIXSection.MarkerOption.PercentOfMax
                YValue = CSng(analysisBase.MaxValueY * Level / 100)
                For Nbr = 0 To YValues.Count - 1
                    If XSectionDS.Values(Nbr) > Max Then
                        Max = XSectionDS.Values(Nbr)
                        Index = Nbr
                    End If
                Next
        End Select
        ' If no sample to the left is below the threshold, the loop runs out with Nbr at -1, and
        ' the left edge falls back to the first X value.
        For Nbr = Index To 0 Step -1
            If XSectionDS.Values(Nbr) < YValue Then
                MinValue = XSectionDS.ValuesX(Nbr)
                Exit For
            End If
        Next
        If Nbr = -1 Then
            MinValue = XSectionDS.ValuesX(0)
        End If
        ' The right edge defaults to the last X value. It is replaced by the first sample to the
        ' right that is below the threshold, and Exit Sub leaves as soon as that sample is found.
        MaxVal = XSectionDS.ValuesX(YValues.Count - 1)
        For Nbr = Index To YValues.Count - 1
            If XSectionDS.Values(Nbr) < YValue Then
                MaxVal = XSectionDS.ValuesX(Nbr)
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' In LineDraw mode, the drawn line replaces the line of the selected grid row and gets its
    ''' physical length, and then the lines and the graph are rebuilt.
    ''' </summary>
    Private Sub XSectionRiBitmapCtl_RegionDrawn(ByVal sender As Object, ByVal e As RegionDrawnEventArg) Handles XSectionRiBitmapCtl.RegionDrawn
        Dim EndPointInPhysical As System.Drawing.PointF
        Dim LocationInPhysical As System.Drawing.PointF
        If XSectionRiBitmapCtl.DragMode = RiBitmapDragModeType.LineDraw Then
            Dim line As ROILine
            line = CType(e.Region, ROILine)
            mXSectionLine(mSelectedLineRowIndex) = New XSectionLine(line.DistanceScale, line.Location, line.EndPoint)
            mXSectionLine(mSelectedLineRowIndex).Location = line.Location
            mXSectionLine(mSelectedLineRowIndex).EndPoint = line.EndPoint


            mXSectionLine(mSelectedLineRowIndex).PenColor = Pens.Red
            XSectionRiBitmapCtl.ROIArray = mXSectionLine
            LocationInPhysical = mMeasurement.PixelToPhysical(New Point(CInt(mXSectionLine(mSelectedLineRowIndex).Location.X), CInt(mXSectionLine(mSelectedLineRowIndex).Location.Y)))
            EndPointInPhysical = mMeasurement.PixelToPhysical(New Point(CInt(mXSectionLine(mSelectedLineRowIndex).EndPoint.X), CInt(mXSectionLine(mSelectedLineRowIndex).EndPoint.Y)))
            ' A drawn line's graph starts at 0 and runs for its physical length; endpoints at
            ' (0,0) and (3,4) physical give a LineLength of 5.
            mXSectionLine(mSelectedLineRowIndex).BegGraphPositionX = 0
            mXSectionLine(mSelectedLineRowIndex).LineLength = Math.Sqrt((EndPointInPhysical.X - LocationInPhysical.X) ^ 2 + (EndPointInPhysical.Y - LocationInPhysical.Y) ^ 2)
            ' LinePositionChanged keeps this line only while its row is visible and not of the
            ' standard type. A hidden row's slot is set to Nothing, and a standard row's slot is
            ' recomputed from the grid.
            LinePositionChanged()
            GenerateGraph()
        End If
    End Sub

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Sets the chart license key and creates the two markers before InitializeComponent. It then
    ''' fills the type column with the standard choice (index 0) and the draw-line choice (index 1),
    ''' and prepares the data cursor tool and the lines grid.
    ''' </summary>
    Public Sub New()
        Xceed.Chart.Licenser.LicenseKey = "<XCEED-CHART-LICENSE-KEY>"
        For X As Integer = 1 To mNbrOfMarkers
            mMarker(X) = New RIXSection.MarkerInfo
        Next
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        TypeColumn.Items.AddRange(My.Resources.StandardString, My.Resources.DrawLineString)
        ' GenerateGraph reads the selected item of this list, so items must be added and one
        ' selected before it runs with mInitialized set.
        QuantityToolStripComboBox.Items.Clear() 'Set the Quantity ToolStripComboBox to "empty"

        ' Created once here and added to the chart's interactivity list on every GenerateGraph
        ' call.
        mDataCursorTool = New DataCursorTool
        SetUpDataCursorTool()
        SetupLinesGrid()
    End Sub

    Private Sub SetUpDataCursorTool()
        mDataCursorTool.HorizontalAxisId = StandardAxis.PrimaryX
        mDataCursorTool.VerticalAxisId = StandardAxis.PrimaryY
        mDataCursorTool.HorizontalAxisConstLineIndex = 0
        mDataCursorTool.VerticalAxisConstLineIndex = 0

        mDataCursorTool.DataCursorMode = DataCursorMode.AllSeries
        AddHandler mDataCursorTool.DataCursorChange, AddressOf OnDataCursorChange
    End Sub

    ''' <summary>
    ''' Gives the grid four rows, one per slot of mXSectionLine. Row 0 is a visible standard line at
    ''' 0 degrees through the center, and row 1 is a hidden standard line at 90 degrees. Rows 2 and
    ''' 3 are hidden draw-line rows. Offsets and angles are stored as strings and converted with
    ''' CInt and CSng in LinePositionChanged.
    ''' </summary>
    Private Sub SetupLinesGrid()
        Dim RowIndex As Integer

        LinesDataGridView.RowCount = 4

        ' First line
        LinesDataGridView.Rows(0).Cells(ShowColumn.Index).Value = True
        LinesDataGridView.Rows(0).Cells(TypeColumn.Index).Value = TypeColumn.Items(0)
        LinesDataGridView.Rows(0).Cells(PositionVertColumn.Index).Value = "0"
        LinesDataGridView.Rows(0).Cells(PositionHorzColumn.Index).Value = "0"
        LinesDataGridView.Rows(0).Cells(PositionRotColumn.Index).Value = "0"


        ' Second line
        LinesDataGridView.Rows(1).Cells(ShowColumn.Index).Value = False
        LinesDataGridView.Rows(1).Cells(TypeColumn.Index).Value = TypeColumn.Items(0)
        LinesDataGridView.Rows(1).Cells(PositionVertColumn.Index).Value = "0"
        LinesDataGridView.Rows(1).Cells(PositionHorzColumn.Index).Value = "0"
        LinesDataGridView.Rows(1).Cells(PositionRotColumn.Index).Value = "90"

        ' Other lines
        For RowIndex = 2 To 3
            LinesDataGridView.Rows(RowIndex).Cells(ShowColumn.Index).Value = False
            LinesDataGridView.Rows(RowIndex).Cells(TypeColumn.Index).Value = TypeColumn.Items(1)
            LinesDataGridView.Rows(RowIndex).Cells(PositionVertColumn.Index).Value = "0"
            LinesDataGridView.Rows(RowIndex).Cells(PositionHorzColumn.Index).Value = "0"
            LinesDataGridView.Rows(RowIndex).Cells(PositionRotColumn.Index).Value = "0"

        Next

        ' change Min and Max value for Rotate
        PositionRotColumn.Minimum = -90
        ' Rotation may run from -90 to 360 degrees. LinePositionChanged classes -90 as vertical,
        ' because it is a multiple of 90 but not of 180.
        PositionRotColumn.Maximum = 360
        LocationHoriz.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        LocationVert.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
    End Sub

    Private Sub OnDataCursorChange(ByVal sender As Object, ByVal eventargs As EventArgs)
        ' The event arrives as plain EventArgs and is cast to the cursor tool's argument type to
        ' read the axis values under the cursor.
        Dim e As DataCusorToolEventArgs = CType(eventargs, DataCusorToolEventArgs)

        XAxisTextBox.Text = FriendFunctions.RiFormat(e.HorizontalAxisValue)
        YAxisTextBox.Text = FriendFunctions.RiFormat(e.VerticalAxisValue)
    End Sub


    ''' <summary>
    ''' Rebuilds mXSectionLine from the grid in two passes and hands it to the bitmap control. The
    ''' first pass classes each visible row's angle. It also sets OtherAngleLine when a visible row
    ''' holds a drawn line, or holds a standard line at an angle off the right angles with a nonzero
    ''' offset. The second pass builds the standard lines and picks where each graph's X starts,
    ''' which depends on that flag. Nothing happens without a measurement.
    ''' </summary>
    Private Sub LinePositionChanged()
        mLinePositionChanged = False

        Dim SectionAngle As Single
        Dim LineCoordX, LineCoordY As Integer
        Dim LineType As LineAngleEnum() = New LineAngleEnum(3) {}
        Dim IsLineVisible As Boolean
        Dim SelectedLineType As String

        Dim OtherAngleLine As Boolean = False
        If mMeasurement Is Nothing Then
            Exit Sub
        End If


        For LinesGridIndex As Integer = 0 To 3
            LineType(LinesGridIndex) = LineAngleEnum.Other
            IsLineVisible = CBool(LinesDataGridView.Rows(LinesGridIndex).Cells(ShowColumn.Index).Value)
            SelectedLineType = CType(LinesDataGridView.Rows(LinesGridIndex).Cells(TypeColumn.Index).Value, String)
            SectionAngle = CSng(LinesDataGridView.Rows(LinesGridIndex).Cells(PositionRotColumn.Index).Value)
            If IsLineVisible Then
                ' A non-standard row counts as a drawn line only once its slot holds a line. Until
                ' then it is classed by its angle, like a standard row.
                If SelectedLineType <> My.Resources.StandardString And Not (mXSectionLine(LinesGridIndex) Is Nothing) Then
                    OtherAngleLine = True
                Else
                    LineCoordX = CInt(LinesDataGridView.Rows(LinesGridIndex).Cells(PositionHorzColumn.Index).Value)
                    LineCoordY = CInt(LinesDataGridView.Rows(LinesGridIndex).Cells(PositionVertColumn.Index).Value)

                    ' Odd multiples of 90, such as 90 and 270, are classed Vertical; multiples of
                    ' 180, such as 0, 180 and 360, are classed Horizontal.
                    If SectionAngle Mod 180 <> 0 Then
                        'Only 0, 90, 180, 270 are valid
                        If SectionAngle Mod 90 <> 0 Then
                            'Linedraw line
                            If LineCoordX <> 0 Or LineCoordY <> 0 Then
                                ' A line at an angle such as 45 through the center does not set
                                ' the flag; the same angle with any offset does.
                                OtherAngleLine = True
                            End If
                            LineType(LinesGridIndex) = LineAngleEnum.Other
                        Else
                            LineType(LinesGridIndex) = LineAngleEnum.Vertical
                        End If
                    Else
                        LineType(LinesGridIndex) = LineAngleEnum.Horizontal
                    End If
                End If
            End If

        Next

        For LinesGridIndex As Integer = 0 To 3
            Dim EndPointInPhysical As System.Drawing.PointF
            Dim LocationInPhysical As System.Drawing.PointF
            LineCoordX = CInt(LinesDataGridView.Rows(LinesGridIndex).Cells(PositionHorzColumn.Index).Value)
            LineCoordY = CInt(LinesDataGridView.Rows(LinesGridIndex).Cells(PositionVertColumn.Index).Value)
            SectionAngle = CSng(LinesDataGridView.Rows(LinesGridIndex).Cells(PositionRotColumn.Index).Value)
            IsLineVisible = CBool(LinesDataGridView.Rows(LinesGridIndex).Cells(ShowColumn.Index).Value)
            SelectedLineType = CType(LinesDataGridView.Rows(LinesGridIndex).Cells(TypeColumn.Index).Value, String)

            If IsLineVisible Then
                If SelectedLineType = My.Resources.StandardString Then
                    Select Case mMeasurement.CoordinateSystem
                        Case MeasurementBase.CoordinateSystemType.Cartesian
                            ' Cartesian lines honor the offsets. The location written to the grid
                            ' is the center shifted by the offsets, with the vertical offset
                            ' subtracted from the row, so a positive offset picks a smaller row
                            ' index.
                            mXSectionLine(LinesGridIndex) = CalculateCartesianLineEndPoints(LineCoordX, LineCoordY, SectionAngle)
                            LocationInPhysical = mMeasurement.PixelToPhysical(New Point(mMeasurement.CenterCol + LineCoordX, mMeasurement.CenterRow - LineCoordY))
                            LinesDataGridView.Rows(LinesGridIndex).Cells(LocationHoriz.Index).Value = FriendFunctions.RiFormat(LocationInPhysical.X)
                            LinesDataGridView.Rows(LinesGridIndex).Cells(LocationVert.Index).Value = FriendFunctions.RiFormat(LocationInPhysical.Y)
                        Case MeasurementBase.CoordinateSystemType.Polar
                            ' Polar lines always pass through the center, so the offsets are
                            ' ignored.
                            mXSectionLine(LinesGridIndex) = CalculatePolarLineEndPoints(SectionAngle)
                    End Select


                    LocationInPhysical = mMeasurement.PixelToPhysical(New Point(CInt(mXSectionLine(LinesGridIndex).Location.X), CInt(mXSectionLine(LinesGridIndex).Location.Y)))
                    EndPointInPhysical = mMeasurement.PixelToPhysical(New Point(CInt(mXSectionLine(LinesGridIndex).EndPoint.X), CInt(mXSectionLine(LinesGridIndex).EndPoint.Y)))

                    ' With no drawn or off-center oblique line present, a horizontal line's graph
                    ' starts at its start point's physical X and a vertical line's at its physical
                    ' Y. Other angles start at minus the start point's distance from the origin; a
                    ' start at (-3,-4) gives -5. When such a line is present, every standard line
                    ' starts at 0.
                    If Not OtherAngleLine Then
                        If LineType(LinesGridIndex) = LineAngleEnum.Other Then
                            mXSectionLine(LinesGridIndex).BegGraphPositionX = -Math.Sqrt(LocationInPhysical.X ^ 2 + LocationInPhysical.Y ^ 2)

                        ElseIf LineType(LinesGridIndex) = LineAngleEnum.Horizontal Then
                            mXSectionLine(LinesGridIndex).BegGraphPositionX = LocationInPhysical.X
                        ElseIf LineType(LinesGridIndex) = LineAngleEnum.Vertical Then
                            mXSectionLine(LinesGridIndex).BegGraphPositionX = LocationInPhysical.Y
                        End If
                    Else
                        mXSectionLine(LinesGridIndex).BegGraphPositionX = 0
                    End If
                    ' The length is the physical distance between the two endpoints.
                    mXSectionLine(LinesGridIndex).LineLength = Math.Sqrt((EndPointInPhysical.X - LocationInPhysical.X) ^ 2 + (EndPointInPhysical.Y - LocationInPhysical.Y) ^ 2)
                End If
            Else
                ' Hidden rows lose their line, including any drawn line they held.
                mXSectionLine(LinesGridIndex) = Nothing
            End If
        Next
        ' Hands the updated array back to the bitmap control. Visible non-standard rows keep the
        ' line they already held.
        XSectionRiBitmapCtl.ROIArray = mXSectionLine
    End Sub

    ''' <summary>
    ''' Builds a line through the physical center at SectionAngle degrees, reaching half the
    ''' physical width on each side. For a width of 20 and an angle of 90, the ends fall near
    ''' (0,-10) and (0,10). Both endpoints are converted to pixels for the returned XSectionLine.
    ''' </summary>
    Private Function CalculatePolarLineEndPoints(ByVal SectionAngle As Single) As XSectionLine
        'Determine the line through the center at the SectionAngle
        Dim PointA As System.Drawing.PointF = New PointF
        Dim PointB As System.Drawing.PointF = New PointF
        Dim LineLength As Single

        LineLength = mMeasurement.PhysicalWidth() / 2
        PointA.X = CSng(-LineLength * Math.Cos(SectionAngle * CSng(Math.PI / 180)))
        PointA.Y = CSng(-LineLength * Math.Sin(SectionAngle * CSng(Math.PI / 180)))
        PointB.X = CSng(LineLength * Math.Cos(SectionAngle * CSng(Math.PI / 180)))
        PointB.Y = CSng(LineLength * Math.Sin(SectionAngle * CSng(Math.PI / 180)))

        Dim XLine As New XSectionLine(DistanceScaleType.Pixels, CType(Measurement.PhysicalToPixel(PointA), System.Drawing.PointF), CType(Measurement.PhysicalToPixel(PointB), System.Drawing.PointF))
        XLine.PenColor = Pens.Red
        Return XLine
    End Function
#End Region

End Class
