<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFInfoForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FFInfoForm))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DUTDistanceLabel = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.CalibrationSourceGroupBox = New System.Windows.Forms.GroupBox()
        Me.CalibrationVertOffsetUnitLabel = New System.Windows.Forms.Label()
        Me.CalibrationHorzOffsetUnitLabel = New System.Windows.Forms.Label()
        Me.CalibrationDistanceUnitLabel = New System.Windows.Forms.Label()
        Me.CalibrationHorzOffsetLabel = New System.Windows.Forms.Label()
        Me.CalibrationVertOffsetLabel = New System.Windows.Forms.Label()
        Me.CalibrationDistanceLabel = New System.Windows.Forms.Label()
        Me.ScreenTypeGroupBox = New System.Windows.Forms.GroupBox()
        Me.CylRadiusUnitLabel = New System.Windows.Forms.Label()
        Me.CylRadiusLabel = New System.Windows.Forms.Label()
        Me.CameraSettingsGroupBox = New System.Windows.Forms.GroupBox()
        Me.CameraVertOffsetUnitLabel = New System.Windows.Forms.Label()
        Me.CameraHorzOffsetUnitLabel = New System.Windows.Forms.Label()
        Me.CameraDistanceUnitLabel = New System.Windows.Forms.Label()
        Me.CameraHorzOffsetLabel = New System.Windows.Forms.Label()
        Me.CameraVertOffsetLabel = New System.Windows.Forms.Label()
        Me.CameraDistanceLabel = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.MeasTypeTextBox = New System.Windows.Forms.TextBox()
        Me.IlluminanceRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CameraPanel = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ScreenTypeTextBox = New System.Windows.Forms.TextBox()
        Me.SourcePanel = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ScalingPanel = New System.Windows.Forms.Panel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.BinningXRiInt = New SybeRio.RiInt(Me.components)
        Me.BinningYRiInt = New SybeRio.RiInt(Me.components)
        Me.DUTRiDouble = New SybeRio.RiDouble(Me.components)
        Me.CalSourceVertOffsetRiDouble = New SybeRio.RiDouble(Me.components)
        Me.CalSourceHorzOffsetRiDouble = New SybeRio.RiDouble(Me.components)
        Me.CalSourceDistanceRiDouble = New SybeRio.RiDouble(Me.components)
        Me.ScreenCylinderRadiusRiDouble = New SybeRio.RiDouble(Me.components)
        Me.CameraVertOffsetRiDouble = New SybeRio.RiDouble(Me.components)
        Me.CameraHorzOffsetRiDouble = New SybeRio.RiDouble(Me.components)
        Me.CameraDistanceRiDouble = New SybeRio.RiDouble(Me.components)
        Me.CalImagesRiInt = New SybeRio.RiInt(Me.components)
        Me.VertScalingRiDouble = New SybeRio.RiDouble(Me.components)
        Me.HorizScalingRiDouble = New SybeRio.RiDouble(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.CalibrationSourceGroupBox.SuspendLayout()
        Me.ScreenTypeGroupBox.SuspendLayout()
        Me.CameraSettingsGroupBox.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.CameraPanel.SuspendLayout()
        Me.SourcePanel.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.ScalingPanel.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(169, 126)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.DescriptionTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DescriptionTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DescriptionTextBox.Location = New System.Drawing.Point(102, 19)
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.ReadOnly = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(299, 13)
        Me.DescriptionTextBox.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Description"
        '
        'NotesTextBox
        '
        Me.NotesTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.NotesTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.NotesTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NotesTextBox.Location = New System.Drawing.Point(102, 40)
        Me.NotesTextBox.Name = "NotesTextBox"
        Me.NotesTextBox.ReadOnly = True
        Me.NotesTextBox.Size = New System.Drawing.Size(299, 13)
        Me.NotesTextBox.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(27, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Notes***"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DUTDistanceLabel)
        Me.GroupBox1.Controls.Add(Me.DUTRiDouble)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(133, 59)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Source"
        '
        'DUTDistanceLabel
        '
        Me.DUTDistanceLabel.AutoSize = True
        Me.DUTDistanceLabel.Location = New System.Drawing.Point(110, 37)
        Me.DUTDistanceLabel.Name = "DUTDistanceLabel"
        Me.DUTDistanceLabel.Size = New System.Drawing.Size(13, 13)
        Me.DUTDistanceLabel.TabIndex = 3
        Me.DUTDistanceLabel.Text = "#"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(14, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(37, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Dist. :"
        '
        'CalibrationSourceGroupBox
        '
        Me.CalibrationSourceGroupBox.Controls.Add(Me.CalibrationVertOffsetUnitLabel)
        Me.CalibrationSourceGroupBox.Controls.Add(Me.CalSourceVertOffsetRiDouble)
        Me.CalibrationSourceGroupBox.Controls.Add(Me.CalibrationHorzOffsetUnitLabel)
        Me.CalibrationSourceGroupBox.Controls.Add(Me.CalSourceHorzOffsetRiDouble)
        Me.CalibrationSourceGroupBox.Controls.Add(Me.CalibrationDistanceUnitLabel)
        Me.CalibrationSourceGroupBox.Controls.Add(Me.CalSourceDistanceRiDouble)
        Me.CalibrationSourceGroupBox.Controls.Add(Me.CalibrationHorzOffsetLabel)
        Me.CalibrationSourceGroupBox.Controls.Add(Me.CalibrationVertOffsetLabel)
        Me.CalibrationSourceGroupBox.Controls.Add(Me.CalibrationDistanceLabel)
        Me.CalibrationSourceGroupBox.Location = New System.Drawing.Point(3, 3)
        Me.CalibrationSourceGroupBox.Name = "CalibrationSourceGroupBox"
        Me.CalibrationSourceGroupBox.Size = New System.Drawing.Size(158, 98)
        Me.CalibrationSourceGroupBox.TabIndex = 7
        Me.CalibrationSourceGroupBox.TabStop = False
        Me.CalibrationSourceGroupBox.Text = "Calibration Source"
        '
        'CalibrationVertOffsetUnitLabel
        '
        Me.CalibrationVertOffsetUnitLabel.AutoSize = True
        Me.CalibrationVertOffsetUnitLabel.Location = New System.Drawing.Point(127, 68)
        Me.CalibrationVertOffsetUnitLabel.Name = "CalibrationVertOffsetUnitLabel"
        Me.CalibrationVertOffsetUnitLabel.Size = New System.Drawing.Size(24, 13)
        Me.CalibrationVertOffsetUnitLabel.TabIndex = 26
        Me.CalibrationVertOffsetUnitLabel.Text = "unit"
        '
        'CalibrationHorzOffsetUnitLabel
        '
        Me.CalibrationHorzOffsetUnitLabel.AutoSize = True
        Me.CalibrationHorzOffsetUnitLabel.Location = New System.Drawing.Point(126, 46)
        Me.CalibrationHorzOffsetUnitLabel.Name = "CalibrationHorzOffsetUnitLabel"
        Me.CalibrationHorzOffsetUnitLabel.Size = New System.Drawing.Size(24, 13)
        Me.CalibrationHorzOffsetUnitLabel.TabIndex = 25
        Me.CalibrationHorzOffsetUnitLabel.Text = "unit"
        '
        'CalibrationDistanceUnitLabel
        '
        Me.CalibrationDistanceUnitLabel.AutoSize = True
        Me.CalibrationDistanceUnitLabel.Location = New System.Drawing.Point(126, 24)
        Me.CalibrationDistanceUnitLabel.Name = "CalibrationDistanceUnitLabel"
        Me.CalibrationDistanceUnitLabel.Size = New System.Drawing.Size(24, 13)
        Me.CalibrationDistanceUnitLabel.TabIndex = 24
        Me.CalibrationDistanceUnitLabel.Text = "unit"
        '
        'CalibrationHorzOffsetLabel
        '
        Me.CalibrationHorzOffsetLabel.AutoSize = True
        Me.CalibrationHorzOffsetLabel.Location = New System.Drawing.Point(13, 47)
        Me.CalibrationHorzOffsetLabel.Name = "CalibrationHorzOffsetLabel"
        Me.CalibrationHorzOffsetLabel.Size = New System.Drawing.Size(74, 13)
        Me.CalibrationHorzOffsetLabel.TabIndex = 18
        Me.CalibrationHorzOffsetLabel.Text = "Horz. Offset :"
        '
        'CalibrationVertOffsetLabel
        '
        Me.CalibrationVertOffsetLabel.AutoSize = True
        Me.CalibrationVertOffsetLabel.Location = New System.Drawing.Point(13, 69)
        Me.CalibrationVertOffsetLabel.Name = "CalibrationVertOffsetLabel"
        Me.CalibrationVertOffsetLabel.Size = New System.Drawing.Size(69, 13)
        Me.CalibrationVertOffsetLabel.TabIndex = 17
        Me.CalibrationVertOffsetLabel.Text = "Vert. Offset :"
        '
        'CalibrationDistanceLabel
        '
        Me.CalibrationDistanceLabel.AutoSize = True
        Me.CalibrationDistanceLabel.Location = New System.Drawing.Point(28, 25)
        Me.CalibrationDistanceLabel.Name = "CalibrationDistanceLabel"
        Me.CalibrationDistanceLabel.Size = New System.Drawing.Size(59, 13)
        Me.CalibrationDistanceLabel.TabIndex = 16
        Me.CalibrationDistanceLabel.Text = "Distance : "
        '
        'ScreenTypeGroupBox
        '
        Me.ScreenTypeGroupBox.Controls.Add(Me.CylRadiusUnitLabel)
        Me.ScreenTypeGroupBox.Controls.Add(Me.ScreenCylinderRadiusRiDouble)
        Me.ScreenTypeGroupBox.Controls.Add(Me.CylRadiusLabel)
        Me.ScreenTypeGroupBox.Location = New System.Drawing.Point(169, 3)
        Me.ScreenTypeGroupBox.Name = "ScreenTypeGroupBox"
        Me.ScreenTypeGroupBox.Size = New System.Drawing.Size(174, 47)
        Me.ScreenTypeGroupBox.TabIndex = 8
        Me.ScreenTypeGroupBox.TabStop = False
        Me.ScreenTypeGroupBox.Text = "Screen Parameters"
        '
        'CylRadiusUnitLabel
        '
        Me.CylRadiusUnitLabel.AutoSize = True
        Me.CylRadiusUnitLabel.Location = New System.Drawing.Point(129, 19)
        Me.CylRadiusUnitLabel.Name = "CylRadiusUnitLabel"
        Me.CylRadiusUnitLabel.Size = New System.Drawing.Size(24, 13)
        Me.CylRadiusUnitLabel.TabIndex = 27
        Me.CylRadiusUnitLabel.Text = "unit"
        '
        'CylRadiusLabel
        '
        Me.CylRadiusLabel.AutoSize = True
        Me.CylRadiusLabel.Location = New System.Drawing.Point(28, 19)
        Me.CylRadiusLabel.Name = "CylRadiusLabel"
        Me.CylRadiusLabel.Size = New System.Drawing.Size(64, 13)
        Me.CylRadiusLabel.TabIndex = 13
        Me.CylRadiusLabel.Text = "Cyl. Radius:"
        '
        'CameraSettingsGroupBox
        '
        Me.CameraSettingsGroupBox.Controls.Add(Me.CameraVertOffsetUnitLabel)
        Me.CameraSettingsGroupBox.Controls.Add(Me.CameraVertOffsetRiDouble)
        Me.CameraSettingsGroupBox.Controls.Add(Me.CameraHorzOffsetUnitLabel)
        Me.CameraSettingsGroupBox.Controls.Add(Me.CameraHorzOffsetRiDouble)
        Me.CameraSettingsGroupBox.Controls.Add(Me.CameraDistanceUnitLabel)
        Me.CameraSettingsGroupBox.Controls.Add(Me.CameraDistanceRiDouble)
        Me.CameraSettingsGroupBox.Controls.Add(Me.CameraHorzOffsetLabel)
        Me.CameraSettingsGroupBox.Controls.Add(Me.CameraVertOffsetLabel)
        Me.CameraSettingsGroupBox.Controls.Add(Me.CameraDistanceLabel)
        Me.CameraSettingsGroupBox.Location = New System.Drawing.Point(167, 3)
        Me.CameraSettingsGroupBox.Name = "CameraSettingsGroupBox"
        Me.CameraSettingsGroupBox.Size = New System.Drawing.Size(175, 96)
        Me.CameraSettingsGroupBox.TabIndex = 7
        Me.CameraSettingsGroupBox.TabStop = False
        Me.CameraSettingsGroupBox.Text = "Camera"
        '
        'CameraVertOffsetUnitLabel
        '
        Me.CameraVertOffsetUnitLabel.AutoSize = True
        Me.CameraVertOffsetUnitLabel.Location = New System.Drawing.Point(128, 71)
        Me.CameraVertOffsetUnitLabel.Name = "CameraVertOffsetUnitLabel"
        Me.CameraVertOffsetUnitLabel.Size = New System.Drawing.Size(24, 13)
        Me.CameraVertOffsetUnitLabel.TabIndex = 23
        Me.CameraVertOffsetUnitLabel.Text = "unit"
        '
        'CameraHorzOffsetUnitLabel
        '
        Me.CameraHorzOffsetUnitLabel.AutoSize = True
        Me.CameraHorzOffsetUnitLabel.Location = New System.Drawing.Point(128, 48)
        Me.CameraHorzOffsetUnitLabel.Name = "CameraHorzOffsetUnitLabel"
        Me.CameraHorzOffsetUnitLabel.Size = New System.Drawing.Size(24, 13)
        Me.CameraHorzOffsetUnitLabel.TabIndex = 22
        Me.CameraHorzOffsetUnitLabel.Text = "unit"
        '
        'CameraDistanceUnitLabel
        '
        Me.CameraDistanceUnitLabel.AutoSize = True
        Me.CameraDistanceUnitLabel.Location = New System.Drawing.Point(128, 25)
        Me.CameraDistanceUnitLabel.Name = "CameraDistanceUnitLabel"
        Me.CameraDistanceUnitLabel.Size = New System.Drawing.Size(24, 13)
        Me.CameraDistanceUnitLabel.TabIndex = 21
        Me.CameraDistanceUnitLabel.Text = "unit"
        '
        'CameraHorzOffsetLabel
        '
        Me.CameraHorzOffsetLabel.AutoSize = True
        Me.CameraHorzOffsetLabel.Location = New System.Drawing.Point(13, 48)
        Me.CameraHorzOffsetLabel.Name = "CameraHorzOffsetLabel"
        Me.CameraHorzOffsetLabel.Size = New System.Drawing.Size(74, 13)
        Me.CameraHorzOffsetLabel.TabIndex = 18
        Me.CameraHorzOffsetLabel.Text = "Horz. Offset :"
        '
        'CameraVertOffsetLabel
        '
        Me.CameraVertOffsetLabel.AutoSize = True
        Me.CameraVertOffsetLabel.Location = New System.Drawing.Point(13, 71)
        Me.CameraVertOffsetLabel.Name = "CameraVertOffsetLabel"
        Me.CameraVertOffsetLabel.Size = New System.Drawing.Size(69, 13)
        Me.CameraVertOffsetLabel.TabIndex = 17
        Me.CameraVertOffsetLabel.Text = "Vert. Offset :"
        '
        'CameraDistanceLabel
        '
        Me.CameraDistanceLabel.AutoSize = True
        Me.CameraDistanceLabel.Location = New System.Drawing.Point(28, 25)
        Me.CameraDistanceLabel.Name = "CameraDistanceLabel"
        Me.CameraDistanceLabel.Size = New System.Drawing.Size(59, 13)
        Me.CameraDistanceLabel.TabIndex = 16
        Me.CameraDistanceLabel.Text = "Distance : "
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.MeasTypeTextBox)
        Me.GroupBox5.Controls.Add(Me.IlluminanceRadioButton)
        Me.GroupBox5.Controls.Add(Me.Label3)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 106)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(336, 45)
        Me.GroupBox5.TabIndex = 15
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Measurement Type"
        '
        'MeasTypeTextBox
        '
        Me.MeasTypeTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.MeasTypeTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.MeasTypeTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MeasTypeTextBox.Location = New System.Drawing.Point(141, 19)
        Me.MeasTypeTextBox.Name = "MeasTypeTextBox"
        Me.MeasTypeTextBox.ReadOnly = True
        Me.MeasTypeTextBox.Size = New System.Drawing.Size(187, 13)
        Me.MeasTypeTextBox.TabIndex = 46
        '
        'IlluminanceRadioButton
        '
        Me.IlluminanceRadioButton.AutoSize = True
        Me.IlluminanceRadioButton.Enabled = False
        Me.IlluminanceRadioButton.Location = New System.Drawing.Point(90, 19)
        Me.IlluminanceRadioButton.Name = "IlluminanceRadioButton"
        Me.IlluminanceRadioButton.Size = New System.Drawing.Size(56, 17)
        Me.IlluminanceRadioButton.TabIndex = 34
        Me.IlluminanceRadioButton.Text = "Illum."
        Me.IlluminanceRadioButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "Meas. Type :"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox4)
        Me.FlowLayoutPanel1.Controls.Add(Me.ScreenTypeGroupBox)
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 3)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(347, 59)
        Me.FlowLayoutPanel1.TabIndex = 16
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.CalImagesRiInt)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(160, 46)
        Me.GroupBox4.TabIndex = 14
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Operator"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "# Cal. Images"
        '
        'CameraPanel
        '
        Me.CameraPanel.Controls.Add(Me.Label4)
        Me.CameraPanel.Controls.Add(Me.CameraSettingsGroupBox)
        Me.CameraPanel.Location = New System.Drawing.Point(3, 34)
        Me.CameraPanel.Name = "CameraPanel"
        Me.CameraPanel.Size = New System.Drawing.Size(347, 106)
        Me.CameraPanel.TabIndex = 17
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(150, 13)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "OR average camera parameters"
        '
        'ScreenTypeTextBox
        '
        Me.ScreenTypeTextBox.BackColor = System.Drawing.SystemColors.Control
        Me.ScreenTypeTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ScreenTypeTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ScreenTypeTextBox.Location = New System.Drawing.Point(102, 157)
        Me.ScreenTypeTextBox.Name = "ScreenTypeTextBox"
        Me.ScreenTypeTextBox.ReadOnly = True
        Me.ScreenTypeTextBox.Size = New System.Drawing.Size(299, 13)
        Me.ScreenTypeTextBox.TabIndex = 49
        '
        'SourcePanel
        '
        Me.SourcePanel.Controls.Add(Me.Panel2)
        Me.SourcePanel.Controls.Add(Me.FlowLayoutPanel1)
        Me.SourcePanel.Location = New System.Drawing.Point(0, 209)
        Me.SourcePanel.Name = "SourcePanel"
        Me.SourcePanel.Size = New System.Drawing.Size(363, 272)
        Me.SourcePanel.TabIndex = 19
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ScalingPanel)
        Me.Panel2.Controls.Add(Me.CameraPanel)
        Me.Panel2.Location = New System.Drawing.Point(3, 161)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(347, 111)
        Me.Panel2.TabIndex = 1
        '
        'ScalingPanel
        '
        Me.ScalingPanel.Controls.Add(Me.GroupBox3)
        Me.ScalingPanel.Controls.Add(Me.Label13)
        Me.ScalingPanel.Controls.Add(Me.Label14)
        Me.ScalingPanel.Location = New System.Drawing.Point(23, 66)
        Me.ScalingPanel.Name = "ScalingPanel"
        Me.ScalingPanel.Size = New System.Drawing.Size(312, 57)
        Me.ScalingPanel.TabIndex = 22
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 4)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(298, 52)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Screen Information"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(9, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(83, 13)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "Horz. Mag (x):"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(7, 10)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Vert. Mag. (y) : "
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(102, 35)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(24, 13)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "unit"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(103, 13)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(24, 13)
        Me.Label14.TabIndex = 23
        Me.Label14.Text = "unit"
        '
        'BinningXRiInt
        '
        Me.BinningXRiInt.AllowableValues = CType(resources.GetObject("BinningXRiInt.AllowableValues"), System.Collections.Generic.List(Of System.Nullable(Of Decimal)))
        Me.BinningXRiInt.AllowEmptyValue = False
        Me.BinningXRiInt.BlankWhenZero = False
        Me.BinningXRiInt.Value = Nothing
        Me.BinningXRiInt.WarnBeforeChanging = False
        '
        'BinningYRiInt
        '
        Me.BinningYRiInt.AllowableValues = CType(resources.GetObject("BinningYRiInt.AllowableValues"), System.Collections.Generic.List(Of System.Nullable(Of Decimal)))
        Me.BinningYRiInt.AllowEmptyValue = False
        Me.BinningYRiInt.BlankWhenZero = False
        Me.BinningYRiInt.Value = Nothing
        Me.BinningYRiInt.WarnBeforeChanging = False
        '
        'DUTRiDouble
        '
        Me.DUTRiDouble.AllowableValues = CType(resources.GetObject("DUTRiDouble.AllowableValues"), System.Collections.Generic.List(Of System.Nullable(Of Decimal)))
        Me.DUTRiDouble.AllowEmptyValue = False
        Me.DUTRiDouble.BlankWhenZero = False
        Me.DUTRiDouble.Location = New System.Drawing.Point(17, 0)
        Me.DUTRiDouble.Value = Nothing
        Me.DUTRiDouble.WarnBeforeChanging = False
        '
        'CalSourceVertOffsetRiDouble
        '
        Me.CalSourceVertOffsetRiDouble.AllowableValues = CType(resources.GetObject("CalSourceVertOffsetRiDouble.AllowableValues"), System.Collections.Generic.List(Of System.Nullable(Of Decimal)))
        Me.CalSourceVertOffsetRiDouble.AllowEmptyValue = False
        Me.CalSourceVertOffsetRiDouble.BlankWhenZero = False
        Me.CalSourceVertOffsetRiDouble.Location = New System.Drawing.Point(88, 65)
        Me.CalSourceVertOffsetRiDouble.Value = Nothing
        Me.CalSourceVertOffsetRiDouble.WarnBeforeChanging = False
        '
        'CalSourceHorzOffsetRiDouble
        '
        Me.CalSourceHorzOffsetRiDouble.AllowableValues = CType(resources.GetObject("CalSourceHorzOffsetRiDouble.AllowableValues"), System.Collections.Generic.List(Of System.Nullable(Of Decimal)))
        Me.CalSourceHorzOffsetRiDouble.AllowEmptyValue = False
        Me.CalSourceHorzOffsetRiDouble.BlankWhenZero = False
        Me.CalSourceHorzOffsetRiDouble.Location = New System.Drawing.Point(88, 43)
        Me.CalSourceHorzOffsetRiDouble.Value = Nothing
        Me.CalSourceHorzOffsetRiDouble.WarnBeforeChanging = False
        '
        'CalSourceDistanceRiDouble
        '
        Me.CalSourceDistanceRiDouble.AllowableValues = CType(resources.GetObject("CalSourceDistanceRiDouble.AllowableValues"), System.Collections.Generic.List(Of System.Nullable(Of Decimal)))
        Me.CalSourceDistanceRiDouble.AllowEmptyValue = False
        Me.CalSourceDistanceRiDouble.BlankWhenZero = False
        Me.CalSourceDistanceRiDouble.Location = New System.Drawing.Point(88, 21)
        Me.CalSourceDistanceRiDouble.Value = Nothing
        Me.CalSourceDistanceRiDouble.WarnBeforeChanging = False
        '
        'ScreenCylinderRadiusRiDouble
        '
        Me.ScreenCylinderRadiusRiDouble.AllowableValues = CType(resources.GetObject("ScreenCylinderRadiusRiDouble.AllowableValues"), System.Collections.Generic.List(Of System.Nullable(Of Decimal)))
        Me.ScreenCylinderRadiusRiDouble.AllowEmptyValue = False
        Me.ScreenCylinderRadiusRiDouble.BlankWhenZero = False
        Me.ScreenCylinderRadiusRiDouble.Location = New System.Drawing.Point(94, 16)
        Me.ScreenCylinderRadiusRiDouble.Value = Nothing
        Me.ScreenCylinderRadiusRiDouble.WarnBeforeChanging = False
        '
        'CameraVertOffsetRiDouble
        '
        Me.CameraVertOffsetRiDouble.AllowableValues = CType(resources.GetObject("CameraVertOffsetRiDouble.AllowableValues"), System.Collections.Generic.List(Of System.Nullable(Of Decimal)))
        Me.CameraVertOffsetRiDouble.AllowEmptyValue = False
        Me.CameraVertOffsetRiDouble.BlankWhenZero = False
        Me.CameraVertOffsetRiDouble.Location = New System.Drawing.Point(89, 67)
        Me.CameraVertOffsetRiDouble.Value = Nothing
        Me.CameraVertOffsetRiDouble.WarnBeforeChanging = False
        '
        'CameraHorzOffsetRiDouble
        '
        Me.CameraHorzOffsetRiDouble.AllowableValues = CType(resources.GetObject("CameraHorzOffsetRiDouble.AllowableValues"), System.Collections.Generic.List(Of System.Nullable(Of Decimal)))
        Me.CameraHorzOffsetRiDouble.AllowEmptyValue = False
        Me.CameraHorzOffsetRiDouble.BlankWhenZero = False
        Me.CameraHorzOffsetRiDouble.Location = New System.Drawing.Point(89, 45)
        Me.CameraHorzOffsetRiDouble.Value = Nothing
        Me.CameraHorzOffsetRiDouble.WarnBeforeChanging = False
        '
        'CameraDistanceRiDouble
        '
        Me.CameraDistanceRiDouble.AllowableValues = CType(resources.GetObject("CameraDistanceRiDouble.AllowableValues"), System.Collections.Generic.List(Of System.Nullable(Of Decimal)))
        Me.CameraDistanceRiDouble.AllowEmptyValue = False
        Me.CameraDistanceRiDouble.BlankWhenZero = False
        Me.CameraDistanceRiDouble.Location = New System.Drawing.Point(89, 23)
        Me.CameraDistanceRiDouble.Value = Nothing
        Me.CameraDistanceRiDouble.WarnBeforeChanging = False
        '
        'CalImagesRiInt
        '
        Me.CalImagesRiInt.AllowableValues = CType(resources.GetObject("CalImagesRiInt.AllowableValues"), System.Collections.Generic.List(Of System.Nullable(Of Decimal)))
        Me.CalImagesRiInt.AllowEmptyValue = False
        Me.CalImagesRiInt.BlankWhenZero = False
        Me.CalImagesRiInt.Location = New System.Drawing.Point(108, 16)
        Me.CalImagesRiInt.Value = Nothing
        Me.CalImagesRiInt.WarnBeforeChanging = False
        '
        'VertScalingRiDouble
        '
        Me.VertScalingRiDouble.AllowableValues = CType(resources.GetObject("VertScalingRiDouble.AllowableValues"), System.Collections.Generic.List(Of System.Nullable(Of Decimal)))
        Me.VertScalingRiDouble.AllowEmptyValue = False
        Me.VertScalingRiDouble.BlankWhenZero = False
        Me.VertScalingRiDouble.Location = New System.Drawing.Point(0, 0)
        Me.VertScalingRiDouble.Value = Nothing
        Me.VertScalingRiDouble.WarnBeforeChanging = False
        '
        'HorizScalingRiDouble
        '
        Me.HorizScalingRiDouble.AllowableValues = CType(resources.GetObject("HorizScalingRiDouble.AllowableValues"), System.Collections.Generic.List(Of System.Nullable(Of Decimal)))
        Me.HorizScalingRiDouble.AllowEmptyValue = False
        Me.HorizScalingRiDouble.BlankWhenZero = False
        Me.HorizScalingRiDouble.Location = New System.Drawing.Point(0, 0)
        Me.HorizScalingRiDouble.Value = Nothing
        Me.HorizScalingRiDouble.WarnBeforeChanging = False
        '
        'FFInfoForm
        '
        Me.AcceptButton = Me.Button1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(366, 483)
        Me.Controls.Add(Me.SourcePanel)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.ScreenTypeTextBox)
        Me.Controls.Add(Me.NotesTextBox)
        Me.Controls.Add(Me.DescriptionTextBox)
        Me.Controls.Add(Me.CalibrationSourceGroupBox)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "FFInfoForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "File Info For Title Here"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.CalibrationSourceGroupBox.ResumeLayout(False)
        Me.CalibrationSourceGroupBox.PerformLayout()
        Me.ScreenTypeGroupBox.ResumeLayout(False)
        Me.ScreenTypeGroupBox.PerformLayout()
        Me.CameraSettingsGroupBox.ResumeLayout(False)
        Me.CameraSettingsGroupBox.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.CameraPanel.ResumeLayout(False)
        Me.CameraPanel.PerformLayout()
        Me.SourcePanel.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ScalingPanel.ResumeLayout(False)
        Me.ScalingPanel.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BinningXRiInt As SybeRio.RiInt
    Friend WithEvents BinningYRiInt As SybeRio.RiInt
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DUTDistanceLabel As System.Windows.Forms.Label
    Friend WithEvents DUTRiDouble As SybeRio.RiDouble
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CalibrationSourceGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CalibrationVertOffsetUnitLabel As System.Windows.Forms.Label
    Friend WithEvents CalibrationHorzOffsetUnitLabel As System.Windows.Forms.Label
    Friend WithEvents CalibrationDistanceUnitLabel As System.Windows.Forms.Label
    Friend WithEvents CalSourceVertOffsetRiDouble As SybeRio.RiDouble
    Friend WithEvents CalSourceHorzOffsetRiDouble As SybeRio.RiDouble
    Friend WithEvents CalSourceDistanceRiDouble As SybeRio.RiDouble
    Friend WithEvents CalibrationHorzOffsetLabel As System.Windows.Forms.Label
    Friend WithEvents CalibrationVertOffsetLabel As System.Windows.Forms.Label
    Friend WithEvents CalibrationDistanceLabel As System.Windows.Forms.Label
    Friend WithEvents ScreenTypeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CylRadiusUnitLabel As System.Windows.Forms.Label
    Friend WithEvents ScreenCylinderRadiusRiDouble As SybeRio.RiDouble
    Friend WithEvents CylRadiusLabel As System.Windows.Forms.Label
    Friend WithEvents CameraSettingsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CameraVertOffsetUnitLabel As System.Windows.Forms.Label
    Friend WithEvents CameraHorzOffsetUnitLabel As System.Windows.Forms.Label
    Friend WithEvents CameraDistanceUnitLabel As System.Windows.Forms.Label
    Friend WithEvents CameraVertOffsetRiDouble As SybeRio.RiDouble
    Friend WithEvents CameraHorzOffsetRiDouble As SybeRio.RiDouble
    Friend WithEvents CameraDistanceRiDouble As SybeRio.RiDouble
    Friend WithEvents CameraHorzOffsetLabel As System.Windows.Forms.Label
    Friend WithEvents CameraVertOffsetLabel As System.Windows.Forms.Label
    Friend WithEvents CameraDistanceLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents MeasTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IlluminanceRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents StandardPanel As System.Windows.Forms.Panel
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CalImagesRiInt As SybeRio.RiInt
    Friend WithEvents CameraPanel As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ScreenTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SourcePanel As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ScalingPanel As System.Windows.Forms.Panel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents VertScalingRiDouble As SybeRio.RiDouble
    Friend WithEvents HorizScalingRiDouble As SybeRio.RiDouble
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label

End Class
