Partial Class IsoPlot2dCtl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IsoPlot2dCtl))
        Dim RoiCircle1 As SybeRio.ROICircle = New SybeRio.ROICircle
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.ImageCtl = New SybeRio.IsoPlot2dImage
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.MaxTrackBar = New System.Windows.Forms.TrackBar
        Me.MinTrackBar = New System.Windows.Forms.TrackBar
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.MinValueRiDouble = New RiDouble(Me.components)
        Me.MaxValueRiDouble = New RiDouble(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.Legend = New SybeRio.Legend
        Me.OptionsPanel = New System.Windows.Forms.Panel
        Me.CheckBoxCompleteListExport = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CustomRadioButton = New System.Windows.Forms.RadioButton
        Me.StdDeviationRadioButton = New System.Windows.Forms.RadioButton
        Me.ZeroToMaxRadioButton = New System.Windows.Forms.RadioButton
        Me.MinToMaxRadioButton = New System.Windows.Forms.RadioButton
        Me.UserLevelButton = New System.Windows.Forms.Button
        Me.DisplayOptsGroupBox = New System.Windows.Forms.GroupBox
        Me.PerformIsometricAnalysisCheckBox = New System.Windows.Forms.CheckBox
        Me.EditRoadButton = New System.Windows.Forms.Button
        Me.RoadDisplayCheckBox = New System.Windows.Forms.CheckBox
        Me.tsGridDisplay = New System.Windows.Forms.CheckBox
        Me.tsCrosshairs = New System.Windows.Forms.CheckBox
        Me.LogScaleCheckBox = New System.Windows.Forms.CheckBox
        Me.WhiteBackgroundCheckBox = New System.Windows.Forms.CheckBox
        Me.ContourLinesCheckBox = New System.Windows.Forms.CheckBox
        Me.CLDDisplayOptsGroupBox = New System.Windows.Forms.GroupBox
        Me.DrawArrayCirclesCheckBox = New System.Windows.Forms.CheckBox
        Me.NbrCLDRowsNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.NbrCLDColsNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.LocalCLDGroupBox = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.LocalCLDAreaRiDouble = New RiDouble(Me.components)
        Me.ColorErrorRefMethodGroupBox = New System.Windows.Forms.GroupBox
        Me.SpecifiedColorRadioButton = New System.Windows.Forms.RadioButton
        Me.AverageColorRadioButton = New System.Windows.Forms.RadioButton
        Me.ColorErrorGroupBox = New System.Windows.Forms.GroupBox
        Me.ThetaRiDouble = New RiDouble(Me.components)
        Me.Label9 = New System.Windows.Forms.Label
        Me.SemiAxisBRiDouble = New RiDouble(Me.components)
        Me.SemiAxisARiDouble = New RiDouble(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.ApplyButton = New System.Windows.Forms.Button
        Me.ReferencePointGroupBox = New System.Windows.Forms.GroupBox
        Me.RefvRiDouble = New RiDouble(Me.components)
        Me.LocYLabel = New System.Windows.Forms.Label
        Me.RefuRiDouble = New RiDouble(Me.components)
        Me.RefLvRiDouble = New RiDouble(Me.components)
        Me.LocYRiDouble = New RiDouble(Me.components)
        Me.LocXRiDouble = New RiDouble(Me.components)
        Me.LvLabel = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.LocXLabel = New System.Windows.Forms.Label
        Me.CLDRefMethodGroupBox = New System.Windows.Forms.GroupBox
        Me.LocalRadioButton = New System.Windows.Forms.RadioButton
        Me.GlobalRadioButton = New System.Windows.Forms.RadioButton
        Me.CLDGroupBox = New System.Windows.Forms.GroupBox
        Me.BrightnessRiDouble = New RiDouble(Me.components)
        Me.ColorRiDouble = New RiDouble(Me.components)
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.PrintToolStripButton1 = New System.Windows.Forms.ToolStripButton
        Me.CopyToolStripButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.ImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DataListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.OptionsToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.QuantityToolStripComboBox = New System.Windows.Forms.ToolStripComboBox
        Me.UserScaleToolStripDropDownButton = New System.Windows.Forms.ToolStripDropDownButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsSizeToFit = New System.Windows.Forms.ToolStripButton
        Me.tsZoomIn = New System.Windows.Forms.ToolStripButton
        Me.tsZoomOut = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel
        Me.ResolutionXToolStripRiNumericUpDown = New SybeRio.ToolStripRiNumericUpDown
        Me.MaxXContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SetToMaxValueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel
        Me.ResolutionYToolStripRiNumericUpDown = New SybeRio.ToolStripRiNumericUpDown
        Me.MaxYContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SetToMaxValueToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.MaxTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.OptionsPanel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.DisplayOptsGroupBox.SuspendLayout()
        Me.CLDDisplayOptsGroupBox.SuspendLayout()
        CType(Me.NbrCLDRowsNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NbrCLDColsNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LocalCLDGroupBox.SuspendLayout()
        Me.ColorErrorRefMethodGroupBox.SuspendLayout()
        Me.ColorErrorGroupBox.SuspendLayout()
        Me.ReferencePointGroupBox.SuspendLayout()
        Me.CLDRefMethodGroupBox.SuspendLayout()
        Me.CLDGroupBox.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.MaxXContextMenuStrip.SuspendLayout()
        Me.MaxYContextMenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.ImageCtl)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.OptionsPanel)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.CLDDisplayOptsGroupBox)
        Me.SplitContainer1.Panel2.Controls.Add(Me.LocalCLDGroupBox)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ColorErrorRefMethodGroupBox)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ColorErrorGroupBox)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ApplyButton)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ReferencePointGroupBox)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CLDRefMethodGroupBox)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CLDGroupBox)
        '
        'ImageCtl
        '
        Me.ImageCtl.BackColor = System.Drawing.Color.PowderBlue
        Me.ImageCtl.CrossHairDisplay = False
        resources.ApplyResources(Me.ImageCtl, "ImageCtl")
        Me.ImageCtl.DragMode = SybeRio.RiBitmapDragModeType.Normal
        Me.ImageCtl.FalseColor = False
        Me.ImageCtl.FalseColorCustomMaxValue = 0.0!
        Me.ImageCtl.FalseColorCustomMinValue = 0.0!
        Me.ImageCtl.FalseColorOption = SybeRio.MeasurementBase.FalseColorOptions.ZeroToMax
        Me.ImageCtl.GridDisplay = True
        Me.ImageCtl.ImageScale = CType(resources.GetObject("ImageCtl.ImageScale"), System.Drawing.PointF)
        Me.ImageCtl.Initialized = False
        Me.ImageCtl.LogScale = False
        Me.ImageCtl.MaxValue = 0.0!
        Me.ImageCtl.Measurement = Nothing
        Me.ImageCtl.MinValue = 0.0!
        Me.ImageCtl.Name = "ImageCtl"
        Me.ImageCtl.Quantity = SybeRio.QuantityEnum.Luminance
        Me.ImageCtl.RoadDisplay = False
        Me.ImageCtl.ROIArray = New SybeRio.RegionOfInterest(-1) {}
        Me.ImageCtl.ScaleMode = SybeRio.IsoPlot2dCtl.ImageScaleMode.Fit
        Me.ImageCtl.ShowContourLines = True
        Me.ImageCtl.ShowCursor = True
        Me.ImageCtl.UserLevelSet = Nothing
        RoiCircle1.BackgroundBrush = Nothing
        RoiCircle1.Diameter = 0.0!
        RoiCircle1.DistanceScale = SybeRio.DistanceScaleType.Physical
        RoiCircle1.DistanceUnit = SybeRio.DistanceUnitType.Millimeters
        RoiCircle1.DrawCircleCrosshairs = False
        RoiCircle1.Eval = Nothing
        RoiCircle1.Label = Nothing
        RoiCircle1.LabelList = Nothing
        RoiCircle1.Location = CType(resources.GetObject("RoiCircle1.Location"), System.Drawing.PointF)
        RoiCircle1.LocationDistanceScale = SybeRio.DistanceScaleType.Pixels
        RoiCircle1.LocationDistanceUnit = SybeRio.DistanceUnitType.Millimeters
        RoiCircle1.Radius = 0.0!
        RoiCircle1.Transformation = Nothing
        Me.ImageCtl.VirtualDetector = RoiCircle1
        Me.ImageCtl.WhiteBackground = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Panel4.Controls.Add(Me.Panel2)
        Me.Panel4.Controls.Add(Me.Panel5)
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel1)
        Me.Panel2.Controls.Add(Me.Panel3)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.MaxTrackBar)
        Me.Panel1.Controls.Add(Me.MinTrackBar)
        Me.Panel1.Controls.Add(Me.Panel6)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'MaxTrackBar
        '
        resources.ApplyResources(Me.MaxTrackBar, "MaxTrackBar")
        Me.MaxTrackBar.LargeChange = 10
        Me.MaxTrackBar.Maximum = 100
        Me.MaxTrackBar.Minimum = 1
        Me.MaxTrackBar.Name = "MaxTrackBar"
        Me.MaxTrackBar.TickFrequency = 10
        Me.MaxTrackBar.TickStyle = System.Windows.Forms.TickStyle.Both
        Me.MaxTrackBar.Value = 100
        '
        'MinTrackBar
        '
        resources.ApplyResources(Me.MinTrackBar, "MinTrackBar")
        Me.MinTrackBar.LargeChange = 10
        Me.MinTrackBar.Maximum = 99
        Me.MinTrackBar.Name = "MinTrackBar"
        Me.MinTrackBar.TickFrequency = 10
        Me.MinTrackBar.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'Panel6
        '
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Name = "Panel6"
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Label2)
        Me.Panel3.Controls.Add(Me.MinValueRiDouble)
        Me.Panel3.Controls.Add(Me.MaxValueRiDouble)
        Me.Panel3.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'MinValueRiDouble
        '
        Me.MinValueRiDouble.AllowInvalidValues = False
        Me.MinValueRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.MinValueRiDouble, "MinValueRiDouble")
        Me.MinValueRiDouble.Maximum = 1.0E+200
        Me.MinValueRiDouble.Minimum = -1.0E+200
        Me.MinValueRiDouble.Name = "MinValueRiDouble"
        Me.MinValueRiDouble.NoCommaSeparators = False
        Me.MinValueRiDouble.TimerEnabled = False
        Me.MinValueRiDouble.TimerInterval = 5000
        Me.MinValueRiDouble.Value = 0.0
        '
        'MaxValueRiDouble
        '
        Me.MaxValueRiDouble.AcceptsReturn = True
        Me.MaxValueRiDouble.AllowInvalidValues = False
        Me.MaxValueRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.MaxValueRiDouble, "MaxValueRiDouble")
        Me.MaxValueRiDouble.Maximum = 1.0E+200
        Me.MaxValueRiDouble.Minimum = -1.0E+200
        Me.MaxValueRiDouble.Name = "MaxValueRiDouble"
        Me.MaxValueRiDouble.NoCommaSeparators = False
        Me.MaxValueRiDouble.TimerEnabled = False
        Me.MaxValueRiDouble.TimerInterval = 5000
        Me.MaxValueRiDouble.Value = 0.0
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Legend)
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'Legend
        '
        resources.ApplyResources(Me.Legend, "Legend")
        Me.Legend.Name = "Legend"
        Me.Legend.Title = Nothing
        '
        'OptionsPanel
        '
        Me.OptionsPanel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.OptionsPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.OptionsPanel.Controls.Add(Me.CheckBoxCompleteListExport)
        Me.OptionsPanel.Controls.Add(Me.GroupBox1)
        Me.OptionsPanel.Controls.Add(Me.UserLevelButton)
        Me.OptionsPanel.Controls.Add(Me.DisplayOptsGroupBox)
        resources.ApplyResources(Me.OptionsPanel, "OptionsPanel")
        Me.OptionsPanel.Name = "OptionsPanel"
        '
        'CheckBoxCompleteListExport
        '
        resources.ApplyResources(Me.CheckBoxCompleteListExport, "CheckBoxCompleteListExport")
        Me.CheckBoxCompleteListExport.Checked = My.MySettings.Default.IsoPlot2dCompleteListExport
        Me.CheckBoxCompleteListExport.DataBindings.Add(New System.Windows.Forms.Binding("Checked", My.MySettings.Default, "IsoPlot2dCompleteListExport", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.CheckBoxCompleteListExport.Name = "CheckBoxCompleteListExport"
        Me.CheckBoxCompleteListExport.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CustomRadioButton)
        Me.GroupBox1.Controls.Add(Me.StdDeviationRadioButton)
        Me.GroupBox1.Controls.Add(Me.ZeroToMaxRadioButton)
        Me.GroupBox1.Controls.Add(Me.MinToMaxRadioButton)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'CustomRadioButton
        '
        resources.ApplyResources(Me.CustomRadioButton, "CustomRadioButton")
        Me.CustomRadioButton.Name = "CustomRadioButton"
        Me.CustomRadioButton.UseVisualStyleBackColor = True
        '
        'StdDeviationRadioButton
        '
        resources.ApplyResources(Me.StdDeviationRadioButton, "StdDeviationRadioButton")
        Me.StdDeviationRadioButton.Name = "StdDeviationRadioButton"
        Me.StdDeviationRadioButton.UseVisualStyleBackColor = True
        '
        'ZeroToMaxRadioButton
        '
        resources.ApplyResources(Me.ZeroToMaxRadioButton, "ZeroToMaxRadioButton")
        Me.ZeroToMaxRadioButton.Checked = True
        Me.ZeroToMaxRadioButton.Name = "ZeroToMaxRadioButton"
        Me.ZeroToMaxRadioButton.TabStop = True
        Me.ZeroToMaxRadioButton.UseVisualStyleBackColor = True
        '
        'MinToMaxRadioButton
        '
        resources.ApplyResources(Me.MinToMaxRadioButton, "MinToMaxRadioButton")
        Me.MinToMaxRadioButton.Name = "MinToMaxRadioButton"
        Me.MinToMaxRadioButton.UseVisualStyleBackColor = True
        '
        'UserLevelButton
        '
        Me.UserLevelButton.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.UserLevelButton, "UserLevelButton")
        Me.UserLevelButton.Name = "UserLevelButton"
        Me.UserLevelButton.UseVisualStyleBackColor = False
        '
        'DisplayOptsGroupBox
        '
        Me.DisplayOptsGroupBox.Controls.Add(Me.PerformIsometricAnalysisCheckBox)
        Me.DisplayOptsGroupBox.Controls.Add(Me.EditRoadButton)
        Me.DisplayOptsGroupBox.Controls.Add(Me.RoadDisplayCheckBox)
        Me.DisplayOptsGroupBox.Controls.Add(Me.tsGridDisplay)
        Me.DisplayOptsGroupBox.Controls.Add(Me.tsCrosshairs)
        Me.DisplayOptsGroupBox.Controls.Add(Me.LogScaleCheckBox)
        Me.DisplayOptsGroupBox.Controls.Add(Me.WhiteBackgroundCheckBox)
        Me.DisplayOptsGroupBox.Controls.Add(Me.ContourLinesCheckBox)
        resources.ApplyResources(Me.DisplayOptsGroupBox, "DisplayOptsGroupBox")
        Me.DisplayOptsGroupBox.Name = "DisplayOptsGroupBox"
        Me.DisplayOptsGroupBox.TabStop = False
        '
        'PerformIsometricAnalysisCheckBox
        '
        resources.ApplyResources(Me.PerformIsometricAnalysisCheckBox, "PerformIsometricAnalysisCheckBox")
        Me.PerformIsometricAnalysisCheckBox.Name = "PerformIsometricAnalysisCheckBox"
        Me.PerformIsometricAnalysisCheckBox.UseVisualStyleBackColor = True
        '
        'EditRoadButton
        '
        Me.EditRoadButton.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.EditRoadButton, "EditRoadButton")
        Me.EditRoadButton.Name = "EditRoadButton"
        Me.EditRoadButton.UseVisualStyleBackColor = False
        '
        'RoadDisplayCheckBox
        '
        resources.ApplyResources(Me.RoadDisplayCheckBox, "RoadDisplayCheckBox")
        Me.RoadDisplayCheckBox.Name = "RoadDisplayCheckBox"
        Me.RoadDisplayCheckBox.UseVisualStyleBackColor = True
        '
        'tsGridDisplay
        '
        resources.ApplyResources(Me.tsGridDisplay, "tsGridDisplay")
        Me.tsGridDisplay.Checked = True
        Me.tsGridDisplay.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsGridDisplay.Name = "tsGridDisplay"
        Me.tsGridDisplay.UseVisualStyleBackColor = True
        '
        'tsCrosshairs
        '
        resources.ApplyResources(Me.tsCrosshairs, "tsCrosshairs")
        Me.tsCrosshairs.Name = "tsCrosshairs"
        Me.tsCrosshairs.UseVisualStyleBackColor = True
        '
        'LogScaleCheckBox
        '
        resources.ApplyResources(Me.LogScaleCheckBox, "LogScaleCheckBox")
        Me.LogScaleCheckBox.Name = "LogScaleCheckBox"
        Me.LogScaleCheckBox.UseVisualStyleBackColor = True
        '
        'WhiteBackgroundCheckBox
        '
        resources.ApplyResources(Me.WhiteBackgroundCheckBox, "WhiteBackgroundCheckBox")
        Me.WhiteBackgroundCheckBox.Name = "WhiteBackgroundCheckBox"
        Me.WhiteBackgroundCheckBox.UseVisualStyleBackColor = True
        '
        'ContourLinesCheckBox
        '
        resources.ApplyResources(Me.ContourLinesCheckBox, "ContourLinesCheckBox")
        Me.ContourLinesCheckBox.Checked = True
        Me.ContourLinesCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ContourLinesCheckBox.Name = "ContourLinesCheckBox"
        Me.ContourLinesCheckBox.UseVisualStyleBackColor = True
        '
        'CLDDisplayOptsGroupBox
        '
        Me.CLDDisplayOptsGroupBox.Controls.Add(Me.DrawArrayCirclesCheckBox)
        Me.CLDDisplayOptsGroupBox.Controls.Add(Me.NbrCLDRowsNumericUpDown)
        Me.CLDDisplayOptsGroupBox.Controls.Add(Me.NbrCLDColsNumericUpDown)
        Me.CLDDisplayOptsGroupBox.Controls.Add(Me.Label12)
        Me.CLDDisplayOptsGroupBox.Controls.Add(Me.Label13)
        resources.ApplyResources(Me.CLDDisplayOptsGroupBox, "CLDDisplayOptsGroupBox")
        Me.CLDDisplayOptsGroupBox.Name = "CLDDisplayOptsGroupBox"
        Me.CLDDisplayOptsGroupBox.TabStop = False
        '
        'DrawArrayCirclesCheckBox
        '
        resources.ApplyResources(Me.DrawArrayCirclesCheckBox, "DrawArrayCirclesCheckBox")
        Me.DrawArrayCirclesCheckBox.Name = "DrawArrayCirclesCheckBox"
        Me.DrawArrayCirclesCheckBox.UseVisualStyleBackColor = True
        '
        'NbrCLDRowsNumericUpDown
        '
        resources.ApplyResources(Me.NbrCLDRowsNumericUpDown, "NbrCLDRowsNumericUpDown")
        Me.NbrCLDRowsNumericUpDown.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NbrCLDRowsNumericUpDown.Name = "NbrCLDRowsNumericUpDown"
        Me.NbrCLDRowsNumericUpDown.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'NbrCLDColsNumericUpDown
        '
        resources.ApplyResources(Me.NbrCLDColsNumericUpDown, "NbrCLDColsNumericUpDown")
        Me.NbrCLDColsNumericUpDown.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.NbrCLDColsNumericUpDown.Name = "NbrCLDColsNumericUpDown"
        Me.NbrCLDColsNumericUpDown.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'LocalCLDGroupBox
        '
        Me.LocalCLDGroupBox.Controls.Add(Me.Label11)
        Me.LocalCLDGroupBox.Controls.Add(Me.Label10)
        Me.LocalCLDGroupBox.Controls.Add(Me.LocalCLDAreaRiDouble)
        resources.ApplyResources(Me.LocalCLDGroupBox, "LocalCLDGroupBox")
        Me.LocalCLDGroupBox.Name = "LocalCLDGroupBox"
        Me.LocalCLDGroupBox.TabStop = False
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'LocalCLDAreaRiDouble
        '
        Me.LocalCLDAreaRiDouble.AllowInvalidValues = False
        Me.LocalCLDAreaRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.LocalCLDAreaRiDouble, "LocalCLDAreaRiDouble")
        Me.LocalCLDAreaRiDouble.Maximum = 5.0
        Me.LocalCLDAreaRiDouble.Minimum = 0.0
        Me.LocalCLDAreaRiDouble.Name = "LocalCLDAreaRiDouble"
        Me.LocalCLDAreaRiDouble.NoCommaSeparators = False
        Me.LocalCLDAreaRiDouble.TimerEnabled = False
        Me.LocalCLDAreaRiDouble.TimerInterval = 5000
        Me.LocalCLDAreaRiDouble.Value = 1.0
        '
        'ColorErrorRefMethodGroupBox
        '
        Me.ColorErrorRefMethodGroupBox.Controls.Add(Me.SpecifiedColorRadioButton)
        Me.ColorErrorRefMethodGroupBox.Controls.Add(Me.AverageColorRadioButton)
        resources.ApplyResources(Me.ColorErrorRefMethodGroupBox, "ColorErrorRefMethodGroupBox")
        Me.ColorErrorRefMethodGroupBox.Name = "ColorErrorRefMethodGroupBox"
        Me.ColorErrorRefMethodGroupBox.TabStop = False
        '
        'SpecifiedColorRadioButton
        '
        resources.ApplyResources(Me.SpecifiedColorRadioButton, "SpecifiedColorRadioButton")
        Me.SpecifiedColorRadioButton.Checked = True
        Me.SpecifiedColorRadioButton.Name = "SpecifiedColorRadioButton"
        Me.SpecifiedColorRadioButton.TabStop = True
        Me.SpecifiedColorRadioButton.UseVisualStyleBackColor = True
        '
        'AverageColorRadioButton
        '
        resources.ApplyResources(Me.AverageColorRadioButton, "AverageColorRadioButton")
        Me.AverageColorRadioButton.Name = "AverageColorRadioButton"
        Me.AverageColorRadioButton.UseVisualStyleBackColor = True
        '
        'ColorErrorGroupBox
        '
        Me.ColorErrorGroupBox.Controls.Add(Me.ThetaRiDouble)
        Me.ColorErrorGroupBox.Controls.Add(Me.Label9)
        Me.ColorErrorGroupBox.Controls.Add(Me.SemiAxisBRiDouble)
        Me.ColorErrorGroupBox.Controls.Add(Me.SemiAxisARiDouble)
        Me.ColorErrorGroupBox.Controls.Add(Me.Label5)
        Me.ColorErrorGroupBox.Controls.Add(Me.Label6)
        resources.ApplyResources(Me.ColorErrorGroupBox, "ColorErrorGroupBox")
        Me.ColorErrorGroupBox.Name = "ColorErrorGroupBox"
        Me.ColorErrorGroupBox.TabStop = False
        '
        'ThetaRiDouble
        '
        Me.ThetaRiDouble.AllowInvalidValues = False
        Me.ThetaRiDouble.DecimalPlaces = 2
        resources.ApplyResources(Me.ThetaRiDouble, "ThetaRiDouble")
        Me.ThetaRiDouble.Maximum = 360.0
        Me.ThetaRiDouble.Minimum = 0.0
        Me.ThetaRiDouble.Name = "ThetaRiDouble"
        Me.ThetaRiDouble.NoCommaSeparators = False
        Me.ThetaRiDouble.TimerEnabled = False
        Me.ThetaRiDouble.TimerInterval = 5000
        Me.ThetaRiDouble.Value = 0.0
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'SemiAxisBRiDouble
        '
        Me.SemiAxisBRiDouble.AllowInvalidValues = False
        Me.SemiAxisBRiDouble.DecimalPlaces = 4
        resources.ApplyResources(Me.SemiAxisBRiDouble, "SemiAxisBRiDouble")
        Me.SemiAxisBRiDouble.Maximum = 1.0
        Me.SemiAxisBRiDouble.Minimum = 0.0
        Me.SemiAxisBRiDouble.Name = "SemiAxisBRiDouble"
        Me.SemiAxisBRiDouble.NoCommaSeparators = False
        Me.SemiAxisBRiDouble.TimerEnabled = False
        Me.SemiAxisBRiDouble.TimerInterval = 5000
        Me.SemiAxisBRiDouble.Value = 0.0001
        '
        'SemiAxisARiDouble
        '
        Me.SemiAxisARiDouble.AllowInvalidValues = False
        Me.SemiAxisARiDouble.DecimalPlaces = 4
        resources.ApplyResources(Me.SemiAxisARiDouble, "SemiAxisARiDouble")
        Me.SemiAxisARiDouble.Maximum = 1.0
        Me.SemiAxisARiDouble.Minimum = 0.0
        Me.SemiAxisARiDouble.Name = "SemiAxisARiDouble"
        Me.SemiAxisARiDouble.NoCommaSeparators = False
        Me.SemiAxisARiDouble.TimerEnabled = False
        Me.SemiAxisARiDouble.TimerInterval = 5000
        Me.SemiAxisARiDouble.Value = 0.0001
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'ApplyButton
        '
        resources.ApplyResources(Me.ApplyButton, "ApplyButton")
        Me.ApplyButton.Name = "ApplyButton"
        Me.ApplyButton.UseVisualStyleBackColor = True
        '
        'ReferencePointGroupBox
        '
        Me.ReferencePointGroupBox.Controls.Add(Me.RefvRiDouble)
        Me.ReferencePointGroupBox.Controls.Add(Me.LocYLabel)
        Me.ReferencePointGroupBox.Controls.Add(Me.RefuRiDouble)
        Me.ReferencePointGroupBox.Controls.Add(Me.RefLvRiDouble)
        Me.ReferencePointGroupBox.Controls.Add(Me.LocYRiDouble)
        Me.ReferencePointGroupBox.Controls.Add(Me.LocXRiDouble)
        Me.ReferencePointGroupBox.Controls.Add(Me.LvLabel)
        Me.ReferencePointGroupBox.Controls.Add(Me.Label8)
        Me.ReferencePointGroupBox.Controls.Add(Me.Label7)
        Me.ReferencePointGroupBox.Controls.Add(Me.LocXLabel)
        resources.ApplyResources(Me.ReferencePointGroupBox, "ReferencePointGroupBox")
        Me.ReferencePointGroupBox.Name = "ReferencePointGroupBox"
        Me.ReferencePointGroupBox.TabStop = False
        '
        'RefvRiDouble
        '
        Me.RefvRiDouble.AllowInvalidValues = False
        Me.RefvRiDouble.DecimalPlaces = 4
        resources.ApplyResources(Me.RefvRiDouble, "RefvRiDouble")
        Me.RefvRiDouble.Maximum = 1.7976931348623157E+308
        Me.RefvRiDouble.Minimum = 0.0
        Me.RefvRiDouble.Name = "RefvRiDouble"
        Me.RefvRiDouble.NoCommaSeparators = False
        Me.RefvRiDouble.TimerEnabled = False
        Me.RefvRiDouble.TimerInterval = 5000
        Me.RefvRiDouble.Value = 0.0
        '
        'LocYLabel
        '
        resources.ApplyResources(Me.LocYLabel, "LocYLabel")
        Me.LocYLabel.Name = "LocYLabel"
        '
        'RefuRiDouble
        '
        Me.RefuRiDouble.AllowInvalidValues = False
        Me.RefuRiDouble.DecimalPlaces = 4
        resources.ApplyResources(Me.RefuRiDouble, "RefuRiDouble")
        Me.RefuRiDouble.Maximum = 1.7976931348623157E+308
        Me.RefuRiDouble.Minimum = 0.0
        Me.RefuRiDouble.Name = "RefuRiDouble"
        Me.RefuRiDouble.NoCommaSeparators = False
        Me.RefuRiDouble.TimerEnabled = False
        Me.RefuRiDouble.TimerInterval = 5000
        Me.RefuRiDouble.Value = 0.0
        '
        'RefLvRiDouble
        '
        Me.RefLvRiDouble.AllowInvalidValues = False
        Me.RefLvRiDouble.DecimalPlaces = 4
        resources.ApplyResources(Me.RefLvRiDouble, "RefLvRiDouble")
        Me.RefLvRiDouble.Maximum = 1.7976931348623157E+308
        Me.RefLvRiDouble.Minimum = 0.0
        Me.RefLvRiDouble.Name = "RefLvRiDouble"
        Me.RefLvRiDouble.NoCommaSeparators = False
        Me.RefLvRiDouble.TimerEnabled = False
        Me.RefLvRiDouble.TimerInterval = 5000
        Me.RefLvRiDouble.Value = 0.0
        '
        'LocYRiDouble
        '
        Me.LocYRiDouble.AllowInvalidValues = False
        Me.LocYRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.LocYRiDouble, "LocYRiDouble")
        Me.LocYRiDouble.Maximum = 1.7976931348623157E+308
        Me.LocYRiDouble.Minimum = -1.0000000000000001E+100
        Me.LocYRiDouble.Name = "LocYRiDouble"
        Me.LocYRiDouble.NoCommaSeparators = False
        Me.LocYRiDouble.TimerEnabled = False
        Me.LocYRiDouble.TimerInterval = 5000
        Me.LocYRiDouble.Value = 0.0
        '
        'LocXRiDouble
        '
        Me.LocXRiDouble.AllowInvalidValues = False
        Me.LocXRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.LocXRiDouble, "LocXRiDouble")
        Me.LocXRiDouble.Maximum = 1.7976931348623157E+308
        Me.LocXRiDouble.Minimum = -1.0000000000000001E+100
        Me.LocXRiDouble.Name = "LocXRiDouble"
        Me.LocXRiDouble.NoCommaSeparators = False
        Me.LocXRiDouble.TimerEnabled = False
        Me.LocXRiDouble.TimerInterval = 5000
        Me.LocXRiDouble.Value = 0.0
        '
        'LvLabel
        '
        resources.ApplyResources(Me.LvLabel, "LvLabel")
        Me.LvLabel.Name = "LvLabel"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'LocXLabel
        '
        resources.ApplyResources(Me.LocXLabel, "LocXLabel")
        Me.LocXLabel.Name = "LocXLabel"
        '
        'CLDRefMethodGroupBox
        '
        Me.CLDRefMethodGroupBox.Controls.Add(Me.LocalRadioButton)
        Me.CLDRefMethodGroupBox.Controls.Add(Me.GlobalRadioButton)
        resources.ApplyResources(Me.CLDRefMethodGroupBox, "CLDRefMethodGroupBox")
        Me.CLDRefMethodGroupBox.Name = "CLDRefMethodGroupBox"
        Me.CLDRefMethodGroupBox.TabStop = False
        '
        'LocalRadioButton
        '
        resources.ApplyResources(Me.LocalRadioButton, "LocalRadioButton")
        Me.LocalRadioButton.Name = "LocalRadioButton"
        Me.LocalRadioButton.UseVisualStyleBackColor = True
        '
        'GlobalRadioButton
        '
        resources.ApplyResources(Me.GlobalRadioButton, "GlobalRadioButton")
        Me.GlobalRadioButton.Checked = True
        Me.GlobalRadioButton.Name = "GlobalRadioButton"
        Me.GlobalRadioButton.TabStop = True
        Me.GlobalRadioButton.UseVisualStyleBackColor = True
        '
        'CLDGroupBox
        '
        Me.CLDGroupBox.Controls.Add(Me.BrightnessRiDouble)
        Me.CLDGroupBox.Controls.Add(Me.ColorRiDouble)
        Me.CLDGroupBox.Controls.Add(Me.Label4)
        Me.CLDGroupBox.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.CLDGroupBox, "CLDGroupBox")
        Me.CLDGroupBox.Name = "CLDGroupBox"
        Me.CLDGroupBox.TabStop = False
        '
        'BrightnessRiDouble
        '
        Me.BrightnessRiDouble.AllowInvalidValues = False
        Me.BrightnessRiDouble.DecimalPlaces = 1
        resources.ApplyResources(Me.BrightnessRiDouble, "BrightnessRiDouble")
        Me.BrightnessRiDouble.Maximum = 1.0
        Me.BrightnessRiDouble.Minimum = 0.0
        Me.BrightnessRiDouble.Name = "BrightnessRiDouble"
        Me.BrightnessRiDouble.NoCommaSeparators = False
        Me.BrightnessRiDouble.TimerEnabled = False
        Me.BrightnessRiDouble.TimerInterval = 5000
        Me.BrightnessRiDouble.Value = 1.0
        '
        'ColorRiDouble
        '
        Me.ColorRiDouble.AllowInvalidValues = False
        Me.ColorRiDouble.DecimalPlaces = 1
        resources.ApplyResources(Me.ColorRiDouble, "ColorRiDouble")
        Me.ColorRiDouble.Maximum = 100000.0
        Me.ColorRiDouble.Minimum = 0.0
        Me.ColorRiDouble.Name = "ColorRiDouble"
        Me.ColorRiDouble.NoCommaSeparators = False
        Me.ColorRiDouble.TimerEnabled = False
        Me.ColorRiDouble.TimerInterval = 5000
        Me.ColorRiDouble.Value = 1.0
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolStripButton, Me.PrintToolStripButton1, Me.CopyToolStripButton1, Me.ToolStripSeparator5, Me.OptionsToolStripButton, Me.ToolStripSeparator2, Me.QuantityToolStripComboBox, Me.UserScaleToolStripDropDownButton, Me.ToolStripSeparator3, Me.tsSizeToFit, Me.tsZoomIn, Me.tsZoomOut, Me.ToolStripSeparator1, Me.ToolStripLabel1, Me.ResolutionXToolStripRiNumericUpDown, Me.ToolStripLabel2, Me.ResolutionYToolStripRiNumericUpDown, Me.ToolStripSeparator4, Me.HelpToolStripButton})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.SaveToolStripButton, "SaveToolStripButton")
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        '
        'PrintToolStripButton1
        '
        Me.PrintToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.PrintToolStripButton1, "PrintToolStripButton1")
        Me.PrintToolStripButton1.Name = "PrintToolStripButton1"
        '
        'CopyToolStripButton1
        '
        Me.CopyToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CopyToolStripButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImageToolStripMenuItem, Me.DataToolStripMenuItem, Me.DataListToolStripMenuItem})
        resources.ApplyResources(Me.CopyToolStripButton1, "CopyToolStripButton1")
        Me.CopyToolStripButton1.Name = "CopyToolStripButton1"
        '
        'ImageToolStripMenuItem
        '
        Me.ImageToolStripMenuItem.Name = "ImageToolStripMenuItem"
        resources.ApplyResources(Me.ImageToolStripMenuItem, "ImageToolStripMenuItem")
        '
        'DataToolStripMenuItem
        '
        Me.DataToolStripMenuItem.Name = "DataToolStripMenuItem"
        resources.ApplyResources(Me.DataToolStripMenuItem, "DataToolStripMenuItem")
        '
        'DataListToolStripMenuItem
        '
        Me.DataListToolStripMenuItem.Name = "DataListToolStripMenuItem"
        resources.ApplyResources(Me.DataListToolStripMenuItem, "DataListToolStripMenuItem")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'OptionsToolStripButton
        '
        Me.OptionsToolStripButton.CheckOnClick = True
        Me.OptionsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.OptionsToolStripButton, "OptionsToolStripButton")
        Me.OptionsToolStripButton.Name = "OptionsToolStripButton"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'QuantityToolStripComboBox
        '
        Me.QuantityToolStripComboBox.AutoCompleteCustomSource.AddRange(New String() {resources.GetString("QuantityToolStripComboBox.AutoCompleteCustomSource"), resources.GetString("QuantityToolStripComboBox.AutoCompleteCustomSource1"), resources.GetString("QuantityToolStripComboBox.AutoCompleteCustomSource2"), resources.GetString("QuantityToolStripComboBox.AutoCompleteCustomSource3"), resources.GetString("QuantityToolStripComboBox.AutoCompleteCustomSource4"), resources.GetString("QuantityToolStripComboBox.AutoCompleteCustomSource5")})
        Me.QuantityToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.QuantityToolStripComboBox.Name = "QuantityToolStripComboBox"
        resources.ApplyResources(Me.QuantityToolStripComboBox, "QuantityToolStripComboBox")
        '
        'UserScaleToolStripDropDownButton
        '
        Me.UserScaleToolStripDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.UserScaleToolStripDropDownButton, "UserScaleToolStripDropDownButton")
        Me.UserScaleToolStripDropDownButton.Name = "UserScaleToolStripDropDownButton"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'tsSizeToFit
        '
        Me.tsSizeToFit.Checked = True
        Me.tsSizeToFit.CheckOnClick = True
        Me.tsSizeToFit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsSizeToFit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsSizeToFit, "tsSizeToFit")
        Me.tsSizeToFit.Name = "tsSizeToFit"
        '
        'tsZoomIn
        '
        Me.tsZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsZoomIn, "tsZoomIn")
        Me.tsZoomIn.Name = "tsZoomIn"
        '
        'tsZoomOut
        '
        Me.tsZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsZoomOut, "tsZoomOut")
        Me.tsZoomOut.Name = "tsZoomOut"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        resources.ApplyResources(Me.ToolStripLabel1, "ToolStripLabel1")
        '
        'ResolutionXToolStripRiNumericUpDown
        '
        resources.ApplyResources(Me.ResolutionXToolStripRiNumericUpDown, "ResolutionXToolStripRiNumericUpDown")
        Me.ResolutionXToolStripRiNumericUpDown.ContextMenuStrip = Me.MaxXContextMenuStrip
        Me.ResolutionXToolStripRiNumericUpDown.DecimalPlaces = 0
        Me.ResolutionXToolStripRiNumericUpDown.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.ResolutionXToolStripRiNumericUpDown.Maximum = New Decimal(New Integer() {1874919423, 2328306, 0, 0})
        Me.ResolutionXToolStripRiNumericUpDown.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.ResolutionXToolStripRiNumericUpDown.Name = "ResolutionXToolStripRiNumericUpDown"
        Me.ResolutionXToolStripRiNumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ResolutionXToolStripRiNumericUpDown.Value = New Decimal(New Integer() {300, 0, 0, 0})
        '
        'MaxXContextMenuStrip
        '
        Me.MaxXContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetToMaxValueToolStripMenuItem})
        Me.MaxXContextMenuStrip.Name = "MaxContextMenuStrip"
        Me.MaxXContextMenuStrip.ShowImageMargin = False
        resources.ApplyResources(Me.MaxXContextMenuStrip, "MaxXContextMenuStrip")
        '
        'SetToMaxValueToolStripMenuItem
        '
        Me.SetToMaxValueToolStripMenuItem.Name = "SetToMaxValueToolStripMenuItem"
        resources.ApplyResources(Me.SetToMaxValueToolStripMenuItem, "SetToMaxValueToolStripMenuItem")
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        resources.ApplyResources(Me.ToolStripLabel2, "ToolStripLabel2")
        '
        'ResolutionYToolStripRiNumericUpDown
        '
        resources.ApplyResources(Me.ResolutionYToolStripRiNumericUpDown, "ResolutionYToolStripRiNumericUpDown")
        Me.ResolutionYToolStripRiNumericUpDown.ContextMenuStrip = Me.MaxYContextMenuStrip
        Me.ResolutionYToolStripRiNumericUpDown.DecimalPlaces = 0
        Me.ResolutionYToolStripRiNumericUpDown.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.ResolutionYToolStripRiNumericUpDown.Maximum = New Decimal(New Integer() {1874919423, 2328306, 0, 0})
        Me.ResolutionYToolStripRiNumericUpDown.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.ResolutionYToolStripRiNumericUpDown.Name = "ResolutionYToolStripRiNumericUpDown"
        Me.ResolutionYToolStripRiNumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ResolutionYToolStripRiNumericUpDown.Value = New Decimal(New Integer() {200, 0, 0, 0})
        '
        'MaxYContextMenuStrip
        '
        Me.MaxYContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetToMaxValueToolStripMenuItem1})
        Me.MaxYContextMenuStrip.Name = "MaxYContextMenuStrip"
        Me.MaxYContextMenuStrip.ShowImageMargin = False
        resources.ApplyResources(Me.MaxYContextMenuStrip, "MaxYContextMenuStrip")
        '
        'SetToMaxValueToolStripMenuItem1
        '
        Me.SetToMaxValueToolStripMenuItem1.Name = "SetToMaxValueToolStripMenuItem1"
        resources.ApplyResources(Me.SetToMaxValueToolStripMenuItem1, "SetToMaxValueToolStripMenuItem1")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.HelpToolStripButton, "HelpToolStripButton")
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 250
        '
        'IsoPlot2dCtl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "IsoPlot2dCtl"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.MaxTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.OptionsPanel.ResumeLayout(False)
        Me.OptionsPanel.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.DisplayOptsGroupBox.ResumeLayout(False)
        Me.DisplayOptsGroupBox.PerformLayout()
        Me.CLDDisplayOptsGroupBox.ResumeLayout(False)
        Me.CLDDisplayOptsGroupBox.PerformLayout()
        CType(Me.NbrCLDRowsNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NbrCLDColsNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LocalCLDGroupBox.ResumeLayout(False)
        Me.LocalCLDGroupBox.PerformLayout()
        Me.ColorErrorRefMethodGroupBox.ResumeLayout(False)
        Me.ColorErrorRefMethodGroupBox.PerformLayout()
        Me.ColorErrorGroupBox.ResumeLayout(False)
        Me.ColorErrorGroupBox.PerformLayout()
        Me.ReferencePointGroupBox.ResumeLayout(False)
        Me.ReferencePointGroupBox.PerformLayout()
        Me.CLDRefMethodGroupBox.ResumeLayout(False)
        Me.CLDRefMethodGroupBox.PerformLayout()
        Me.CLDGroupBox.ResumeLayout(False)
        Me.CLDGroupBox.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MaxXContextMenuStrip.ResumeLayout(False)
        Me.MaxYContextMenuStrip.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MaxTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents MinTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MinValueRiDouble As RiDouble
    Friend WithEvents MaxValueRiDouble As RiDouble
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Legend As SybeRio.Legend
    Friend WithEvents OptionsPanel As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CustomRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents UserLevelButton As System.Windows.Forms.Button
    Friend WithEvents DisplayOptsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CLDDisplayOptsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DrawArrayCirclesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents NbrCLDRowsNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents NbrCLDColsNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LocalCLDGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LocalCLDAreaRiDouble As RiDouble
    Friend WithEvents ColorErrorRefMethodGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SpecifiedColorRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AverageColorRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ColorErrorGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ThetaRiDouble As RiDouble
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents SemiAxisBRiDouble As RiDouble
    Friend WithEvents SemiAxisARiDouble As RiDouble
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents ReferencePointGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RefvRiDouble As RiDouble
    Friend WithEvents LocYLabel As System.Windows.Forms.Label
    Friend WithEvents RefuRiDouble As RiDouble
    Friend WithEvents RefLvRiDouble As RiDouble
    Friend WithEvents LocYRiDouble As RiDouble
    Friend WithEvents LocXRiDouble As RiDouble
    Friend WithEvents LvLabel As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LocXLabel As System.Windows.Forms.Label
    Friend WithEvents CLDRefMethodGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LocalRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents GlobalRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CLDGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents BrightnessRiDouble As RiDouble
    Friend WithEvents ColorRiDouble As RiDouble
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents CopyToolStripButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionsToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QuantityToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents UserScaleToolStripDropDownButton As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsSizeToFit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents MaxXContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SetToMaxValueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents MaxYContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SetToMaxValueToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
End Class
