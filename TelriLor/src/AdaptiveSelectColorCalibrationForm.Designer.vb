<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdaptiveSelectColorCalibrationForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdaptiveSelectColorCalibrationForm))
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CreateCalibrationButton = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.RefreshColorButton = New System.Windows.Forms.Button()
        Me.ColorDataGridView = New System.Windows.Forms.DataGridView()
        Me.ColorCalColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.AdjExpColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.MeasNewColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.MeasCurrentColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.MeasCompleteColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.NumberColorNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.ChangeNumberColorButton = New System.Windows.Forms.Button()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.CaptureFilter1CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter2CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter3CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter4CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter5CheckBox = New System.Windows.Forms.CheckBox()
        Me.CaptureFilter6CheckBox = New System.Windows.Forms.CheckBox()
        Me.NDFilterComboBox6 = New System.Windows.Forms.ComboBox()
        Me.NDFilterComboBox5 = New System.Windows.Forms.ComboBox()
        Me.NDFilterComboBox4 = New System.Windows.Forms.ComboBox()
        Me.NDFilterComboBox3 = New System.Windows.Forms.ComboBox()
        Me.NDFilterComboBox2 = New System.Windows.Forms.ComboBox()
        Me.NDFilterComboBox1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Help_Button = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.ColorDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        CType(Me.NumberColorNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.DescriptionTextBox)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'DescriptionTextBox
        '
        resources.ApplyResources(Me.DescriptionTextBox, "DescriptionTextBox")
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.AdjustExposureButton)
        Me.GroupBox2.Controls.Add(Me.RefreshImageButton)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'AdjustExposureButton
        '
        Me.AdjustExposureButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(32, Byte), Integer))
        resources.ApplyResources(Me.AdjustExposureButton, "AdjustExposureButton")
        Me.AdjustExposureButton.Name = "AdjustExposureButton"
        Me.ToolTip1.SetToolTip(Me.AdjustExposureButton, resources.GetString("AdjustExposureButton.ToolTip"))
        Me.AdjustExposureButton.UseVisualStyleBackColor = False
        '
        'RefreshImageButton
        '
        Me.RefreshImageButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(32, Byte), Integer))
        resources.ApplyResources(Me.RefreshImageButton, "RefreshImageButton")
        Me.RefreshImageButton.Name = "RefreshImageButton"
        Me.ToolTip1.SetToolTip(Me.RefreshImageButton, resources.GetString("RefreshImageButton.ToolTip"))
        Me.RefreshImageButton.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.YLocationLabel)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Controls.Add(Me.CircleRadioButton)
        Me.GroupBox3.Controls.Add(Me.XLocationLabel)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'YLocationLabel
        '
        resources.ApplyResources(Me.YLocationLabel, "YLocationLabel")
        Me.YLocationLabel.Name = "YLocationLabel"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RectangleRadioButton)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'RectangleRadioButton
        '
        resources.ApplyResources(Me.RectangleRadioButton, "RectangleRadioButton")
        Me.RectangleRadioButton.Name = "RectangleRadioButton"
        Me.RectangleRadioButton.TabStop = True
        Me.RectangleRadioButton.UseVisualStyleBackColor = True
        '
        'CircleRadioButton
        '
        resources.ApplyResources(Me.CircleRadioButton, "CircleRadioButton")
        Me.CircleRadioButton.Name = "CircleRadioButton"
        Me.CircleRadioButton.TabStop = True
        Me.CircleRadioButton.UseVisualStyleBackColor = True
        '
        'XLocationLabel
        '
        resources.ApplyResources(Me.XLocationLabel, "XLocationLabel")
        Me.XLocationLabel.Name = "XLocationLabel"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.Label3.UseMnemonic = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.Label2.UseMnemonic = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.Label1.UseMnemonic = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CreateCalibrationButton)
        Me.GroupBox5.Controls.Add(Me.GroupBox3)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'CreateCalibrationButton
        '
        Me.CreateCalibrationButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(118, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(79, Byte), Integer))
        resources.ApplyResources(Me.CreateCalibrationButton, "CreateCalibrationButton")
        Me.CreateCalibrationButton.Name = "CreateCalibrationButton"
        Me.CreateCalibrationButton.UseVisualStyleBackColor = False
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.RefreshColorButton)
        Me.GroupBox8.Controls.Add(Me.ColorDataGridView)
        resources.ApplyResources(Me.GroupBox8, "GroupBox8")
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.TabStop = False
        '
        'RefreshColorButton
        '
        Me.RefreshColorButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(32, Byte), Integer))
        resources.ApplyResources(Me.RefreshColorButton, "RefreshColorButton")
        Me.RefreshColorButton.Name = "RefreshColorButton"
        Me.RefreshColorButton.UseVisualStyleBackColor = False
        '
        'ColorDataGridView
        '
        resources.ApplyResources(Me.ColorDataGridView, "ColorDataGridView")
        Me.ColorDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColorCalColumn, Me.AdjExpColumn, Me.MeasNewColumn, Me.MeasCurrentColumn, Me.MeasCompleteColumn})
        Me.ColorDataGridView.Name = "ColorDataGridView"
        '
        'ColorCalColumn
        '
        Me.ColorCalColumn.FillWeight = 94.38463!
        resources.ApplyResources(Me.ColorCalColumn, "ColorCalColumn")
        Me.ColorCalColumn.Name = "ColorCalColumn"
        '
        'AdjExpColumn
        '
        Me.AdjExpColumn.DefaultCellStyle = CType(resources.GetObject("AdjExpColumn.DefaultCellStyle"), System.Windows.Forms.DataGridViewCellStyle)
        Me.AdjExpColumn.FillWeight = 36.46284!
        resources.ApplyResources(Me.AdjExpColumn, "AdjExpColumn")
        Me.AdjExpColumn.Name = "AdjExpColumn"
        '
        'MeasNewColumn
        '
        Me.MeasNewColumn.FillWeight = 32.7124!
        resources.ApplyResources(Me.MeasNewColumn, "MeasNewColumn")
        Me.MeasNewColumn.Name = "MeasNewColumn"
        '
        'MeasCurrentColumn
        '
        Me.MeasCurrentColumn.FillWeight = 48.31891!
        resources.ApplyResources(Me.MeasCurrentColumn, "MeasCurrentColumn")
        Me.MeasCurrentColumn.Name = "MeasCurrentColumn"
        '
        'MeasCompleteColumn
        '
        Me.MeasCompleteColumn.DefaultCellStyle = CType(resources.GetObject("MeasCompleteColumn.DefaultCellStyle"), System.Windows.Forms.DataGridViewCellStyle)
        Me.MeasCompleteColumn.FillWeight = 105.4657!
        resources.ApplyResources(Me.MeasCompleteColumn, "MeasCompleteColumn")
        Me.MeasCompleteColumn.Name = "MeasCompleteColumn"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.GroupBox9)
        Me.GroupBox6.Controls.Add(Me.GroupBox8)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.NumberColorNumericUpDown)
        Me.GroupBox9.Controls.Add(Me.ChangeNumberColorButton)
        resources.ApplyResources(Me.GroupBox9, "GroupBox9")
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.TabStop = False
        '
        'NumberColorNumericUpDown
        '
        resources.ApplyResources(Me.NumberColorNumericUpDown, "NumberColorNumericUpDown")
        Me.NumberColorNumericUpDown.Maximum = New Decimal(New Integer() {20, 0, 0, 0})
        Me.NumberColorNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumberColorNumericUpDown.Name = "NumberColorNumericUpDown"
        Me.NumberColorNumericUpDown.Value = New Decimal(New Integer() {3, 0, 0, 0})
        '
        'ChangeNumberColorButton
        '
        Me.ChangeNumberColorButton.BackColor = System.Drawing.Color.FromArgb(CType(CType(218, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(32, Byte), Integer))
        resources.ApplyResources(Me.ChangeNumberColorButton, "ChangeNumberColorButton")
        Me.ChangeNumberColorButton.Name = "ChangeNumberColorButton"
        Me.ChangeNumberColorButton.UseVisualStyleBackColor = False
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.CaptureFilter1CheckBox)
        Me.GroupBox10.Controls.Add(Me.CaptureFilter2CheckBox)
        Me.GroupBox10.Controls.Add(Me.CaptureFilter3CheckBox)
        Me.GroupBox10.Controls.Add(Me.CaptureFilter4CheckBox)
        Me.GroupBox10.Controls.Add(Me.CaptureFilter5CheckBox)
        Me.GroupBox10.Controls.Add(Me.CaptureFilter6CheckBox)
        Me.GroupBox10.Controls.Add(Me.NDFilterComboBox6)
        Me.GroupBox10.Controls.Add(Me.NDFilterComboBox5)
        Me.GroupBox10.Controls.Add(Me.NDFilterComboBox4)
        Me.GroupBox10.Controls.Add(Me.NDFilterComboBox3)
        Me.GroupBox10.Controls.Add(Me.NDFilterComboBox2)
        Me.GroupBox10.Controls.Add(Me.NDFilterComboBox1)
        resources.ApplyResources(Me.GroupBox10, "GroupBox10")
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.TabStop = False
        '
        'CaptureFilter1CheckBox
        '
        resources.ApplyResources(Me.CaptureFilter1CheckBox, "CaptureFilter1CheckBox")
        Me.CaptureFilter1CheckBox.Name = "CaptureFilter1CheckBox"
        Me.CaptureFilter1CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter2CheckBox
        '
        resources.ApplyResources(Me.CaptureFilter2CheckBox, "CaptureFilter2CheckBox")
        Me.CaptureFilter2CheckBox.Name = "CaptureFilter2CheckBox"
        Me.CaptureFilter2CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter3CheckBox
        '
        resources.ApplyResources(Me.CaptureFilter3CheckBox, "CaptureFilter3CheckBox")
        Me.CaptureFilter3CheckBox.Name = "CaptureFilter3CheckBox"
        Me.CaptureFilter3CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter4CheckBox
        '
        resources.ApplyResources(Me.CaptureFilter4CheckBox, "CaptureFilter4CheckBox")
        Me.CaptureFilter4CheckBox.Name = "CaptureFilter4CheckBox"
        Me.CaptureFilter4CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter5CheckBox
        '
        resources.ApplyResources(Me.CaptureFilter5CheckBox, "CaptureFilter5CheckBox")
        Me.CaptureFilter5CheckBox.Name = "CaptureFilter5CheckBox"
        Me.CaptureFilter5CheckBox.UseVisualStyleBackColor = True
        '
        'CaptureFilter6CheckBox
        '
        resources.ApplyResources(Me.CaptureFilter6CheckBox, "CaptureFilter6CheckBox")
        Me.CaptureFilter6CheckBox.Name = "CaptureFilter6CheckBox"
        Me.CaptureFilter6CheckBox.UseVisualStyleBackColor = True
        '
        'NDFilterComboBox6
        '
        resources.ApplyResources(Me.NDFilterComboBox6, "NDFilterComboBox6")
        Me.NDFilterComboBox6.Name = "NDFilterComboBox6"
        '
        'NDFilterComboBox5
        '
        resources.ApplyResources(Me.NDFilterComboBox5, "NDFilterComboBox5")
        Me.NDFilterComboBox5.Name = "NDFilterComboBox5"
        '
        'NDFilterComboBox4
        '
        resources.ApplyResources(Me.NDFilterComboBox4, "NDFilterComboBox4")
        Me.NDFilterComboBox4.Name = "NDFilterComboBox4"
        '
        'NDFilterComboBox3
        '
        resources.ApplyResources(Me.NDFilterComboBox3, "NDFilterComboBox3")
        Me.NDFilterComboBox3.Name = "NDFilterComboBox3"
        '
        'NDFilterComboBox2
        '
        resources.ApplyResources(Me.NDFilterComboBox2, "NDFilterComboBox2")
        Me.NDFilterComboBox2.Name = "NDFilterComboBox2"
        '
        'NDFilterComboBox1
        '
        resources.ApplyResources(Me.NDFilterComboBox1, "NDFilterComboBox1")
        Me.NDFilterComboBox1.Name = "NDFilterComboBox1"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.GroupBox10)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'Help_Button
        '
        Me.Help_Button.BackColor = System.Drawing.SystemColors.ActiveCaption
        resources.ApplyResources(Me.Help_Button, "Help_Button")
        Me.Help_Button.Name = "Help_Button"
        Me.Help_Button.UseVisualStyleBackColor = False
        '
        'AdaptiveSelectColorCalibrationForm
        '
        resources.ApplyResources(Me, "$this")
        '
        'RiBitmapCtl1
        '
        Me.RiBitmapCtl1.Dock = System.Windows.Forms.DockStyle.Right
        Me.RiBitmapCtl1.Name = "RiBitmapCtl1"
        Me.RiBitmapCtl1.Size = New System.Drawing.Size(400, 400)
        Me.Controls.Add(Me.RiBitmapCtl1)
        Me.Controls.Add(Me.Help_Button)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.Name = "AdaptiveSelectColorCalibrationForm"
        Me.ShowIcon = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.ColorDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        CType(Me.NumberColorNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents RiBitmapCtl1 As SybeRio.RiBitmapCtl
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents AdjustExposureButton As System.Windows.Forms.Button
    Private WithEvents RefreshImageButton As System.Windows.Forms.Button
    Private WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Private WithEvents YLocationLabel As System.Windows.Forms.Label
    Private WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Private WithEvents RectangleRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents CircleRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents XLocationLabel As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Private WithEvents CreateCalibrationButton As System.Windows.Forms.Button
    Private WithEvents YLocationRiDouble As SybeRio.RiDouble
    Private WithEvents XLocationRiDouble As SybeRio.RiDouble
    Private WithEvents WidthRiDouble As SybeRio.RiDouble
    Private WithEvents HeightRiDouble As SybeRio.RiDouble
    Private WithEvents SizeRiDouble As SybeRio.RiDouble
    Private WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Private WithEvents RefreshColorButton As System.Windows.Forms.Button
    Private WithEvents ColorDataGridView As System.Windows.Forms.DataGridView
    Private WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Private WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Private WithEvents NumberColorNumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents ChangeNumberColorButton As System.Windows.Forms.Button
    Private WithEvents ColorCalColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Private WithEvents AdjExpColumn As System.Windows.Forms.DataGridViewButtonColumn
    Private WithEvents MeasNewColumn As System.Windows.Forms.DataGridViewButtonColumn
    Private WithEvents MeasCurrentColumn As System.Windows.Forms.DataGridViewButtonColumn
    Private WithEvents MeasCompleteColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Private WithEvents CaptureFilter1CheckBox As System.Windows.Forms.CheckBox
    Private WithEvents CaptureFilter2CheckBox As System.Windows.Forms.CheckBox
    Private WithEvents CaptureFilter3CheckBox As System.Windows.Forms.CheckBox
    Private WithEvents CaptureFilter4CheckBox As System.Windows.Forms.CheckBox
    Private WithEvents CaptureFilter5CheckBox As System.Windows.Forms.CheckBox
    Private WithEvents CaptureFilter6CheckBox As System.Windows.Forms.CheckBox
    Private WithEvents NDFilterComboBox6 As System.Windows.Forms.ComboBox
    Private WithEvents NDFilterComboBox5 As System.Windows.Forms.ComboBox
    Private WithEvents NDFilterComboBox4 As System.Windows.Forms.ComboBox
    Private WithEvents NDFilterComboBox3 As System.Windows.Forms.ComboBox
    Private WithEvents NDFilterComboBox2 As System.Windows.Forms.ComboBox
    Private WithEvents NDFilterComboBox1 As System.Windows.Forms.ComboBox
    Private WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Private WithEvents BlockSizeRiInt As SybeRio.RiInt
    Private WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    Private WithEvents Help_Button As System.Windows.Forms.Button
End Class
