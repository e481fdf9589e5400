Namespace Calibration
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorShiftCorrectionForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.NDFilterComboBox1 = New System.Windows.Forms.ComboBox()
        Me.NDFilterComboBox3 = New System.Windows.Forms.ComboBox()
        Me.NDFilterComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.FilterLabel6 = New System.Windows.Forms.Label()
        Me.FilterLabel5 = New System.Windows.Forms.Label()
        Me.FilterLabel4 = New System.Windows.Forms.Label()
        Me.FilterLabel3 = New System.Windows.Forms.Label()
        Me.FilterLabel2 = New System.Windows.Forms.Label()
        Me.FilterLabel1 = New System.Windows.Forms.Label()
        Me.CaptureFilter1CheckBox = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.CaptureFilter2CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter3CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter4CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter5CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter6CheckBox = New System.Windows.Forms.CheckBox()
        Me.NDFilterComboBox6 = New System.Windows.Forms.ComboBox()
        Me.NDFilterComboBox5 = New System.Windows.Forms.ComboBox()
        Me.NDFilterComboBox4 = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RefreshColorButton = New System.Windows.Forms.Button()
        Me.AdjustExposureButton = New System.Windows.Forms.Button()
        Me.RiBitmapCtl1 = New SybeRio.RiBitmapCtl()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ThresholdNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.EnhanceColorTrackBar = New System.Windows.Forms.TrackBar()
        Me.UpdateBitmapTimer = New System.Windows.Forms.Timer(Me.components)
        Me.FiltersGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CurrentExposureTimeFilter1RiDouble = New SybeRio.RiDouble()
        Me.CurrentExposureTimeFilter2RiDouble = New SybeRio.RiDouble()
        Me.CurrentExposureTimeFilter3RiDouble = New SybeRio.RiDouble()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ImagesGroupBox = New System.Windows.Forms.GroupBox()
        Me.ImageCheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ImageCheckBox3 = New System.Windows.Forms.CheckBox()
        Me.ImageCheckBox2 = New System.Windows.Forms.CheckBox()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.CurrentExposureTimeFilter6RiDouble = New SybeRio.RiDouble()
        Me.CurrentExposureTimeFilter5RiDouble = New SybeRio.RiDouble()
        Me.CurrentExposureTimeFilter4RiDouble = New SybeRio.RiDouble()
        Me.RadioButton6 = New System.Windows.Forms.RadioButton()
        Me.RadioButton5 = New System.Windows.Forms.RadioButton()
        Me.RadioButton4 = New System.Windows.Forms.RadioButton()
        Me.RadioButton3 = New System.Windows.Forms.RadioButton()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Level3NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Level2NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Level1NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.DisplayUnanalyzedButton = New System.Windows.Forms.Button()
        Me.DescriptionGroupBox = New System.Windows.Forms.GroupBox()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Level6NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Level5NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Level4NumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.ImageCheckBox6 = New System.Windows.Forms.CheckBox()
        Me.ImageCheckBox5 = New System.Windows.Forms.CheckBox()
        Me.ImageCheckBox4 = New System.Windows.Forms.CheckBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.FocusModeButton = New System.Windows.Forms.Button()
        Me.RedisplayAnalyzedButton = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.ColorCheckBox = New System.Windows.Forms.CheckBox()
        Me.ClusterRiInt = New System.Windows.Forms.NumericUpDown()
        Me.MinSizeRiInt = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ThresholdNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EnhanceColorTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FiltersGroupBox.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.ImagesGroupBox.SuspendLayout()
        CType(Me.Level3NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Level2NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Level1NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DescriptionGroupBox.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.Level6NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Level5NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Level4NumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        CType(Me.ClusterRiInt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinSizeRiInt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NDFilterComboBox1
        '
        Me.NDFilterComboBox1.FormattingEnabled = True
        Me.NDFilterComboBox1.Items.AddRange(New Object() {"0.0", "0.125", "0.25", "0.5", "1.0"})
        Me.NDFilterComboBox1.Location = New System.Drawing.Point(11, 11)
        Me.NDFilterComboBox1.Name = "NDFilterComboBox1"
        Me.NDFilterComboBox1.Size = New System.Drawing.Size(49, 21)
        Me.NDFilterComboBox1.TabIndex = 6
        '
        'NDFilterComboBox3
        '
        Me.NDFilterComboBox3.FormattingEnabled = True
        Me.NDFilterComboBox3.Items.AddRange(New Object() {"0.0", "0.125", "0.25", "0.5", "1.0"})
        Me.NDFilterComboBox3.Location = New System.Drawing.Point(11, 71)
        Me.NDFilterComboBox3.Name = "NDFilterComboBox3"
        Me.NDFilterComboBox3.Size = New System.Drawing.Size(49, 21)
        Me.NDFilterComboBox3.TabIndex = 8
        '
        'NDFilterComboBox2
        '
        Me.NDFilterComboBox2.FormattingEnabled = True
        Me.NDFilterComboBox2.Items.AddRange(New Object() {"0.0", "0.125", "0.25", "0.5", "1.0"})
        Me.NDFilterComboBox2.Location = New System.Drawing.Point(11, 41)
        Me.NDFilterComboBox2.Name = "NDFilterComboBox2"
        Me.NDFilterComboBox2.Size = New System.Drawing.Size(49, 21)
        Me.NDFilterComboBox2.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(0, 13)
        Me.Label5.TabIndex = 27
        '
        'FilterLabel6
        '
        Me.FilterLabel6.AutoSize = True
        Me.FilterLabel6.Location = New System.Drawing.Point(422, 12)
        Me.FilterLabel6.Name = "FilterLabel6"
        Me.FilterLabel6.Size = New System.Drawing.Size(27, 13)
        Me.FilterLabel6.TabIndex = 32
        Me.FilterLabel6.Text = "Blue"
        '
        'FilterLabel5
        '
        Me.FilterLabel5.AutoSize = True
        Me.FilterLabel5.Location = New System.Drawing.Point(422, 41)
        Me.FilterLabel5.Name = "FilterLabel5"
        Me.FilterLabel5.Size = New System.Drawing.Size(32, 13)
        Me.FilterLabel5.TabIndex = 31
        Me.FilterLabel5.Text = "Green"
        '
        'FilterLabel4
        '
        Me.FilterLabel4.AutoSize = True
        Me.FilterLabel4.Location = New System.Drawing.Point(422, 70)
        Me.FilterLabel4.Name = "FilterLabel4"
        Me.FilterLabel4.Size = New System.Drawing.Size(27, 13)
        Me.FilterLabel4.TabIndex = 30
        Me.FilterLabel4.Text = "Red"
        '
        'FilterLabel3
        '
        Me.FilterLabel3.AutoSize = True
        Me.FilterLabel3.Location = New System.Drawing.Point(422, 98)
        Me.FilterLabel3.Name = "FilterLabel3"
        Me.FilterLabel3.Size = New System.Drawing.Size(51, 13)
        Me.FilterLabel3.TabIndex = 29
        Me.FilterLabel3.Text = "CIE(555)"
        '
        'FilterLabel2
        '
        Me.FilterLabel2.AutoSize = True
        Me.FilterLabel2.Location = New System.Drawing.Point(197, 38)
        Me.FilterLabel2.Name = "FilterLabel2"
        Me.FilterLabel2.Size = New System.Drawing.Size(62, 13)
        Me.FilterLabel2.TabIndex = 24
        Me.FilterLabel2.Text = "Pump Blue"
        '
        'FilterLabel1
        '
        Me.FilterLabel1.AutoSize = True
        Me.FilterLabel1.Location = New System.Drawing.Point(197, 65)
        Me.FilterLabel1.Name = "FilterLabel1"
        Me.FilterLabel1.Size = New System.Drawing.Size(67, 13)
        Me.FilterLabel1.TabIndex = 23
        Me.FilterLabel1.Text = "Pump Green"
        '
        'CaptureFilter1CheckBox
        '
        Me.CaptureFilter1CheckBox.AutoSize = True
        Me.CaptureFilter1CheckBox.Checked = True
        Me.CaptureFilter1CheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CaptureFilter1CheckBox.Location = New System.Drawing.Point(178, 12)
        Me.CaptureFilter1CheckBox.Name = "CaptureFilter1CheckBox"
        Me.CaptureFilter1CheckBox.Size = New System.Drawing.Size(15, 14)
        Me.CaptureFilter1CheckBox.TabIndex = 34
        Me.CaptureFilter1CheckBox.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(268, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(137, 13)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Adjust Exposure from ROI"
        '
        'CaptureFilter2CheckBox
        '
        Me.CaptureFilter2CheckBox.AutoSize = True
        Me.CaptureFilter2CheckBox.Checked = True
        Me.CaptureFilter2CheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CaptureFilter2CheckBox.Location = New System.Drawing.Point(178, 42)
        Me.CaptureFilter2CheckBox.Name = "CaptureFilter2CheckBox"
        Me.CaptureFilter2CheckBox.Size = New System.Drawing.Size(15, 14)
        Me.CaptureFilter2CheckBox.TabIndex = 40
        Me.CaptureFilter2CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter3CheckBox
        '
        Me.CaptureFilter3CheckBox.AutoSize = True
        Me.CaptureFilter3CheckBox.Checked = True
        Me.CaptureFilter3CheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CaptureFilter3CheckBox.Location = New System.Drawing.Point(178, 68)
        Me.CaptureFilter3CheckBox.Name = "CaptureFilter3CheckBox"
        Me.CaptureFilter3CheckBox.Size = New System.Drawing.Size(15, 14)
        Me.CaptureFilter3CheckBox.TabIndex = 41
        Me.CaptureFilter3CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter4CheckBox
        '
        Me.CaptureFilter4CheckBox.AutoSize = True
        Me.CaptureFilter4CheckBox.Checked = True
        Me.CaptureFilter4CheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CaptureFilter4CheckBox.Location = New System.Drawing.Point(403, 12)
        Me.CaptureFilter4CheckBox.Name = "CaptureFilter4CheckBox"
        Me.CaptureFilter4CheckBox.Size = New System.Drawing.Size(15, 14)
        Me.CaptureFilter4CheckBox.TabIndex = 42
        Me.CaptureFilter4CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter5CheckBox
        '
        Me.CaptureFilter5CheckBox.AutoSize = True
        Me.CaptureFilter5CheckBox.Checked = True
        Me.CaptureFilter5CheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CaptureFilter5CheckBox.Location = New System.Drawing.Point(403, 42)
        Me.CaptureFilter5CheckBox.Name = "CaptureFilter5CheckBox"
        Me.CaptureFilter5CheckBox.Size = New System.Drawing.Size(15, 14)
        Me.CaptureFilter5CheckBox.TabIndex = 43
        Me.CaptureFilter5CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter6CheckBox
        '
        Me.CaptureFilter6CheckBox.AutoSize = True
        Me.CaptureFilter6CheckBox.Checked = True
        Me.CaptureFilter6CheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CaptureFilter6CheckBox.Location = New System.Drawing.Point(403, 67)
        Me.CaptureFilter6CheckBox.Name = "CaptureFilter6CheckBox"
        Me.CaptureFilter6CheckBox.Size = New System.Drawing.Size(15, 14)
        Me.CaptureFilter6CheckBox.TabIndex = 44
        Me.CaptureFilter6CheckBox.UseVisualStyleBackColor = True
        '
        'NDFilterComboBox6
        '
        Me.NDFilterComboBox6.FormattingEnabled = True
        Me.NDFilterComboBox6.Items.AddRange(New Object() {"0.0", "0.125", "0.25", "0.5", "1.0"})
        Me.NDFilterComboBox6.Location = New System.Drawing.Point(365, 11)
        Me.NDFilterComboBox6.Name = "NDFilterComboBox6"
        Me.NDFilterComboBox6.Size = New System.Drawing.Size(49, 21)
        Me.NDFilterComboBox6.TabIndex = 49
        '
        'NDFilterComboBox5
        '
        Me.NDFilterComboBox5.FormattingEnabled = True
        Me.NDFilterComboBox5.Items.AddRange(New Object() {"0.0", "0.125", "0.25", "0.5", "1.0"})
        Me.NDFilterComboBox5.Location = New System.Drawing.Point(365, 41)
        Me.NDFilterComboBox5.Name = "NDFilterComboBox5"
        Me.NDFilterComboBox5.Size = New System.Drawing.Size(49, 21)
        Me.NDFilterComboBox5.TabIndex = 46
        '
        'NDFilterComboBox4
        '
        Me.NDFilterComboBox4.FormattingEnabled = True
        Me.NDFilterComboBox4.Items.AddRange(New Object() {"0.0", "0.125", "0.25", "0.5", "1.0"})
        Me.NDFilterComboBox4.Location = New System.Drawing.Point(365, 66)
        Me.NDFilterComboBox4.Name = "NDFilterComboBox4"
        Me.NDFilterComboBox4.Size = New System.Drawing.Size(49, 21)
        Me.NDFilterComboBox4.TabIndex = 45
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RefreshColorButton)
        Me.GroupBox2.Controls.Add(Me.AdjustExposureButton)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.ThresholdNumericUpDown)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.EnhanceColorTrackBar)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 13)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(476, 257)
        Me.GroupBox2.TabIndex = 35
        Me.GroupBox2.TabStop = False
        '
        'RefreshColorButton
        '
        Me.RefreshColorButton.Location = New System.Drawing.Point(59, 152)
        Me.RefreshColorButton.Name = "RefreshColorButton"
        Me.RefreshColorButton.Size = New System.Drawing.Size(121, 26)
        Me.RefreshColorButton.TabIndex = 9
        Me.RefreshColorButton.Text = "Refresh Color"
        Me.RefreshColorButton.UseVisualStyleBackColor = True
        '
        'AdjustExposureButton
        '
        Me.AdjustExposureButton.Location = New System.Drawing.Point(45, 15)
        Me.AdjustExposureButton.Name = "AdjustExposureButton"
        Me.AdjustExposureButton.Size = New System.Drawing.Size(137, 21)
        Me.AdjustExposureButton.TabIndex = 13
        Me.AdjustExposureButton.Text = "Adjust Exposure"
        Me.AdjustExposureButton.UseVisualStyleBackColor = True
        '
        'RiBitmapCtl1
        '
        Me.RiBitmapCtl1.Caption = "Image"
        Me.RiBitmapCtl1.Dock = System.Windows.Forms.DockStyle.None
        Me.RiBitmapCtl1.Duration = 10000
        Me.RiBitmapCtl1.Location = New System.Drawing.Point(0, 0)
        Me.RiBitmapCtl1.Name = "RiBitmapCtl1"
        Me.RiBitmapCtl1.Padding = New System.Windows.Forms.Padding(1)
        Me.RiBitmapCtl1.Size = New System.Drawing.Size(600, 500)
        Me.RiBitmapCtl1.TabIndex = 1
        Me.RiBitmapCtl1.vbRGBMode = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(45, 185)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(137, 21)
        Me.Button1.TabIndex = 12
        Me.Button1.Text = "Reset to Original"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(124, 67)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Enhanced"
        '
        'ThresholdNumericUpDown
        '
        Me.ThresholdNumericUpDown.Location = New System.Drawing.Point(355, 65)
        Me.ThresholdNumericUpDown.Maximum = New Decimal(New Integer() {4095, 0, 0, 0})
        Me.ThresholdNumericUpDown.Name = "ThresholdNumericUpDown"
        Me.ThresholdNumericUpDown.Size = New System.Drawing.Size(54, 20)
        Me.ThresholdNumericUpDown.TabIndex = 5
        Me.ThresholdNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(307, 67)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Threshold"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 67)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 13)
        Me.Label3.TabIndex = 18
        Me.Label3.Text = "Baseline"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(307, 88)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(67, 13)
        Me.Label16.TabIndex = 10
        Me.Label16.Text = "High Visibility"
        '
        'EnhanceColorTrackBar
        '
        Me.EnhanceColorTrackBar.Location = New System.Drawing.Point(25, 88)
        Me.EnhanceColorTrackBar.Minimum = -255
        Me.EnhanceColorTrackBar.Name = "EnhanceColorTrackBar"
        Me.EnhanceColorTrackBar.Size = New System.Drawing.Size(286, 45)
        Me.EnhanceColorTrackBar.TabIndex = 14
        '
        'UpdateBitmapTimer
        '
        '
        'FiltersGroupBox
        '
        Me.FiltersGroupBox.Controls.Add(Me.NDFilterComboBox1)
        Me.FiltersGroupBox.Controls.Add(Me.Label8)
        Me.FiltersGroupBox.Controls.Add(Me.Label9)
        Me.FiltersGroupBox.Controls.Add(Me.CurrentExposureTimeFilter1RiDouble)
        Me.FiltersGroupBox.Controls.Add(Me.CurrentExposureTimeFilter2RiDouble)
        Me.FiltersGroupBox.Controls.Add(Me.CurrentExposureTimeFilter3RiDouble)
        Me.FiltersGroupBox.Controls.Add(Me.Label4)
        Me.FiltersGroupBox.Controls.Add(Me.FilterLabel5)
        Me.FiltersGroupBox.Controls.Add(Me.FilterLabel3)
        Me.FiltersGroupBox.Controls.Add(Me.NDFilterComboBox3)
        Me.FiltersGroupBox.Controls.Add(Me.CaptureFilter1CheckBox)
        Me.FiltersGroupBox.Controls.Add(Me.NDFilterComboBox2)
        Me.FiltersGroupBox.Controls.Add(Me.FilterLabel2)
        Me.FiltersGroupBox.Controls.Add(Me.CaptureFilter2CheckBox)
        Me.FiltersGroupBox.Controls.Add(Me.CaptureFilter3CheckBox)
        Me.FiltersGroupBox.Controls.Add(Me.CaptureFilter4CheckBox)
        Me.FiltersGroupBox.Controls.Add(Me.CaptureFilter5CheckBox)
        Me.FiltersGroupBox.Controls.Add(Me.CaptureFilter6CheckBox)
        Me.FiltersGroupBox.Controls.Add(Me.NDFilterComboBox6)
        Me.FiltersGroupBox.Controls.Add(Me.NDFilterComboBox5)
        Me.FiltersGroupBox.Controls.Add(Me.CurrentExposureTimeFilter6RiDouble)
        Me.FiltersGroupBox.Controls.Add(Me.CurrentExposureTimeFilter5RiDouble)
        Me.FiltersGroupBox.Controls.Add(Me.CurrentExposureTimeFilter4RiDouble)
        Me.FiltersGroupBox.Controls.Add(Me.FilterLabel4)
        Me.FiltersGroupBox.Controls.Add(Me.FilterLabel1)
        Me.FiltersGroupBox.Controls.Add(Me.FilterLabel6)
        Me.FiltersGroupBox.Controls.Add(Me.NDFilterComboBox4)
        Me.FiltersGroupBox.Controls.Add(Me.Label5)
        Me.FiltersGroupBox.Controls.Add(Me.Label6)
        Me.FiltersGroupBox.Location = New System.Drawing.Point(16, 460)
        Me.FiltersGroupBox.Name = "FiltersGroupBox"
        Me.FiltersGroupBox.Size = New System.Drawing.Size(476, 126)
        Me.FiltersGroupBox.TabIndex = 46
        Me.FiltersGroupBox.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(255, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 13)
        Me.Label8.TabIndex = 70
        Me.Label8.Text = " seconds Used[1]"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(93, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 13)
        Me.Label9.TabIndex = 69
        Me.Label9.Text = "Exposure Time"
        '
        'CurrentExposureTimeFilter1RiDouble
        '
        Me.CurrentExposureTimeFilter1RiDouble.Location = New System.Drawing.Point(204, 10)
        Me.CurrentExposureTimeFilter1RiDouble.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.CurrentExposureTimeFilter1RiDouble.Minimum = New Decimal(New Integer() {200, 0, 0, 131072})
        Me.CurrentExposureTimeFilter1RiDouble.Name = "CurrentExposureTimeFilter1RiDouble"
        Me.CurrentExposureTimeFilter1RiDouble.Size = New System.Drawing.Size(45, 20)
        Me.CurrentExposureTimeFilter1RiDouble.TabIndex = 71
        Me.CurrentExposureTimeFilter1RiDouble.Tag = "Current Exposure Time in Filter Wheel 1 (ms)"
        Me.CurrentExposureTimeFilter1RiDouble.Value = New Decimal(New Integer() {200, 0, 0, 131072})
        '
        'CurrentExposureTimeFilter2RiDouble
        '
        Me.CurrentExposureTimeFilter2RiDouble.Location = New System.Drawing.Point(204, 37)
        Me.CurrentExposureTimeFilter2RiDouble.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.CurrentExposureTimeFilter2RiDouble.Minimum = New Decimal(New Integer() {200, 0, 0, 131072})
        Me.CurrentExposureTimeFilter2RiDouble.Name = "CurrentExposureTimeFilter2RiDouble"
        Me.CurrentExposureTimeFilter2RiDouble.Size = New System.Drawing.Size(45, 20)
        Me.CurrentExposureTimeFilter2RiDouble.TabIndex = 72
        Me.CurrentExposureTimeFilter2RiDouble.Tag = "Current Exposure Time in Filter Wheel 2 (ms)"
        Me.CurrentExposureTimeFilter2RiDouble.Value = New Decimal(New Integer() {200, 0, 0, 131072})
        '
        'CurrentExposureTimeFilter3RiDouble
        '
        Me.CurrentExposureTimeFilter3RiDouble.Location = New System.Drawing.Point(204, 63)
        Me.CurrentExposureTimeFilter3RiDouble.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.CurrentExposureTimeFilter3RiDouble.Minimum = New Decimal(New Integer() {200, 0, 0, 131072})
        Me.CurrentExposureTimeFilter3RiDouble.Name = "CurrentExposureTimeFilter3RiDouble"
        Me.CurrentExposureTimeFilter3RiDouble.Size = New System.Drawing.Size(45, 20)
        Me.CurrentExposureTimeFilter3RiDouble.TabIndex = 73
        Me.CurrentExposureTimeFilter3RiDouble.Tag = "Current Exposure Time in Filter Wheel 3 (ms)"
        Me.CurrentExposureTimeFilter3RiDouble.Value = New Decimal(New Integer() {200, 0, 0, 131072})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(0, 13)
        Me.Label4.TabIndex = 26
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ImagesGroupBox)
        Me.GroupBox3.Controls.Add(Me.RadioButton1)
        Me.GroupBox3.Controls.Add(Me.RadioButton6)
        Me.GroupBox3.Controls.Add(Me.RadioButton5)
        Me.GroupBox3.Controls.Add(Me.RadioButton4)
        Me.GroupBox3.Controls.Add(Me.RadioButton3)
        Me.GroupBox3.Controls.Add(Me.RadioButton2)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Level3NumericUpDown)
        Me.GroupBox3.Controls.Add(Me.Level2NumericUpDown)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Level1NumericUpDown)
        Me.GroupBox3.Location = New System.Drawing.Point(16, 273)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(476, 181)
        Me.GroupBox3.TabIndex = 45
        Me.GroupBox3.TabStop = False
        '
        'ImagesGroupBox
        '
        Me.ImagesGroupBox.Controls.Add(Me.ImageCheckBox1)
        Me.ImagesGroupBox.Controls.Add(Me.ImageCheckBox3)
        Me.ImagesGroupBox.Controls.Add(Me.ImageCheckBox2)
        Me.ImagesGroupBox.Location = New System.Drawing.Point(257, 32)
        Me.ImagesGroupBox.Name = "ImagesGroupBox"
        Me.ImagesGroupBox.Size = New System.Drawing.Size(216, 117)
        Me.ImagesGroupBox.TabIndex = 59
        Me.ImagesGroupBox.TabStop = False
        Me.ImagesGroupBox.Text = "Images"
        '
        'ImageCheckBox1
        '
        Me.ImageCheckBox1.AutoSize = True
        Me.ImageCheckBox1.Checked = True
        Me.ImageCheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImageCheckBox1.Location = New System.Drawing.Point(15, 33)
        Me.ImageCheckBox1.Name = "ImageCheckBox1"
        Me.ImageCheckBox1.Size = New System.Drawing.Size(15, 14)
        Me.ImageCheckBox1.TabIndex = 48
        Me.ImageCheckBox1.UseVisualStyleBackColor = True
        '
        'ImageCheckBox3
        '
        Me.ImageCheckBox3.AutoSize = True
        Me.ImageCheckBox3.Checked = True
        Me.ImageCheckBox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImageCheckBox3.Location = New System.Drawing.Point(15, 82)
        Me.ImageCheckBox3.Name = "ImageCheckBox3"
        Me.ImageCheckBox3.Size = New System.Drawing.Size(15, 14)
        Me.ImageCheckBox3.TabIndex = 49
        Me.ImageCheckBox3.UseVisualStyleBackColor = True
        '
        'ImageCheckBox2
        '
        Me.ImageCheckBox2.AutoSize = True
        Me.ImageCheckBox2.Checked = True
        Me.ImageCheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImageCheckBox2.Location = New System.Drawing.Point(15, 58)
        Me.ImageCheckBox2.Name = "ImageCheckBox2"
        Me.ImageCheckBox2.Size = New System.Drawing.Size(15, 14)
        Me.ImageCheckBox2.TabIndex = 50
        Me.ImageCheckBox2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(108, 44)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(131, 17)
        Me.RadioButton1.TabIndex = 58
        Me.RadioButton1.Text = "Displayed Adjustment"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'CurrentExposureTimeFilter6RiDouble
        '
        Me.CurrentExposureTimeFilter6RiDouble.Location = New System.Drawing.Point(1, 0)
        Me.CurrentExposureTimeFilter6RiDouble.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.CurrentExposureTimeFilter6RiDouble.Minimum = New Decimal(New Integer() {200, 0, 0, 131072})
        Me.CurrentExposureTimeFilter6RiDouble.Name = "CurrentExposureTimeFilter6RiDouble"
        Me.CurrentExposureTimeFilter6RiDouble.Size = New System.Drawing.Size(45, 20)
        Me.CurrentExposureTimeFilter6RiDouble.TabIndex = 57
        Me.CurrentExposureTimeFilter6RiDouble.Tag = "Level 6 Filters"
        Me.CurrentExposureTimeFilter6RiDouble.Value = New Decimal(New Integer() {200, 0, 0, 131072})
        '
        'CurrentExposureTimeFilter5RiDouble
        '
        Me.CurrentExposureTimeFilter5RiDouble.Location = New System.Drawing.Point(1, 21)
        Me.CurrentExposureTimeFilter5RiDouble.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.CurrentExposureTimeFilter5RiDouble.Minimum = New Decimal(New Integer() {200, 0, 0, 131072})
        Me.CurrentExposureTimeFilter5RiDouble.Name = "CurrentExposureTimeFilter5RiDouble"
        Me.CurrentExposureTimeFilter5RiDouble.Size = New System.Drawing.Size(45, 20)
        Me.CurrentExposureTimeFilter5RiDouble.TabIndex = 56
        Me.CurrentExposureTimeFilter5RiDouble.Tag = "Level 5 Filters"
        Me.CurrentExposureTimeFilter5RiDouble.Value = New Decimal(New Integer() {200, 0, 0, 131072})
        '
        'CurrentExposureTimeFilter4RiDouble
        '
        Me.CurrentExposureTimeFilter4RiDouble.Location = New System.Drawing.Point(1, 41)
        Me.CurrentExposureTimeFilter4RiDouble.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.CurrentExposureTimeFilter4RiDouble.Minimum = New Decimal(New Integer() {200, 0, 0, 131072})
        Me.CurrentExposureTimeFilter4RiDouble.Name = "CurrentExposureTimeFilter4RiDouble"
        Me.CurrentExposureTimeFilter4RiDouble.Size = New System.Drawing.Size(45, 20)
        Me.CurrentExposureTimeFilter4RiDouble.TabIndex = 55
        Me.CurrentExposureTimeFilter4RiDouble.Tag = "Level 4 Filters"
        Me.CurrentExposureTimeFilter4RiDouble.Value = New Decimal(New Integer() {200, 0, 0, 131072})
        '
        'RadioButton6
        '
        Me.RadioButton6.AutoSize = True
        Me.RadioButton6.Location = New System.Drawing.Point(170, 159)
        Me.RadioButton6.Name = "RadioButton6"
        Me.RadioButton6.Size = New System.Drawing.Size(14, 13)
        Me.RadioButton6.TabIndex = 54
        Me.RadioButton6.TabStop = True
        Me.RadioButton6.UseVisualStyleBackColor = True
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(170, 138)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(14, 13)
        Me.RadioButton5.TabIndex = 53
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(170, 117)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(14, 13)
        Me.RadioButton4.TabIndex = 52
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(170, 75)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(14, 13)
        Me.RadioButton3.TabIndex = 51
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(170, 96)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(14, 13)
        Me.RadioButton2.TabIndex = 50
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(8, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 13)
        Me.Label7.TabIndex = 47
        '
        'Level3NumericUpDown
        '
        Me.Level3NumericUpDown.Location = New System.Drawing.Point(47, 71)
        Me.Level3NumericUpDown.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Level3NumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Level3NumericUpDown.Name = "Level3NumericUpDown"
        Me.Level3NumericUpDown.Size = New System.Drawing.Size(40, 20)
        Me.Level3NumericUpDown.TabIndex = 45
        Me.Level3NumericUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Level2NumericUpDown
        '
        Me.Level2NumericUpDown.Location = New System.Drawing.Point(47, 91)
        Me.Level2NumericUpDown.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Level2NumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Level2NumericUpDown.Name = "Level2NumericUpDown"
        Me.Level2NumericUpDown.Size = New System.Drawing.Size(40, 20)
        Me.Level2NumericUpDown.TabIndex = 44
        Me.Level2NumericUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(3, 17)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(0, 13)
        Me.Label17.TabIndex = 41
        '
        'Level1NumericUpDown
        '
        Me.Level1NumericUpDown.Location = New System.Drawing.Point(47, 111)
        Me.Level1NumericUpDown.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Level1NumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Level1NumericUpDown.Name = "Level1NumericUpDown"
        Me.Level1NumericUpDown.Size = New System.Drawing.Size(40, 20)
        Me.Level1NumericUpDown.TabIndex = 43
        Me.Level1NumericUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'DisplayUnanalyzedButton
        '
        Me.DisplayUnanalyzedButton.Location = New System.Drawing.Point(647, 16)
        Me.DisplayUnanalyzedButton.Name = "DisplayUnanalyzedButton"
        Me.DisplayUnanalyzedButton.Size = New System.Drawing.Size(9, 21)
        Me.DisplayUnanalyzedButton.TabIndex = 11
        Me.DisplayUnanalyzedButton.Text = "Display Adjusted"
        Me.DisplayUnanalyzedButton.UseVisualStyleBackColor = True
        '
        'DescriptionGroupBox
        '
        Me.DescriptionGroupBox.Controls.Add(Me.DescriptionTextBox)
        Me.DescriptionGroupBox.Location = New System.Drawing.Point(16, 592)
        Me.DescriptionGroupBox.Name = "DescriptionGroupBox"
        Me.DescriptionGroupBox.Size = New System.Drawing.Size(476, 187)
        Me.DescriptionGroupBox.TabIndex = 47
        Me.DescriptionGroupBox.TabStop = False
        Me.DescriptionGroupBox.Text = "Description"
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(7, 22)
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(461, 159)
        Me.DescriptionTextBox.TabIndex = 16
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Button4)
        Me.GroupBox6.Controls.Add(Me.Level6NumericUpDown)
        Me.GroupBox6.Controls.Add(Me.Level5NumericUpDown)
        Me.GroupBox6.Controls.Add(Me.Level4NumericUpDown)
        Me.GroupBox6.Controls.Add(Me.ImageCheckBox6)
        Me.GroupBox6.Controls.Add(Me.ImageCheckBox5)
        Me.GroupBox6.Controls.Add(Me.ImageCheckBox4)
        Me.GroupBox6.Location = New System.Drawing.Point(16, 351)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(478, 101)
        Me.GroupBox6.TabIndex = 48
        Me.GroupBox6.TabStop = False
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(97, 68)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(137, 21)
        Me.Button4.TabIndex = 58
        Me.Button4.Text = "Adjust Exposure"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Level6NumericUpDown
        '
        Me.Level6NumericUpDown.Location = New System.Drawing.Point(378, 44)
        Me.Level6NumericUpDown.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Level6NumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Level6NumericUpDown.Name = "Level6NumericUpDown"
        Me.Level6NumericUpDown.Size = New System.Drawing.Size(40, 20)
        Me.Level6NumericUpDown.TabIndex = 57
        Me.Level6NumericUpDown.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'Level5NumericUpDown
        '
        Me.Level5NumericUpDown.Location = New System.Drawing.Point(378, 24)
        Me.Level5NumericUpDown.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Level5NumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Level5NumericUpDown.Name = "Level5NumericUpDown"
        Me.Level5NumericUpDown.Size = New System.Drawing.Size(40, 20)
        Me.Level5NumericUpDown.TabIndex = 56
        Me.Level5NumericUpDown.Value = New Decimal(New Integer() {4, 0, 0, 0})
        '
        'Level4NumericUpDown
        '
        Me.Level4NumericUpDown.Location = New System.Drawing.Point(378, 4)
        Me.Level4NumericUpDown.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.Level4NumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.Level4NumericUpDown.Name = "Level4NumericUpDown"
        Me.Level4NumericUpDown.Size = New System.Drawing.Size(40, 20)
        Me.Level4NumericUpDown.TabIndex = 55
        Me.Level4NumericUpDown.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'ImageCheckBox6
        '
        Me.ImageCheckBox6.AutoSize = True
        Me.ImageCheckBox6.Checked = True
        Me.ImageCheckBox6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImageCheckBox6.Location = New System.Drawing.Point(278, 30)
        Me.ImageCheckBox6.Name = "ImageCheckBox6"
        Me.ImageCheckBox6.Size = New System.Drawing.Size(85, 17)
        Me.ImageCheckBox6.TabIndex = 54
        Me.ImageCheckBox6.Text = "Level 6 Filters"
        Me.ImageCheckBox6.UseVisualStyleBackColor = True
        '
        'ImageCheckBox5
        '
        Me.ImageCheckBox5.AutoSize = True
        Me.ImageCheckBox5.Checked = True
        Me.ImageCheckBox5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImageCheckBox5.Location = New System.Drawing.Point(278, 10)
        Me.ImageCheckBox5.Name = "ImageCheckBox5"
        Me.ImageCheckBox5.Size = New System.Drawing.Size(85, 17)
        Me.ImageCheckBox5.TabIndex = 53
        Me.ImageCheckBox5.Text = "Level 5 Filters"
        Me.ImageCheckBox5.UseVisualStyleBackColor = True
        '
        'ImageCheckBox4
        '
        Me.ImageCheckBox4.AutoSize = True
        Me.ImageCheckBox4.Checked = True
        Me.ImageCheckBox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImageCheckBox4.Location = New System.Drawing.Point(278, 50)
        Me.ImageCheckBox4.Name = "ImageCheckBox4"
        Me.ImageCheckBox4.Size = New System.Drawing.Size(85, 17)
        Me.ImageCheckBox4.TabIndex = 52
        Me.ImageCheckBox4.Text = "Level 4 Filters"
        Me.ImageCheckBox4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(33, 12)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(204, 21)
        Me.Button3.TabIndex = 12
        Me.Button3.Text = "Apply Best Focus and Exposure Times"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'FocusModeButton
        '
        Me.FocusModeButton.AutoSize = True
        Me.FocusModeButton.Location = New System.Drawing.Point(37, 14)
        Me.FocusModeButton.Name = "FocusModeButton"
        Me.FocusModeButton.Size = New System.Drawing.Size(98, 22)
        Me.FocusModeButton.TabIndex = 10
        Me.FocusModeButton.Text = "Focus Mode"
        Me.FocusModeButton.UseVisualStyleBackColor = True
        '
        'RedisplayAnalyzedButton
        '
        Me.RedisplayAnalyzedButton.AutoSize = True
        Me.RedisplayAnalyzedButton.Location = New System.Drawing.Point(153, 14)
        Me.RedisplayAnalyzedButton.Name = "RedisplayAnalyzedButton"
        Me.RedisplayAnalyzedButton.Size = New System.Drawing.Size(98, 22)
        Me.RedisplayAnalyzedButton.TabIndex = 10
        Me.RedisplayAnalyzedButton.Text = "Redisplay Analyzed"
        Me.RedisplayAnalyzedButton.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(255, 83)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(240, 13)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "Move on to the next Calibration Modules to check Uniformity"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.FocusModeButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button3)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(530, 479)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(272, 41)
        Me.FlowLayoutPanel1.TabIndex = 50
        '
        'ColorCheckBox
        '
        Me.ColorCheckBox.AutoSize = True
        Me.ColorCheckBox.Checked = True
        Me.ColorCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ColorCheckBox.Location = New System.Drawing.Point(8, 6)
        Me.ColorCheckBox.Name = "ColorCheckBox"
        Me.ColorCheckBox.Size = New System.Drawing.Size(64, 17)
        Me.ColorCheckBox.TabIndex = 44
        Me.ColorCheckBox.Text = "RGB ON"
        Me.ColorCheckBox.UseVisualStyleBackColor = True
        '
        'ClusterRiInt
        '
        Me.ClusterRiInt.Location = New System.Drawing.Point(-1, 15)
        Me.ClusterRiInt.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
        Me.ClusterRiInt.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ClusterRiInt.Name = "ClusterRiInt"
        Me.ClusterRiInt.Size = New System.Drawing.Size(9, 20)
        Me.ClusterRiInt.TabIndex = 41
        Me.ClusterRiInt.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'MinSizeRiInt
        '
        Me.MinSizeRiInt.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.MinSizeRiInt.Location = New System.Drawing.Point(2, 15)
        Me.MinSizeRiInt.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.MinSizeRiInt.Name = "MinSizeRiInt"
        Me.MinSizeRiInt.Size = New System.Drawing.Size(0, 20)
        Me.MinSizeRiInt.TabIndex = 40
        Me.MinSizeRiInt.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'ColorShiftCorrectionForm
        '
        Me.ClientSize = New System.Drawing.Size(812, 770)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.DescriptionGroupBox)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.FiltersGroupBox)
        Me.Controls.Add(Me.GroupBox6)
        Me.Name = "ColorShiftCorrectionForm"
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Text = "Color Shift Correction Form"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.ThresholdNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EnhanceColorTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FiltersGroupBox.ResumeLayout(False)
        Me.FiltersGroupBox.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ImagesGroupBox.ResumeLayout(False)
        Me.ImagesGroupBox.PerformLayout()
        CType(Me.Level3NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Level2NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Level1NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DescriptionGroupBox.ResumeLayout(False)
        Me.DescriptionGroupBox.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.Level6NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Level5NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Level4NumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.FlowLayoutPanel1.PerformLayout()
        CType(Me.ClusterRiInt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinSizeRiInt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents NDFilterComboBox1 As System.Windows.Forms.ComboBox
    Private WithEvents NDFilterComboBox3 As System.Windows.Forms.ComboBox
    Private WithEvents NDFilterComboBox2 As System.Windows.Forms.ComboBox
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents FilterLabel6 As System.Windows.Forms.Label
    Private WithEvents FilterLabel5 As System.Windows.Forms.Label
    Private WithEvents FilterLabel4 As System.Windows.Forms.Label
    Private WithEvents FilterLabel3 As System.Windows.Forms.Label
    Private WithEvents FilterLabel2 As System.Windows.Forms.Label
    Private WithEvents FilterLabel1 As System.Windows.Forms.Label
    Private WithEvents CaptureFilter1CheckBox As System.Windows.Forms.CheckBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents CaptureFilter2CheckBox As System.Windows.Forms.CheckBox
    Private WithEvents CaptureFilter3CheckBox As System.Windows.Forms.CheckBox
    Private WithEvents CaptureFilter4CheckBox As System.Windows.Forms.CheckBox
    Private WithEvents CaptureFilter5CheckBox As System.Windows.Forms.CheckBox
    Private WithEvents CaptureFilter6CheckBox As System.Windows.Forms.CheckBox
    Private WithEvents NDFilterComboBox6 As System.Windows.Forms.ComboBox
    Private WithEvents NDFilterComboBox5 As System.Windows.Forms.ComboBox
    Private WithEvents NDFilterComboBox4 As System.Windows.Forms.ComboBox
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents RefreshColorButton As System.Windows.Forms.Button
    Private WithEvents AdjustExposureButton As System.Windows.Forms.Button
    Private WithEvents RiBitmapCtl1 As SybeRio.RiBitmapCtl
    Private WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents ThresholdNumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label16 As System.Windows.Forms.Label
    Private WithEvents EnhanceColorTrackBar As System.Windows.Forms.TrackBar
    Private WithEvents UpdateBitmapTimer As System.Windows.Forms.Timer
    Private WithEvents FiltersGroupBox As System.Windows.Forms.GroupBox
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents CurrentExposureTimeFilter1RiDouble As SybeRio.RiDouble
    Private WithEvents CurrentExposureTimeFilter2RiDouble As SybeRio.RiDouble
    Private WithEvents CurrentExposureTimeFilter3RiDouble As SybeRio.RiDouble
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents ImagesGroupBox As System.Windows.Forms.GroupBox
    Private WithEvents ImageCheckBox1 As System.Windows.Forms.CheckBox
    Private WithEvents ImageCheckBox3 As System.Windows.Forms.CheckBox
    Private WithEvents ImageCheckBox2 As System.Windows.Forms.CheckBox
    Private WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Private WithEvents CurrentExposureTimeFilter6RiDouble As SybeRio.RiDouble
    Private WithEvents CurrentExposureTimeFilter5RiDouble As SybeRio.RiDouble
    Private WithEvents CurrentExposureTimeFilter4RiDouble As SybeRio.RiDouble
    Private WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Private WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Private WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Private WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Private WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Level3NumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents Level2NumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents Label17 As System.Windows.Forms.Label
    Private WithEvents Level1NumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents DisplayUnanalyzedButton As System.Windows.Forms.Button
    Private WithEvents DescriptionGroupBox As System.Windows.Forms.GroupBox
    Private WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Private WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Private WithEvents Button4 As System.Windows.Forms.Button
    Private WithEvents Level6NumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents Level5NumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents Level4NumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents ImageCheckBox6 As System.Windows.Forms.CheckBox
    Private WithEvents ImageCheckBox5 As System.Windows.Forms.CheckBox
    Private WithEvents ImageCheckBox4 As System.Windows.Forms.CheckBox
    Private WithEvents Button3 As System.Windows.Forms.Button
    Private WithEvents FocusModeButton As System.Windows.Forms.Button
    Private WithEvents RedisplayAnalyzedButton As System.Windows.Forms.Button
    Private WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Private WithEvents ColorCheckBox As System.Windows.Forms.CheckBox
#Region "Testing Controls"
    Private WithEvents ClusterRiInt As System.Windows.Forms.NumericUpDown
    Private WithEvents MinSizeRiInt As System.Windows.Forms.NumericUpDown
#End Region


End Class
End Namespace
