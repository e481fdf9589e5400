Partial Public Class RiBitmapCtl
    Inherits System.Windows.Forms.UserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RiBitmapCtl))
        Dim componentcieColor1 As SybeRio.CIEColor = New SybeRio.CIEColor
        Dim componentRoiCircle1 As SybeRio.ROICircle = New SybeRio.ROICircle
        Me.MinMaxOptionsPanel = New System.Windows.Forms.Panel
        Me.MaxTrackBar = New System.Windows.Forms.TrackBar
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.MinTrackBar = New System.Windows.Forms.TrackBar
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.MinMaxInputPanel = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CustomRadioButton = New System.Windows.Forms.RadioButton
        Me.StdDeviationRadioButton = New System.Windows.Forms.RadioButton
        Me.ZeroToMaxRadioButton = New System.Windows.Forms.RadioButton
        Me.MinToMaxRadioButton = New System.Windows.Forms.RadioButton
        Me.MaxValueRiDouble = New SybeRio.RiDouble(Me.components)
        Me.MinValueRiDouble = New SybeRio.RiDouble(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.VirtualDetectorPanel = New System.Windows.Forms.Panel
        Me.UserLevelButton = New System.Windows.Forms.Button
        Me.DisplayOptsGroupBox = New System.Windows.Forms.GroupBox
        Me.CustomOptionCheckBox = New System.Windows.Forms.CheckBox
        Me.InterpolateImageCheckBox = New System.Windows.Forms.CheckBox
        Me.EditRoadButton = New System.Windows.Forms.Button
        Me.RoadDisplayCheckBox = New System.Windows.Forms.CheckBox
        Me.ShowMinMaxCheckBox = New System.Windows.Forms.CheckBox
        Me.GridDisplayCheckbox = New System.Windows.Forms.CheckBox
        Me.CrosshairsCheckbox = New System.Windows.Forms.CheckBox
        Me.LogScaleCheckBox = New System.Windows.Forms.CheckBox
        Me.WhiteBackgroundCheckBox = New System.Windows.Forms.CheckBox
        Me.ContourLinesCheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.SEMUCheckBox = New System.Windows.Forms.CheckBox
        Me.RefColorButton = New System.Windows.Forms.Button
        Me.LABCheckBox = New System.Windows.Forms.CheckBox
        Me.VDPanel = New System.Windows.Forms.Panel
        Me.CircleRadioButton = New System.Windows.Forms.RadioButton
        Me.PolygonRadioButton = New System.Windows.Forms.RadioButton
        Me.RectangleRadioButton = New System.Windows.Forms.RadioButton
        Me.VDSizeLabel = New System.Windows.Forms.Label
        Me.VDHeightLabel = New System.Windows.Forms.Label
        Me.VDWidthLabel = New System.Windows.Forms.Label
        Me.VDSizeRiDouble = New SybeRio.RiDouble(Me.components)
        Me.VDWidthRiDouble = New SybeRio.RiDouble(Me.components)
        Me.VDHeightRiDouble = New SybeRio.RiDouble(Me.components)
        Me.TristimulusCheckBox = New System.Windows.Forms.CheckBox
        Me.ColorSpacevCheckBox = New System.Windows.Forms.CheckBox
        Me.CCTCheckBox = New System.Windows.Forms.CheckBox
        Me.PixelLocCheckBox = New System.Windows.Forms.CheckBox
        Me.RefreshTimer = New System.Windows.Forms.Timer(Me.components)
        Me.VDTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.tsCIEPrint = New System.Windows.Forms.ToolStripButton
        Me.CopyToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.OptionsToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.QuantityToolStripComboBox = New System.Windows.Forms.ToolStripComboBox
        Me.FalseColorToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.UserScaleToolStripDropDownButton = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.CustomButtonToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.tsSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ts1To1 = New System.Windows.Forms.ToolStripButton
        Me.tsSizeToFit = New System.Windows.Forms.ToolStripButton
        Me.tsZoomIn = New System.Windows.Forms.ToolStripButton
        Me.tsZoomOut = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.CursorValueToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.VDSizeToolStripLabel = New System.Windows.Forms.ToolStripLabel
        Me.VDSizeToolStripRiDouble = New SybeRio.ToolStripRiDouble(Me.components)
        Me.toolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.DefinePOIButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ImageCtl = New SybeRio.RiBitmapImage
        Me.MinMaxOptionsPanel.SuspendLayout()
        CType(Me.MaxTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MinMaxInputPanel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.VirtualDetectorPanel.SuspendLayout()
        Me.DisplayOptsGroupBox.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.VDPanel.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MinMaxOptionsPanel
        '
        Me.MinMaxOptionsPanel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.MinMaxOptionsPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MinMaxOptionsPanel.Controls.Add(Me.MaxTrackBar)
        Me.MinMaxOptionsPanel.Controls.Add(Me.Panel1)
        Me.MinMaxOptionsPanel.Controls.Add(Me.MinTrackBar)
        Me.MinMaxOptionsPanel.Controls.Add(Me.Panel6)
        Me.MinMaxOptionsPanel.Controls.Add(Me.MinMaxInputPanel)
        resources.ApplyResources(Me.MinMaxOptionsPanel, "MinMaxOptionsPanel")
        Me.MinMaxOptionsPanel.Name = "MinMaxOptionsPanel"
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
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'MinTrackBar
        '
        resources.ApplyResources(Me.MinTrackBar, "MinTrackBar")
        Me.MinTrackBar.LargeChange = 10
        Me.MinTrackBar.Maximum = 100
        Me.MinTrackBar.Name = "MinTrackBar"
        Me.MinTrackBar.SmallChange = 1
        Me.MinTrackBar.TickFrequency = 10
        Me.MinTrackBar.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'Panel6
        '
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.Name = "Panel6"
        '
        'MinMaxInputPanel
        '
        Me.MinMaxInputPanel.Controls.Add(Me.GroupBox1)
        Me.MinMaxInputPanel.Controls.Add(Me.MaxValueRiDouble)
        Me.MinMaxInputPanel.Controls.Add(Me.MinValueRiDouble)
        Me.MinMaxInputPanel.Controls.Add(Me.Label1)
        Me.MinMaxInputPanel.Controls.Add(Me.Label5)
        resources.ApplyResources(Me.MinMaxInputPanel, "MinMaxInputPanel")
        Me.MinMaxInputPanel.Name = "MinMaxInputPanel"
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
        'MaxValueRiDouble
        '
        Me.MaxValueRiDouble.AcceptsReturn = True
        Me.MaxValueRiDouble.AllowInvalidValues = False
        Me.MaxValueRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.MaxValueRiDouble, "MaxValueRiDouble")
        Me.MaxValueRiDouble.Maximum = 1.0E+200R
        Me.MaxValueRiDouble.Minimum = -1.0E+200R
        Me.MaxValueRiDouble.Name = "MaxValueRiDouble"
        Me.MaxValueRiDouble.NoCommaSeparators = False
        Me.MaxValueRiDouble.TimerEnabled = False
        Me.MaxValueRiDouble.TimerInterval = CType(5000, Long)
        Me.MaxValueRiDouble.Value = CType(0, Double)
        '
        'MinValueRiDouble
        '
        Me.MinValueRiDouble.AllowInvalidValues = False
        Me.MinValueRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.MinValueRiDouble, "MinValueRiDouble")
        Me.MinValueRiDouble.Maximum = 1.0E+200R
        Me.MinValueRiDouble.Minimum = -1.0E+200R
        Me.MinValueRiDouble.Name = "MinValueRiDouble"
        Me.MinValueRiDouble.NoCommaSeparators = False
        Me.MinValueRiDouble.TimerEnabled = False
        Me.MinValueRiDouble.TimerInterval = CType(5000, Long)
        Me.MinValueRiDouble.Value = CType(0, Double)
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'VirtualDetectorPanel
        '
        Me.VirtualDetectorPanel.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        resources.ApplyResources(Me.VirtualDetectorPanel, "VirtualDetectorPanel")
        Me.VirtualDetectorPanel.BackColor = System.Drawing.Color.LightSteelBlue
        Me.VirtualDetectorPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.VirtualDetectorPanel.Controls.Add(Me.UserLevelButton)
        Me.VirtualDetectorPanel.Controls.Add(Me.DisplayOptsGroupBox)
        Me.VirtualDetectorPanel.Controls.Add(Me.GroupBox4)
        Me.VirtualDetectorPanel.Name = "VirtualDetectorPanel"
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
        Me.DisplayOptsGroupBox.Controls.Add(Me.CustomOptionCheckBox)
        Me.DisplayOptsGroupBox.Controls.Add(Me.InterpolateImageCheckBox)
        Me.DisplayOptsGroupBox.Controls.Add(Me.EditRoadButton)
        Me.DisplayOptsGroupBox.Controls.Add(Me.RoadDisplayCheckBox)
        Me.DisplayOptsGroupBox.Controls.Add(Me.ShowMinMaxCheckBox)
        Me.DisplayOptsGroupBox.Controls.Add(Me.GridDisplayCheckbox)
        Me.DisplayOptsGroupBox.Controls.Add(Me.CrosshairsCheckbox)
        Me.DisplayOptsGroupBox.Controls.Add(Me.LogScaleCheckBox)
        Me.DisplayOptsGroupBox.Controls.Add(Me.WhiteBackgroundCheckBox)
        Me.DisplayOptsGroupBox.Controls.Add(Me.ContourLinesCheckBox)
        resources.ApplyResources(Me.DisplayOptsGroupBox, "DisplayOptsGroupBox")
        Me.DisplayOptsGroupBox.Name = "DisplayOptsGroupBox"
        Me.DisplayOptsGroupBox.TabStop = False
        '
        'CustomOptionCheckBox
        '
        resources.ApplyResources(Me.CustomOptionCheckBox, "CustomOptionCheckBox")
        Me.CustomOptionCheckBox.Checked = True
        Me.CustomOptionCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CustomOptionCheckBox.Name = "CustomOptionCheckBox"
        Me.CustomOptionCheckBox.UseVisualStyleBackColor = True
        '
        'InterpolateImageCheckBox
        '
        resources.ApplyResources(Me.InterpolateImageCheckBox, "InterpolateImageCheckBox")
        Me.InterpolateImageCheckBox.Name = "InterpolateImageCheckBox"
        Me.InterpolateImageCheckBox.UseVisualStyleBackColor = True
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
        'ShowMinMaxCheckBox
        '
        resources.ApplyResources(Me.ShowMinMaxCheckBox, "ShowMinMaxCheckBox")
        Me.ShowMinMaxCheckBox.Name = "ShowMinMaxCheckBox"
        Me.ShowMinMaxCheckBox.UseVisualStyleBackColor = True
        '
        'GridDisplayCheckbox
        '
        resources.ApplyResources(Me.GridDisplayCheckbox, "GridDisplayCheckbox")
        Me.GridDisplayCheckbox.Name = "GridDisplayCheckbox"
        Me.GridDisplayCheckbox.UseVisualStyleBackColor = True
        '
        'CrosshairsCheckbox
        '
        resources.ApplyResources(Me.CrosshairsCheckbox, "CrosshairsCheckbox")
        Me.CrosshairsCheckbox.Name = "CrosshairsCheckbox"
        Me.CrosshairsCheckbox.UseVisualStyleBackColor = True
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
        Me.ContourLinesCheckBox.Name = "ContourLinesCheckBox"
        Me.ContourLinesCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.SEMUCheckBox)
        Me.GroupBox4.Controls.Add(Me.RefColorButton)
        Me.GroupBox4.Controls.Add(Me.LABCheckBox)
        Me.GroupBox4.Controls.Add(Me.VDPanel)
        Me.GroupBox4.Controls.Add(Me.TristimulusCheckBox)
        Me.GroupBox4.Controls.Add(Me.ColorSpacevCheckBox)
        Me.GroupBox4.Controls.Add(Me.CCTCheckBox)
        Me.GroupBox4.Controls.Add(Me.PixelLocCheckBox)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'SEMUCheckBox
        '
        resources.ApplyResources(Me.SEMUCheckBox, "SEMUCheckBox")
        Me.SEMUCheckBox.Name = "SEMUCheckBox"
        Me.SEMUCheckBox.UseVisualStyleBackColor = True
        '
        'RefColorButton
        '
        Me.RefColorButton.BackColor = System.Drawing.SystemColors.ButtonFace
        resources.ApplyResources(Me.RefColorButton, "RefColorButton")
        Me.RefColorButton.Name = "RefColorButton"
        Me.RefColorButton.UseVisualStyleBackColor = False
        '
        'LABCheckBox
        '
        resources.ApplyResources(Me.LABCheckBox, "LABCheckBox")
        Me.LABCheckBox.Name = "LABCheckBox"
        Me.LABCheckBox.UseVisualStyleBackColor = True
        '
        'VDPanel
        '
        Me.VDPanel.Controls.Add(Me.CircleRadioButton)
        Me.VDPanel.Controls.Add(Me.PolygonRadioButton)
        Me.VDPanel.Controls.Add(Me.RectangleRadioButton)
        Me.VDPanel.Controls.Add(Me.VDSizeLabel)
        Me.VDPanel.Controls.Add(Me.VDHeightLabel)
        Me.VDPanel.Controls.Add(Me.VDWidthLabel)
        Me.VDPanel.Controls.Add(Me.VDSizeRiDouble)
        Me.VDPanel.Controls.Add(Me.VDWidthRiDouble)
        Me.VDPanel.Controls.Add(Me.VDHeightRiDouble)
        resources.ApplyResources(Me.VDPanel, "VDPanel")
        Me.VDPanel.Name = "VDPanel"
        '
        'CircleRadioButton
        '
        resources.ApplyResources(Me.CircleRadioButton, "CircleRadioButton")
        Me.CircleRadioButton.Checked = True
        Me.CircleRadioButton.Name = "CircleRadioButton"
        Me.CircleRadioButton.TabStop = True
        Me.CircleRadioButton.UseVisualStyleBackColor = True
        '
        'PolygonRadioButton
        '
        resources.ApplyResources(Me.PolygonRadioButton, "PolygonRadioButton")
        Me.PolygonRadioButton.Name = "PolygonRadioButton"
        Me.PolygonRadioButton.UseVisualStyleBackColor = True
        '
        'RectangleRadioButton
        '
        resources.ApplyResources(Me.RectangleRadioButton, "RectangleRadioButton")
        Me.RectangleRadioButton.Name = "RectangleRadioButton"
        Me.RectangleRadioButton.UseVisualStyleBackColor = True
        '
        'VDSizeLabel
        '
        resources.ApplyResources(Me.VDSizeLabel, "VDSizeLabel")
        Me.VDSizeLabel.Name = "VDSizeLabel"
        '
        'VDHeightLabel
        '
        resources.ApplyResources(Me.VDHeightLabel, "VDHeightLabel")
        Me.VDHeightLabel.Name = "VDHeightLabel"
        '
        'VDWidthLabel
        '
        resources.ApplyResources(Me.VDWidthLabel, "VDWidthLabel")
        Me.VDWidthLabel.Name = "VDWidthLabel"
        '
        'VDSizeRiDouble
        '
        Me.VDSizeRiDouble.AllowInvalidValues = False
        Me.VDSizeRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.VDSizeRiDouble, "VDSizeRiDouble")
        Me.VDSizeRiDouble.Maximum = Double.MaxValue
        Me.VDSizeRiDouble.Minimum = 0
        Me.VDSizeRiDouble.Name = "VDSizeRiDouble"
        Me.VDSizeRiDouble.NoCommaSeparators = False
        Me.VDSizeRiDouble.TimerEnabled = False
        Me.VDSizeRiDouble.TimerInterval = CType(5000, Long)
        Me.VDSizeRiDouble.Value = CType(0, Double)
        '
        'VDWidthRiDouble
        '
        Me.VDWidthRiDouble.AllowInvalidValues = False
        Me.VDWidthRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.VDWidthRiDouble, "VDWidthRiDouble")
        Me.VDWidthRiDouble.Maximum = Double.MaxValue
        Me.VDWidthRiDouble.Minimum = 0
        Me.VDWidthRiDouble.Name = "VDWidthRiDouble"
        Me.VDWidthRiDouble.NoCommaSeparators = False
        Me.VDWidthRiDouble.TimerEnabled = False
        Me.VDWidthRiDouble.TimerInterval = CType(5000, Long)
        Me.VDWidthRiDouble.Value = CType(0, Double)
        '
        'VDHeightRiDouble
        '
        Me.VDHeightRiDouble.AllowInvalidValues = False
        Me.VDHeightRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.VDHeightRiDouble, "VDHeightRiDouble")
        Me.VDHeightRiDouble.Maximum = Double.MaxValue
        Me.VDHeightRiDouble.Minimum = 0
        Me.VDHeightRiDouble.Name = "VDHeightRiDouble"
        Me.VDHeightRiDouble.NoCommaSeparators = False
        Me.VDHeightRiDouble.TimerEnabled = False
        Me.VDHeightRiDouble.TimerInterval = CType(5000, Long)
        Me.VDHeightRiDouble.Value = CType(0, Double)
        '
        'TristimulusCheckBox
        '
        resources.ApplyResources(Me.TristimulusCheckBox, "TristimulusCheckBox")
        Me.TristimulusCheckBox.Name = "TristimulusCheckBox"
        Me.TristimulusCheckBox.UseVisualStyleBackColor = True
        '
        'ColorSpacevCheckBox
        '
        resources.ApplyResources(Me.ColorSpacevCheckBox, "ColorSpacevCheckBox")
        Me.ColorSpacevCheckBox.Name = "ColorSpacevCheckBox"
        Me.ColorSpacevCheckBox.UseVisualStyleBackColor = True
        '
        'CCTCheckBox
        '
        resources.ApplyResources(Me.CCTCheckBox, "CCTCheckBox")
        Me.CCTCheckBox.Name = "CCTCheckBox"
        Me.CCTCheckBox.UseVisualStyleBackColor = True
        '
        'PixelLocCheckBox
        '
        resources.ApplyResources(Me.PixelLocCheckBox, "PixelLocCheckBox")
        Me.PixelLocCheckBox.Name = "PixelLocCheckBox"
        Me.PixelLocCheckBox.UseVisualStyleBackColor = True
        '
        'RefreshTimer
        '
        Me.RefreshTimer.Interval = 250
        '
        'VDTimer
        '
        Me.VDTimer.Interval = 500
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaveToolStripButton, Me.tsCIEPrint, Me.CopyToolStripButton, Me.ToolStripSeparator3, Me.OptionsToolStripButton, Me.ToolStripSeparator2, Me.QuantityToolStripComboBox, Me.FalseColorToolStripButton, Me.UserScaleToolStripDropDownButton, Me.tsSeparator2, Me.CustomButtonToolStripButton, Me.tsSeparator3, Me.ts1To1, Me.tsSizeToFit, Me.tsZoomIn, Me.tsZoomOut, Me.ToolStripSeparator1, Me.CursorValueToolStripButton, Me.VDSizeToolStripLabel, Me.VDSizeToolStripRiDouble, Me.toolStripSeparator4, Me.HelpToolStripButton, Me.DefinePOIButton, Me.ToolStripSeparator5})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.SaveToolStripButton, "SaveToolStripButton")
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        '
        'tsCIEPrint
        '
        Me.tsCIEPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.tsCIEPrint, "tsCIEPrint")
        Me.tsCIEPrint.Name = "tsCIEPrint"
        '
        'CopyToolStripButton
        '
        Me.CopyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.CopyToolStripButton, "CopyToolStripButton")
        Me.CopyToolStripButton.Name = "CopyToolStripButton"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'QuantityToolStripComboBox
        '
        Me.QuantityToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.QuantityToolStripComboBox.Name = "QuantityToolStripComboBox"
        resources.ApplyResources(Me.QuantityToolStripComboBox, "QuantityToolStripComboBox")
        '
        'FalseColorToolStripButton
        '
        Me.FalseColorToolStripButton.Checked = True
        Me.FalseColorToolStripButton.CheckOnClick = True
        Me.FalseColorToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FalseColorToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FalseColorToolStripButton.Image = My.Resources.Resources.falsecolor
        resources.ApplyResources(Me.FalseColorToolStripButton, "FalseColorToolStripButton")
        Me.FalseColorToolStripButton.Name = "FalseColorToolStripButton"
        '
        'UserScaleToolStripDropDownButton
        '
        Me.UserScaleToolStripDropDownButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.None
        resources.ApplyResources(Me.UserScaleToolStripDropDownButton, "UserScaleToolStripDropDownButton")
        Me.UserScaleToolStripDropDownButton.Name = "UserScaleToolStripDropDownButton"
        '
        'tsSeparator2
        '
        Me.tsSeparator2.Name = "tsSeparator2"
        resources.ApplyResources(Me.tsSeparator2, "tsSeparator2")
        '
        'CustomButtonToolStripButton
        '
        Me.CustomButtonToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.CustomButtonToolStripButton, "CustomButtonToolStripButton")
        Me.CustomButtonToolStripButton.Name = "CustomButtonToolStripButton"
        '
        'tsSeparator3
        '
        Me.tsSeparator3.Name = "tsSeparator3"
        resources.ApplyResources(Me.tsSeparator3, "tsSeparator3")
        '
        'ts1To1
        '
        Me.ts1To1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ts1To1.Image = My.Resources.Resources.oneto1
        resources.ApplyResources(Me.ts1To1, "ts1To1")
        Me.ts1To1.Name = "ts1To1"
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
        'tsZoomIn
        '
        Me.tsZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsZoomIn.Image = My.Resources.Resources.ZoomIn
        resources.ApplyResources(Me.tsZoomIn, "tsZoomIn")
        Me.tsZoomIn.Name = "tsZoomIn"
        '
        'tsZoomOut
        '
        Me.tsZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsZoomOut.Image = My.Resources.Resources.ZoomOut
        resources.ApplyResources(Me.tsZoomOut, "tsZoomOut")
        Me.tsZoomOut.Name = "tsZoomOut"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'CursorValueToolStripButton
        '
        Me.CursorValueToolStripButton.Checked = True
        Me.CursorValueToolStripButton.CheckOnClick = True
        Me.CursorValueToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CursorValueToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.CursorValueToolStripButton, "CursorValueToolStripButton")
        Me.CursorValueToolStripButton.Name = "CursorValueToolStripButton"
        '
        'VDSizeToolStripLabel
        '
        Me.VDSizeToolStripLabel.Name = "VDSizeToolStripLabel"
        resources.ApplyResources(Me.VDSizeToolStripLabel, "VDSizeToolStripLabel")
        '
        'VDSizeToolStripRiDouble
        '
        resources.ApplyResources(Me.VDSizeToolStripRiDouble, "VDSizeToolStripRiDouble")
        Me.VDSizeToolStripRiDouble.DecimalPlaces = 3
        Me.VDSizeToolStripRiDouble.Maximum = Double.MaxValue
        Me.VDSizeToolStripRiDouble.Minimum = 0
        Me.VDSizeToolStripRiDouble.Name = "VDSizeToolStripRiDouble"
        Me.VDSizeToolStripRiDouble.TimerEnabled = True
        Me.VDSizeToolStripRiDouble.TimerInterval = CType(5000, Long)
        Me.VDSizeToolStripRiDouble.Value = CType(0, Double)
        '
        'toolStripSeparator4
        '
        Me.toolStripSeparator4.Name = "toolStripSeparator4"
        resources.ApplyResources(Me.toolStripSeparator4, "toolStripSeparator4")
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.HelpToolStripButton, "HelpToolStripButton")
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        '
        'DefinePOIButton
        '
        Me.DefinePOIButton.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.DefinePOIButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.DefinePOIButton, "DefinePOIButton")
        Me.DefinePOIButton.Name = "DefinePOIButton"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'ImageCtl
        '
        Me.ImageCtl.BackColor = System.Drawing.Color.LightSteelBlue
        Me.ImageCtl.BlobDrawShape = SybeRio.RiBitmapCtl.BlobDrawShapeEnum.Contours
        Me.ImageCtl.ContourLevelList = CType(resources.GetObject("ImageCtl.ContourLevelList"), System.Collections.Generic.List(Of Byte))
        Me.ImageCtl.ContourList = Nothing
        Me.ImageCtl.CrossHairDisplay = False
        Me.ImageCtl.DefectList = Nothing
        Me.ImageCtl.DefectsSelectable = True
        Me.ImageCtl.DisplayLegend = True
        resources.ApplyResources(Me.ImageCtl, "ImageCtl")
        Me.ImageCtl.DoubleBuffering = True
        Me.ImageCtl.DragMode = SybeRio.RiBitmapDragModeType.Normal
        Me.ImageCtl.EnhanceColorLevel = 0
        Me.ImageCtl.FalseColor = False
        Me.ImageCtl.FalseColorCustomMaxValue = 0.0!
        Me.ImageCtl.FalseColorCustomMinValue = 0.0!
        Me.ImageCtl.FalseColorOption = MeasurementBase.FalseColorOptions.ZeroToMax
        Me.ImageCtl.GammaLevel = CType(0.7!, Single)
        Me.ImageCtl.GridDisplay = False
        Me.ImageCtl.HideCursorBox = False
        Me.ImageCtl.ImageScale = CType(resources.GetObject("ImageCtl.ImageScale"), System.Drawing.PointF)
        Me.ImageCtl.Initialized = False
        Me.ImageCtl.InterpolateImage = False
        componentcieColor1.ValidColor = False
        componentcieColor1.X = CType(100, Single)
        componentcieColor1.Y = CType(100, Single)
        componentcieColor1.Z = CType(100, Single)
        Me.ImageCtl.LABColorReference = componentcieColor1
        Me.ImageCtl.Loading = False
        Me.ImageCtl.LocationDigits = -1
        Me.ImageCtl.LogScale = False
        Me.ImageCtl.Measurement = Nothing
        Me.ImageCtl.Name = "ImageCtl"
        Me.ImageCtl.Pen = Nothing
        Me.ImageCtl.Quantity = SybeRio.QuantityEnum.Luminance
        Me.ImageCtl.RegionOfInterest = Nothing
        Me.ImageCtl.RoadDisplay = False
        Me.ImageCtl.ROIArray = New SybeRio.RegionOfInterest(-1) {}
        Me.ImageCtl.ROISelectedIndex = -1
        Me.ImageCtl.ROISelectionEnabled = False
        Me.ImageCtl.ScaleMode = SybeRio.RiBitmapCtl.ImageScaleMode.Fit
        Me.ImageCtl.ShowBlobInfo = True
        Me.ImageCtl.ShowContourLines = False
        Me.ImageCtl.ShowCursor = True
        Me.ImageCtl.ShowMinMax = False
        Me.ImageCtl.UserLevelSet = Nothing
        Me.ImageCtl.VDColorSpace = SybeRio.ColorSpace.CIE1931xy
        Me.ImageCtl.VDShowCCT = False
        Me.ImageCtl.VDShowLAB = False
        Me.ImageCtl.VDShowPixelLocation = False
        Me.ImageCtl.VDShowSEMU = False
        Me.ImageCtl.VDShowTristimulus = False
        Me.ImageCtl.ViewRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        componentRoiCircle1.BackgroundBrush = Nothing
        componentRoiCircle1.Diameter = CType(25, Single)
        componentRoiCircle1.DistanceScale = SybeRio.DistanceScaleType.Physical
        componentRoiCircle1.DistanceUnit = SybeRio.DistanceUnitType.Millimeters
        componentRoiCircle1.DrawCircleCrosshairs = False
        componentRoiCircle1.Eval = Nothing
        componentRoiCircle1.Label = Nothing
        componentRoiCircle1.LabelList = Nothing
        componentRoiCircle1.Location = CType(resources.GetObject("RoiCircle1.Location"), System.Drawing.PointF)
        componentRoiCircle1.LocationDistanceScale = SybeRio.DistanceScaleType.Pixels
        componentRoiCircle1.LocationDistanceUnit = SybeRio.DistanceUnitType.Millimeters
        componentRoiCircle1.Radius = CType(12.5!, Single)
        componentRoiCircle1.Transformation = Nothing
        Me.ImageCtl.VirtualDetector = componentRoiCircle1
        Me.ImageCtl.WhiteBackground = False
        '
        'RiBitmapCtl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ImageCtl)
        Me.Controls.Add(Me.MinMaxOptionsPanel)
        Me.Controls.Add(Me.VirtualDetectorPanel)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "RiBitmapCtl"
        Me.MinMaxOptionsPanel.ResumeLayout(False)
        Me.MinMaxOptionsPanel.PerformLayout()
        CType(Me.MaxTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MinMaxInputPanel.ResumeLayout(False)
        Me.MinMaxInputPanel.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.VirtualDetectorPanel.ResumeLayout(False)
        Me.DisplayOptsGroupBox.ResumeLayout(False)
        Me.DisplayOptsGroupBox.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.VDPanel.ResumeLayout(False)
        Me.VDPanel.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
