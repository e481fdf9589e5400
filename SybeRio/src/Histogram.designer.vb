<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Histogram
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Histogram))
        Me.VerticalSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.HistogramRiBitmapCtl = New SybeRio.RiBitmapCtl()
        Me.HistogramChartControl = New SybeRio.XceedXSectionControl()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.QuantityToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.SizeToFitToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExportToolStripButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.TextFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.RefreshGraphTimer = New System.Windows.Forms.Timer(Me.components)
        Me.YMaxRiDouble = New SybeRio.RiDouble()
        Me.lblYmax = New System.Windows.Forms.Label()
        Me.lblXMin = New System.Windows.Forms.Label()
        Me.XMinRiDouble = New SybeRio.RiDouble()
        Me.XMaxRiDouble = New SybeRio.RiDouble()
        Me.lblXMax = New System.Windows.Forms.Label()
        Me.NbrBinsNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.lblNbrBins = New System.Windows.Forms.Label()
        Me.lblBinSize = New System.Windows.Forms.Label()
        Me.BinSizeRiDouble = New SybeRio.RiDouble()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnTitleEditor = New System.Windows.Forms.Button()
        Me.DisplayOptionsPanel = New System.Windows.Forms.Panel()
        Me.DisplayOptsGroupBox = New System.Windows.Forms.GroupBox()
        Me.tsCrosshairs = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.YAxisTextBox = New System.Windows.Forms.TextBox()
        Me.XAxisTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.XAxisAutoMinMaxRadioButton = New System.Windows.Forms.RadioButton()
        Me.XAxisFixedRadioButton = New System.Windows.Forms.RadioButton()
        Me.XAxisAuto0MaxRadioButton = New System.Windows.Forms.RadioButton()
        Me.YAxis0MaxRadioButton = New System.Windows.Forms.RadioButton()
        Me.YAxisFixedRadioButton = New System.Windows.Forms.RadioButton()
        Me.YAxisLogRadioButton = New System.Windows.Forms.RadioButton()
        CType(Me.VerticalSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.VerticalSplitContainer.Panel1.SuspendLayout()
        Me.VerticalSplitContainer.Panel2.SuspendLayout()
        Me.VerticalSplitContainer.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.NbrBinsNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.DisplayOptionsPanel.SuspendLayout()
        Me.DisplayOptsGroupBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'VerticalSplitContainer
        '
        Me.VerticalSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.VerticalSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.VerticalSplitContainer.Name = "VerticalSplitContainer"
        Me.VerticalSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'VerticalSplitContainer.Panel1
        '
        Me.VerticalSplitContainer.Panel1.Controls.Add(Me.HistogramRiBitmapCtl)
        '
        'VerticalSplitContainer.Panel2
        '
        Me.VerticalSplitContainer.Panel2.Controls.Add(Me.HistogramChartControl)
        Me.VerticalSplitContainer.Size = New System.Drawing.Size(372, 667)
        Me.VerticalSplitContainer.SplitterDistance = 362
        Me.VerticalSplitContainer.TabIndex = 4
        '
        'HistogramRiBitmapCtl
        '
        Me.HistogramRiBitmapCtl.BackColor = System.Drawing.Color.RoyalBlue
        Me.HistogramRiBitmapCtl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HistogramRiBitmapCtl.DisplayLegend = True
        Me.HistogramRiBitmapCtl.Location = New System.Drawing.Point(0, 0)
        Me.HistogramRiBitmapCtl.Name = "HistogramRiBitmapCtl"
        Me.HistogramRiBitmapCtl.RegionOfInterest = Nothing
        Me.HistogramRiBitmapCtl.ROIArray = Nothing
        Me.HistogramRiBitmapCtl.Size = New System.Drawing.Size(368, 358)
        Me.HistogramRiBitmapCtl.TabIndex = 0
        '
        'HistogramChartControl
        '
        Me.HistogramChartControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HistogramChartControl.Location = New System.Drawing.Point(0, 0)
        Me.HistogramChartControl.Name = "HistogramChartControl"
        Me.HistogramChartControl.Size = New System.Drawing.Size(368, 297)
        Me.HistogramChartControl.TabIndex = 1
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QuantityToolStripComboBox, Me.ToolStripSeparator3, Me.SizeToFitToolStripButton, Me.ToolStripSeparator1, Me.ExportToolStripButton, Me.ToolStripSeparator2, Me.ToolStripSeparator4, Me.OptionsToolStripButton, Me.HelpToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(372, 25)
        Me.ToolStrip1.TabIndex = 9
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'QuantityToolStripComboBox
        '
        Me.QuantityToolStripComboBox.Name = "QuantityToolStripComboBox"
        Me.QuantityToolStripComboBox.Size = New System.Drawing.Size(121, 25)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'SizeToFitToolStripButton
        '
        Me.SizeToFitToolStripButton.Image = Global.SybeRio.My.Resources.Resources.SizetoFit
        Me.SizeToFitToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SizeToFitToolStripButton.Name = "SizeToFitToolStripButton"
        Me.SizeToFitToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SizeToFitToolStripButton.Text = "Size to Fit"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ExportToolStripButton
        '
        Me.ExportToolStripButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TextFileToolStripMenuItem, Me.ExcelFileToolStripMenuItem})
        Me.ExportToolStripButton.Image = Global.SybeRio.My.Resources.Resources.Export
        Me.ExportToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExportToolStripButton.Name = "ExportToolStripButton"
        Me.ExportToolStripButton.Size = New System.Drawing.Size(32, 22)
        Me.ExportToolStripButton.Text = "Export"
        '
        'TextFileToolStripMenuItem
        '
        Me.TextFileToolStripMenuItem.Image = Global.SybeRio.My.Resources.Resources.TextFile
        Me.TextFileToolStripMenuItem.Name = "TextFileToolStripMenuItem"
        Me.TextFileToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.TextFileToolStripMenuItem.Text = " &Text File"
        '
        'ExcelFileToolStripMenuItem
        '
        Me.ExcelFileToolStripMenuItem.Image = Global.SybeRio.My.Resources.Resources.Excel
        Me.ExcelFileToolStripMenuItem.Name = "ExcelFileToolStripMenuItem"
        Me.ExcelFileToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.ExcelFileToolStripMenuItem.Text = " &Excel File"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'OptionsToolStripButton
        '
        Me.OptionsToolStripButton.Checked = True
        Me.OptionsToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.OptionsToolStripButton.Image = Global.SybeRio.My.Resources.Resources.options
        Me.OptionsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OptionsToolStripButton.Name = "OptionsToolStripButton"
        Me.OptionsToolStripButton.Size = New System.Drawing.Size(54, 22)
        Me.OptionsToolStripButton.Text = "Options"
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.Image = Global.SybeRio.My.Resources.Resources.Help
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "Help"
        '
        'UnitLabel
        '
        Me.UnitLabel.AutoSize = True
        Me.UnitLabel.Location = New System.Drawing.Point(3, 51)
        Me.UnitLabel.Name = "UnitLabel"
        Me.UnitLabel.Size = New System.Drawing.Size(26, 13)
        Me.UnitLabel.TabIndex = 12
        Me.UnitLabel.Text = "Unit"
        '
        'RefreshGraphTimer
        '
        '
        'YMaxRiDouble
        '
        Me.YMaxRiDouble.DecimalPlaces = 5
        Me.YMaxRiDouble.Location = New System.Drawing.Point(25, 34)
        Me.YMaxRiDouble.Name = "YMaxRiDouble"
        Me.YMaxRiDouble.Text = "0"
        Me.YMaxRiDouble.Size = New System.Drawing.Size(87, 23)
        Me.YMaxRiDouble.TabIndex = 0
        '
        'lblYmax
        '
        Me.lblYmax.AutoSize = True
        Me.lblYmax.Location = New System.Drawing.Point(3, 37)
        Me.lblYmax.Name = "lblYmax"
        Me.lblYmax.Size = New System.Drawing.Size(19, 13)
        Me.lblYmax.TabIndex = 41
        Me.lblYmax.Text = "Y: "
        '
        'lblXMin
        '
        Me.lblXMin.AutoSize = True
        Me.lblXMin.Location = New System.Drawing.Point(3, 15)
        Me.lblXMin.Name = "lblXMin"
        Me.lblXMin.Size = New System.Drawing.Size(19, 13)
        Me.lblXMin.TabIndex = 29
        Me.lblXMin.Text = "X: "
        '
        'XMinRiDouble
        '
        Me.XMinRiDouble.DecimalPlaces = 5
        Me.XMinRiDouble.Location = New System.Drawing.Point(25, 12)
        Me.XMinRiDouble.Name = "XMinRiDouble"
        Me.XMinRiDouble.Text = "0"
        Me.XMinRiDouble.Size = New System.Drawing.Size(86, 23)
        Me.XMinRiDouble.TabIndex = 1
        '
        'XMaxRiDouble
        '
        Me.XMaxRiDouble.DecimalPlaces = 5
        Me.XMaxRiDouble.Location = New System.Drawing.Point(117, 12)
        Me.XMaxRiDouble.Name = "XMaxRiDouble"
        Me.XMaxRiDouble.Text = "0"
        Me.XMaxRiDouble.Size = New System.Drawing.Size(116, 23)
        Me.XMaxRiDouble.TabIndex = 2
        '
        'lblXMax
        '
        Me.lblXMax.AutoSize = True
        Me.lblXMax.Location = New System.Drawing.Point(111, 15)
        Me.lblXMax.Name = "lblXMax"
        Me.lblXMax.Size = New System.Drawing.Size(0, 13)
        Me.lblXMax.TabIndex = 31
        '
        'NbrBinsNumericUpDown
        '
        Me.NbrBinsNumericUpDown.Location = New System.Drawing.Point(77, -1)
        Me.NbrBinsNumericUpDown.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NbrBinsNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NbrBinsNumericUpDown.Name = "NbrBinsNumericUpDown"
        Me.NbrBinsNumericUpDown.Size = New System.Drawing.Size(69, 20)
        Me.NbrBinsNumericUpDown.TabIndex = 3
        Me.NbrBinsNumericUpDown.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'lblNbrBins
        '
        Me.lblNbrBins.AutoSize = True
        Me.lblNbrBins.Location = New System.Drawing.Point(3, 1)
        Me.lblNbrBins.Name = "lblNbrBins"
        Me.lblNbrBins.Size = New System.Drawing.Size(66, 13)
        Me.lblNbrBins.TabIndex = 49
        Me.lblNbrBins.Text = "# of Bins: "
        '
        'lblBinSize
        '
        Me.lblBinSize.AutoSize = True
        Me.lblBinSize.Location = New System.Drawing.Point(3, 25)
        Me.lblBinSize.Name = "lblBinSize"
        Me.lblBinSize.Size = New System.Drawing.Size(53, 13)
        Me.lblBinSize.TabIndex = 48
        Me.lblBinSize.Text = "Bin Size: "
        '
        'BinSizeRiDouble
        '
        Me.BinSizeRiDouble.DecimalPlaces = 5
        Me.BinSizeRiDouble.Location = New System.Drawing.Point(77, 23)
        Me.BinSizeRiDouble.Name = "BinSizeRiDouble"
        Me.BinSizeRiDouble.Text = "0"
        Me.BinSizeRiDouble.Size = New System.Drawing.Size(69, 23)
        Me.BinSizeRiDouble.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 693)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(13, 24)
        Me.Panel1.TabIndex = 8
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnTitleEditor)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(372, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(16, 717)
        Me.Panel2.TabIndex = 9
        '
        'btnTitleEditor
        '
        Me.btnTitleEditor.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.btnTitleEditor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTitleEditor.Location = New System.Drawing.Point(0, 692)
        Me.btnTitleEditor.Name = "btnTitleEditor"
        Me.btnTitleEditor.Size = New System.Drawing.Size(16, 25)
        Me.btnTitleEditor.TabIndex = 1
        Me.btnTitleEditor.UseVisualStyleBackColor = True
        '
        'DisplayOptionsPanel
        '
        Me.DisplayOptionsPanel.Controls.Add(Me.DisplayOptsGroupBox)
        Me.DisplayOptionsPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.DisplayOptionsPanel.Location = New System.Drawing.Point(0, 0)
        Me.DisplayOptionsPanel.Name = "DisplayOptionsPanel"
        Me.DisplayOptionsPanel.Size = New System.Drawing.Size(183, 667)
        Me.DisplayOptionsPanel.TabIndex = 11
        Me.DisplayOptionsPanel.Visible = False
        '
        'DisplayOptsGroupBox
        '
        Me.DisplayOptsGroupBox.Controls.Add(Me.tsCrosshairs)
        Me.DisplayOptsGroupBox.Controls.Add(Me.GroupBox2)
        Me.DisplayOptsGroupBox.Controls.Add(Me.GroupBox4)
        Me.DisplayOptsGroupBox.Controls.Add(Me.GroupBox3)
        Me.DisplayOptsGroupBox.Controls.Add(Me.GroupBox5)
        Me.DisplayOptsGroupBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DisplayOptsGroupBox.Location = New System.Drawing.Point(0, 0)
        Me.DisplayOptsGroupBox.Name = "DisplayOptsGroupBox"
        Me.DisplayOptsGroupBox.Size = New System.Drawing.Size(183, 667)
        Me.DisplayOptsGroupBox.TabIndex = 0
        Me.DisplayOptsGroupBox.TabStop = False
        Me.DisplayOptsGroupBox.Text = "Display Options"
        '
        'tsCrosshairs
        '
        Me.tsCrosshairs.Appearance = System.Windows.Forms.Appearance.Button
        Me.tsCrosshairs.AutoSize = True
        Me.tsCrosshairs.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.tsCrosshairs.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.tsCrosshairs.Image = Global.SybeRio.My.Resources.Resources.crosshairs
        Me.tsCrosshairs.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tsCrosshairs.Location = New System.Drawing.Point(6, 19)
        Me.tsCrosshairs.Name = "tsCrosshairs"
        Me.tsCrosshairs.Size = New System.Drawing.Size(81, 24)
        Me.tsCrosshairs.TabIndex = 5
        Me.tsCrosshairs.Text = "Crosshairs"
        Me.tsCrosshairs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.tsCrosshairs.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.YAxisTextBox)
        Me.GroupBox2.Controls.Add(Me.XAxisTextBox)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 45)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(172, 88)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Axis Titles"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "X Title:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(43, 13)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Y Title:"
        '
        'YAxisTextBox
        '
        Me.YAxisTextBox.Location = New System.Drawing.Point(50, 15)
        Me.YAxisTextBox.Name = "YAxisTextBox"
        Me.YAxisTextBox.Size = New System.Drawing.Size(116, 20)
        Me.YAxisTextBox.TabIndex = 0
        Me.YAxisTextBox.Text = "Intensity"
        '
        'XAxisTextBox
        '
        Me.XAxisTextBox.Location = New System.Drawing.Point(50, 49)
        Me.XAxisTextBox.Name = "XAxisTextBox"
        Me.XAxisTextBox.Size = New System.Drawing.Size(116, 20)
        Me.XAxisTextBox.TabIndex = 1
        Me.XAxisTextBox.Text = "Total"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.YAxis0MaxRadioButton)
        Me.GroupBox4.Controls.Add(Me.YAxisFixedRadioButton)
        Me.GroupBox4.Controls.Add(Me.YAxisLogRadioButton)
        Me.GroupBox4.Location = New System.Drawing.Point(4, 263)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(173, 41)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Y Axis Scale"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.YMaxRiDouble)
        Me.GroupBox3.Controls.Add(Me.lblXMin)
        Me.GroupBox3.Controls.Add(Me.XMinRiDouble)
        Me.GroupBox3.Controls.Add(Me.XMaxRiDouble)
        Me.GroupBox3.Controls.Add(Me.lblXMax)
        Me.GroupBox3.Controls.Add(Me.lblYmax)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 162)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(173, 64)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Axis Range"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.XAxisAutoMinMaxRadioButton)
        Me.GroupBox5.Controls.Add(Me.XAxisFixedRadioButton)
        Me.GroupBox5.Controls.Add(Me.XAxisAuto0MaxRadioButton)
        Me.GroupBox5.Location = New System.Drawing.Point(4, 134)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(173, 24)
        Me.GroupBox5.TabIndex = 2
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "X Axis Scale"
        '
        'XAxisAutoMinMaxRadioButton
        '
        Me.XAxisAutoMinMaxRadioButton.AutoSize = True
        Me.XAxisAutoMinMaxRadioButton.Location = New System.Drawing.Point(6, 14)
        Me.XAxisAutoMinMaxRadioButton.Name = "XAxisAutoMinMaxRadioButton"
        Me.XAxisAutoMinMaxRadioButton.Tag = "MinToMax"
        Me.XAxisAutoMinMaxRadioButton.Size = New System.Drawing.Size(63, 17)
        Me.XAxisAutoMinMaxRadioButton.TabIndex = 0
        Me.XAxisAutoMinMaxRadioButton.TabStop = True
        Me.XAxisAutoMinMaxRadioButton.Text = "Auto Min"
        Me.XAxisAutoMinMaxRadioButton.UseVisualStyleBackColor = True
        '
        'XAxisFixedRadioButton
        '
        Me.XAxisFixedRadioButton.AutoSize = True
        Me.XAxisFixedRadioButton.Location = New System.Drawing.Point(122, 14)
        Me.XAxisFixedRadioButton.Name = "XAxisFixedRadioButton"
        Me.XAxisFixedRadioButton.Tag = "Fixed"
        Me.XAxisFixedRadioButton.Size = New System.Drawing.Size(46, 17)
        Me.XAxisFixedRadioButton.TabIndex = 2
        Me.XAxisFixedRadioButton.TabStop = True
        Me.XAxisFixedRadioButton.Text = "Fixed"
        Me.XAxisFixedRadioButton.UseVisualStyleBackColor = True
        '
        'XAxisAuto0MaxRadioButton
        '
        Me.XAxisAuto0MaxRadioButton.AutoSize = True
        Me.XAxisAuto0MaxRadioButton.Location = New System.Drawing.Point(67, 14)
        Me.XAxisAuto0MaxRadioButton.Name = "XAxisAuto0MaxRadioButton"
        Me.XAxisAuto0MaxRadioButton.Tag = "ZeroToMax"
        Me.XAxisAuto0MaxRadioButton.Size = New System.Drawing.Size(53, 17)
        Me.XAxisAuto0MaxRadioButton.TabIndex = 1
        Me.XAxisAuto0MaxRadioButton.TabStop = True
        Me.XAxisAuto0MaxRadioButton.Text = "0&Max"
        Me.XAxisAuto0MaxRadioButton.UseVisualStyleBackColor = True
        '
        'YAxis0MaxRadioButton
        '
        Me.YAxis0MaxRadioButton.AutoSize = True
        Me.YAxis0MaxRadioButton.Location = New System.Drawing.Point(5, 14)
        Me.YAxis0MaxRadioButton.Name = "YAxis0MaxRadioButton"
        Me.YAxis0MaxRadioButton.Tag = "ZeroToMax"
        Me.YAxis0MaxRadioButton.Size = New System.Drawing.Size(49, 17)
        Me.YAxis0MaxRadioButton.TabIndex = 0
        Me.YAxis0MaxRadioButton.Text = "0&Max"
        Me.YAxis0MaxRadioButton.UseVisualStyleBackColor = True
        '
        'YAxisFixedRadioButton
        '
        Me.YAxisFixedRadioButton.AutoSize = True
        Me.YAxisFixedRadioButton.Location = New System.Drawing.Point(121, 14)
        Me.YAxisFixedRadioButton.Name = "YAxisFixedRadioButton"
        Me.YAxisFixedRadioButton.Tag = "Fixed"
        Me.YAxisFixedRadioButton.Size = New System.Drawing.Size(46, 17)
        Me.YAxisFixedRadioButton.TabIndex = 2
        Me.YAxisFixedRadioButton.TabStop = True
        Me.YAxisFixedRadioButton.Text = "Fixed"
        Me.YAxisFixedRadioButton.UseVisualStyleBackColor = True
        '
        'YAxisLogRadioButton
        '
        Me.YAxisLogRadioButton.AutoSize = True
        Me.YAxisLogRadioButton.Location = New System.Drawing.Point(61, 14)
        Me.YAxisLogRadioButton.Name = "YAxisLogRadioButton"
        Me.YAxisLogRadioButton.Tag = "LogScale"
        Me.YAxisLogRadioButton.Size = New System.Drawing.Size(41, 17)
        Me.YAxisLogRadioButton.TabIndex = 1
        Me.YAxisLogRadioButton.TabStop = True
        Me.YAxisLogRadioButton.Text = "Log"
        Me.YAxisLogRadioButton.UseVisualStyleBackColor = True
        '
        'Histogram
        '
        Me.Controls.Add(Me.VerticalSplitContainer)
        Me.Controls.Add(Me.DisplayOptionsPanel)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.UnitLabel)
        Me.Name = "Histogram"
        Me.Size = New System.Drawing.Size(388, 717)
        Me.VerticalSplitContainer.Panel1.ResumeLayout(False)
        Me.VerticalSplitContainer.Panel2.ResumeLayout(False)
        CType(Me.VerticalSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.VerticalSplitContainer.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.NbrBinsNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.DisplayOptionsPanel.ResumeLayout(False)
        Me.DisplayOptsGroupBox.ResumeLayout(False)
        Me.DisplayOptsGroupBox.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents VerticalSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents HistogramRiBitmapCtl As SybeRio.RiBitmapCtl
    Friend WithEvents HistogramChartControl As SybeRio.XceedXSectionControl
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionsToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RefreshGraphTimer As System.Windows.Forms.Timer
    Friend WithEvents YMaxRiDouble As SybeRio.RiDouble
    Friend WithEvents lblYmax As System.Windows.Forms.Label
    Friend WithEvents lblXMin As System.Windows.Forms.Label
    Friend WithEvents XMinRiDouble As SybeRio.RiDouble
    Friend WithEvents XMaxRiDouble As SybeRio.RiDouble
    Friend WithEvents lblXMax As System.Windows.Forms.Label
    Friend WithEvents NbrBinsNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblNbrBins As System.Windows.Forms.Label
    Friend WithEvents lblBinSize As System.Windows.Forms.Label
    Friend WithEvents BinSizeRiDouble As SybeRio.RiDouble
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnTitleEditor As System.Windows.Forms.Button
    Friend WithEvents SizeToFitToolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents DisplayOptionsPanel As System.Windows.Forms.Panel
    Private WithEvents DisplayOptsGroupBox As System.Windows.Forms.GroupBox
    Private WithEvents tsCrosshairs As System.Windows.Forms.CheckBox
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents YAxisTextBox As System.Windows.Forms.TextBox
    Private WithEvents XAxisTextBox As System.Windows.Forms.TextBox
    Private WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents XAxisAutoMinMaxRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XAxisFixedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XAxisAuto0MaxRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YAxis0MaxRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YAxisFixedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YAxisLogRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Private WithEvents ExportToolStripButton As System.Windows.Forms.ToolStripSplitButton
    Private WithEvents TextFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ExcelFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents QuantityToolStripComboBox As System.Windows.Forms.ToolStripComboBox
End Class
