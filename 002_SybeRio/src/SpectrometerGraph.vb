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
            Return True
        End Get
        Set(ByVal value As Boolean)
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


        ' Only Intensity is checked here, so Measurement itself must already be set.
        ' SpectraColorCalculate checks both before calling.
        If Measurement.Intensity Is Nothing Then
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
            ExposureTime.Text = Format(Measurement.Exposure, "0.0e+00" & "s")
        End If

        tbCx.Text = System.String.Format("{0:F4}", Measurement.Chromaticity_10_Degree.CIE1931x)
        tbCy.Text = System.String.Format("{0:F4}", Measurement.Chromaticity_10_Degree.CIE1931y)

        tbU.Text = System.String.Format("{0:F4}", Measurement.Chromaticity_10_Degree.CIE1976u)

        tbV.Text = System.String.Format("{0:F4}", Measurement.Chromaticity_10_Degree.CIE1976v)

        ' Three-digit scientific form, e.g. 1234 gives "1.234e+03".
        tbX1X2.Text = Format(Measurement.X1X2.Value, "0.000e+00")

        Saturation.Text = ""

        tbCRI.Text = System.String.Format("{0:F4}", Measurement.CRI.Value)
        If Measurement IsNot Nothing AndAlso Measurement.CCT_10Deg IsNot Nothing Then
            ' Two decimals, e.g. 6504.123 gives "6504.12". The field keeps its old text when
            ' CCT_10Deg is Nothing.
            CCTTextBox.Text = System.String.Format("{0:0.00}", Measurement.CCT_10Deg.Value)
        End If
        CommonCalculations.CalculateTotalWattsFromIntensity(Measurement)
        LabelTotalWatts.Text = "Total Power (" & Measurement.Conversion.Intensity_Unit & ")"
        ' The total is converted into the current intensity unit, which the label above names.
        Dim total = Measurement.Conversion.Intensity(CommonCalculations.CalculateTotalWattsFromIntensity(Measurement))
        RiDoubleTotalWatts.Value = total

        ' Double.Equals treats NaN as equal to NaN, so this catches NaN where = would not.
        ' Comparing a Double with Nothing tests for 0, so NaN, infinite or zero luminance shows
        ' "No Conversion" and clears IsConversionAvailable.
        If (Double.NaN.Equals(Measurement.Luminance) Or Double.IsInfinity(Measurement.Luminance) Or Measurement.Luminance = Nothing) = False Then
            tbLuminance.Text = Format(Measurement.Conversion.Luminance(Measurement.Luminance), "0.000e+00")
            Measurement.Conversion.IsConversionAvailable = True
        Else
            tbLuminance.Text = "No Conversion"
            Measurement.Conversion.IsConversionAvailable = False
        End If

        mloading = False


        tbCx.SelectionStart = 1


        tbCx.Text = System.String.Format("{0:F4}", Measurement.Chromaticity_10_Degree.CIE1931x)
        tbCy.Text = System.String.Format("{0:F4}", Measurement.Chromaticity_10_Degree.CIE1931y)
        tbU.Text = System.String.Format("{0:F4}", Measurement.Chromaticity_10_Degree.CIE1976u)
        tbV.Text = System.String.Format("{0:F4}", Measurement.Chromaticity_10_Degree.CIE1976v)
        tbX1X2.Text = Format(Measurement.X1X2.Value, "0.000e+00")
        tbCRI.Text = System.String.Format("{0:F4}", Measurement.CRI.Value)
        If Measurement IsNot Nothing AndAlso Measurement.CCT_10Deg IsNot Nothing Then
            CCTTextBox.Text = System.String.Format("{0:0.00}", Measurement.CCT_10Deg.Value)
        End If

        ' Unlike the first pass, a zero luminance passes this test. This second pass sets the text
        ' and the flag that remain afterwards.
        If (Double.NaN.Equals(Measurement.Luminance) Or Double.IsInfinity(Measurement.Luminance)) = False Then
            tbLuminance.Text = Format(Measurement.Conversion.Luminance(Measurement.Luminance), "0.000e+00")
            Measurement.Conversion.IsConversionAvailable = True


        Else
            tbLuminance.Text = "No Conversion"
            Measurement.Conversion.IsConversionAvailable = False

        End If


        mloading = False
    End Sub


    Private Sub PlotSpectraPoint()

    End Sub

    Public WriteOnly Property LvLabel() As String
        Set(ByVal Value As String)

        End Set
    End Property

    Public WriteOnly Property YLabel() As String
        Set(ByVal Value As String)
        End Set
    End Property

    Public Property ShowIntensityAsDefault() As Boolean
        Get

        End Get
        Set(ByVal Value As Boolean)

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

            ' The value and its Intensity must not be Nothing, since Length is read straight away.
            ' An empty Intensity array marks it as not an intensity measurement.
            mIntensityMeasurement = (Measurement.Intensity.Length > 0)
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
            ' Comparing a Boolean with Nothing tests for False. Whenever the field is False it is
            ' set to True here, so this getter only returns True.
            If mDisplayNegative = Nothing Then
                mDisplayNegative = True
                Return True


            Else
                Return mDisplayNegative

            End If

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
        If Measurement Is Nothing OrElse Measurement.Intensity Is Nothing Then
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
        ColorChart.SizeToFit = True
    End Sub

    Private Sub tsCIEZoomIn_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIEZoomIn.Click
        ColorChart.SizeToFit = False
        ' Each zoom step is a factor of 1.5, so in then out returns to the same scale up to
        ' rounding: 5 → 7.5 → 5.
        ColorChart.PixelsPerLP *= 1.5
    End Sub

    Private Sub tsCIEZoomOut_Click1(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIEZoomOut.Click
        ColorChart.SizeToFit = False
        ColorChart.PixelsPerLP /= 1.5
    End Sub

    Private Sub AnnotateChart()

    End Sub

    Private Function ColorCoordinateToPixel(ByVal ColorCoordinate As CIEColor) As Point

    End Function


    Public Sub ResizePanels()
        Dim splitterDist As Integer

        ' ColorChart sits at y = 28 below the 27-pixel ToolBar; the 30 leaves room for it. For a
        ' height of 186 this gives 216. A very small chart is held at Panel1MinSize (39).
        splitterDist = ColorChart.ChartSize.Height + 30

        SplitContainer1.SplitterDistance = Math.Max(splitterDist, SplitContainer1.Panel1MinSize)
    End Sub

    Private Sub tsCIECrosshairs_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        ColorChart.ShowCrosshairs = tsCIECrosshairs.Checked
    End Sub

    Private Sub tsCIECrosshairs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIECrosshairs.Click
        ' CheckOnClick is not set on this button, so the click toggles Checked itself.
        tsCIECrosshairs.Checked = Not tsCIECrosshairs.Checked
    End Sub

    Private Sub tsCIE1To1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIE1To1.Click
        ColorChart.SizeToFit = False

    End Sub

    Private Sub SpectrometerGraph_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ColorChart.SizeToFit = False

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

    Private Sub StepRiDouble_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        SetMinMaxValues()
    End Sub

    Private Sub XMinRiDouble_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles XMinRiDouble.ValueChanged
        ' This keeps at least 5 nm between the bounds, e.g. a minimum of 380 lets the maximum go
        ' no lower than 385.
        XMaxRiDouble.MinValue = XMinRiDouble.Value + 5
        SetMinMaxValues()
    End Sub

    Private Sub XMaxRiDouble_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles XMaxRiDouble.ValueChanged
        ' Mirror of the rule above, e.g. a maximum of 800 caps the minimum at 795.
        XMinRiDouble.MaxValue = XMaxRiDouble.Value - 5
        SetMinMaxValues()
    End Sub

    Private Sub tsCIEPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIEPrint.Click
        RaiseEvent PrintForm(Me)
    End Sub

    Private Sub tsCIEImage_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIEImage.Click

    End Sub

#Region " Spectra Export Methods "
    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem1.Click
        ' FilterIndex is 1-based and is passed straight as ExportType. The filter order (csv, xml,
        ' txt, xls = 1 to 4) must match that enum's numbering.
        SaveFileDialog1.Filter = "Comma Separated Format (*.csv)|*.csv|Extensible Markup Language (*.xml)|*.xml|Tab Delimited Format (*.txt)|*.txt|Microsoft Excel Format (*.xls)|*.xls"
        SaveFileDialog1.ShowDialog(Me)
        ExportData(SaveFileDialog1.FilterIndex, SaveFileDialog1.FileName)
    End Sub

    Private Sub ExportData(ByVal type As ExportType, ByVal filename As String, Optional ByVal StartColumn As Integer = -1, Optional ByVal StartRow As Integer = -1, Optional ByVal SelectedColumns As String = "11111111111")

    End Sub

    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem2.Click
    End Sub
#End Region

    Private Sub CopyToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyToolStripButton.Click
        RaiseEvent CopyControlToClipBoard(Me)
    End Sub

    Public Function PrintImage(ByVal UseControlSize As Boolean, ByVal PrintSize As Size) As Image
    End Function

    Private Sub SetMinMaxValues()
        SpectraChartControl.PrimaryXSection.Customize()

    End Sub

    Public Sub resetLineColors()
        Call LoadLineColors()
        If chart Is Nothing Then Exit Sub
        Dim s As Object, i As Integer
        i = 0
        For Each s In SpectraChartControl.Series
            ' Series beyond the list reuse the first colour, e.g. 3 colours over 5 series give 0,
            ' 1, 2, 0, 0. LineColor must hold at least one colour.
            If i < LineColor.Count Then
                ' s is Object, so Color is resolved at run time; each series must expose a
                ' settable Color.
                s.Color = LineColor(i)
            Else
                s.Color = LineColor(0)
            End If
            i = i + 1
        Next
    End Sub

    Private Sub LoadLineColors()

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

    Private Sub UpdateFormLayout()

    End Sub

    Private Sub ResizeMeasurementGroupBox()

    End Sub

    Private Sub LoadQuantityComboBox()
        Dim qtys As New List(Of String)

        qtys.Add(SpectrometerMeasurement.RadiantMeasurementModeToString(SpectrometerMeasurementMode.EnergyQuanta))
        qtys.Add(SpectrometerMeasurement.RadiantMeasurementModeToString(SpectrometerMeasurementMode.Intensity))
        qtys.Add(SpectrometerMeasurement.RadiantMeasurementModeToString(SpectrometerMeasurementMode.Luminance))

        SpectrometerMeasurement.QuantityComboBoxItems(qtys, QuantityToolStripComboBox)


        UpdateComboBox()

    End Sub
    Private Sub UpdateComboBox()
        If QuantityToolStripComboBox.Items.Count = 0 Then Exit Sub
    End Sub

    Private Sub QuantityToolStripComboBox_Click(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    Private Sub ShowTCSButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ShowTCSButton.Click

        ' Wavelengths run 380 + 5·i for i = 0 to 145 (730 / 5 = 146 entries), i.e. 380 to 1105 nm,
        ' keyed as Decimal. Each value is the mean of basis terms 0 to 23.
        Dim spdA = Enumerable.Range(0, 730 / 5).Select(Function(i) i * 5D + 380).ToDictionary(Function(wl) wl, Function(wl) Enumerable.Range(0, 24).Select(Function(i) CalculationEngine.IncandescentSPDFactorialBasis.CalculateNormalizedValue(i, 0, wl)).Average())
        ' This goes through the property, so mIntensityMeasurement is recomputed. Nothing here
        ' redraws the graph.
        Measurement = New SpectrometerMeasurement(spdA, 0, 0, 0)
    End Sub


    Private Sub tsSpecClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsSpecClear.Click
        Reset()

    End Sub

    Public Sub Reset()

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
