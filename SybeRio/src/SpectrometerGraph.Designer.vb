<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpectrometerGraph
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SpectrometerGraph))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripRiDouble1 = New SybeRio.ToolStripRiDouble()
        Me.tsCIEPrint = New System.Windows.Forms.ToolStripButton()
        Me.CopyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.QuantityToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Saturation = New System.Windows.Forms.TextBox()
        Me.ExposureTime = New System.Windows.Forms.TextBox()
        Me.tbCy = New System.Windows.Forms.TextBox()
        Me.tbCx = New System.Windows.Forms.TextBox()
        Me.tbV = New System.Windows.Forms.TextBox()
        Me.tbU = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.tsCIESeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsCIEImage = New System.Windows.Forms.ToolStripButton()
        Me.tsCIESeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsCIECrosshairs = New System.Windows.Forms.ToolStripButton()
        Me.tsCIESeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsCIE1To1 = New System.Windows.Forms.ToolStripButton()
        Me.tsCIESizeToFit = New System.Windows.Forms.ToolStripButton()
        Me.tsCIEZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.tsCIEZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ColorChart = New SybeRio.CIEImage(Me.components)
        Me.SpectraChartControl = New SybeRio.XceedXSectionControl()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.YAxisFixedRadioButton = New System.Windows.Forms.RadioButton()
        Me.YMaxRiDouble = New SybeRio.RiDouble()
        Me.YAxisLogRadioButton = New System.Windows.Forms.RadioButton()
        Me.YAxis0MaxRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.XAxisFixedRadioButton = New System.Windows.Forms.RadioButton()
        Me.XMaxRiDouble = New SybeRio.RiDouble()
        Me.XAxisAutoMinMaxRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.XMinRiDouble = New SybeRio.RiDouble()
        Me.StepRiDouble = New SybeRio.RiDouble()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CCTTextBox = New System.Windows.Forms.TextBox()
        Me.DisplayNegativeCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tbCRI = New System.Windows.Forms.TextBox()
        Me.blX1X2 = New System.Windows.Forms.Label()
        Me.tbX1X2 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tbLuminance = New System.Windows.Forms.TextBox()
        Me.ShowTCSButton = New System.Windows.Forms.Button()
        Me.LabelTotalWatts = New System.Windows.Forms.Label()
        Me.RiDoubleTotalWatts = New SybeRio.RiDouble()
        Me.tsSpecDeltaEButton = New System.Windows.Forms.ToolStripButton()
        Me.tsSpecClear = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ToolBar.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSplitButton1, Me.ToolStripSeparator3, Me.ToolStripRiDouble1, Me.tsCIEPrint, Me.CopyToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(637, 25)
        Me.ToolStrip1.TabIndex = 6
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2})
        Me.ToolStripSplitButton1.Image = Global.SybeRio.My.Resources.Resources.save_copy_as
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(98, 22)
        Me.ToolStripSplitButton1.Text = "Export Data"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem1.Text = "..."
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(80, 22)
        Me.ToolStripMenuItem2.Text = "..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripRiDouble1
        '
        Me.ToolStripRiDouble1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripRiDouble1.Name = "ToolStripRiDouble1"
        Me.ToolStripRiDouble1.ReadOnly = True
        Me.ToolStripRiDouble1.Size = New System.Drawing.Size(100, 22)
        Me.ToolStripRiDouble1.Text = "0.00"
        Me.ToolStripRiDouble1.ToolTipText = "Decimal Place"
        Me.ToolStripRiDouble1.Value = 0.00R
        '
        'tsCIEPrint
        '
        Me.tsCIEPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIEPrint.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsCIEPrint.Image = Global.SybeRio.My.Resources.Resources.Print
        Me.tsCIEPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIEPrint.Name = "tsCIEPrint"
        Me.tsCIEPrint.Size = New System.Drawing.Size(23, 22)
        Me.tsCIEPrint.Text = "Print"
        Me.tsCIEPrint.ToolTipText = "Print"
        '
        'CopyToolStripButton
        '
        Me.CopyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CopyToolStripButton.Image = Global.SybeRio.My.Resources.Resources.Copy
        Me.CopyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolStripButton.Name = "CopyToolStripButton"
        Me.CopyToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.CopyToolStripButton.Text = "Copy Graph to Clipboard"
        '
        'QuantityToolStripComboBox
        '
        Me.QuantityToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.QuantityToolStripComboBox.Name = "QuantityToolStripComboBox"
        Me.QuantityToolStripComboBox.Size = New System.Drawing.Size(95, 25)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Saturation)
        Me.GroupBox1.Controls.Add(Me.ExposureTime)
        Me.GroupBox1.Controls.Add(Me.tbCy)
        Me.GroupBox1.Controls.Add(Me.tbCx)
        Me.GroupBox1.Controls.Add(Me.tbV)
        Me.GroupBox1.Controls.Add(Me.tbU)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(164, 111)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Measurement"
        '
        'Saturation
        '
        Me.Saturation.BackColor = System.Drawing.SystemColors.MenuBar
        Me.Saturation.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Saturation.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Saturation.Location = New System.Drawing.Point(113, 63)
        Me.Saturation.Name = "Saturation"
        Me.Saturation.ReadOnly = True
        Me.Saturation.Size = New System.Drawing.Size(46, 13)
        Me.Saturation.TabIndex = 12
        Me.Saturation.Text = "0.0000"
        '
        'ExposureTime
        '
        Me.ExposureTime.BackColor = System.Drawing.SystemColors.MenuBar
        Me.ExposureTime.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ExposureTime.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExposureTime.Location = New System.Drawing.Point(113, 16)
        Me.ExposureTime.Name = "ExposureTime"
        Me.ExposureTime.ReadOnly = True
        Me.ExposureTime.Size = New System.Drawing.Size(46, 13)
        Me.ExposureTime.TabIndex = 10
        Me.ExposureTime.Text = "Exp"
        '
        'tbCy
        '
        Me.tbCy.BackColor = System.Drawing.SystemColors.MenuBar
        Me.tbCy.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCy.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCy.Location = New System.Drawing.Point(113, 43)
        Me.tbCy.Name = "tbCy"
        Me.tbCy.ReadOnly = True
        Me.tbCy.Size = New System.Drawing.Size(46, 13)
        Me.tbCy.TabIndex = 11
        Me.tbCy.Text = "0.0000"
        '
        'tbCx
        '
        Me.tbCx.BackColor = System.Drawing.SystemColors.MenuBar
        Me.tbCx.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbCx.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCx.Location = New System.Drawing.Point(113, 30)
        Me.tbCx.Name = "tbCx"
        Me.tbCx.ReadOnly = True
        Me.tbCx.Size = New System.Drawing.Size(46, 13)
        Me.tbCx.TabIndex = 10
        Me.tbCx.Text = "0.0000"
        '
        'tbV
        '
        Me.tbV.BackColor = System.Drawing.SystemColors.MenuBar
        Me.tbV.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbV.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbV.Location = New System.Drawing.Point(113, 84)
        Me.tbV.Name = "tbV"
        Me.tbV.ReadOnly = True
        Me.tbV.Size = New System.Drawing.Size(46, 13)
        Me.tbV.TabIndex = 9
        Me.tbV.Text = "0.0000"
        '
        'tbU
        '
        Me.tbU.BackColor = System.Drawing.SystemColors.MenuBar
        Me.tbU.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbU.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbU.Location = New System.Drawing.Point(113, 71)
        Me.tbU.Name = "tbU"
        Me.tbU.ReadOnly = True
        Me.tbU.Size = New System.Drawing.Size(46, 13)
        Me.tbU.TabIndex = 8
        Me.tbU.Text = "0.0000"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(87, 66)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(20, 16)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "s:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(87, 13)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(20, 16)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "T:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(87, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 16)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "y:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(87, 27)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(20, 16)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "x:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(87, 79)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(20, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "v:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(87, 53)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 16)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "u:"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.SplitContainer1)
        Me.Panel1.Location = New System.Drawing.Point(8, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1045, 441)
        Me.Panel1.TabIndex = 2
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Panel1MinSize = 39
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel2.Controls.Add(Me.SpectraChartControl)
        Me.SplitContainer1.Panel2MinSize = 39
        Me.SplitContainer1.Size = New System.Drawing.Size(1043, 439)
        Me.SplitContainer1.SplitterDistance = 219
        Me.SplitContainer1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.ToolBar)
        Me.Panel2.Controls.Add(Me.ColorChart)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1043, 219)
        Me.Panel2.TabIndex = 2
        '
        'ToolBar
        '
        Me.ToolBar.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsCIESeparator1, Me.tsCIEImage, Me.tsCIESeparator3, Me.tsCIECrosshairs, Me.tsCIESeparator4, Me.tsCIE1To1, Me.tsCIESizeToFit, Me.tsCIEZoomIn, Me.tsCIEZoomOut, Me.ToolStripSeparator1, Me.ToolStripSeparator8})
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.Size = New System.Drawing.Size(1041, 27)
        Me.ToolBar.TabIndex = 9
        '
        'tsCIESeparator1
        '
        Me.tsCIESeparator1.Name = "tsCIESeparator1"
        Me.tsCIESeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'tsCIEImage
        '
        Me.tsCIEImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIEImage.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold)
        Me.tsCIEImage.Image = Global.SybeRio.My.Resources.Resources.tools_icon
        Me.tsCIEImage.ImageTransparentColor = System.Drawing.Color.Transparent
        Me.tsCIEImage.Name = "tsCIEImage"
        Me.tsCIEImage.Size = New System.Drawing.Size(24, 24)
        Me.tsCIEImage.Text = "Settings"
        Me.tsCIEImage.ToolTipText = "Settings"
        '
        'tsCIESeparator3
        '
        Me.tsCIESeparator3.Name = "tsCIESeparator3"
        Me.tsCIESeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'tsCIECrosshairs
        '
        Me.tsCIECrosshairs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIECrosshairs.Image = Global.SybeRio.My.Resources.Resources.spectraCrosshaird
        Me.tsCIECrosshairs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIECrosshairs.Name = "tsCIECrosshairs"
        Me.tsCIECrosshairs.Size = New System.Drawing.Size(24, 24)
        Me.tsCIECrosshairs.Text = "Crosshairs"
        Me.tsCIECrosshairs.ToolTipText = "Crosshairs"
        '
        'tsCIESeparator4
        '
        Me.tsCIESeparator4.Name = "tsCIESeparator4"
        Me.tsCIESeparator4.Size = New System.Drawing.Size(6, 27)
        '
        'tsCIE1To1
        '
        Me.tsCIE1To1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIE1To1.Image = Global.SybeRio.My.Resources.Resources.spectra1to1
        Me.tsCIE1To1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIE1To1.Name = "tsCIE1To1"
        Me.tsCIE1To1.Size = New System.Drawing.Size(24, 24)
        Me.tsCIE1To1.Text = "1 to 1"
        Me.tsCIE1To1.ToolTipText = "1 nm x-axis to 1 pixel"
        '
        'tsCIESizeToFit
        '
        Me.tsCIESizeToFit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIESizeToFit.Image = Global.SybeRio.My.Resources.Resources.spectraSizetoFit
        Me.tsCIESizeToFit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIESizeToFit.Name = "tsCIESizeToFit"
        Me.tsCIESizeToFit.Size = New System.Drawing.Size(24, 24)
        Me.tsCIESizeToFit.Text = "Size to Fit"
        Me.tsCIESizeToFit.ToolTipText = "Size to Fit"
        '
        'tsCIEZoomIn
        '
        Me.tsCIEZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIEZoomIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsCIEZoomIn.Image = Global.SybeRio.My.Resources.Resources.ZoomIn
        Me.tsCIEZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIEZoomIn.Name = "tsCIEZoomIn"
        Me.tsCIEZoomIn.Size = New System.Drawing.Size(24, 24)
        Me.tsCIEZoomIn.Text = "Zoom In"
        Me.tsCIEZoomIn.ToolTipText = "Zoom In"
        '
        'tsCIEZoomOut
        '
        Me.tsCIEZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIEZoomOut.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsCIEZoomOut.Image = Global.SybeRio.My.Resources.Resources.ZoomOut
        Me.tsCIEZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIEZoomOut.Name = "tsCIEZoomOut"
        Me.tsCIEZoomOut.Size = New System.Drawing.Size(24, 24)
        Me.tsCIEZoomOut.Text = "Zoom Out"
        Me.tsCIEZoomOut.ToolTipText = "Zoom Out"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 27)
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 27)
        '
        'ColorChart
        '
        Me.ColorChart.BackColor = System.Drawing.Color.White
        Me.ColorChart.DisplayColorSpace = SybeRio.ColorSpace.CIE1976uv
        Me.ColorChart.Location = New System.Drawing.Point(0, 28)
        Me.ColorChart.Name = "ColorChart"
        Me.ColorChart.ImageScale = 5.0!
        Me.ColorChart.ShowCursor = False
        Me.ColorChart.Size = New System.Drawing.Size(435, 186)
        Me.ColorChart.ScaleMode = SybeRio.CIEImage.ImageScaleMode.Fixed
        Me.ColorChart.DrawColorChartEdges = True
        Me.ColorChart.TabIndex = 0
        '
        'SpectraChartControl
        '
        Me.SpectraChartControl.BackColor = System.Drawing.Color.White
        Me.SpectraChartControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpectraChartControl.Location = New System.Drawing.Point(0, 0)
        Me.SpectraChartControl.Name = "SpectraChartControl"
        Me.SpectraChartControl.Size = New System.Drawing.Size(1041, 216)
        Me.SpectraChartControl.TabIndex = 1
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.GroupBox3.Controls.Add(Me.YAxisFixedRadioButton)
        Me.GroupBox3.Controls.Add(Me.YMaxRiDouble)
        Me.GroupBox3.Controls.Add(Me.YAxisLogRadioButton)
        Me.GroupBox3.Controls.Add(Me.YAxis0MaxRadioButton)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(330, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(164, 111)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Y Axis (Intensity)"
        '
        'YAxisFixedRadioButton
        '
        Me.YAxisFixedRadioButton.AutoSize = True
        Me.YAxisFixedRadioButton.Checked = True
        Me.YAxisFixedRadioButton.Location = New System.Drawing.Point(6, 30)
        Me.YAxisFixedRadioButton.Name = "YAxisFixedRadioButton"
        Me.YAxisFixedRadioButton.Size = New System.Drawing.Size(49, 17)
        Me.YAxisFixedRadioButton.TabIndex = 9
        Me.YAxisFixedRadioButton.TabStop = True
        Me.YAxisFixedRadioButton.Text = "Fixed"
        Me.YAxisFixedRadioButton.UseVisualStyleBackColor = True
        '
        'YMaxRiDouble
        '
        Me.YMaxRiDouble.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.YMaxRiDouble.Location = New System.Drawing.Point(61, 56)
        Me.YMaxRiDouble.Maximum = 132999.9R
        Me.YMaxRiDouble.Minimum = 0R
        Me.YMaxRiDouble.Name = "YMaxRiDouble"
        Me.YMaxRiDouble.DecimalPlaces = 2
        Me.YMaxRiDouble.Size = New System.Drawing.Size(90, 20)
        Me.YMaxRiDouble.TabIndex = 7
        Me.YMaxRiDouble.Value = 35000.0R
        '
        'YAxisLogRadioButton
        '
        Me.YAxisLogRadioButton.AutoSize = True
        Me.YAxisLogRadioButton.Location = New System.Drawing.Point(6, 83)
        Me.YAxisLogRadioButton.Name = "YAxisLogRadioButton"
        Me.YAxisLogRadioButton.Size = New System.Drawing.Size(66, 17)
        Me.YAxisLogRadioButton.TabIndex = 8
        Me.YAxisLogRadioButton.TabStop = True
        Me.YAxisLogRadioButton.Text = "Log (%)"
        Me.YAxisLogRadioButton.UseVisualStyleBackColor = True
        '
        'YAxis0MaxRadioButton
        '
        Me.YAxis0MaxRadioButton.AutoSize = True
        Me.YAxis0MaxRadioButton.Location = New System.Drawing.Point(6, 57)
        Me.YAxis0MaxRadioButton.Name = "YAxis0MaxRadioButton"
        Me.YAxis0MaxRadioButton.Size = New System.Drawing.Size(56, 17)
        Me.YAxis0MaxRadioButton.TabIndex = 8
        Me.YAxis0MaxRadioButton.TabStop = True
        Me.YAxis0MaxRadioButton.Text = "0 To .."
        Me.YAxis0MaxRadioButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Y-Axis (X)"
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.GroupBox2.Controls.Add(Me.XAxisFixedRadioButton)
        Me.GroupBox2.Controls.Add(Me.XMaxRiDouble)
        Me.GroupBox2.Controls.Add(Me.XAxisAutoMinMaxRadioButton)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.XMinRiDouble)
        Me.GroupBox2.Controls.Add(Me.StepRiDouble)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Location = New System.Drawing.Point(170, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(159, 111)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "X Axis (Wavelength)"
        '
        'XAxisFixedRadioButton
        '
        Me.XAxisFixedRadioButton.AutoSize = True
        Me.XAxisFixedRadioButton.Location = New System.Drawing.Point(7, 31)
        Me.XAxisFixedRadioButton.Name = "XAxisFixedRadioButton"
        Me.XAxisFixedRadioButton.Size = New System.Drawing.Size(49, 17)
        Me.XAxisFixedRadioButton.TabIndex = 6
        Me.XAxisFixedRadioButton.TabStop = True
        Me.XAxisFixedRadioButton.Text = "Fixed"
        Me.XAxisFixedRadioButton.UseVisualStyleBackColor = True
        '
        'XMaxRiDouble
        '
        Me.XMaxRiDouble.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XMaxRiDouble.Location = New System.Drawing.Point(61, 57)
        Me.XMaxRiDouble.Maximum = 1200.0R
        Me.XMaxRiDouble.Minimum = 300.0R
        Me.XMaxRiDouble.Name = "XMaxRiDouble"
        Me.XMaxRiDouble.DecimalPlaces = 0
        Me.XMaxRiDouble.Size = New System.Drawing.Size(86, 20)
        Me.XMaxRiDouble.TabIndex = 1
        Me.XMaxRiDouble.Value = 800.0R
        '
        'XAxisAutoMinMaxRadioButton
        '
        Me.XAxisAutoMinMaxRadioButton.AutoSize = True
        Me.XAxisAutoMinMaxRadioButton.Checked = True
        Me.XAxisAutoMinMaxRadioButton.Location = New System.Drawing.Point(7, 86)
        Me.XAxisAutoMinMaxRadioButton.Name = "XAxisAutoMinMaxRadioButton"
        Me.XAxisAutoMinMaxRadioButton.Size = New System.Drawing.Size(85, 17)
        Me.XAxisAutoMinMaxRadioButton.TabIndex = 4
        Me.XAxisAutoMinMaxRadioButton.TabStop = True
        Me.XAxisAutoMinMaxRadioButton.Text = "Auto 380-780"
        Me.XAxisAutoMinMaxRadioButton.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "X-Axis (Λ)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "X-Max (Λ)"
        '
        'XMinRiDouble
        '
        Me.XMinRiDouble.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.XMinRiDouble.Location = New System.Drawing.Point(61, 34)
        Me.XMinRiDouble.Maximum = 1199.0R
        Me.XMinRiDouble.Minimum = 0.0R
        Me.XMinRiDouble.Name = "XMinRiDouble"
        Me.XMinRiDouble.DecimalPlaces = 0
        Me.XMinRiDouble.Size = New System.Drawing.Size(86, 20)
        Me.XMinRiDouble.TabIndex = 1
        Me.XMinRiDouble.Value = 380.0R
        '
        'StepRiDouble
        '
        Me.StepRiDouble.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StepRiDouble.Location = New System.Drawing.Point(61, 11)
        Me.StepRiDouble.Maximum = 100.0R
        Me.StepRiDouble.Minimum = 5.0R
        Me.StepRiDouble.Name = "StepRiDouble"
        Me.StepRiDouble.DecimalPlaces = 0
        Me.StepRiDouble.Size = New System.Drawing.Size(86, 20)
        Me.StepRiDouble.TabIndex = 1
        Me.StepRiDouble.Value = 5.0R
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(4, 38)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(51, 13)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "X-Min (Λ)"
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.CCTTextBox)
        Me.GroupBox4.Controls.Add(Me.DisplayNegativeCheckBox)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.tbCRI)
        Me.GroupBox4.Controls.Add(Me.blX1X2)
        Me.GroupBox4.Controls.Add(Me.tbX1X2)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.tbLuminance)
        Me.GroupBox4.Controls.Add(Me.ShowTCSButton)
        Me.GroupBox4.Location = New System.Drawing.Point(497, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(223, 111)
        Me.GroupBox4.TabIndex = 11
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Color"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 27)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 13)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "CCT (K)"
        '
        'CCTTextBox
        '
        Me.CCTTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.CCTTextBox.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CCTTextBox.Location = New System.Drawing.Point(66, 22)
        Me.CCTTextBox.Name = "CCTTextBox"
        Me.CCTTextBox.ReadOnly = True
        Me.CCTTextBox.Size = New System.Drawing.Size(80, 13)
        Me.CCTTextBox.TabIndex = 9
        Me.CCTTextBox.Text = "0.0000"
        '
        'DisplayNegativeCheckBox
        '
        Me.DisplayNegativeCheckBox.AutoSize = True
        Me.DisplayNegativeCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType(((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic) _
                            Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DisplayNegativeCheckBox.Location = New System.Drawing.Point(5, 98)
        Me.DisplayNegativeCheckBox.Name = "DisplayNegativeCheckBox"
        Me.DisplayNegativeCheckBox.Size = New System.Drawing.Size(134, 17)
        Me.DisplayNegativeCheckBox.TabIndex = 7
        Me.DisplayNegativeCheckBox.Text = "Display Negative Values"
        Me.DisplayNegativeCheckBox.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "CRI (Ra)"
        '
        'tbCRI
        '
        Me.tbCRI.BackColor = System.Drawing.SystemColors.Window
        Me.tbCRI.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbCRI.Location = New System.Drawing.Point(66, 67)
        Me.tbCRI.Name = "tbCRI"
        Me.tbCRI.ReadOnly = True
        Me.tbCRI.Size = New System.Drawing.Size(80, 13)
        Me.tbCRI.TabIndex = 9
        Me.tbCRI.Text = "0.0000"
        '
        'blX1X2
        '
        Me.blX1X2.AutoSize = True
        Me.blX1X2.Location = New System.Drawing.Point(2, 48)
        Me.blX1X2.Name = "blX1X2"
        Me.blX1X2.Size = New System.Drawing.Size(56, 13)
        Me.blX1X2.TabIndex = 8
        Me.blX1X2.Text = "X1/X2 (lm)"
        '
        'tbX1X2
        '
        Me.tbX1X2.BackColor = System.Drawing.SystemColors.Window
        Me.tbX1X2.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbX1X2.Location = New System.Drawing.Point(66, 45)
        Me.tbX1X2.Name = "tbX1X2"
        Me.tbX1X2.ReadOnly = True
        Me.tbX1X2.Size = New System.Drawing.Size(80, 13)
        Me.tbX1X2.TabIndex = 9
        Me.tbX1X2.Text = "0.0000"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(8, 93)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(51, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Lum (lm)"
        '
        'tbLuminance
        '
        Me.tbLuminance.BackColor = System.Drawing.SystemColors.Window
        Me.tbLuminance.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbLuminance.Location = New System.Drawing.Point(66, 90)
        Me.tbLuminance.Name = "tbLuminance"
        Me.tbLuminance.ReadOnly = True
        Me.tbLuminance.Size = New System.Drawing.Size(80, 13)
        Me.tbLuminance.TabIndex = 6
        Me.tbLuminance.Text = "0.0000"
        '
        'ShowTCSButton
        '
        Me.ShowTCSButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShowTCSButton.Location = New System.Drawing.Point(156, 11)
        Me.ShowTCSButton.Name = "ShowTCSButton"
        Me.ShowTCSButton.Size = New System.Drawing.Size(59, 38)
        Me.ShowTCSButton.TabIndex = 0
        Me.ShowTCSButton.Text = "Show TCS"
        Me.ShowTCSButton.UseVisualStyleBackColor = True
        '
        'LabelTotalWatts
        '
        Me.LabelTotalWatts.AutoSize = True
        Me.LabelTotalWatts.Location = New System.Drawing.Point(12, 101)
        Me.LabelTotalWatts.Name = "LabelTotalWatts"
        Me.LabelTotalWatts.Size = New System.Drawing.Size(102, 13)
        Me.LabelTotalWatts.TabIndex = 8
        Me.LabelTotalWatts.Text = "Total Power (uW/cm²)"
        '
        'RiDoubleTotalWatts
        '
        Me.RiDoubleTotalWatts.DecimalPlaces = 4
        Me.RiDoubleTotalWatts.Location = New System.Drawing.Point(120, 98)
        Me.RiDoubleTotalWatts.Name = "RiDoubleTotalWatts"
        Me.RiDoubleTotalWatts.ReadOnly = True
        Me.RiDoubleTotalWatts.Size = New System.Drawing.Size(90, 20)
        Me.RiDoubleTotalWatts.TabIndex = 9
        '
        'tsSpecDeltaEButton
        '
        Me.tsSpecDeltaEButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsSpecDeltaEButton.Enabled = False
        Me.tsSpecDeltaEButton.Image = Global.SybeRio.My.Resources.Resources.spectraDeltaE
        Me.tsSpecDeltaEButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsSpecDeltaEButton.Name = "tsSpecDeltaEButton"
        Me.tsSpecDeltaEButton.Size = New System.Drawing.Size(23, 22)
        Me.tsSpecDeltaEButton.Text = "Compare To Standard"
        Me.tsSpecDeltaEButton.ToolTipText = "Compare to Std"
        '
        'tsSpecClear
        '
        Me.tsSpecClear.Image = Global.SybeRio.My.Resources.Resources.clear
        Me.tsSpecClear.ImageTransparentColor = System.Drawing.Color.White
        Me.tsSpecClear.Name = "tsSpecClear"
        Me.tsSpecClear.Size = New System.Drawing.Size(23, 22)
        Me.tsSpecClear.Text = "Clear"
        Me.tsSpecClear.ToolTipText = "Clear"
        '
        'SpectrometerGraph
        '
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LabelTotalWatts)
        Me.Controls.Add(Me.RiDoubleTotalWatts)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "SpectrometerGraph"
        Me.Size = New System.Drawing.Size(1061, 468)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Private WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Private WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ToolStripRiDouble1 As SybeRio.ToolStripRiDouble
    Private WithEvents tsCIEPrint As System.Windows.Forms.ToolStripButton
    Private WithEvents CopyToolStripButton As System.Windows.Forms.ToolStripButton
    Private WithEvents QuantityToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Private WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Private WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents Saturation As System.Windows.Forms.TextBox
    Private WithEvents ExposureTime As System.Windows.Forms.TextBox
    Private WithEvents tbCy As System.Windows.Forms.TextBox
    Private WithEvents tbCx As System.Windows.Forms.TextBox
    Private WithEvents tbV As System.Windows.Forms.TextBox
    Private WithEvents tbU As System.Windows.Forms.TextBox
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents Label11 As System.Windows.Forms.Label
    Private WithEvents Label12 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Private WithEvents tsCIESeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsCIEImage As System.Windows.Forms.ToolStripButton
    Private WithEvents tsCIESeparator3 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsCIECrosshairs As System.Windows.Forms.ToolStripButton
    Private WithEvents tsCIESeparator4 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsCIE1To1 As System.Windows.Forms.ToolStripButton
    Private WithEvents tsCIESizeToFit As System.Windows.Forms.ToolStripButton
    Private WithEvents tsCIEZoomIn As System.Windows.Forms.ToolStripButton
    Private WithEvents tsCIEZoomOut As System.Windows.Forms.ToolStripButton
    Private WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ColorChart As SybeRio.CIEImage
    Private WithEvents SpectraChartControl As SybeRio.XceedXSectionControl
    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents YAxisFixedRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents YMaxRiDouble As SybeRio.RiDouble
    Private WithEvents YAxisLogRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents YAxis0MaxRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents XAxisFixedRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents XMaxRiDouble As SybeRio.RiDouble
    Private WithEvents XAxisAutoMinMaxRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents XMinRiDouble As SybeRio.RiDouble
    Private WithEvents StepRiDouble As SybeRio.RiDouble
    Private WithEvents Label13 As System.Windows.Forms.Label
    Private WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents CCTTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DisplayNegativeCheckBox As System.Windows.Forms.CheckBox
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents tbCRI As System.Windows.Forms.TextBox
    Private WithEvents blX1X2 As System.Windows.Forms.Label
    Private WithEvents tbX1X2 As System.Windows.Forms.TextBox
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents tbLuminance As System.Windows.Forms.TextBox
    Friend WithEvents ShowTCSButton As System.Windows.Forms.Button
    Private WithEvents RiDoubleTotalWatts As SybeRio.RiDouble
    Private WithEvents LabelTotalWatts As System.Windows.Forms.Label
    Friend WithEvents tsSpecDeltaEButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSpecClear As System.Windows.Forms.ToolStripButton

End Class
