<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LuminanceScalingForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LuminanceScalingForm))
        Me.RiBitmapCtl1 = New SybeRio.RiBitmapCtl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.AdjustExposureButton = New System.Windows.Forms.Button()
        Me.RefreshImageButton = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.YLocationLabel = New System.Windows.Forms.Label()
        Me.GroupBox41 = New System.Windows.Forms.GroupBox()
        Me.RectangleRadioButton = New System.Windows.Forms.RadioButton()
        Me.CircleRadioButton = New System.Windows.Forms.RadioButton()
        Me.XLocationLabel = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.YLocationRiDouble = New SybeRio.RiDouble()
        Me.XLocationRiDouble = New SybeRio.RiDouble()
        Me.WidthRiDouble = New SybeRio.RiDouble()
        Me.HeightRiDouble = New SybeRio.RiDouble()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.SizeRiDouble = New SybeRio.RiDouble()
        Me.LuminanceLabel = New System.Windows.Forms.Label()
        Me.BrightnessRiDouble = New SybeRio.RiDouble()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.NDCheckBox6 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox5 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox4 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox3 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox2 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox1 = New System.Windows.Forms.CheckBox()
        Me.GroupBox81 = New System.Windows.Forms.GroupBox()
        Me.RefreshColorButton = New System.Windows.Forms.Button()
        Me.ColorCalComboBox = New System.Windows.Forms.ComboBox()
        Me.CreateCalibrationButton = New System.Windows.Forms.Button()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox4a = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PhotometerDistanceRiDouble = New SybeRio.RiDouble()
        Me.PhotometerButton = New System.Windows.Forms.Button()
        Me.Help_Button = New System.Windows.Forms.Button()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox41.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox81.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox4a.SuspendLayout()
        Me.SuspendLayout()
        '
        'RiBitmapCtl1
        '
        resources.ApplyResources(Me.RiBitmapCtl1, "RiBitmapCtl1")
        Me.RiBitmapCtl1.BlueSaturated = False
        Me.RiBitmapCtl1.ClassDescription = ""
        Me.RiBitmapCtl1.GreenSaturated = False
        Me.RiBitmapCtl1.Name = "RiBitmapCtl1"
        Me.RiBitmapCtl1.NbrVertLines = 1
        Me.RiBitmapCtl1.RedSaturated = False
        Me.RiBitmapCtl1.ShowCursor = True
        Me.RiBitmapCtl1.ShowGrid = True
        Me.RiBitmapCtl1.TextToDisplay = Nothing
        Me.RiBitmapCtl1.UnitString = Nothing
        Me.RiBitmapCtl1.ZoomValue = 0.0R
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.AdjustExposureButton)
        Me.GroupBox3.Controls.Add(Me.RefreshImageButton)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'AdjustExposureButton
        '
        resources.ApplyResources(Me.AdjustExposureButton, "AdjustExposureButton")
        Me.AdjustExposureButton.Name = "AdjustExposureButton"
        '
        'RefreshImageButton
        '
        resources.ApplyResources(Me.RefreshImageButton, "RefreshImageButton")
        Me.RefreshImageButton.Name = "RefreshImageButton"
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'YLocationLabel
        '
        resources.ApplyResources(Me.YLocationLabel, "YLocationLabel")
        Me.YLocationLabel.Name = "YLocationLabel"
        '
        'GroupBox41
        '
        Me.GroupBox41.Controls.Add(Me.RectangleRadioButton)
        Me.GroupBox41.Controls.Add(Me.CircleRadioButton)
        resources.ApplyResources(Me.GroupBox41, "GroupBox41")
        Me.GroupBox41.Name = "GroupBox41"
        Me.GroupBox41.TabStop = False
        '
        'RectangleRadioButton
        '
        resources.ApplyResources(Me.RectangleRadioButton, "RectangleRadioButton")
        Me.RectangleRadioButton.Name = "RectangleRadioButton"
        Me.RectangleRadioButton.TabStop = True
        '
        'CircleRadioButton
        '
        resources.ApplyResources(Me.CircleRadioButton, "CircleRadioButton")
        Me.CircleRadioButton.Name = "CircleRadioButton"
        Me.CircleRadioButton.TabStop = True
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
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.YLocationRiDouble)
        Me.GroupBox6.Controls.Add(Me.XLocationRiDouble)
        Me.GroupBox6.Controls.Add(Me.WidthRiDouble)
        Me.GroupBox6.Controls.Add(Me.HeightRiDouble)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'YLocationRiDouble
        '
        Me.YLocationRiDouble.DigitsDisplayed = 5
        resources.ApplyResources(Me.YLocationRiDouble, "YLocationRiDouble")
        Me.YLocationRiDouble.Name = "YLocationRiDouble"
        Me.YLocationRiDouble.ReadOnly = False
        Me.YLocationRiDouble.ShowUpDown = True
        Me.YLocationRiDouble.Value = CType(0.0R, Double)
        '
        'XLocationRiDouble
        '
        Me.XLocationRiDouble.DigitsDisplayed = 5
        resources.ApplyResources(Me.XLocationRiDouble, "XLocationRiDouble")
        Me.XLocationRiDouble.Name = "XLocationRiDouble"
        Me.XLocationRiDouble.ReadOnly = False
        Me.XLocationRiDouble.ShowUpDown = True
        Me.XLocationRiDouble.Value = CType(0.0R, Double)
        '
        'WidthRiDouble
        '
        Me.WidthRiDouble.DigitsDisplayed = 5
        resources.ApplyResources(Me.WidthRiDouble, "WidthRiDouble")
        Me.WidthRiDouble.Name = "WidthRiDouble"
        Me.WidthRiDouble.ReadOnly = False
        Me.WidthRiDouble.ShowUpDown = True
        Me.WidthRiDouble.Value = CType(30.0R, Double)
        '
        'HeightRiDouble
        '
        Me.HeightRiDouble.ControlEnabled = False
        Me.HeightRiDouble.DigitsDisplayed = 5
        resources.ApplyResources(Me.HeightRiDouble, "HeightRiDouble")
        Me.HeightRiDouble.Name = "HeightRiDouble"
        Me.HeightRiDouble.ReadOnly = False
        Me.HeightRiDouble.ShowUpDown = True
        Me.HeightRiDouble.Value = CType(30.0R, Double)
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.SizeRiDouble)
        Me.GroupBox5.Controls.Add(Me.LuminanceLabel)
        Me.GroupBox5.Controls.Add(Me.BrightnessRiDouble)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'SizeRiDouble
        '
        Me.SizeRiDouble.DigitsDisplayed = 5
        resources.ApplyResources(Me.SizeRiDouble, "SizeRiDouble")
        Me.SizeRiDouble.Name = "SizeRiDouble"
        Me.SizeRiDouble.ReadOnly = False
        Me.SizeRiDouble.ShowUpDown = True
        Me.SizeRiDouble.Value = CType(0.0R, Double)
        '
        'LuminanceLabel
        '
        resources.ApplyResources(Me.LuminanceLabel, "LuminanceLabel")
        Me.LuminanceLabel.Name = "LuminanceLabel"
        '
        'BrightnessRiDouble
        '
        Me.BrightnessRiDouble.DigitsDisplayed = 5
        resources.ApplyResources(Me.BrightnessRiDouble, "BrightnessRiDouble")
        Me.BrightnessRiDouble.Name = "BrightnessRiDouble"
        Me.BrightnessRiDouble.ReadOnly = False
        Me.BrightnessRiDouble.ShowUpDown = True
        Me.BrightnessRiDouble.Value = CType(0.0R, Double)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.NDCheckBox6)
        Me.GroupBox2.Controls.Add(Me.NDCheckBox5)
        Me.GroupBox2.Controls.Add(Me.NDCheckBox4)
        Me.GroupBox2.Controls.Add(Me.NDCheckBox3)
        Me.GroupBox2.Controls.Add(Me.NDCheckBox2)
        Me.GroupBox2.Controls.Add(Me.NDCheckBox1)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'NDCheckBox6
        '
        resources.ApplyResources(Me.NDCheckBox6, "NDCheckBox6")
        Me.NDCheckBox6.Name = "NDCheckBox6"
        Me.NDCheckBox6.UseVisualStyleBackColor = True
        '
        'NDCheckBox5
        '
        resources.ApplyResources(Me.NDCheckBox5, "NDCheckBox5")
        Me.NDCheckBox5.Name = "NDCheckBox5"
        Me.NDCheckBox5.UseVisualStyleBackColor = True
        '
        'NDCheckBox4
        '
        resources.ApplyResources(Me.NDCheckBox4, "NDCheckBox4")
        Me.NDCheckBox4.Name = "NDCheckBox4"
        Me.NDCheckBox4.UseVisualStyleBackColor = True
        '
        'NDCheckBox3
        '
        resources.ApplyResources(Me.NDCheckBox3, "NDCheckBox3")
        Me.NDCheckBox3.Name = "NDCheckBox3"
        Me.NDCheckBox3.UseVisualStyleBackColor = True
        '
        'NDCheckBox2
        '
        resources.ApplyResources(Me.NDCheckBox2, "NDCheckBox2")
        Me.NDCheckBox2.Name = "NDCheckBox2"
        Me.NDCheckBox2.UseVisualStyleBackColor = True
        '
        'NDCheckBox1
        '
        resources.ApplyResources(Me.NDCheckBox1, "NDCheckBox1")
        Me.NDCheckBox1.Name = "NDCheckBox1"
        Me.NDCheckBox1.UseVisualStyleBackColor = True
        '
        'GroupBox81
        '
        Me.GroupBox81.Controls.Add(Me.RefreshColorButton)
        Me.GroupBox81.Controls.Add(Me.ColorCalComboBox)
        Me.GroupBox81.Controls.Add(Me.CreateCalibrationButton)
        resources.ApplyResources(Me.GroupBox81, "GroupBox81")
        Me.GroupBox81.Name = "GroupBox81"
        Me.GroupBox81.TabStop = False
        '
        'RefreshColorButton
        '
        resources.ApplyResources(Me.RefreshColorButton, "RefreshColorButton")
        Me.RefreshColorButton.Name = "RefreshColorButton"
        '
        'ColorCalComboBox
        '
        Me.ColorCalComboBox.ItemHeight = 13
        resources.ApplyResources(Me.ColorCalComboBox, "ColorCalComboBox")
        Me.ColorCalComboBox.Name = "ColorCalComboBox"
        '
        'CreateCalibrationButton
        '
        resources.ApplyResources(Me.CreateCalibrationButton, "CreateCalibrationButton")
        Me.CreateCalibrationButton.Name = "CreateCalibrationButton"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox4a)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox2)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox41)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox6)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox5)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox81)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'GroupBox4a
        '
        Me.GroupBox4a.Controls.Add(Me.Label6)
        Me.GroupBox4a.Controls.Add(Me.PhotometerDistanceRiDouble)
        resources.ApplyResources(Me.GroupBox4a, "GroupBox4a")
        Me.GroupBox4a.Name = "GroupBox4a"
        Me.GroupBox4a.TabStop = False
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'PhotometerDistanceRiDouble
        '
        Me.PhotometerDistanceRiDouble.ControlEnabled = False
        Me.PhotometerDistanceRiDouble.DigitsDisplayed = 5
        resources.ApplyResources(Me.PhotometerDistanceRiDouble, "PhotometerDistanceRiDouble")
        Me.PhotometerDistanceRiDouble.Name = "PhotometerDistanceRiDouble"
        Me.PhotometerDistanceRiDouble.ReadOnly = False
        Me.PhotometerDistanceRiDouble.ShowUpDown = True
        Me.PhotometerDistanceRiDouble.Value = CType(0.0R, Double)
        '
        'PhotometerButton
        '
        resources.ApplyResources(Me.PhotometerButton, "PhotometerButton")
        Me.PhotometerButton.Name = "PhotometerButton"
        '
        'Help_Button
        '
        resources.ApplyResources(Me.Help_Button, "Help_Button")
        Me.Help_Button.Name = "Help_Button"
        '
        'LuminanceScalingForm
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Help_Button)
        Me.Controls.Add(Me.PhotometerButton)
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.RiBitmapCtl1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LuminanceScalingForm"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox41.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox81.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.GroupBox4a.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RiBitmapCtl1 As SybeRio.RiBitmapCtl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents AdjustExposureButton As System.Windows.Forms.Button
    Friend WithEvents RefreshImageButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents YLocationLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox41 As System.Windows.Forms.GroupBox
    Friend WithEvents RectangleRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CircleRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XLocationLabel As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents YLocationRiDouble As SybeRio.RiDouble
    Friend WithEvents XLocationRiDouble As SybeRio.RiDouble
    Friend WithEvents WidthRiDouble As SybeRio.RiDouble
    Friend WithEvents HeightRiDouble As SybeRio.RiDouble
    Friend WithEvents SizeRiDouble As SybeRio.RiDouble
    Friend WithEvents LuminanceLabel As System.Windows.Forms.Label
    Friend WithEvents BrightnessRiDouble As SybeRio.RiDouble
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents NDCheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox81 As System.Windows.Forms.GroupBox
    Friend WithEvents RefreshColorButton As System.Windows.Forms.Button
    Friend WithEvents ColorCalComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents CreateCalibrationButton As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents GroupBox4a As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PhotometerDistanceRiDouble As SybeRio.RiDouble
    Friend WithEvents PhotometerButton As System.Windows.Forms.Button
    Friend WithEvents Help_Button As System.Windows.Forms.Button
End Class
