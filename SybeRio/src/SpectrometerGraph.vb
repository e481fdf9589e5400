Imports SybeRio.SpectrometerMeasurement
Imports SybeRio.DataExport
Imports SybeRio.CalculationEngine
Imports Xceed.Chart.Core

''' <summary>
''' Shows one SpectrometerMeasurement. Assign Measurement, then call GenerateGraph; assigning alone
''' does not refresh the fields. Printing and copying are only raised as events for the host to
''' carry out.
''' </summary>
Public Class SpectrometerGraph
    Inherits UserControl
#Region " Private members "
    Private _LineColor As List(Of Color)
    Private _ColorGamutList As List(Of CIEColorGamut)

    Private mSpecMeasurement As SpectrometerMeasurement
    Private mSpecMeasurementList As List(Of SpectrometerMeasurement)
    Private mYLabel As String
    Private mShowIntensityAsDefault As Boolean
    Private mShowLuminaceValue As Boolean
    Private chart As Xceed.Chart.Core.Chart
    Private mDataMatrix As ColorMatrix
    Private mDisplayNegative As Boolean
    Private mIntensityMeasurement As Boolean
    Private mNewMeasList As Boolean 'Flag for New Measurement List(when import Spectra or il100 file)
    Private mAutoScale As Boolean


    Private WithEvents mDataZoomTool As DataZoomTool
    Private WithEvents mDataPanTool As DataPanTool

#End Region
    Private m_DataCursorTool As DataCursorTool
    ''' <summary>
    ''' Raised with this control as sender; the handler does the printing.
    ''' </summary>
    Public Event PrintForm(ByVal Sender As Object)
    Public Event CopyControlToClipBoard(ByVal Sender As Object)

    Private mShowTotalWatts As Boolean
    Private mExposureTimeIsMeaningful As Boolean

    Private mloading As Boolean


    Private mColorSpace As ColorSpace
    Private mChartBitmap As Bitmap

    Private mInitialized As Boolean

    Private mChartArea() As ImageScale

    Private mDBSettings As DBSettings

    Public Property LineColor() As List(Of Color)
        Get
            Return _LineColor
        End Get
        Set(ByVal value As List(Of Color))
            _LineColor = value
        End Set
    End Property

    Public Property ColorGamutList() As List(Of CIEColorGamut)
        Get
            Return _ColorGamutList
        End Get
        Set(ByVal value As List(Of CIEColorGamut))
            _ColorGamutList = value
        End Set
    End Property

#Region " Public Properties "
    Public Property ShowTotalWatts() As Boolean
        Get
            Return mShowTotalWatts
        End Get
        Set(ByVal value As Boolean)
            mShowTotalWatts = value
            LabelTotalWatts.Visible = value
            RiDoubleTotalWatts.Visible = value
        End Set
    End Property

    Public Property ExposureTimeIsMeaningful() As Boolean
        Get
            Return mExposureTimeIsMeaningful
        End Get
        Set(ByVal value As Boolean)
            mExposureTimeIsMeaningful = value
        End Set
    End Property

    ' Display options set by hosting forms (e.g. RayGenerator's SpectrometerForm); kept as given.
    Public Property ColorWheelDiameter As Integer
    Public Property ShowBorder As Boolean
    Public Property ShowGrid As Boolean
    Public Property ShowGridAsFourQuadrants As Boolean
    Public Property ShowMinutesAndSeconds As Boolean
    Public Property ShowSpectralLines As Boolean
    Public Property ShowSpectrum As Boolean
    Public Property ShowWavelengthLabels As Boolean
#End Region

#Region " Constructors "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    'Purpose is to eliminate (or reduce) need for constant resetting of isnensity-luminace state variables.
    Public Sub New(ByVal IntensityAsDefault As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        mShowIntensityAsDefault = IntensityAsDefault


    End Sub


#End Region

    Private Sub DisplayColorData()


        ' Only Irradiance is checked here, so Measurement itself must already be set.
        ' SpectraColorCalculate checks both before calling.
        If Measurement.Irradiance Is Nothing Then
            Exit Sub
        End If

        If mloading Then
            Exit Sub
        End If

        ' The guard only covers the first pass; it is cleared before the fields are written again
        ' below.
        mloading = True


        If Not ExposureTimeIsMeaningful Then

            ExposureTime.Text = ""

        Else
            ' The "s" is output as a literal suffix, e.g. 0.0025 gives "2.5e-03s".
            ExposureTime.Text = Format(Measurement.ExposureTime, "0.0e+00" & "s")
        End If

        tbCx.Text = System.String.Format("{0:F4}", Measurement.CIEColor.Cx)
        tbCy.Text = System.String.Format("{0:F4}", Measurement.CIEColor.Cy)

        tbU.Text = System.String.Format("{0:F4}", Measurement.CIEColor.u)

        tbV.Text = System.String.Format("{0:F4}", Measurement.CIEColor.v)

        ' Three-digit scientific form, e.g. 1234 gives "1.234e+03".
        tbX1X2.Text = Format(Measurement.RatioX1X2(), "0.000e+00")

        Saturation.Text = ""

        tbCRI.Text = System.String.Format("{0:F4}", Measurement.CRI)
        If Measurement IsNot Nothing AndAlso Measurement.CCTemp <> 0 Then
            ' Two decimals, e.g. 6504.123 gives "6504.12". The field keeps its old text when
            ' no CCT can be found (CCTemp 0).
            CCTTextBox.Text = System.String.Format("{0:0.00}", Measurement.CCTemp)
        End If
        ' The total of the spectrum's values, in the spectrum's own (radiometric) unit.
        LabelTotalWatts.Text = "Total Power (W)"
        Dim total = Measurement.TotalWatts()
        RiDoubleTotalWatts.Value = total

        ' Double.Equals treats NaN as equal to NaN, so this catches NaN where = would not.
        ' Comparing a Double with Nothing tests for 0, so NaN, infinite or zero luminance shows
        ' "No Conversion". The luminance is given in the measurement's photometric unit.
        If (Double.NaN.Equals(Measurement.CIEColor.Lv) Or Double.IsInfinity(Measurement.CIEColor.Lv) Or Measurement.CIEColor.Lv = Nothing) = False Then
            tbLuminance.Text = Format(Measurement.CIEColor.Lv * UOM.GetPhotometricConversionFactor(SpectralResponseType.Photometric, Measurement.UOMQuantity, Measurement.UOM), "0.000e+00")
        Else
            tbLuminance.Text = "No Conversion"
        End If

        mloading = False


        tbCx.SelectionStart = 1


        tbCx.Text = System.String.Format("{0:F4}", Measurement.CIEColor.Cx)
        tbCy.Text = System.String.Format("{0:F4}", Measurement.CIEColor.Cy)
        tbU.Text = System.String.Format("{0:F4}", Measurement.CIEColor.u)
        tbV.Text = System.String.Format("{0:F4}", Measurement.CIEColor.v)
        tbX1X2.Text = Format(Measurement.RatioX1X2(), "0.000e+00")
        tbCRI.Text = System.String.Format("{0:F4}", Measurement.CRI)
        If Measurement IsNot Nothing AndAlso Measurement.CCTemp <> 0 Then
            CCTTextBox.Text = System.String.Format("{0:0.00}", Measurement.CCTemp)
        End If

        ' Unlike the first pass, a zero luminance passes this test. This second pass sets the text
        ' that remains afterwards.
        If (Double.NaN.Equals(Measurement.CIEColor.Lv) Or Double.IsInfinity(Measurement.CIEColor.Lv)) = False Then
            tbLuminance.Text = Format(Measurement.CIEColor.Lv * UOM.GetPhotometricConversionFactor(SpectralResponseType.Photometric, Measurement.UOMQuantity, Measurement.UOM), "0.000e+00")


        Else
            tbLuminance.Text = "No Conversion"

        End If


        mloading = False
    End Sub


    ''' <summary>
    ''' Puts the chromaticity of the measurement, after those of the listed measurements, on the
    ''' colour chart; the measurement's own point is the last, drawn larger.
    ''' </summary>
    Private Sub PlotSpectraPoint()
        Dim Points As New List(Of GoniCIEColor)
        If mSpecMeasurementList IsNot Nothing Then
            For Each m As SpectrometerMeasurement In mSpecMeasurementList
                If m IsNot Measurement AndAlso m.Irradiance IsNot Nothing AndAlso m.Irradiance.Length > 0 Then Points.Add(New GoniCIEColor(m.CIEColor))
            Next
        End If
        Points.Add(New GoniCIEColor(Measurement.CIEColor))
        ColorChart.ReplaceColorPointList(Points)
    End Sub

    ''' <summary>
    ''' The caption of the luminance field.
    ''' </summary>
    Public WriteOnly Property LvLabel() As String
        Set(ByVal Value As String)
            Label8.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' The title of the spectrum's value axis.
    ''' </summary>
    Public WriteOnly Property YLabel() As String
        Set(ByVal Value As String)
            mYLabel = Value
            If chart IsNot Nothing Then chart.Axis(StandardAxis.PrimaryY).Title = Value
        End Set
    End Property

    Public Property ShowIntensityAsDefault() As Boolean
        Get
            Return mShowIntensityAsDefault
        End Get
        Set(ByVal Value As Boolean)
            mShowIntensityAsDefault = Value
        End Set
    End Property

    Public Property ShowLuminaceValue() As Boolean
        Get
            Return mShowLuminaceValue
        End Get
        Set(ByVal Value As Boolean)
            mShowLuminaceValue = Value
        End Set
    End Property

    Public WriteOnly Property ShowQuantityComboBox As Boolean
        Set(ByVal Show As Boolean)
            ' The list is loaded on every set, including False, before the visibility changes.
            Call LoadQuantityComboBox()
            QuantityToolStripComboBox.Visible = Show
        End Set
    End Property

    Public WriteOnly Property ShowBottomPanel As Boolean
        Set(ByVal Show As Boolean)
            Me.Panel1.Visible = Show
        End Set
    End Property

    Public Property Measurement() As SpectrometerMeasurement
        Get
            Return mSpecMeasurement
        End Get
        Set(ByVal value As SpectrometerMeasurement)
            mSpecMeasurement = value

            ' Nothing (as a designer sets it) or an empty Irradiance array marks it as not an
            ' intensity measurement.
            mIntensityMeasurement = value IsNot Nothing AndAlso value.Irradiance IsNot Nothing AndAlso value.Irradiance.Length > 0
        End Set
    End Property

    Public Property MeasurementList() As List(Of SpectrometerMeasurement)
        Get
            Return mSpecMeasurementList
        End Get

        Set(ByVal value As List(Of SpectrometerMeasurement))
            mSpecMeasurementList = value


        End Set
    End Property

    Public Property DisplayNegative() As Boolean
        Get
            ' The box, which the user may also check, holds what the graph shows.
            Return DisplayNegativeCheckBox.Checked
        End Get

        Set(ByVal Value As Boolean)
            ' Checked is set only when it differs. Changing it raises CheckedChanged, which
            ' regenerates the graph.
            If Value <> DisplayNegativeCheckBox.Checked Then
                DisplayNegativeCheckBox.Checked = Value
            End If
            mDisplayNegative = Value
            SetMinMaxValues()
        End Set

    End Property

    Private Sub SpectraColorCalculate()
        If Measurement Is Nothing OrElse Measurement.Irradiance Is Nothing Then
            Exit Sub
        End If
        DisplayColorData()

        ' In the other branch, MeasurementList must already be assigned. Each call appends, so
        ' graphing the same measurement twice lists it twice.
        If mIntensityMeasurement Then 'Intended to check if measurement was made from intensity measurement or luminance measurement

            PlotSpectraPoint()

            AnnotateChart()

        Else
            mSpecMeasurementList.Add(Measurement)
        End If
    End Sub

    'Easily called method, to plot measurement(s) and their corresponding
    'target points.
    Public Sub GenerateGraph()
        ' Does nothing when Measurement or its Intensity is Nothing.
        SpectraColorCalculate()

    End Sub

    Private Sub tsCIESizeToFit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIESizeToFit.Click
        ColorChart.ScaleMode = CIEImage.ImageScaleMode.Fit
        ResizePanels()
    End Sub

    Private Sub tsCIEZoomIn_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIEZoomIn.Click
        ColorChart.ScaleMode = CIEImage.ImageScaleMode.Fixed
        ' Each zoom step is a factor of 1.5, so in then out returns to the same scale up to
        ' rounding: 5 → 7.5 → 5.
        ColorChart.ImageScale *= 1.5
        ResizePanels()
    End Sub

    Private Sub tsCIEZoomOut_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIEZoomOut.Click
        ColorChart.ScaleMode = CIEImage.ImageScaleMode.Fixed
        ColorChart.ImageScale /= 1.5
        ResizePanels()
    End Sub

    ''' <summary>
    ''' Draws the spectra of the listed measurements and of the measurement, value against
    ''' wavelength, negative values at 0 unless Display Negative is checked; the axis ranges follow
    ''' the options (SetMinMaxValues).
    ''' </summary>
    Private Sub AnnotateChart()
        SpectraChartControl.Charts.Clear()
        chart = SpectraChartControl.Charts.Add()
        chart.Margins = New RectangleF(7, 6, 90, 78)
        chart.Axis(StandardAxis.PrimaryX).Title = "Wavelength (nm)"
        chart.Axis(StandardAxis.PrimaryY).Title = If(String.IsNullOrEmpty(mYLabel), "Intensity", mYLabel)
        chart.Axis(StandardAxis.PrimaryX).SetMajorShowAtWall(ChartWallType.Back, True)
        chart.Axis(StandardAxis.PrimaryY).SetMajorShowAtWall(ChartWallType.Back, True)

        Dim Spectra As New List(Of SpectrometerMeasurement)
        If mSpecMeasurementList IsNot Nothing Then Spectra.AddRange(mSpecMeasurementList)
        If Not Spectra.Contains(Measurement) Then Spectra.Add(Measurement)
        For Each m As SpectrometerMeasurement In Spectra
            If m.Irradiance Is Nothing OrElse m.Irradiance.Length = 0 Then Continue For
            Dim Line As LineSeries = CType(chart.Series.Add(SeriesType.Line), LineSeries)
            Line.UseXValues = True
            Line.XValues.FillFromEnumerable(m.Irradiance.Select(Function(p) p.X))
            Line.Values.FillFromEnumerable(m.Irradiance.Select(Function(p) If(DisplayNegativeCheckBox.Checked, p.Y, Math.Max(0, p.Y))))
        Next
        resetLineColors()
        SetMinMaxValues()
    End Sub

    Private Function ColorCoordinateToPixel(ByVal ColorCoordinate As CIEColor) As Point

    End Function


    Public Sub ResizePanels()
        Dim splitterDist As Integer

        ' ColorChart sits at y = 28 below the 27-pixel ToolBar; the 30 leaves room for it. For a
        ' height of 186 this gives 216. A very small chart is held at Panel1MinSize (39), a large
        ' one at what leaves the spectrum its Panel2MinSize. The chart takes the size its scale
        ' needs, or the panel's room when it fits the panel.
        If ColorChart.ScaleMode = CIEImage.ImageScaleMode.Fit Then
            ColorChart.Size = New Size(Panel2.ClientSize.Width, Math.Max(1, Panel2.ClientSize.Height - ColorChart.Top))
        Else
            ColorChart.Size = ColorChart.ChartSize
        End If
        splitterDist = ColorChart.ChartSize.Height + 30

        SplitContainer1.SplitterDistance = Math.Max(Math.Min(splitterDist, SplitContainer1.Height - SplitContainer1.Panel2MinSize - SplitContainer1.SplitterWidth), SplitContainer1.Panel1MinSize)
    End Sub

    Private Sub tsCIECrosshairs_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIECrosshairs.CheckedChanged
        ColorChart.ShowCursor = tsCIECrosshairs.Checked
    End Sub

    Private Sub tsCIECrosshairs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIECrosshairs.Click
        ' CheckOnClick is not set on this button, so the click toggles Checked itself.
        tsCIECrosshairs.Checked = Not tsCIECrosshairs.Checked
    End Sub

    Private Sub tsCIE1To1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIE1To1.Click
        ColorChart.ScaleMode = CIEImage.ImageScaleMode.FullResolution
        ResizePanels()

    End Sub

    Private Sub SpectrometerGraph_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ColorChart.ScaleMode = CIEImage.ImageScaleMode.Fixed
        UpdateFormLayout()
        ResizePanels()

    End Sub

    Private Sub YAxisRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles YAxisFixedRadioButton.CheckedChanged, _
                     YAxisLogRadioButton.CheckedChanged, YAxis0MaxRadioButton.CheckedChanged

        SetMinMaxValues()


    End Sub

    Private Sub XAxisRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles XAxisFixedRadioButton.CheckedChanged, XAxisAutoMinMaxRadioButton.CheckedChanged
        ' The range fields are editable only in Fixed mode; Auto disables them.
        XMinRiDouble.Enabled = XAxisFixedRadioButton.Checked
        XMaxRiDouble.Enabled = XAxisFixedRadioButton.Checked
        StepRiDouble.Enabled = XAxisFixedRadioButton.Checked

        SetMinMaxValues()

    End Sub

    Private Sub StepRiDouble_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles StepRiDouble.ValueChanged
        SetMinMaxValues()
    End Sub

    Private Sub XMinRiDouble_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles XMinRiDouble.ValueChanged
        ' This keeps at least 5 nm between the bounds, e.g. a minimum of 380 lets the maximum go
        ' no lower than 385.
        XMaxRiDouble.Minimum = XMinRiDouble.Value + 5
        SetMinMaxValues()
    End Sub

    Private Sub XMaxRiDouble_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles XMaxRiDouble.ValueChanged
        ' Mirror of the rule above, e.g. a maximum of 800 caps the minimum at 795.
        XMinRiDouble.Maximum = XMaxRiDouble.Value - 5
        SetMinMaxValues()
    End Sub

    Private Sub tsCIEPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIEPrint.Click
        RaiseEvent PrintForm(Me)
    End Sub

    Private Sub tsCIEImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIEImage.Click

    End Sub

#Region " Spectra Export Methods "
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem1.Click
        ' FilterIndex is 1-based and picks the ExportType of its filter (csv, xml, txt, xls = 1 to
        ' 4): Excel, Text, Text, Excel.
        SaveFileDialog1.Filter = "Comma Separated Format (*.csv)|*.csv|Extensible Markup Language (*.xml)|*.xml|Tab Delimited Format (*.txt)|*.txt|Microsoft Excel Format (*.xls)|*.xls"
        If SaveFileDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ExportData({ExportType.Excel, ExportType.Text, ExportType.Text, ExportType.Excel}(SaveFileDialog1.FilterIndex - 1), SaveFileDialog1.FileName)
    End Sub

    ''' <summary>
    ''' Writes a "Wavelength TAB value" line for each point of the measurement's spectrum after a
    ''' title line; Excel saves to filename and is shown.
    ''' </summary>
    Private Sub ExportData(ByVal type As ExportType, ByVal filename As String, Optional ByVal StartColumn As Integer = -1, Optional ByVal StartRow As Integer = -1, Optional ByVal SelectedColumns As String = "11111111111")
        If Measurement Is Nothing OrElse Measurement.Irradiance Is Nothing OrElse filename = "" Then Exit Sub
        Dim Export As IDataExport = DataExportManager.CreateExportObj(type)
        Export.Open(filename)
        Export.AddLine("Wavelength (nm)" & vbTab & If(String.IsNullOrEmpty(mYLabel), "Intensity", mYLabel))
        For Each p As PointF In Measurement.Irradiance
            Export.AddLine(p.X.ToString & vbTab & p.Y.ToString)
        Next
        If type = ExportType.Excel OrElse type = ExportType.Excel12 Then
            Export.Save()
            Export.Show()
        Else
            Export.Close()
        End If
    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem2.Click
    End Sub
#End Region

    Private Sub CopyToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyToolStripButton.Click
        RaiseEvent CopyControlToClipBoard(Me)
    End Sub

    ''' <summary>
    ''' The control as it is drawn, at its own size or at PrintSize.
    ''' </summary>
    Public Function PrintImage(ByVal UseControlSize As Boolean, ByVal PrintSize As Size) As Image
        Dim CacheSize As Size = Me.Size
        If Not UseControlSize Then Me.Size = PrintSize
        Dim Result As Image = Utility.DrawToBitmap(Me, Me.BackColor, Me.Size)
        If Not UseControlSize Then Me.Size = CacheSize
        Return Result
    End Function

    ''' <summary>
    ''' Applies the axis options to the spectrum chart: X from the data or fixed from XMin to XMax
    ''' with a label every Step nm; Y from 0 up to the data, fixed up to YMax, or logarithmic.
    ''' </summary>
    Private Sub SetMinMaxValues()
        If chart Is Nothing Then Exit Sub
        Dim XScale As NumericAxisScale = chart.Axis(StandardAxis.PrimaryX).NumericScale
        XScale.AutoMin = Not XAxisFixedRadioButton.Checked
        XScale.AutoMax = Not XAxisFixedRadioButton.Checked
        If XAxisFixedRadioButton.Checked Then
            XScale.Min = XMinRiDouble.Value
            XScale.Max = XMaxRiDouble.Value
            XScale.MaxTickCount = Math.Max(1, CInt((XMaxRiDouble.Value - XMinRiDouble.Value) / Math.Max(1, StepRiDouble.Value)))
        End If
        Dim YAxis As Axis = chart.Axis(StandardAxis.PrimaryY)
        YAxis.ScaleMode = If(YAxisLogRadioButton.Checked, AxisScaleMode.Logarithmic, AxisScaleMode.Numeric)
        YAxis.NumericScale.AutoMin = DisplayNegativeCheckBox.Checked
        YAxis.NumericScale.Min = 0
        YAxis.NumericScale.AutoMax = Not YAxisFixedRadioButton.Checked
        YAxis.NumericScale.Max = YMaxRiDouble.Value
        SpectraChartControl.Refresh()

    End Sub

    Public Sub resetLineColors()
        Call LoadLineColors()
        If chart Is Nothing Then Exit Sub
        Dim s As Object, i As Integer
        i = 0
        For Each s In chart.Series
            ' Series beyond the list reuse the first colour, e.g. 3 colours over 5 series give 0,
            ' 1, 2, 0, 0. LineColor must hold at least one colour.
            If i < LineColor.Count Then
                ' s is Object, so its line is resolved at run time; each series must be a line
                ' series.
                s.LineBorder.Color = LineColor(i)
            Else
                s.LineBorder.Color = LineColor(0)
            End If
            i = i + 1
        Next
    End Sub

    ''' <summary>
    ''' The colours of the spectra in the order drawn, unless a host has given LineColor.
    ''' </summary>
    Private Sub LoadLineColors()
        If LineColor Is Nothing OrElse LineColor.Count = 0 Then
            LineColor = New List(Of Color) From {Color.Blue, Color.Red, Color.Green, Color.DarkOrange, Color.Purple, Color.Brown}
        End If
    End Sub

    ''' <summary>
    ''' Any change, including one made through the DisplayNegative setter, regenerates the graph.
    ''' </summary>
    Private Sub DisplayNegativeCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DisplayNegativeCheckBox.CheckedChanged
        GenerateGraph()
    End Sub

    Private Sub StepRiDouble_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)

    End Sub

    Private Sub QuantityToolStripComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles QuantityToolStripComboBox.SelectedIndexChanged
    End Sub

    ''' <summary>
    ''' The tool strip at the top, the measurement and axis groups in a row along the bottom with
    ''' the total power after them, and the chart panel filling the space between.
    ''' </summary>
    Private Sub UpdateFormLayout()
        Dim Bottom As Integer = Math.Max(ToolStrip1.Bottom + 40, ClientSize.Height - GroupBox1.Height)
        Dim x As Integer = 0
        For Each Box As GroupBox In New GroupBox() {GroupBox1, GroupBox2, GroupBox3, GroupBox4}
            Box.Location = New Point(x, Bottom)
            x += Box.Width + 3
        Next
        LabelTotalWatts.Location = New Point(x + 3, Bottom + 12)
        RiDoubleTotalWatts.Location = New Point(x + 3, Bottom + 30)
        Panel1.SetBounds(0, ToolStrip1.Bottom, ClientSize.Width, Bottom - ToolStrip1.Bottom - 2)
    End Sub

    Private Sub SpectrometerGraph_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        UpdateFormLayout()
    End Sub

    Private Sub ResizeMeasurementGroupBox()

    End Sub

    Private Sub LoadQuantityComboBox()
        Dim qtys As New List(Of String)

        ' The quantities a spectrum can be shown as.
        qtys.Add("Energy Quanta")
        qtys.Add("Intensity")
        qtys.Add("Luminance")

        QuantityToolStripComboBox.Items.Clear()
        QuantityToolStripComboBox.Items.AddRange(qtys.ToArray())


        UpdateComboBox()

    End Sub
    Private Sub UpdateComboBox()
        If QuantityToolStripComboBox.Items.Count = 0 Then Exit Sub
    End Sub

    Private Sub QuantityToolStripComboBox_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' "Show TCS": the special colour rendering index of each test colour sample under the measured light.
    ''' </summary>
    Private Sub ShowTCSButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowTCSButton.Click
        Dim form As New ShowTCSForm
        form.FillForm(Measurement.SpecialCRI)
        form.Show(Me)
    End Sub


    Private Sub tsSpecClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsSpecClear.Click
        Reset()

    End Sub

    ''' <summary>
    ''' Empties the spectrum chart, the colour chart and the list of measurements.
    ''' </summary>
    Public Sub Reset()
        If mSpecMeasurementList IsNot Nothing Then mSpecMeasurementList.Clear()
        SpectraChartControl.Charts.Clear()
        chart = Nothing
        SpectraChartControl.Refresh()
        ColorChart.ColorPointClearAll()
    End Sub


    Private Sub tsSpecDeltaEButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tsSpecDeltaEButton.CheckedChanged

    End Sub

    Public Property DBSettings As DBSettings
        Get
            Return mDBSettings
        End Get
        Set(ByVal value As DBSettings)
            mDBSettings = value
            ' New settings are applied as soon as they are assigned.
            SetSettingsfromDBSettings()
        End Set
    End Property

    Private Sub SetSettingsfromDBSettings()
    End Sub
End Class
