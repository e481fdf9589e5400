<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiColorCalibrationForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.RiBitmapCtl1 = New SybeRio.RiBitmapCtl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.AdjustExposureButton = New System.Windows.Forms.Button()
        Me.RefreshImageButton = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.YLocationLabel = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RectangleRadioButton = New System.Windows.Forms.RadioButton()
        Me.CircleRadioButton = New System.Windows.Forms.RadioButton()
        Me.XLocationLabel = New System.Windows.Forms.Label()
        Me.ChromatictyGroupBox = New System.Windows.Forms.GroupBox()
        Me.uvRadioButton = New System.Windows.Forms.RadioButton()
        Me.CxCyRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.YLocationRiDouble = New SybeRio.RiDouble()
        Me.XLocationRiDouble = New SybeRio.RiDouble()
        Me.WidthRiDouble = New SybeRio.RiDouble()
        Me.HeightRiDouble = New SybeRio.RiDouble()
        Me.SizeRiDouble = New SybeRio.RiDouble()
        Me.NDGroupBox = New System.Windows.Forms.GroupBox()
        Me.NDCheckBox6 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox5 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox4 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox3 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox2 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.RefreshColorButton = New System.Windows.Forms.Button()
        Me.ColorDataGridView = New System.Windows.Forms.DataGridView()
        Me.PrimaryColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CyColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LumColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LuminanceScalingColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.AdjExpColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.MeasNewColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.MeasCurrentColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.MeasCompleteColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.NumberColorNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.CaptureFilter1CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter2CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter3CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter4CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter5CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter6CheckBox = New System.Windows.Forms.CheckBox()
        Me.ChangeNumberColorButton = New System.Windows.Forms.Button()
        Me.CreateCalMethod2button = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Help_Button = New System.Windows.Forms.Button()
        Me.Calibrate4FilterButton = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.AdjustExposureCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.ChromatictyGroupBox.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.NDGroupBox.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.ColorDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        CType(Me.NumberColorNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'RiBitmapCtl1
        '
        Me.RiBitmapCtl1.AlphaPlane = False
        Me.RiBitmapCtl1.ArbitraryZoom = False
        Me.RiBitmapCtl1.Format = SybeRio.FormatType.Color8Bit
        Me.RiBitmapCtl1.InterpolateOnZoom = False
        Me.RiBitmapCtl1.Location = New System.Drawing.Point(215, 4)
        Me.RiBitmapCtl1.Margin = New System.Windows.Forms.Padding(4)
        Me.RiBitmapCtl1.Name = "RiBitmapCtl1"
        Me.RiBitmapCtl1.OverviewVisible = False
        Me.RiBitmapCtl1.Size = New System.Drawing.Size(423, 372)
        Me.RiBitmapCtl1.SourceRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.RiBitmapCtl1.TabIndex = 4
        Me.RiBitmapCtl1.TrackingRectangle = False
        Me.RiBitmapCtl1.TrackingSquare = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DescriptionTextBox)
        Me.GroupBox1.Location = New System.Drawing.Point(752, 4)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(168, 82)
        Me.GroupBox1.TabIndex = 36
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Description"
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(5, 20)
        Me.DescriptionTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(159, 22)
        Me.DescriptionTextBox.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.AdjustExposureButton)
        Me.GroupBox2.Controls.Add(Me.RefreshImageButton)
        Me.GroupBox2.Controls.Add(Me.AdjustExposureCheckBox)
        Me.GroupBox2.Location = New System.Drawing.Point(0, 4)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox2.Size = New System.Drawing.Size(160, 105)
        Me.GroupBox2.TabIndex = 37
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Camera"
        '
        'AdjustExposureButton
        '
        Me.AdjustExposureButton.Enabled = False
        Me.AdjustExposureButton.Location = New System.Drawing.Point(8, 22)
        Me.AdjustExposureButton.Margin = New System.Windows.Forms.Padding(4)
        Me.AdjustExposureButton.Name = "AdjustExposureButton"
        Me.AdjustExposureButton.Size = New System.Drawing.Size(144, 24)
        Me.AdjustExposureButton.TabIndex = 8
        Me.AdjustExposureButton.Text = "Setup Exposure"
        Me.AdjustExposureButton.UseVisualStyleBackColor = True
        '
        'RefreshImageButton
        '
        Me.RefreshImageButton.Location = New System.Drawing.Point(8, 54)
        Me.RefreshImageButton.Margin = New System.Windows.Forms.Padding(4)
        Me.RefreshImageButton.Name = "RefreshImageButton"
        Me.RefreshImageButton.Size = New System.Drawing.Size(144, 28)
        Me.RefreshImageButton.TabIndex = 15
        Me.RefreshImageButton.Text = "Refresh Image"
        Me.RefreshImageButton.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.YLocationLabel)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.XLocationLabel)
        Me.GroupBox3.Controls.Add(Me.YLocationRiDouble)
        Me.GroupBox3.Controls.Add(Me.XLocationRiDouble)
        Me.GroupBox3.Controls.Add(Me.WidthRiDouble)
        Me.GroupBox3.Controls.Add(Me.HeightRiDouble)
        Me.GroupBox3.Controls.Add(Me.SizeRiDouble)
        Me.GroupBox3.Location = New System.Drawing.Point(0, 117)
        Me.GroupBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox3.Size = New System.Drawing.Size(160, 160)
        Me.GroupBox3.TabIndex = 38
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Detector"
        '
        'YLocationLabel
        '
        Me.YLocationLabel.AutoSize = True
        Me.YLocationLabel.Location = New System.Drawing.Point(13, 42)
        Me.YLocationLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.YLocationLabel.Name = "YLocationLabel"
        Me.YLocationLabel.Size = New System.Drawing.Size(85, 17)
        Me.YLocationLabel.TabIndex = 20
        Me.YLocationLabel.Text = "Y Location"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RectangleRadioButton)
        Me.GroupBox4.Controls.Add(Me.CircleRadioButton)
        Me.GroupBox4.Location = New System.Drawing.Point(195, 9)
        Me.GroupBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox4.Size = New System.Drawing.Size(141, 79)
        Me.GroupBox4.TabIndex = 36
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Shape"
        '
        'RectangleRadioButton
        '
        Me.RectangleRadioButton.AutoSize = True
        Me.RectangleRadioButton.Location = New System.Drawing.Point(29, 22)
        Me.RectangleRadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.RectangleRadioButton.Name = "RectangleRadioButton"
        Me.RectangleRadioButton.Size = New System.Drawing.Size(94, 21)
        Me.RectangleRadioButton.TabIndex = 38
        Me.RectangleRadioButton.TabStop = True
        Me.RectangleRadioButton.Text = "Rectangle"
        Me.RectangleRadioButton.UseVisualStyleBackColor = True
        '
        'CircleRadioButton
        '
        Me.CircleRadioButton.AutoSize = True
        Me.CircleRadioButton.Location = New System.Drawing.Point(29, 51)
        Me.CircleRadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CircleRadioButton.Name = "CircleRadioButton"
        Me.CircleRadioButton.Size = New System.Drawing.Size(70, 21)
        Me.CircleRadioButton.TabIndex = 37
        Me.CircleRadioButton.TabStop = True
        Me.CircleRadioButton.Text = "Circle"
        Me.CircleRadioButton.UseVisualStyleBackColor = True
        '
        'XLocationLabel
        '
        Me.XLocationLabel.AutoSize = True
        Me.XLocationLabel.Location = New System.Drawing.Point(13, 14)
        Me.XLocationLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.XLocationLabel.Name = "XLocationLabel"
        Me.XLocationLabel.Size = New System.Drawing.Size(85, 17)
        Me.XLocationLabel.TabIndex = 19
        Me.XLocationLabel.Text = "X Location"
        '
        'ChromatictyGroupBox
        '
        Me.ChromatictyGroupBox.Controls.Add(Me.uvRadioButton)
        Me.ChromatictyGroupBox.Controls.Add(Me.CxCyRadioButton)
        Me.ChromatictyGroupBox.Location = New System.Drawing.Point(647, 4)
        Me.ChromatictyGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.ChromatictyGroupBox.Name = "ChromatictyGroupBox"
        Me.ChromatictyGroupBox.Padding = New System.Windows.Forms.Padding(4)
        Me.ChromatictyGroupBox.Size = New System.Drawing.Size(96, 82)
        Me.ChromatictyGroupBox.TabIndex = 32
        Me.ChromatictyGroupBox.TabStop = False
        Me.ChromatictyGroupBox.Text = "Color Space"
        '
        'uvRadioButton
        '
        Me.uvRadioButton.AutoSize = True
        Me.uvRadioButton.Location = New System.Drawing.Point(17, 52)
        Me.uvRadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.uvRadioButton.Name = "uvRadioButton"
        Me.uvRadioButton.Size = New System.Drawing.Size(52, 21)
        Me.uvRadioButton.TabIndex = 21
        Me.uvRadioButton.TabStop = True
        Me.uvRadioButton.Text = "u'v'"
        Me.uvRadioButton.UseVisualStyleBackColor = True
        '
        'CxCyRadioButton
        '
        Me.CxCyRadioButton.AutoSize = True
        Me.CxCyRadioButton.Location = New System.Drawing.Point(17, 23)
        Me.CxCyRadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.CxCyRadioButton.Name = "CxCyRadioButton"
        Me.CxCyRadioButton.Size = New System.Drawing.Size(53, 21)
        Me.CxCyRadioButton.TabIndex = 20
        Me.CxCyRadioButton.TabStop = True
        Me.CxCyRadioButton.Text = "x,y"
        Me.CxCyRadioButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 126)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(130, 17)
        Me.Label3.TabIndex = 19
        Me.Label3.Text = "Relative Tolerance"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 98)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 17)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Circle Diameter"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 14)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 17)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Box Height"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label1)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Location = New System.Drawing.Point(752, 119)
        Me.GroupBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox5.Size = New System.Drawing.Size(167, 155)
        Me.GroupBox5.TabIndex = 39
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Color Tolerances"
        '
        'YLocationRiDouble
        '
        Me.YLocationRiDouble.Location = New System.Drawing.Point(12, 60)
        Me.YLocationRiDouble.Margin = New System.Windows.Forms.Padding(4)
        Me.YLocationRiDouble.Name = "YLocationRiDouble"
        Me.YLocationRiDouble.Size = New System.Drawing.Size(117, 22)
        Me.YLocationRiDouble.TabIndex = 1
        '
        'XLocationRiDouble
        '
        Me.XLocationRiDouble.Location = New System.Drawing.Point(12, 32)
        Me.XLocationRiDouble.Margin = New System.Windows.Forms.Padding(4)
        Me.XLocationRiDouble.Name = "XLocationRiDouble"
        Me.XLocationRiDouble.Size = New System.Drawing.Size(117, 22)
        Me.XLocationRiDouble.TabIndex = 0
        '
        'WidthRiDouble
        '
        Me.WidthRiDouble.Location = New System.Drawing.Point(12, 140)
        Me.WidthRiDouble.Margin = New System.Windows.Forms.Padding(4)
        Me.WidthRiDouble.Name = "WidthRiDouble"
        Me.WidthRiDouble.Size = New System.Drawing.Size(117, 22)
        Me.WidthRiDouble.TabIndex = 2
        Me.WidthRiDouble.Visible = False
        '
        'HeightRiDouble
        '
        Me.HeightRiDouble.Location = New System.Drawing.Point(12, 168)
        Me.HeightRiDouble.Margin = New System.Windows.Forms.Padding(4)
        Me.HeightRiDouble.Name = "HeightRiDouble"
        Me.HeightRiDouble.Size = New System.Drawing.Size(117, 22)
        Me.HeightRiDouble.TabIndex = 3
        Me.HeightRiDouble.Visible = False
        '
        'SizeRiDouble
        '
        Me.SizeRiDouble.Location = New System.Drawing.Point(12, 224)
        Me.SizeRiDouble.Margin = New System.Windows.Forms.Padding(4)
        Me.SizeRiDouble.Name = "SizeRiDouble"
        Me.SizeRiDouble.Size = New System.Drawing.Size(117, 22)
        Me.SizeRiDouble.TabIndex = 6
        Me.SizeRiDouble.Visible = False
        '
        'NDGroupBox
        '
        Me.NDGroupBox.BackColor = System.Drawing.Color.Transparent
        Me.NDGroupBox.Controls.Add(Me.NDCheckBox6)
        Me.NDGroupBox.Controls.Add(Me.NDCheckBox5)
        Me.NDGroupBox.Controls.Add(Me.NDCheckBox4)
        Me.NDGroupBox.Controls.Add(Me.NDCheckBox3)
        Me.NDGroupBox.Controls.Add(Me.NDCheckBox2)
        Me.NDGroupBox.Controls.Add(Me.NDCheckBox1)
        Me.NDGroupBox.Location = New System.Drawing.Point(0, 280)
        Me.NDGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.NDGroupBox.Name = "NDGroupBox"
        Me.NDGroupBox.Padding = New System.Windows.Forms.Padding(4)
        Me.NDGroupBox.Size = New System.Drawing.Size(160, 97)
        Me.NDGroupBox.TabIndex = 33
        Me.NDGroupBox.TabStop = False
        Me.NDGroupBox.Text = "ND Filters"
        '
        'NDCheckBox6
        '
        Me.NDCheckBox6.AutoSize = True
        Me.NDCheckBox6.Enabled = False
        Me.NDCheckBox6.Location = New System.Drawing.Point(103, 70)
        Me.NDCheckBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.NDCheckBox6.Name = "NDCheckBox6"
        Me.NDCheckBox6.Size = New System.Drawing.Size(47, 21)
        Me.NDCheckBox6.TabIndex = 6
        Me.NDCheckBox6.Text = "6.0"
        Me.NDCheckBox6.UseVisualStyleBackColor = True
        '
        'NDCheckBox5
        '
        Me.NDCheckBox5.AutoSize = True
        Me.NDCheckBox5.Enabled = False
        Me.NDCheckBox5.Location = New System.Drawing.Point(103, 43)
        Me.NDCheckBox5.Margin = New System.Windows.Forms.Padding(4)
        Me.NDCheckBox5.Name = "NDCheckBox5"
        Me.NDCheckBox5.Size = New System.Drawing.Size(47, 21)
        Me.NDCheckBox5.TabIndex = 5
        Me.NDCheckBox5.Text = "5.0"
        Me.NDCheckBox5.UseVisualStyleBackColor = True
        '
        'NDCheckBox4
        '
        Me.NDCheckBox4.AutoSize = True
        Me.NDCheckBox4.Enabled = False
        Me.NDCheckBox4.Location = New System.Drawing.Point(103, 15)
        Me.NDCheckBox4.Margin = New System.Windows.Forms.Padding(4)
        Me.NDCheckBox4.Name = "NDCheckBox4"
        Me.NDCheckBox4.Size = New System.Drawing.Size(47, 21)
        Me.NDCheckBox4.TabIndex = 4
        Me.NDCheckBox4.Text = "4.0"
        Me.NDCheckBox4.UseVisualStyleBackColor = True
        '
        'NDCheckBox3
        '
        Me.NDCheckBox3.AutoSize = True
        Me.NDCheckBox3.Enabled = False
        Me.NDCheckBox3.Location = New System.Drawing.Point(21, 70)
        Me.NDCheckBox3.Margin = New System.Windows.Forms.Padding(4)
        Me.NDCheckBox3.Name = "NDCheckBox3"
        Me.NDCheckBox3.Size = New System.Drawing.Size(47, 21)
        Me.NDCheckBox3.TabIndex = 3
        Me.NDCheckBox3.Text = "3.0"
        Me.NDCheckBox3.UseVisualStyleBackColor = True
        '
        'NDCheckBox2
        '
        Me.NDCheckBox2.AutoSize = True
        Me.NDCheckBox2.Enabled = False
        Me.NDCheckBox2.Location = New System.Drawing.Point(21, 43)
        Me.NDCheckBox2.Margin = New System.Windows.Forms.Padding(4)
        Me.NDCheckBox2.Name = "NDCheckBox2"
        Me.NDCheckBox2.Size = New System.Drawing.Size(47, 21)
        Me.NDCheckBox2.TabIndex = 2
        Me.NDCheckBox2.Text = "2.0"
        Me.NDCheckBox2.UseVisualStyleBackColor = True
        '
        'NDCheckBox1
        '
        Me.NDCheckBox1.AutoSize = True
        Me.NDCheckBox1.Enabled = False
        Me.NDCheckBox1.Location = New System.Drawing.Point(21, 15)
        Me.NDCheckBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.NDCheckBox1.Name = "NDCheckBox1"
        Me.NDCheckBox1.Size = New System.Drawing.Size(47, 21)
        Me.NDCheckBox1.TabIndex = 1
        Me.NDCheckBox1.Text = "1.0"
        Me.NDCheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.RefreshColorButton)
        Me.GroupBox8.Controls.Add(Me.ColorDataGridView)
        Me.GroupBox8.Location = New System.Drawing.Point(0, 380)
        Me.GroupBox8.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox8.Size = New System.Drawing.Size(920, 267)
        Me.GroupBox8.TabIndex = 26
        Me.GroupBox8.TabStop = False
        '
        'RefreshColorButton
        '
        Me.RefreshColorButton.Location = New System.Drawing.Point(663, 229)
        Me.RefreshColorButton.Margin = New System.Windows.Forms.Padding(4)
        Me.RefreshColorButton.Name = "RefreshColorButton"
        Me.RefreshColorButton.Size = New System.Drawing.Size(252, 28)
        Me.RefreshColorButton.TabIndex = 1
        Me.RefreshColorButton.Text = "Refresh Complete Colors"
        Me.RefreshColorButton.UseVisualStyleBackColor = True
        '
        'ColorDataGridView
        '
        Me.ColorDataGridView.AllowUserToAddRows = False
        Me.ColorDataGridView.AllowUserToDeleteRows = False
        Me.ColorDataGridView.AllowUserToResizeColumns = False
        Me.ColorDataGridView.AllowUserToResizeRows = False
        Me.ColorDataGridView.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.ColorDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.ColorDataGridView.ColumnHeadersHeight = 18
        Me.ColorDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ColorDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PrimaryColumn, Me.CxColumn, Me.CyColumn, Me.LumColumn, Me.LuminanceScalingColumn, Me.AdjExpColumn, Me.MeasNewColumn, Me.MeasCurrentColumn, Me.MeasCompleteColumn})
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.ColorDataGridView.DefaultCellStyle = DataGridViewCellStyle5
        Me.ColorDataGridView.Location = New System.Drawing.Point(8, 22)
        Me.ColorDataGridView.Margin = New System.Windows.Forms.Padding(4)
        Me.ColorDataGridView.MultiSelect = False
        Me.ColorDataGridView.Name = "ColorDataGridView"
        Me.ColorDataGridView.RowHeadersVisible = False
        Me.ColorDataGridView.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.ColorDataGridView.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.ColorDataGridView.RowTemplate.Height = 30
        Me.ColorDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ColorDataGridView.Size = New System.Drawing.Size(903, 187)
        Me.ColorDataGridView.TabIndex = 0
        '
        'PrimaryColumn
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.PrimaryColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.PrimaryColumn.HeaderText = "Color"
        Me.PrimaryColumn.Name = "PrimaryColumn"
        '
        'CxColumn
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CxColumn.DefaultCellStyle = DataGridViewCellStyle4
        Me.CxColumn.HeaderText = "Cx"
        Me.CxColumn.Name = "CxColumn"
        '
        'CyColumn
        '
        Me.CyColumn.HeaderText = "Cy"
        Me.CyColumn.Name = "CyColumn"
        '
        'LumColumn
        '
        Me.LumColumn.HeaderText = "Luminance"
        Me.LumColumn.Name = "LumColumn"
        '
        'LuminanceScalingColumn
        '
        Me.LuminanceScalingColumn.FillWeight = 60.0!
        Me.LuminanceScalingColumn.HeaderText = "Luminance Scaling Values"
        Me.LuminanceScalingColumn.Name = "LuminanceScalingColumn"
        '
        'AdjExpColumn
        '
        Me.AdjExpColumn.HeaderText = "Adjust Exposure"
        Me.AdjExpColumn.Name = "AdjExpColumn"
        '
        'MeasNewColumn
        '
        Me.MeasNewColumn.HeaderText = "Measure New Point"
        Me.MeasNewColumn.Name = "MeasNewColumn"
        '
        'MeasCurrentColumn
        '
        Me.MeasCurrentColumn.HeaderText = "Measure Current Point"
        Me.MeasCurrentColumn.Name = "MeasCurrentColumn"
        '
        'MeasCompleteColumn
        '
        Me.MeasCompleteColumn.HeaderText = "Measurement Complete"
        Me.MeasCompleteColumn.Name = "MeasCompleteColumn"
        '
        'GroupBox6
        '
        Me.GroupBox6.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox6.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox6.Size = New System.Drawing.Size(160, 368)
        Me.GroupBox6.TabIndex = 22
        Me.GroupBox6.TabStop = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.NumberColorNumericUpDown)
        Me.GroupBox9.Controls.Add(Me.GroupBox10)
        Me.GroupBox9.Controls.Add(Me.ChangeNumberColorButton)
        Me.GroupBox9.Controls.Add(Me.CreateCalMethod2button)
        Me.GroupBox9.Location = New System.Drawing.Point(208, 288)
        Me.GroupBox9.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox9.Size = New System.Drawing.Size(712, 84)
        Me.GroupBox9.TabIndex = 29
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Reference Matrix"
        '
        'NumberColorNumericUpDown
        '
        Me.NumberColorNumericUpDown.Location = New System.Drawing.Point(265, 51)
        Me.NumberColorNumericUpDown.Margin = New System.Windows.Forms.Padding(4)
        Me.NumberColorNumericUpDown.Name = "NumberColorNumericUpDown"
        Me.NumberColorNumericUpDown.Size = New System.Drawing.Size(61, 22)
        Me.NumberColorNumericUpDown.TabIndex = 7
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.CaptureFilter1CheckBox)
        Me.GroupBox10.Controls.Add(Me.CaptureFilter2CheckBox)
        Me.GroupBox10.Controls.Add(Me.CaptureFilter3CheckBox)
        Me.GroupBox10.Controls.Add(Me.CaptureFilter4CheckBox)
        Me.GroupBox10.Controls.Add(Me.CaptureFilter5CheckBox)
        Me.GroupBox10.Controls.Add(Me.CaptureFilter6CheckBox)
        Me.GroupBox10.Location = New System.Drawing.Point(8, 18)
        Me.GroupBox10.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox10.Size = New System.Drawing.Size(242, 58)
        Me.GroupBox10.TabIndex = 28
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Color Filters"
        '
        'CaptureFilter1CheckBox
        '
        Me.CaptureFilter1CheckBox.AutoSize = True
        Me.CaptureFilter1CheckBox.Location = New System.Drawing.Point(65, 20)
        Me.CaptureFilter1CheckBox.Margin = New System.Windows.Forms.Padding(4)
        Me.CaptureFilter1CheckBox.Name = "CaptureFilter1CheckBox"
        Me.CaptureFilter1CheckBox.Size = New System.Drawing.Size(13, 12)
        Me.CaptureFilter1CheckBox.TabIndex = 1
        Me.CaptureFilter1CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter2CheckBox
        '
        Me.CaptureFilter2CheckBox.AutoSize = True
        Me.CaptureFilter2CheckBox.Location = New System.Drawing.Point(77, 20)
        Me.CaptureFilter2CheckBox.Margin = New System.Windows.Forms.Padding(4)
        Me.CaptureFilter2CheckBox.Name = "CaptureFilter2CheckBox"
        Me.CaptureFilter2CheckBox.Size = New System.Drawing.Size(13, 12)
        Me.CaptureFilter2CheckBox.TabIndex = 2
        Me.CaptureFilter2CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter3CheckBox
        '
        Me.CaptureFilter3CheckBox.AutoSize = True
        Me.CaptureFilter3CheckBox.Location = New System.Drawing.Point(89, 20)
        Me.CaptureFilter3CheckBox.Margin = New System.Windows.Forms.Padding(4)
        Me.CaptureFilter3CheckBox.Name = "CaptureFilter3CheckBox"
        Me.CaptureFilter3CheckBox.Size = New System.Drawing.Size(13, 12)
        Me.CaptureFilter3CheckBox.TabIndex = 3
        Me.CaptureFilter3CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter4CheckBox
        '
        Me.CaptureFilter4CheckBox.AutoSize = True
        Me.CaptureFilter4CheckBox.Location = New System.Drawing.Point(101, 20)
        Me.CaptureFilter4CheckBox.Margin = New System.Windows.Forms.Padding(4)
        Me.CaptureFilter4CheckBox.Name = "CaptureFilter4CheckBox"
        Me.CaptureFilter4CheckBox.Size = New System.Drawing.Size(13, 12)
        Me.CaptureFilter4CheckBox.TabIndex = 4
        Me.CaptureFilter4CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter5CheckBox
        '
        Me.CaptureFilter5CheckBox.AutoSize = True
        Me.CaptureFilter5CheckBox.Location = New System.Drawing.Point(113, 20)
        Me.CaptureFilter5CheckBox.Margin = New System.Windows.Forms.Padding(4)
        Me.CaptureFilter5CheckBox.Name = "CaptureFilter5CheckBox"
        Me.CaptureFilter5CheckBox.Size = New System.Drawing.Size(13, 12)
        Me.CaptureFilter5CheckBox.TabIndex = 5
        Me.CaptureFilter5CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter6CheckBox
        '
        Me.CaptureFilter6CheckBox.AutoSize = True
        Me.CaptureFilter6CheckBox.Location = New System.Drawing.Point(125, 20)
        Me.CaptureFilter6CheckBox.Margin = New System.Windows.Forms.Padding(4)
        Me.CaptureFilter6CheckBox.Name = "CaptureFilter6CheckBox"
        Me.CaptureFilter6CheckBox.Size = New System.Drawing.Size(13, 12)
        Me.CaptureFilter6CheckBox.TabIndex = 6
        Me.CaptureFilter6CheckBox.UseVisualStyleBackColor = True
        '
        'ChangeNumberColorButton
        '
        Me.ChangeNumberColorButton.Location = New System.Drawing.Point(352, 47)
        Me.ChangeNumberColorButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ChangeNumberColorButton.Name = "ChangeNumberColorButton"
        Me.ChangeNumberColorButton.Size = New System.Drawing.Size(177, 28)
        Me.ChangeNumberColorButton.TabIndex = 2
        Me.ChangeNumberColorButton.Text = "Change Number of Colors"
        Me.ChangeNumberColorButton.UseVisualStyleBackColor = True
        '
        'CreateCalMethod2button
        '
        Me.CreateCalMethod2button.Location = New System.Drawing.Point(352, 15)
        Me.CreateCalMethod2button.Margin = New System.Windows.Forms.Padding(4)
        Me.CreateCalMethod2button.Name = "CreateCalMethod2button"
        Me.CreateCalMethod2button.Size = New System.Drawing.Size(177, 28)
        Me.CreateCalMethod2button.TabIndex = 1
        Me.CreateCalMethod2button.Text = "Save"
        Me.CreateCalMethod2button.UseVisualStyleBackColor = True
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.FlowLayoutPanel1.Controls.Add(Me.Help_Button)
        Me.FlowLayoutPanel1.Controls.Add(Me.Calibrate4FilterButton)
        Me.FlowLayoutPanel1.Controls.Add(Me.Button1)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(640, 656)
        Me.FlowLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(287, 27)
        Me.FlowLayoutPanel1.TabIndex = 32
        '
        'Help_Button
        '
        Me.Help_Button.Location = New System.Drawing.Point(4, 4)
        Me.Help_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Help_Button.Name = "Help_Button"
        Me.Help_Button.Size = New System.Drawing.Size(93, 28)
        Me.Help_Button.TabIndex = 33
        Me.Help_Button.Text = "Help"
        '
        'Calibrate4FilterButton
        '
        Me.Calibrate4FilterButton.Location = New System.Drawing.Point(105, 4)
        Me.Calibrate4FilterButton.Margin = New System.Windows.Forms.Padding(4)
        Me.Calibrate4FilterButton.Name = "Calibrate4FilterButton"
        Me.Calibrate4FilterButton.Size = New System.Drawing.Size(93, 28)
        Me.Calibrate4FilterButton.TabIndex = 19
        Me.Calibrate4FilterButton.Text = "Calibrate"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(206, 4)
        Me.Button1.Margin = New System.Windows.Forms.Padding(4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(93, 28)
        Me.Button1.TabIndex = 32
        Me.Button1.Text = "Close"
        Me.Button1.Visible = False
        '
        'AdjustExposureCheckBox
        '
        Me.AdjustExposureCheckBox.AutoSize = True
        Me.AdjustExposureCheckBox.Checked = True
        Me.AdjustExposureCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AdjustExposureCheckBox.Location = New System.Drawing.Point(8, 82)
        Me.AdjustExposureCheckBox.Name = "AdjustExposureCheckBox"
        Me.AdjustExposureCheckBox.Size = New System.Drawing.Size(126, 21)
        Me.AdjustExposureCheckBox.TabIndex = 43
        Me.AdjustExposureCheckBox.Text = "Adjust Exposure"
        '
        'MultiColorCalibrationForm
        '
        Me.AcceptButton = Me.CreateCalMethod2button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(928, 690)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.NDGroupBox)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.ChromatictyGroupBox)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.RiBitmapCtl1)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "MultiColorCalibrationForm"
        Me.Text = "Define Color Calibration Settings"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ChromatictyGroupBox.ResumeLayout(False)
        Me.ChromatictyGroupBox.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.NDGroupBox.ResumeLayout(False)
        Me.NDGroupBox.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.ColorDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.NumberColorNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RiBitmapCtl1 As SybeRio.RiBitmapCtl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents AdjustExposureButton As System.Windows.Forms.Button
    Friend WithEvents RefreshImageButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents YLocationLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RectangleRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CircleRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XLocationLabel As System.Windows.Forms.Label
    Friend WithEvents ChromatictyGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents uvRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CxCyRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents YLocationRiDouble As SybeRio.RiDouble
    Friend WithEvents XLocationRiDouble As SybeRio.RiDouble
    Friend WithEvents WidthRiDouble As SybeRio.RiDouble
    Friend WithEvents HeightRiDouble As SybeRio.RiDouble
    Friend WithEvents SizeRiDouble As SybeRio.RiDouble
    Friend WithEvents NDGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents NDCheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents RefreshColorButton As System.Windows.Forms.Button
    Friend WithEvents ColorDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents NumberColorNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents CaptureFilter1CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CaptureFilter2CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CaptureFilter3CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CaptureFilter4CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CaptureFilter5CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CaptureFilter6CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ChangeNumberColorButton As System.Windows.Forms.Button
    Friend WithEvents CreateCalMethod2button As System.Windows.Forms.Button
    Friend WithEvents PrimaryColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CyColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LumColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LuminanceScalingColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents AdjExpColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents MeasNewColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents MeasCurrentColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents MeasCompleteColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Help_Button As System.Windows.Forms.Button
    Friend WithEvents Calibrate4FilterButton As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents AdjustExposureCheckBox As System.Windows.Forms.CheckBox
End Class
