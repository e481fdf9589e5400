#Region "Imports statements"

Imports Xceed.Chart.Standard
Imports System.ComponentModel

#End Region

Partial Public Class RIXSection
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RIXSection))
        Dim RoiCircle1 As SybeRio.ROICircle = New SybeRio.ROICircle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.VerticalSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.XSectionRiBitmapCtl = New SybeRio.RiBitmapCtl()
        Me.XSectionChartControl = New SybeRio.XceedXSectionControl()
        Me.DisplayOptionsPanel = New System.Windows.Forms.Panel()
        Me.CopyOptionsCheckBox = New System.Windows.Forms.CheckBox()
        Me.DisplayOptsGroupBox = New System.Windows.Forms.GroupBox()
        Me.CosineCurveCheckBox = New System.Windows.Forms.CheckBox()
        Me.tsCrosshairs = New System.Windows.Forms.CheckBox()
        Me.btnTitleEditor = New System.Windows.Forms.Button()
        Me.Marker1GroupBox = New System.Windows.Forms.GroupBox()
        Me.MarkerWidth1Label = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Marker1MaxRadioButton = New System.Windows.Forms.RadioButton()
        Me.Marker1CenterRadioButton = New System.Windows.Forms.RadioButton()
        Me.Marker1OffRadioButton = New System.Windows.Forms.RadioButton()
        Me.Marker1LevelNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Marker2GroupBox = New System.Windows.Forms.GroupBox()
        Me.MarkerWidth2Label = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Marker2MaxRadioButton = New System.Windows.Forms.RadioButton()
        Me.Marker2CenterRadioButton = New System.Windows.Forms.RadioButton()
        Me.Marker2OffRadioButton = New System.Windows.Forms.RadioButton()
        Me.Marker2LevelNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ExportToolStripButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.TextFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClipboardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.QuantityToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.PolarChartToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsSizeToFit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.VDSizeToolStripLabel = New System.Windows.Forms.ToolStripLabel()
        Me.VDSizeToolStripRiDouble = New SybeRio.ToolStripRiDouble(Me.components)
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.OptionsSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.LinesDataGridView = New System.Windows.Forms.DataGridView()
        Me.ShowColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.TypeColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.PositionVertColumn = New SybeRio.NumericUpDownColumn()
        Me.LocationVert = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PositionHorzColumn = New SybeRio.NumericUpDownColumn()
        Me.LocationHoriz = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PositionRotColumn = New SybeRio.NumericUpDownColumn()
        Me.OptionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.YMaxRiDouble = New SybeRio.RiDouble(Me.components)
        Me.YMinRiDouble = New SybeRio.RiDouble(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FixedRadioButton = New System.Windows.Forms.RadioButton()
        Me.AutoMinMaxRadioButton = New System.Windows.Forms.RadioButton()
        Me.Auto0MaxRadioButton = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.YAxisTextBox = New System.Windows.Forms.TextBox()
        Me.XAxisTextBox = New System.Windows.Forms.TextBox()
        Me.LineStatsGroupBox = New System.Windows.Forms.GroupBox()
        Me.LineStats3Label = New System.Windows.Forms.Label()
        Me.LineStats2Label = New System.Windows.Forms.Label()
        Me.LineStats1Label = New System.Windows.Forms.Label()
        Me.RefreshGraphTimer = New System.Windows.Forms.Timer(Me.components)
        Me.GraphPanel = New System.Windows.Forms.Panel()
        Me.BottomPanel = New System.Windows.Forms.Panel()
        Me.NumericUpDownColumn1 = New SybeRio.NumericUpDownColumn()
        Me.NumericUpDownColumn2 = New SybeRio.NumericUpDownColumn()
        Me.NumericUpDownColumn3 = New SybeRio.NumericUpDownColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.EndDragTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        CType(Me.VerticalSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.VerticalSplitContainer.Panel1.SuspendLayout()
        Me.VerticalSplitContainer.Panel2.SuspendLayout()
        Me.VerticalSplitContainer.SuspendLayout()
        Me.DisplayOptionsPanel.SuspendLayout()
        Me.DisplayOptsGroupBox.SuspendLayout()
        Me.Marker1GroupBox.SuspendLayout()
        CType(Me.Marker1LevelNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Marker2GroupBox.SuspendLayout()
        CType(Me.Marker2LevelNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.OptionsSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsSplitContainer.Panel1.SuspendLayout()
        Me.OptionsSplitContainer.Panel2.SuspendLayout()
        Me.OptionsSplitContainer.SuspendLayout()
        CType(Me.LinesDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OptionsGroupBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.LineStatsGroupBox.SuspendLayout()
        Me.GraphPanel.SuspendLayout()
        Me.BottomPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'VerticalSplitContainer
        '
        resources.ApplyResources(Me.VerticalSplitContainer, "VerticalSplitContainer")
        Me.VerticalSplitContainer.Name = "VerticalSplitContainer"
        '
        'VerticalSplitContainer.Panel1
        '
        Me.VerticalSplitContainer.Panel1.Controls.Add(Me.XSectionRiBitmapCtl)
        Me.HelpProvider1.SetShowHelp(Me.VerticalSplitContainer.Panel1, CType(resources.GetObject("VerticalSplitContainer.Panel1.ShowHelp"), Boolean))
        '
        'VerticalSplitContainer.Panel2
        '
        Me.VerticalSplitContainer.Panel2.Controls.Add(Me.XSectionChartControl)
        Me.VerticalSplitContainer.Panel2.Controls.Add(Me.DisplayOptionsPanel)
        Me.VerticalSplitContainer.Panel2.Controls.Add(Me.ToolStrip1)
        Me.HelpProvider1.SetShowHelp(Me.VerticalSplitContainer.Panel2, CType(resources.GetObject("VerticalSplitContainer.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.VerticalSplitContainer, CType(resources.GetObject("VerticalSplitContainer.ShowHelp"), Boolean))
        '
        'XSectionRiBitmapCtl
        '
        Me.XSectionRiBitmapCtl.BitmapImageScaleMode = SybeRio.RiBitmapCtl.ImageScaleMode.Fit
        Me.XSectionRiBitmapCtl.BlobDrawShape = SybeRio.RiBitmapCtl.BlobDrawShapeEnum.Contours
        Me.XSectionRiBitmapCtl.ContourLevelList = CType(resources.GetObject("XSectionRiBitmapCtl.ContourLevelList"), System.Collections.Generic.List(Of Byte))
        Me.XSectionRiBitmapCtl.CrossHairsDisplay = False
        Me.XSectionRiBitmapCtl.DBSettings = Nothing
        Me.XSectionRiBitmapCtl.DefectsSelectable = True
        Me.XSectionRiBitmapCtl.DisplayLegend = False
        resources.ApplyResources(Me.XSectionRiBitmapCtl, "XSectionRiBitmapCtl")
        Me.XSectionRiBitmapCtl.DoubleBuffering = True
        Me.XSectionRiBitmapCtl.DragMode = SybeRio.RiBitmapDragModeType.Normal
        Me.XSectionRiBitmapCtl.EnhanceColorLevel = 0
        Me.XSectionRiBitmapCtl.FalseColorDisplay = False
        Me.XSectionRiBitmapCtl.FalseColorOption = MeasurementBase.FalseColorOptions.ZeroToMax
        Me.XSectionRiBitmapCtl.GammaLevel = CType(0.7!, Single)
        Me.XSectionRiBitmapCtl.GridDisplay = False
        Me.XSectionRiBitmapCtl.HelpButtonDisplay = False
        Me.XSectionRiBitmapCtl.HideCursorBox = False
        Me.XSectionRiBitmapCtl.ImageInitialized = False
        Me.XSectionRiBitmapCtl.InterpolateImage = False
        Me.XSectionRiBitmapCtl.LocationDigits = -1
        Me.XSectionRiBitmapCtl.LogScaleDisplay = False
        Me.XSectionRiBitmapCtl.Measurement = Nothing
        Me.XSectionRiBitmapCtl.Name = "XSectionRiBitmapCtl"
        Me.XSectionRiBitmapCtl.OptionsButtonDisplay = True
        Me.XSectionRiBitmapCtl.Pen = Nothing
        Me.XSectionRiBitmapCtl.PrintButtonDisplay = True
        Me.XSectionRiBitmapCtl.QuantityDisplayed = SybeRio.QuantityEnum.Luminance
        Me.XSectionRiBitmapCtl.RegionOfInterest = Nothing
        Me.XSectionRiBitmapCtl.RoadDisplay = False
        Me.XSectionRiBitmapCtl.ROIArray = New SybeRio.RegionOfInterest(-1) {}
        Me.XSectionRiBitmapCtl.ROISelectedIndex = -1
        Me.XSectionRiBitmapCtl.ROISelectionEnabled = False
        Me.XSectionRiBitmapCtl.SaveButtonDisplay = False
        Me.XSectionRiBitmapCtl.ShowBlobInfo = True
        Me.XSectionRiBitmapCtl.ShowContourLines = False
        Me.XSectionRiBitmapCtl.ShowCrossHairsButton = True
        Me.XSectionRiBitmapCtl.ShowCursor = True
        Me.HelpProvider1.SetShowHelp(Me.XSectionRiBitmapCtl, CType(resources.GetObject("XSectionRiBitmapCtl.ShowHelp"), Boolean))
        Me.XSectionRiBitmapCtl.ShowOptions = False
        Me.XSectionRiBitmapCtl.TabStop = False
        Me.XSectionRiBitmapCtl.ToolbarDisplayed = True
        Me.XSectionRiBitmapCtl.ToolbarEnabled = True
        Me.XSectionRiBitmapCtl.TrueColorString = "True Color"
        Me.XSectionRiBitmapCtl.ViewRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        RoiCircle1.BackgroundBrush = Nothing
        RoiCircle1.Diameter = 25!
        RoiCircle1.DistanceScale = SybeRio.DistanceScaleType.Physical
        RoiCircle1.DistanceUnit = SybeRio.DistanceUnitType.Millimeters
        RoiCircle1.DrawCircleCrosshairs = False
        RoiCircle1.Eval = Nothing
        RoiCircle1.Label = Nothing
        RoiCircle1.LabelList = Nothing
        RoiCircle1.Location = CType(resources.GetObject("RoiCircle1.Location"), System.Drawing.PointF)
        RoiCircle1.LocationDistanceScale = SybeRio.DistanceScaleType.Pixels
        RoiCircle1.LocationDistanceUnit = SybeRio.DistanceUnitType.Millimeters
        RoiCircle1.Radius = 12.5!
        RoiCircle1.Transformation = Nothing
        Me.XSectionRiBitmapCtl.VirtualDetectorRegion = RoiCircle1
        Me.XSectionRiBitmapCtl.VirtualDetectorShow = False
        Me.XSectionRiBitmapCtl.WhiteBackgroundDisplay = False
        '
        'XSectionChartControl
        '
        Me.XSectionChartControl.BackColor = System.Drawing.SystemColors.Control
        Me.XSectionChartControl.Charts = CType(resources.GetObject("XSectionChartControl.Charts"), Xceed.Chart.Core.ChartCollection)
        resources.ApplyResources(Me.XSectionChartControl, "XSectionChartControl")
        Me.XSectionChartControl.InteractivityOperations = CType(resources.GetObject("XSectionChartControl.InteractivityOperations"), Xceed.Chart.Core.InteractivityOperationsCollection)
        Me.XSectionChartControl.Labels = CType(resources.GetObject("XSectionChartControl.Labels"), Xceed.Chart.Standard.ChartLabelCollection)
        Me.XSectionChartControl.Name = "XSectionChartControl"
        Me.HelpProvider1.SetShowHelp(Me.XSectionChartControl, CType(resources.GetObject("XSectionChartControl.ShowHelp"), Boolean))
        Me.XSectionChartControl.TabStop = False
        '
        'DisplayOptionsPanel
        '
        Me.DisplayOptionsPanel.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.DisplayOptionsPanel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.DisplayOptionsPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.DisplayOptionsPanel.Controls.Add(Me.CopyOptionsCheckBox)
        Me.DisplayOptionsPanel.Controls.Add(Me.DisplayOptsGroupBox)
        Me.DisplayOptionsPanel.Controls.Add(Me.Marker1GroupBox)
        Me.DisplayOptionsPanel.Controls.Add(Me.Marker2GroupBox)
        resources.ApplyResources(Me.DisplayOptionsPanel, "DisplayOptionsPanel")
        Me.DisplayOptionsPanel.Name = "DisplayOptionsPanel"
        Me.HelpProvider1.SetShowHelp(Me.DisplayOptionsPanel, CType(resources.GetObject("DisplayOptionsPanel.ShowHelp"), Boolean))
        '
        'CopyOptionsCheckBox
        '
        resources.ApplyResources(Me.CopyOptionsCheckBox, "CopyOptionsCheckBox")
        Me.CopyOptionsCheckBox.Name = "CopyOptionsCheckBox"
        Me.CopyOptionsCheckBox.UseVisualStyleBackColor = True
        '
        'DisplayOptsGroupBox
        '
        Me.DisplayOptsGroupBox.Controls.Add(Me.CosineCurveCheckBox)
        Me.DisplayOptsGroupBox.Controls.Add(Me.tsCrosshairs)
        Me.DisplayOptsGroupBox.Controls.Add(Me.btnTitleEditor)
        resources.ApplyResources(Me.DisplayOptsGroupBox, "DisplayOptsGroupBox")
        Me.DisplayOptsGroupBox.Name = "DisplayOptsGroupBox"
        Me.HelpProvider1.SetShowHelp(Me.DisplayOptsGroupBox, CType(resources.GetObject("DisplayOptsGroupBox.ShowHelp"), Boolean))
        Me.DisplayOptsGroupBox.TabStop = False
        '
        'CosineCurveCheckBox
        '
        resources.ApplyResources(Me.CosineCurveCheckBox, "CosineCurveCheckBox")
        Me.CosineCurveCheckBox.Name = "CosineCurveCheckBox"
        Me.HelpProvider1.SetShowHelp(Me.CosineCurveCheckBox, CType(resources.GetObject("CosineCurveCheckBox.ShowHelp"), Boolean))
        Me.CosineCurveCheckBox.UseVisualStyleBackColor = True
        '
        'tsCrosshairs
        '
        resources.ApplyResources(Me.tsCrosshairs, "tsCrosshairs")
        Me.tsCrosshairs.Checked = True
        Me.tsCrosshairs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsCrosshairs.Name = "tsCrosshairs"
        Me.HelpProvider1.SetShowHelp(Me.tsCrosshairs, CType(resources.GetObject("tsCrosshairs.ShowHelp"), Boolean))
        Me.tsCrosshairs.UseVisualStyleBackColor = True
        '
        'btnTitleEditor
        '
        resources.ApplyResources(Me.btnTitleEditor, "btnTitleEditor")
        Me.btnTitleEditor.Name = "btnTitleEditor"
        Me.HelpProvider1.SetShowHelp(Me.btnTitleEditor, CType(resources.GetObject("btnTitleEditor.ShowHelp"), Boolean))
        Me.btnTitleEditor.UseVisualStyleBackColor = True
        '
        'Marker1GroupBox
        '
        Me.Marker1GroupBox.Controls.Add(Me.MarkerWidth1Label)
        Me.Marker1GroupBox.Controls.Add(Me.Label9)
        Me.Marker1GroupBox.Controls.Add(Me.Marker1MaxRadioButton)
        Me.Marker1GroupBox.Controls.Add(Me.Marker1CenterRadioButton)
        Me.Marker1GroupBox.Controls.Add(Me.Marker1OffRadioButton)
        Me.Marker1GroupBox.Controls.Add(Me.Marker1LevelNumericUpDown)
        Me.Marker1GroupBox.Controls.Add(Me.Label11)
        resources.ApplyResources(Me.Marker1GroupBox, "Marker1GroupBox")
        Me.Marker1GroupBox.Name = "Marker1GroupBox"
        Me.HelpProvider1.SetShowHelp(Me.Marker1GroupBox, CType(resources.GetObject("Marker1GroupBox.ShowHelp"), Boolean))
        Me.Marker1GroupBox.TabStop = False
        '
        'MarkerWidth1Label
        '
        Me.MarkerWidth1Label.BackColor = System.Drawing.SystemColors.Control
        Me.MarkerWidth1Label.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MarkerWidth1Label, "MarkerWidth1Label")
        Me.MarkerWidth1Label.Name = "MarkerWidth1Label"
        Me.HelpProvider1.SetShowHelp(Me.MarkerWidth1Label, CType(resources.GetObject("MarkerWidth1Label.ShowHelp"), Boolean))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.HelpProvider1.SetShowHelp(Me.Label9, CType(resources.GetObject("Label9.ShowHelp"), Boolean))
        '
        'Marker1MaxRadioButton
        '
        resources.ApplyResources(Me.Marker1MaxRadioButton, "Marker1MaxRadioButton")
        Me.Marker1MaxRadioButton.Name = "Marker1MaxRadioButton"
        Me.HelpProvider1.SetShowHelp(Me.Marker1MaxRadioButton, CType(resources.GetObject("Marker1MaxRadioButton.ShowHelp"), Boolean))
        Me.Marker1MaxRadioButton.UseVisualStyleBackColor = True
        '
        'Marker1CenterRadioButton
        '
        resources.ApplyResources(Me.Marker1CenterRadioButton, "Marker1CenterRadioButton")
        Me.Marker1CenterRadioButton.Name = "Marker1CenterRadioButton"
        Me.HelpProvider1.SetShowHelp(Me.Marker1CenterRadioButton, CType(resources.GetObject("Marker1CenterRadioButton.ShowHelp"), Boolean))
        Me.Marker1CenterRadioButton.UseVisualStyleBackColor = True
        '
        'Marker1OffRadioButton
        '
        resources.ApplyResources(Me.Marker1OffRadioButton, "Marker1OffRadioButton")
        Me.Marker1OffRadioButton.Checked = True
        Me.Marker1OffRadioButton.Name = "Marker1OffRadioButton"
        Me.HelpProvider1.SetShowHelp(Me.Marker1OffRadioButton, CType(resources.GetObject("Marker1OffRadioButton.ShowHelp"), Boolean))
        Me.Marker1OffRadioButton.TabStop = True
        Me.Marker1OffRadioButton.UseVisualStyleBackColor = True
        '
        'Marker1LevelNumericUpDown
        '
        Me.Marker1LevelNumericUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        resources.ApplyResources(Me.Marker1LevelNumericUpDown, "Marker1LevelNumericUpDown")
        Me.Marker1LevelNumericUpDown.Name = "Marker1LevelNumericUpDown"
        Me.HelpProvider1.SetShowHelp(Me.Marker1LevelNumericUpDown, CType(resources.GetObject("Marker1LevelNumericUpDown.ShowHelp"), Boolean))
        Me.Marker1LevelNumericUpDown.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        Me.HelpProvider1.SetShowHelp(Me.Label11, CType(resources.GetObject("Label11.ShowHelp"), Boolean))
        '
        'Marker2GroupBox
        '
        Me.Marker2GroupBox.Controls.Add(Me.MarkerWidth2Label)
        Me.Marker2GroupBox.Controls.Add(Me.Label12)
        Me.Marker2GroupBox.Controls.Add(Me.Marker2MaxRadioButton)
        Me.Marker2GroupBox.Controls.Add(Me.Marker2CenterRadioButton)
        Me.Marker2GroupBox.Controls.Add(Me.Marker2OffRadioButton)
        Me.Marker2GroupBox.Controls.Add(Me.Marker2LevelNumericUpDown)
        Me.Marker2GroupBox.Controls.Add(Me.Label8)
        resources.ApplyResources(Me.Marker2GroupBox, "Marker2GroupBox")
        Me.Marker2GroupBox.Name = "Marker2GroupBox"
        Me.HelpProvider1.SetShowHelp(Me.Marker2GroupBox, CType(resources.GetObject("Marker2GroupBox.ShowHelp"), Boolean))
        Me.Marker2GroupBox.TabStop = False
        '
        'MarkerWidth2Label
        '
        Me.MarkerWidth2Label.BackColor = System.Drawing.SystemColors.Control
        Me.MarkerWidth2Label.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.MarkerWidth2Label, "MarkerWidth2Label")
        Me.MarkerWidth2Label.Name = "MarkerWidth2Label"
        Me.HelpProvider1.SetShowHelp(Me.MarkerWidth2Label, CType(resources.GetObject("MarkerWidth2Label.ShowHelp"), Boolean))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        Me.HelpProvider1.SetShowHelp(Me.Label12, CType(resources.GetObject("Label12.ShowHelp"), Boolean))
        '
        'Marker2MaxRadioButton
        '
        resources.ApplyResources(Me.Marker2MaxRadioButton, "Marker2MaxRadioButton")
        Me.Marker2MaxRadioButton.Name = "Marker2MaxRadioButton"
        Me.HelpProvider1.SetShowHelp(Me.Marker2MaxRadioButton, CType(resources.GetObject("Marker2MaxRadioButton.ShowHelp"), Boolean))
        Me.Marker2MaxRadioButton.UseVisualStyleBackColor = True
        '
        'Marker2CenterRadioButton
        '
        resources.ApplyResources(Me.Marker2CenterRadioButton, "Marker2CenterRadioButton")
        Me.Marker2CenterRadioButton.Name = "Marker2CenterRadioButton"
        Me.HelpProvider1.SetShowHelp(Me.Marker2CenterRadioButton, CType(resources.GetObject("Marker2CenterRadioButton.ShowHelp"), Boolean))
        Me.Marker2CenterRadioButton.UseVisualStyleBackColor = True
        '
        'Marker2OffRadioButton
        '
        resources.ApplyResources(Me.Marker2OffRadioButton, "Marker2OffRadioButton")
        Me.Marker2OffRadioButton.Checked = True
        Me.Marker2OffRadioButton.Name = "Marker2OffRadioButton"
        Me.HelpProvider1.SetShowHelp(Me.Marker2OffRadioButton, CType(resources.GetObject("Marker2OffRadioButton.ShowHelp"), Boolean))
        Me.Marker2OffRadioButton.TabStop = True
        Me.Marker2OffRadioButton.UseVisualStyleBackColor = True
        '
        'Marker2LevelNumericUpDown
        '
        Me.Marker2LevelNumericUpDown.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        resources.ApplyResources(Me.Marker2LevelNumericUpDown, "Marker2LevelNumericUpDown")
        Me.Marker2LevelNumericUpDown.Name = "Marker2LevelNumericUpDown"
        Me.HelpProvider1.SetShowHelp(Me.Marker2LevelNumericUpDown, CType(resources.GetObject("Marker2LevelNumericUpDown.ShowHelp"), Boolean))
        Me.Marker2LevelNumericUpDown.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.HelpProvider1.SetShowHelp(Me.Label8, CType(resources.GetObject("Label8.ShowHelp"), Boolean))
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToolStripButton, Me.ToolStripSeparator3, Me.OptionsToolStripButton, Me.ToolStripSeparator4, Me.QuantityToolStripComboBox, Me.PolarChartToolStripButton, Me.ToolStripSeparator1, Me.tsSizeToFit, Me.ToolStripSeparator2, Me.VDSizeToolStripLabel, Me.VDSizeToolStripRiDouble, Me.ToolStripSeparator5, Me.HelpToolStripButton})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.HelpProvider1.SetShowHelp(Me.ToolStrip1, CType(resources.GetObject("ToolStrip1.ShowHelp"), Boolean))
        '
        'ExportToolStripButton
        '
        Me.ExportToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExportToolStripButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TextFileToolStripMenuItem, Me.ExcelFileToolStripMenuItem, Me.ClipboardToolStripMenuItem})
        resources.ApplyResources(Me.ExportToolStripButton, "ExportToolStripButton")
        Me.ExportToolStripButton.Name = "ExportToolStripButton"
        '
        'TextFileToolStripMenuItem
        '
        resources.ApplyResources(Me.TextFileToolStripMenuItem, "TextFileToolStripMenuItem")
        Me.TextFileToolStripMenuItem.Name = "TextFileToolStripMenuItem"
        '
        'ExcelFileToolStripMenuItem
        '
        resources.ApplyResources(Me.ExcelFileToolStripMenuItem, "ExcelFileToolStripMenuItem")
        Me.ExcelFileToolStripMenuItem.Name = "ExcelFileToolStripMenuItem"
        '
        'ClipboardToolStripMenuItem
        '
        Me.ClipboardToolStripMenuItem.Name = "ClipboardToolStripMenuItem"
        resources.ApplyResources(Me.ClipboardToolStripMenuItem, "ClipboardToolStripMenuItem")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'OptionsToolStripButton
        '
        Me.OptionsToolStripButton.CheckOnClick = True
        Me.OptionsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OptionsToolStripButton.Image = My.Resources.Resources.Options
        resources.ApplyResources(Me.OptionsToolStripButton, "OptionsToolStripButton")
        Me.OptionsToolStripButton.Name = "OptionsToolStripButton"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'QuantityToolStripComboBox
        '
        Me.QuantityToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.QuantityToolStripComboBox.Items.AddRange(New Object() {resources.GetString("QuantityToolStripComboBox.Items"), resources.GetString("QuantityToolStripComboBox.Items1"), resources.GetString("QuantityToolStripComboBox.Items2"), resources.GetString("QuantityToolStripComboBox.Items3"), resources.GetString("QuantityToolStripComboBox.Items4")})
        Me.QuantityToolStripComboBox.Name = "QuantityToolStripComboBox"
        resources.ApplyResources(Me.QuantityToolStripComboBox, "QuantityToolStripComboBox")
        '
        'PolarChartToolStripButton
        '
        Me.PolarChartToolStripButton.CheckOnClick = True
        Me.PolarChartToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.PolarChartToolStripButton, "PolarChartToolStripButton")
        Me.PolarChartToolStripButton.Name = "PolarChartToolStripButton"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'tsSizeToFit
        '
        Me.tsSizeToFit.Checked = True
        Me.tsSizeToFit.CheckOnClick = True
        Me.tsSizeToFit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsSizeToFit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsSizeToFit.Image = My.Resources.Resources.resize
        resources.ApplyResources(Me.tsSizeToFit, "tsSizeToFit")
        Me.tsSizeToFit.Name = "tsSizeToFit"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'VDSizeToolStripLabel
        '
        Me.VDSizeToolStripLabel.Name = "VDSizeToolStripLabel"
        resources.ApplyResources(Me.VDSizeToolStripLabel, "VDSizeToolStripLabel")
        '
        'VDSizeToolStripRiDouble
        '
        Me.VDSizeToolStripRiDouble.AcceptsTab = True
        Me.VDSizeToolStripRiDouble.DecimalPlaces = 3
        Me.VDSizeToolStripRiDouble.Maximum = 1.7976931348623157E+308R
        Me.VDSizeToolStripRiDouble.Minimum = 0.0R
        Me.VDSizeToolStripRiDouble.Name = "VDSizeToolStripRiDouble"
        resources.ApplyResources(Me.VDSizeToolStripRiDouble, "VDSizeToolStripRiDouble")
        Me.VDSizeToolStripRiDouble.TimerEnabled = True
        Me.VDSizeToolStripRiDouble.TimerInterval = 5000
        Me.VDSizeToolStripRiDouble.Value = 0.0R
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.HelpToolStripButton, "HelpToolStripButton")
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        '
        'OptionsSplitContainer
        '
        resources.ApplyResources(Me.OptionsSplitContainer, "OptionsSplitContainer")
        Me.OptionsSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.OptionsSplitContainer.Name = "OptionsSplitContainer"
        '
        'OptionsSplitContainer.Panel1
        '
        Me.OptionsSplitContainer.Panel1.Controls.Add(Me.LinesDataGridView)
        Me.HelpProvider1.SetShowHelp(Me.OptionsSplitContainer.Panel1, CType(resources.GetObject("OptionsSplitContainer.Panel1.ShowHelp"), Boolean))
        '
        'OptionsSplitContainer.Panel2
        '
        Me.OptionsSplitContainer.Panel2.Controls.Add(Me.OptionsGroupBox)
        Me.OptionsSplitContainer.Panel2.Controls.Add(Me.GroupBox2)
        Me.OptionsSplitContainer.Panel2.Controls.Add(Me.LineStatsGroupBox)
        Me.HelpProvider1.SetShowHelp(Me.OptionsSplitContainer.Panel2, CType(resources.GetObject("OptionsSplitContainer.Panel2.ShowHelp"), Boolean))
        Me.HelpProvider1.SetShowHelp(Me.OptionsSplitContainer, CType(resources.GetObject("OptionsSplitContainer.ShowHelp"), Boolean))
        '
        'LinesDataGridView
        '
        Me.LinesDataGridView.AllowUserToAddRows = False
        Me.LinesDataGridView.AllowUserToDeleteRows = False
        Me.LinesDataGridView.AllowUserToResizeColumns = False
        Me.LinesDataGridView.AllowUserToResizeRows = False
        Me.LinesDataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.LinesDataGridView.BackgroundColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle25.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle25.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle25.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.LinesDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle25
        Me.LinesDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LinesDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ShowColumn, Me.TypeColumn, Me.PositionVertColumn, Me.LocationVert, Me.PositionHorzColumn, Me.LocationHoriz, Me.PositionRotColumn})
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LinesDataGridView.DefaultCellStyle = DataGridViewCellStyle26
        resources.ApplyResources(Me.LinesDataGridView, "LinesDataGridView")
        Me.LinesDataGridView.MultiSelect = False
        Me.LinesDataGridView.Name = "LinesDataGridView"
        Me.LinesDataGridView.RowHeadersVisible = False
        Me.LinesDataGridView.RowTemplate.Height = 24
        Me.LinesDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.HelpProvider1.SetShowHelp(Me.LinesDataGridView, CType(resources.GetObject("LinesDataGridView.ShowHelp"), Boolean))
        '
        'ShowColumn
        '
        Me.ShowColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ShowColumn.FillWeight = 177.665!
        resources.ApplyResources(Me.ShowColumn, "ShowColumn")
        Me.ShowColumn.Name = "ShowColumn"
        Me.ShowColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'TypeColumn
        '
        Me.TypeColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.TypeColumn.DefaultCellStyle = DataGridViewCellStyle18
        Me.TypeColumn.FillWeight = 87.05584!
        resources.ApplyResources(Me.TypeColumn, "TypeColumn")
        Me.TypeColumn.Name = "TypeColumn"
        Me.TypeColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'PositionVertColumn
        '
        Me.PositionVertColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PositionVertColumn.DecimalPlaces = 0
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.NullValue = Nothing
        Me.PositionVertColumn.DefaultCellStyle = DataGridViewCellStyle19
        Me.PositionVertColumn.FillWeight = 38.15759!
        resources.ApplyResources(Me.PositionVertColumn, "PositionVertColumn")
        Me.PositionVertColumn.Maximum = 0
        Me.PositionVertColumn.Minimum = 0
        Me.PositionVertColumn.Name = "PositionVertColumn"
        Me.PositionVertColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'LocationVert
        '
        Me.LocationVert.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.NullValue = Nothing
        Me.LocationVert.DefaultCellStyle = DataGridViewCellStyle20
        resources.ApplyResources(Me.LocationVert, "LocationVert")
        Me.LocationVert.Name = "LocationVert"
        Me.LocationVert.ReadOnly = True
        Me.LocationVert.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LocationVert.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PositionHorzColumn
        '
        Me.PositionHorzColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PositionHorzColumn.DecimalPlaces = 0
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PositionHorzColumn.DefaultCellStyle = DataGridViewCellStyle21
        Me.PositionHorzColumn.FillWeight = 38.15759!
        resources.ApplyResources(Me.PositionHorzColumn, "PositionHorzColumn")
        Me.PositionHorzColumn.Maximum = 0
        Me.PositionHorzColumn.Minimum = 0
        Me.PositionHorzColumn.Name = "PositionHorzColumn"
        Me.PositionHorzColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'LocationHoriz
        '
        Me.LocationHoriz.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.LocationHoriz.DefaultCellStyle = DataGridViewCellStyle22
        resources.ApplyResources(Me.LocationHoriz, "LocationHoriz")
        Me.LocationHoriz.Name = "LocationHoriz"
        Me.LocationHoriz.ReadOnly = True
        Me.LocationHoriz.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LocationHoriz.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PositionRotColumn
        '
        Me.PositionRotColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.PositionRotColumn.DecimalPlaces = 1
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.PositionRotColumn.DefaultCellStyle = DataGridViewCellStyle23
        resources.ApplyResources(Me.PositionRotColumn, "PositionRotColumn")
        Me.PositionRotColumn.Maximum = 0
        Me.PositionRotColumn.Minimum = 0
        Me.PositionRotColumn.Name = "PositionRotColumn"
        Me.PositionRotColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'OptionsGroupBox
        '
        Me.OptionsGroupBox.Controls.Add(Me.Label4)
        Me.OptionsGroupBox.Controls.Add(Me.YMaxRiDouble)
        Me.OptionsGroupBox.Controls.Add(Me.YMinRiDouble)
        Me.OptionsGroupBox.Controls.Add(Me.Label1)
        Me.OptionsGroupBox.Controls.Add(Me.FixedRadioButton)
        Me.OptionsGroupBox.Controls.Add(Me.AutoMinMaxRadioButton)
        Me.OptionsGroupBox.Controls.Add(Me.Auto0MaxRadioButton)
        resources.ApplyResources(Me.OptionsGroupBox, "OptionsGroupBox")
        Me.OptionsGroupBox.Name = "OptionsGroupBox"
        Me.HelpProvider1.SetShowHelp(Me.OptionsGroupBox, CType(resources.GetObject("OptionsGroupBox.ShowHelp"), Boolean))
        Me.OptionsGroupBox.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        '
        'YMaxRiDouble
        '
        Me.YMaxRiDouble.AllowInvalidValues = False
        Me.YMaxRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.YMaxRiDouble, "YMaxRiDouble")
        Me.YMaxRiDouble.Maximum = 1.7976931348623157E+308R
        Me.YMaxRiDouble.Minimum = -100000.0R
        Me.YMaxRiDouble.Name = "YMaxRiDouble"
        Me.YMaxRiDouble.NoCommaSeparators = False
        Me.HelpProvider1.SetShowHelp(Me.YMaxRiDouble, CType(resources.GetObject("YMaxRiDouble.ShowHelp"), Boolean))
        Me.YMaxRiDouble.TimerEnabled = False
        Me.YMaxRiDouble.TimerInterval = 5000
        Me.YMaxRiDouble.Value = 100.0R
        '
        'YMinRiDouble
        '
        Me.YMinRiDouble.AllowInvalidValues = False
        Me.YMinRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.YMinRiDouble, "YMinRiDouble")
        Me.YMinRiDouble.Maximum = 1.7976931348623157E+308R
        Me.YMinRiDouble.Minimum = -100000.0R
        Me.YMinRiDouble.Name = "YMinRiDouble"
        Me.YMinRiDouble.NoCommaSeparators = False
        Me.HelpProvider1.SetShowHelp(Me.YMinRiDouble, CType(resources.GetObject("YMinRiDouble.ShowHelp"), Boolean))
        Me.YMinRiDouble.TimerEnabled = False
        Me.YMinRiDouble.TimerInterval = 5000
        Me.YMinRiDouble.Value = 0.0R
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'FixedRadioButton
        '
        resources.ApplyResources(Me.FixedRadioButton, "FixedRadioButton")
        Me.FixedRadioButton.Name = "FixedRadioButton"
        Me.HelpProvider1.SetShowHelp(Me.FixedRadioButton, CType(resources.GetObject("FixedRadioButton.ShowHelp"), Boolean))
        Me.FixedRadioButton.UseVisualStyleBackColor = True
        '
        'AutoMinMaxRadioButton
        '
        resources.ApplyResources(Me.AutoMinMaxRadioButton, "AutoMinMaxRadioButton")
        Me.AutoMinMaxRadioButton.Name = "AutoMinMaxRadioButton"
        Me.HelpProvider1.SetShowHelp(Me.AutoMinMaxRadioButton, CType(resources.GetObject("AutoMinMaxRadioButton.ShowHelp"), Boolean))
        Me.AutoMinMaxRadioButton.UseVisualStyleBackColor = True
        '
        'Auto0MaxRadioButton
        '
        resources.ApplyResources(Me.Auto0MaxRadioButton, "Auto0MaxRadioButton")
        Me.Auto0MaxRadioButton.Checked = True
        Me.Auto0MaxRadioButton.Name = "Auto0MaxRadioButton"
        Me.HelpProvider1.SetShowHelp(Me.Auto0MaxRadioButton, CType(resources.GetObject("Auto0MaxRadioButton.ShowHelp"), Boolean))
        Me.Auto0MaxRadioButton.TabStop = True
        Me.Auto0MaxRadioButton.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.YAxisTextBox)
        Me.GroupBox2.Controls.Add(Me.XAxisTextBox)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        Me.HelpProvider1.SetShowHelp(Me.Label7, CType(resources.GetObject("Label7.ShowHelp"), Boolean))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        '
        'YAxisTextBox
        '
        resources.ApplyResources(Me.YAxisTextBox, "YAxisTextBox")
        Me.YAxisTextBox.Name = "YAxisTextBox"
        Me.YAxisTextBox.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.YAxisTextBox, CType(resources.GetObject("YAxisTextBox.ShowHelp"), Boolean))
        '
        'XAxisTextBox
        '
        resources.ApplyResources(Me.XAxisTextBox, "XAxisTextBox")
        Me.XAxisTextBox.Name = "XAxisTextBox"
        Me.XAxisTextBox.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.XAxisTextBox, CType(resources.GetObject("XAxisTextBox.ShowHelp"), Boolean))
        '
        'LineStatsGroupBox
        '
        Me.LineStatsGroupBox.Controls.Add(Me.LineStats3Label)
        Me.LineStatsGroupBox.Controls.Add(Me.LineStats2Label)
        Me.LineStatsGroupBox.Controls.Add(Me.LineStats1Label)
        resources.ApplyResources(Me.LineStatsGroupBox, "LineStatsGroupBox")
        Me.LineStatsGroupBox.Name = "LineStatsGroupBox"
        Me.HelpProvider1.SetShowHelp(Me.LineStatsGroupBox, CType(resources.GetObject("LineStatsGroupBox.ShowHelp"), Boolean))
        Me.LineStatsGroupBox.TabStop = False
        '
        'LineStats3Label
        '
        Me.LineStats3Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.LineStats3Label.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.LineStats3Label, "LineStats3Label")
        Me.LineStats3Label.Name = "LineStats3Label"
        Me.HelpProvider1.SetShowHelp(Me.LineStats3Label, CType(resources.GetObject("LineStats3Label.ShowHelp"), Boolean))
        '
        'LineStats2Label
        '
        Me.LineStats2Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.LineStats2Label.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.LineStats2Label, "LineStats2Label")
        Me.LineStats2Label.Name = "LineStats2Label"
        Me.HelpProvider1.SetShowHelp(Me.LineStats2Label, CType(resources.GetObject("LineStats2Label.ShowHelp"), Boolean))
        '
        'LineStats1Label
        '
        Me.LineStats1Label.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.LineStats1Label.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.LineStats1Label, "LineStats1Label")
        Me.LineStats1Label.Name = "LineStats1Label"
        Me.HelpProvider1.SetShowHelp(Me.LineStats1Label, CType(resources.GetObject("LineStats1Label.ShowHelp"), Boolean))
        '
        'RefreshGraphTimer
        '
        Me.RefreshGraphTimer.Interval = 1000
        '
        'GraphPanel
        '
        Me.GraphPanel.Controls.Add(Me.VerticalSplitContainer)
        resources.ApplyResources(Me.GraphPanel, "GraphPanel")
        Me.GraphPanel.Name = "GraphPanel"
        Me.HelpProvider1.SetShowHelp(Me.GraphPanel, CType(resources.GetObject("GraphPanel.ShowHelp"), Boolean))
        '
        'BottomPanel
        '
        resources.ApplyResources(Me.BottomPanel, "BottomPanel")
        Me.BottomPanel.Controls.Add(Me.OptionsSplitContainer)
        Me.BottomPanel.Name = "BottomPanel"
        Me.HelpProvider1.SetShowHelp(Me.BottomPanel, CType(resources.GetObject("BottomPanel.ShowHelp"), Boolean))
        '
        'NumericUpDownColumn1
        '
        Me.NumericUpDownColumn1.DecimalPlaces = 0
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NumericUpDownColumn1.DefaultCellStyle = DataGridViewCellStyle24
        resources.ApplyResources(Me.NumericUpDownColumn1, "NumericUpDownColumn1")
        Me.NumericUpDownColumn1.Maximum = 0
        Me.NumericUpDownColumn1.Minimum = 0
        Me.NumericUpDownColumn1.Name = "NumericUpDownColumn1"
        Me.NumericUpDownColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NumericUpDownColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'NumericUpDownColumn2
        '
        Me.NumericUpDownColumn2.DecimalPlaces = 0
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NumericUpDownColumn2.DefaultCellStyle = DataGridViewCellStyle13
        resources.ApplyResources(Me.NumericUpDownColumn2, "NumericUpDownColumn2")
        Me.NumericUpDownColumn2.Maximum = 0
        Me.NumericUpDownColumn2.Minimum = 0
        Me.NumericUpDownColumn2.Name = "NumericUpDownColumn2"
        Me.NumericUpDownColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NumericUpDownColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'NumericUpDownColumn3
        '
        Me.NumericUpDownColumn3.DecimalPlaces = 0
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.NumericUpDownColumn3.DefaultCellStyle = DataGridViewCellStyle14
        resources.ApplyResources(Me.NumericUpDownColumn3, "NumericUpDownColumn3")
        Me.NumericUpDownColumn3.Maximum = 0
        Me.NumericUpDownColumn3.Minimum = 0
        Me.NumericUpDownColumn3.Name = "NumericUpDownColumn3"
        Me.NumericUpDownColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NumericUpDownColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle15
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle16
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle17
        resources.ApplyResources(Me.DataGridViewTextBoxColumn3, "DataGridViewTextBoxColumn3")
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'RIXSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GraphPanel)
        Me.Controls.Add(Me.BottomPanel)
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.Name = "RIXSection"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.VerticalSplitContainer.Panel1.ResumeLayout(False)
        Me.VerticalSplitContainer.Panel2.ResumeLayout(False)
        Me.VerticalSplitContainer.Panel2.PerformLayout()
        CType(Me.VerticalSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.VerticalSplitContainer.ResumeLayout(False)
        Me.DisplayOptionsPanel.ResumeLayout(False)
        Me.DisplayOptsGroupBox.ResumeLayout(False)
        Me.DisplayOptsGroupBox.PerformLayout()
        Me.Marker1GroupBox.ResumeLayout(False)
        Me.Marker1GroupBox.PerformLayout()
        CType(Me.Marker1LevelNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Marker2GroupBox.ResumeLayout(False)
        Me.Marker2GroupBox.PerformLayout()
        CType(Me.Marker2LevelNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.OptionsSplitContainer.Panel1.ResumeLayout(False)
        Me.OptionsSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.OptionsSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsSplitContainer.ResumeLayout(False)
        CType(Me.LinesDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OptionsGroupBox.ResumeLayout(False)
        Me.OptionsGroupBox.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.LineStatsGroupBox.ResumeLayout(False)
        Me.GraphPanel.ResumeLayout(False)
        Me.BottomPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
