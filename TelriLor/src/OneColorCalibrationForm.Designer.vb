<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OneColorCalibrationForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OneColorCalibrationForm))
        Me.RiBitmapCtl1 = New SybeRio.RiBitmapCtl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.YLocationLabel = New System.Windows.Forms.Label()
        Me.detGroupBox = New System.Windows.Forms.GroupBox()
        Me.RectangleRadioButton = New System.Windows.Forms.RadioButton()
        Me.CircleRadioButton = New System.Windows.Forms.RadioButton()
        Me.XLocationLabel = New System.Windows.Forms.Label()
        Me.ChromatictyGroupBox = New System.Windows.Forms.GroupBox()
        Me.uvRadioButton = New System.Windows.Forms.RadioButton()
        Me.CxCyRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.ColorSpaceCoordLabel1 = New System.Windows.Forms.Label()
        Me.ColorSpaceCoordLabel0 = New System.Windows.Forms.Label()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.CreateCalibrationButton = New System.Windows.Forms.Button()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.YLocationRiDouble = New SybeRio.RiDouble()
        Me.XLocationRiDouble = New SybeRio.RiDouble()
        Me.WidthRiDouble = New SybeRio.RiDouble()
        Me.HeightRiDouble = New SybeRio.RiDouble()
        Me.SizeRiDouble = New SybeRio.RiDouble()
        Me.CyRiDouble = New SybeRio.RiDouble()
        Me.CxRiDouble = New SybeRio.RiDouble()
        Me.X1X2RiDouble = New SybeRio.RiDouble()
        Me.LuminanceLabel = New System.Windows.Forms.Label()
        Me.BrightnessRiDouble = New SybeRio.RiDouble()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.PhotometerDistanceRiDouble = New SybeRio.RiDouble()
        Me.GroupBox4a = New System.Windows.Forms.GroupBox()
        Me.PhotometerButton = New System.Windows.Forms.Button()
        Me.NDCheckBox6 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox5 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox4 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox3 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox2 = New System.Windows.Forms.CheckBox()
        Me.NDCheckBox1 = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Help_Button = New System.Windows.Forms.Button()
        Me.X1X2ComboBox = New System.Windows.Forms.ComboBox()
        Me.FlowLayoutPanel2 = New System.Windows.Forms.FlowLayoutPanel()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.AdjustExposureCheckBox = New System.Windows.Forms.CheckBox()
        Me.AdjustExposureButton = New System.Windows.Forms.Button()
        Me.refGroupBox = New System.Windows.Forms.GroupBox()
        Me.RefreshColorButton = New System.Windows.Forms.Button()
        Me.RefreshImageButton = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.detGroupBox.SuspendLayout()
        Me.ChromatictyGroupBox.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox4a.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.FlowLayoutPanel2.SuspendLayout()
        Me.refGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'RiBitmapCtl1
        '
        resources.ApplyResources(Me.RiBitmapCtl1, "RiBitmapCtl1")
        Me.RiBitmapCtl1.DrawStarted = False
        Me.RiBitmapCtl1.Name = "RiBitmapCtl1"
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
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.YLocationLabel)
        Me.GroupBox4.Controls.Add(Me.detGroupBox)
        Me.GroupBox4.Controls.Add(Me.XLocationLabel)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'YLocationLabel
        '
        resources.ApplyResources(Me.YLocationLabel, "YLocationLabel")
        Me.YLocationLabel.Name = "YLocationLabel"
        '
        'detGroupBox
        '
        Me.detGroupBox.Controls.Add(Me.RectangleRadioButton)
        Me.detGroupBox.Controls.Add(Me.CircleRadioButton)
        resources.ApplyResources(Me.detGroupBox, "detGroupBox")
        Me.detGroupBox.Name = "detGroupBox"
        '
        'RectangleRadioButton
        '
        resources.ApplyResources(Me.RectangleRadioButton, "RectangleRadioButton")
        Me.RectangleRadioButton.Name = "RectangleRadioButton"
        Me.RectangleRadioButton.UseVisualStyleBackColor = True
        '
        'CircleRadioButton
        '
        resources.ApplyResources(Me.CircleRadioButton, "CircleRadioButton")
        Me.CircleRadioButton.Name = "CircleRadioButton"
        Me.CircleRadioButton.UseVisualStyleBackColor = True
        '
        'XLocationLabel
        '
        resources.ApplyResources(Me.XLocationLabel, "XLocationLabel")
        Me.XLocationLabel.Name = "XLocationLabel"
        '
        'ChromatictyGroupBox
        '
        Me.ChromatictyGroupBox.Controls.Add(Me.uvRadioButton)
        Me.ChromatictyGroupBox.Controls.Add(Me.CxCyRadioButton)
        Me.ChromatictyGroupBox.Controls.Add(Me.Label3)
        Me.ChromatictyGroupBox.Controls.Add(Me.Label2)
        Me.ChromatictyGroupBox.Controls.Add(Me.Label1)
        Me.ChromatictyGroupBox.Controls.Add(Me.Label4)
        Me.ChromatictyGroupBox.Controls.Add(Me.ColorSpaceCoordLabel1)
        Me.ChromatictyGroupBox.Controls.Add(Me.ColorSpaceCoordLabel0)
        resources.ApplyResources(Me.ChromatictyGroupBox, "ChromatictyGroupBox")
        Me.ChromatictyGroupBox.Name = "ChromatictyGroupBox"
        Me.ChromatictyGroupBox.TabStop = False
        '
        'uvRadioButton
        '
        resources.ApplyResources(Me.uvRadioButton, "uvRadioButton")
        Me.uvRadioButton.Name = "uvRadioButton"
        Me.uvRadioButton.UseVisualStyleBackColor = True
        '
        'CxCyRadioButton
        '
        Me.CxCyRadioButton.Checked = True
        resources.ApplyResources(Me.CxCyRadioButton, "CxCyRadioButton")
        Me.CxCyRadioButton.Name = "CxCyRadioButton"
        Me.CxCyRadioButton.TabStop = True
        Me.CxCyRadioButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label4
        '
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'ColorSpaceCoordLabel1
        '
        Me.ColorSpaceCoordLabel1.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.ColorSpaceCoordLabel1, "ColorSpaceCoordLabel1")
        Me.ColorSpaceCoordLabel1.ForeColor = System.Drawing.Color.Black
        Me.ColorSpaceCoordLabel1.Name = "ColorSpaceCoordLabel1"
        '
        'ColorSpaceCoordLabel0
        '
        Me.ColorSpaceCoordLabel0.BackColor = System.Drawing.Color.Gainsboro
        resources.ApplyResources(Me.ColorSpaceCoordLabel0, "ColorSpaceCoordLabel0")
        Me.ColorSpaceCoordLabel0.ForeColor = System.Drawing.Color.Black
        Me.ColorSpaceCoordLabel0.Name = "ColorSpaceCoordLabel0"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.CreateCalibrationButton)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'CreateCalibrationButton
        '
        resources.ApplyResources(Me.CreateCalibrationButton, "CreateCalibrationButton")
        Me.CreateCalibrationButton.Name = "CreateCalibrationButton"
        Me.CreateCalibrationButton.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.YLocationRiDouble)
        Me.GroupBox6.Controls.Add(Me.XLocationRiDouble)
        Me.GroupBox6.Controls.Add(Me.WidthRiDouble)
        Me.GroupBox6.Controls.Add(Me.HeightRiDouble)
        Me.GroupBox6.Controls.Add(Me.SizeRiDouble)
        Me.GroupBox6.Controls.Add(Me.CyRiDouble)
        Me.GroupBox6.Controls.Add(Me.CxRiDouble)
        Me.GroupBox6.Controls.Add(Me.X1X2RiDouble)
        Me.GroupBox6.Controls.Add(Me.LuminanceLabel)
        Me.GroupBox6.Controls.Add(Me.BrightnessRiDouble)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'YLocationRiDouble
        '
        Me.YLocationRiDouble.BackColor_DisplayOnly = False
        Me.YLocationRiDouble.Document = Nothing
        resources.ApplyResources(Me.YLocationRiDouble, "YLocationRiDouble")
        Me.YLocationRiDouble.InputRestriction_HasLimits = False
        Me.YLocationRiDouble.InputRestriction_Max = -1.7976931348623157E+308R
        Me.YLocationRiDouble.InputRestriction_Min = -1.7976931348623157E+308R
        Me.YLocationRiDouble.Name = "YLocationRiDouble"
        Me.YLocationRiDouble.OutputRounding = 3
        Me.YLocationRiDouble.Readonly = False
        Me.YLocationRiDouble.UpperUnitsString = ""
        Me.YLocationRiDouble.Value = 0!
        Me.YLocationRiDouble.valuefield = Nothing
        '
        'XLocationRiDouble
        '
        Me.XLocationRiDouble.BackColor_DisplayOnly = False
        Me.XLocationRiDouble.Document = Nothing
        resources.ApplyResources(Me.XLocationRiDouble, "XLocationRiDouble")
        Me.XLocationRiDouble.InputRestriction_HasLimits = False
        Me.XLocationRiDouble.InputRestriction_Max = -1.7976931348623157E+308R
        Me.XLocationRiDouble.InputRestriction_Min = -1.7976931348623157E+308R
        Me.XLocationRiDouble.Name = "XLocationRiDouble"
        Me.XLocationRiDouble.OutputRounding = 3
        Me.XLocationRiDouble.Readonly = False
        Me.XLocationRiDouble.UpperUnitsString = ""
        Me.XLocationRiDouble.Value = 0!
        Me.XLocationRiDouble.valuefield = Nothing
        '
        'WidthRiDouble
        '
        Me.WidthRiDouble.BackColor_DisplayOnly = False
        Me.WidthRiDouble.Document = Nothing
        resources.ApplyResources(Me.WidthRiDouble, "WidthRiDouble")
        Me.WidthRiDouble.InputRestriction_HasLimits = False
        Me.WidthRiDouble.InputRestriction_Max = -1.7976931348623157E+308R
        Me.WidthRiDouble.InputRestriction_Min = -1.7976931348623157E+308R
        Me.WidthRiDouble.Name = "WidthRiDouble"
        Me.WidthRiDouble.OutputRounding = 3
        Me.WidthRiDouble.Readonly = False
        Me.WidthRiDouble.UpperUnitsString = ""
        Me.WidthRiDouble.Value = 0!
        Me.WidthRiDouble.valuefield = Nothing
        '
        'HeightRiDouble
        '
        Me.HeightRiDouble.BackColor_DisplayOnly = False
        Me.HeightRiDouble.Document = Nothing
        resources.ApplyResources(Me.HeightRiDouble, "HeightRiDouble")
        Me.HeightRiDouble.InputRestriction_HasLimits = False
        Me.HeightRiDouble.InputRestriction_Max = -1.7976931348623157E+308R
        Me.HeightRiDouble.InputRestriction_Min = -1.7976931348623157E+308R
        Me.HeightRiDouble.Name = "HeightRiDouble"
        Me.HeightRiDouble.OutputRounding = 3
        Me.HeightRiDouble.Readonly = False
        Me.HeightRiDouble.UpperUnitsString = ""
        Me.HeightRiDouble.Value = 0!
        Me.HeightRiDouble.valuefield = Nothing
        '
        'SizeRiDouble
        '
        Me.SizeRiDouble.BackColor_DisplayOnly = False
        Me.SizeRiDouble.Document = Nothing
        resources.ApplyResources(Me.SizeRiDouble, "SizeRiDouble")
        Me.SizeRiDouble.InputRestriction_HasLimits = False
        Me.SizeRiDouble.InputRestriction_Max = -1.7976931348623157E+308R
        Me.SizeRiDouble.InputRestriction_Min = -1.7976931348623157E+308R
        Me.SizeRiDouble.Name = "SizeRiDouble"
        Me.SizeRiDouble.OutputRounding = 3
        Me.SizeRiDouble.Readonly = False
        Me.SizeRiDouble.UpperUnitsString = ""
        Me.SizeRiDouble.Value = 0.0!
        Me.SizeRiDouble.valuefield = Nothing
        '
        'CyRiDouble
        '
        Me.CyRiDouble.BackColor_DisplayOnly = False
        Me.CyRiDouble.Document = Nothing
        resources.ApplyResources(Me.CyRiDouble, "CyRiDouble")
        Me.CyRiDouble.InputRestriction_HasLimits = False
        Me.CyRiDouble.InputRestriction_Max = -1.7976931348623157E+308R
        Me.CyRiDouble.InputRestriction_Min = -1.7976931348623157E+308R
        Me.CyRiDouble.Name = "CyRiDouble"
        Me.CyRiDouble.OutputRounding = 4
        Me.CyRiDouble.Readonly = False
        Me.CyRiDouble.UpperUnitsString = ""
        Me.CyRiDouble.Value = 0.0!
        Me.CyRiDouble.valuefield = Nothing
        '
        'CxRiDouble
        '
        Me.CxRiDouble.BackColor_DisplayOnly = False
        Me.CxRiDouble.Document = Nothing
        resources.ApplyResources(Me.CxRiDouble, "CxRiDouble")
        Me.CxRiDouble.InputRestriction_HasLimits = False
        Me.CxRiDouble.InputRestriction_Max = -1.7976931348623157E+308R
        Me.CxRiDouble.InputRestriction_Min = -1.7976931348623157E+308R
        Me.CxRiDouble.Name = "CxRiDouble"
        Me.CxRiDouble.OutputRounding = 4
        Me.CxRiDouble.Readonly = False
        Me.CxRiDouble.UpperUnitsString = ""
        Me.CxRiDouble.Value = 0.0!
        Me.CxRiDouble.valuefield = Nothing
        '
        'X1X2RiDouble
        '
        Me.X1X2RiDouble.BackColor_DisplayOnly = False
        Me.X1X2RiDouble.Document = Nothing
        resources.ApplyResources(Me.X1X2RiDouble, "X1X2RiDouble")
        Me.X1X2RiDouble.InputRestriction_HasLimits = False
        Me.X1X2RiDouble.InputRestriction_Max = -1.7976931348623157E+308R
        Me.X1X2RiDouble.InputRestriction_Min = -1.7976931348623157E+308R
        Me.X1X2RiDouble.Name = "X1X2RiDouble"
        Me.X1X2RiDouble.OutputRounding = 3
        Me.X1X2RiDouble.Readonly = False
        Me.X1X2RiDouble.UpperUnitsString = ""
        Me.X1X2RiDouble.Value = 0.0!
        Me.X1X2RiDouble.valuefield = Nothing
        '
        'LuminanceLabel
        '
        resources.ApplyResources(Me.LuminanceLabel, "LuminanceLabel")
        Me.LuminanceLabel.Name = "LuminanceLabel"
        '
        'BrightnessRiDouble
        '
        Me.BrightnessRiDouble.BackColor_DisplayOnly = False
        Me.BrightnessRiDouble.Document = Nothing
        resources.ApplyResources(Me.BrightnessRiDouble, "BrightnessRiDouble")
        Me.BrightnessRiDouble.InputRestriction_HasLimits = False
        Me.BrightnessRiDouble.InputRestriction_Max = -1.7976931348623157E+308R
        Me.BrightnessRiDouble.InputRestriction_Min = -1.7976931348623157E+308R
        Me.BrightnessRiDouble.Name = "BrightnessRiDouble"
        Me.BrightnessRiDouble.OutputRounding = 3
        Me.BrightnessRiDouble.Readonly = False
        Me.BrightnessRiDouble.UpperUnitsString = ""
        Me.BrightnessRiDouble.Value = 0.0!
        Me.BrightnessRiDouble.valuefield = Nothing
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.FlowLayoutPanel1)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.Label6)
        Me.FlowLayoutPanel1.Controls.Add(Me.PhotometerDistanceRiDouble)
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'PhotometerDistanceRiDouble
        '
        Me.PhotometerDistanceRiDouble.BackColor_DisplayOnly = False
        Me.PhotometerDistanceRiDouble.Document = Nothing
        resources.ApplyResources(Me.PhotometerDistanceRiDouble, "PhotometerDistanceRiDouble")
        Me.PhotometerDistanceRiDouble.InputRestriction_HasLimits = False
        Me.PhotometerDistanceRiDouble.InputRestriction_Max = -1.7976931348623157E+308R
        Me.PhotometerDistanceRiDouble.InputRestriction_Min = -1.7976931348623157E+308R
        Me.PhotometerDistanceRiDouble.Name = "PhotometerDistanceRiDouble"
        Me.PhotometerDistanceRiDouble.OutputRounding = 2
        Me.PhotometerDistanceRiDouble.Readonly = False
        Me.PhotometerDistanceRiDouble.UpperUnitsString = "cm"
        Me.PhotometerDistanceRiDouble.Value = 10.0!
        Me.PhotometerDistanceRiDouble.valuefield = Nothing
        '
        'GroupBox4a
        '
        Me.GroupBox4a.Controls.Add(Me.PhotometerButton)
        Me.GroupBox4a.Controls.Add(Me.NDCheckBox6)
        Me.GroupBox4a.Controls.Add(Me.NDCheckBox5)
        Me.GroupBox4a.Controls.Add(Me.NDCheckBox4)
        Me.GroupBox4a.Controls.Add(Me.NDCheckBox3)
        Me.GroupBox4a.Controls.Add(Me.NDCheckBox2)
        Me.GroupBox4a.Controls.Add(Me.NDCheckBox1)
        resources.ApplyResources(Me.GroupBox4a, "GroupBox4a")
        Me.GroupBox4a.Name = "GroupBox4a"
        Me.GroupBox4a.TabStop = False
        '
        'PhotometerButton
        '
        resources.ApplyResources(Me.PhotometerButton, "PhotometerButton")
        Me.PhotometerButton.Name = "PhotometerButton"
        Me.PhotometerButton.UseVisualStyleBackColor = True
        '
        'NDCheckBox6
        '
        resources.ApplyResources(Me.NDCheckBox6, "NDCheckBox6")
        Me.NDCheckBox6.Name = "NDCheckBox6"
        '
        'NDCheckBox5
        '
        resources.ApplyResources(Me.NDCheckBox5, "NDCheckBox5")
        Me.NDCheckBox5.Name = "NDCheckBox5"
        '
        'NDCheckBox4
        '
        resources.ApplyResources(Me.NDCheckBox4, "NDCheckBox4")
        Me.NDCheckBox4.Name = "NDCheckBox4"
        '
        'NDCheckBox3
        '
        resources.ApplyResources(Me.NDCheckBox3, "NDCheckBox3")
        Me.NDCheckBox3.Name = "NDCheckBox3"
        '
        'NDCheckBox2
        '
        resources.ApplyResources(Me.NDCheckBox2, "NDCheckBox2")
        Me.NDCheckBox2.Name = "NDCheckBox2"
        '
        'NDCheckBox1
        '
        resources.ApplyResources(Me.NDCheckBox1, "NDCheckBox1")
        Me.NDCheckBox1.Name = "NDCheckBox1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Help_Button)
        Me.Panel1.Controls.Add(Me.X1X2ComboBox)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 3000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.ReshowDelay = 100
        '
        'Help_Button
        '
        resources.ApplyResources(Me.Help_Button, "Help_Button")
        Me.Help_Button.Name = "Help_Button"
        Me.Help_Button.UseVisualStyleBackColor = True
        '
        'X1X2ComboBox
        '
        resources.ApplyResources(Me.X1X2ComboBox, "X1X2ComboBox")
        Me.X1X2ComboBox.FormattingEnabled = True
        Me.X1X2ComboBox.Items.AddRange(New Object() {resources.GetString("X1X2ComboBox.Items"), resources.GetString("X1X2ComboBox.Items1"), resources.GetString("X1X2ComboBox.Items2"), resources.GetString("X1X2ComboBox.Items3"), resources.GetString("X1X2ComboBox.Items4"), resources.GetString("X1X2ComboBox.Items5"), resources.GetString("X1X2ComboBox.Items6"), resources.GetString("X1X2ComboBox.Items7"), resources.GetString("X1X2ComboBox.Items8")})
        Me.X1X2ComboBox.Name = "X1X2ComboBox"
        '
        'FlowLayoutPanel2
        '
        Me.FlowLayoutPanel2.Controls.Add(Me.CheckBox1)
        Me.FlowLayoutPanel2.Controls.Add(Me.AdjustExposureCheckBox)
        Me.FlowLayoutPanel2.Controls.Add(Me.AdjustExposureButton)
        resources.ApplyResources(Me.FlowLayoutPanel2, "FlowLayoutPanel2")
        Me.FlowLayoutPanel2.Name = "FlowLayoutPanel2"
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'AdjustExposureCheckBox
        '
        resources.ApplyResources(Me.AdjustExposureCheckBox, "AdjustExposureCheckBox")
        Me.AdjustExposureCheckBox.Name = "AdjustExposureCheckBox"
        '
        'AdjustExposureButton
        '
        resources.ApplyResources(Me.AdjustExposureButton, "AdjustExposureButton")
        Me.AdjustExposureButton.Name = "AdjustExposureButton"
        Me.AdjustExposureButton.UseVisualStyleBackColor = True
        '
        'refGroupBox
        '
        Me.refGroupBox.Controls.Add(Me.RefreshColorButton)
        Me.refGroupBox.Controls.Add(Me.RefreshImageButton)
        resources.ApplyResources(Me.refGroupBox, "refGroupBox")
        Me.refGroupBox.Name = "refGroupBox"
        Me.refGroupBox.TabStop = False
        '
        'RefreshColorButton
        '
        resources.ApplyResources(Me.RefreshColorButton, "RefreshColorButton")
        Me.RefreshColorButton.Name = "RefreshColorButton"
        Me.RefreshColorButton.UseVisualStyleBackColor = True
        '
        'RefreshImageButton
        '
        resources.ApplyResources(Me.RefreshImageButton, "RefreshImageButton")
        Me.RefreshImageButton.Name = "RefreshImageButton"
        Me.RefreshImageButton.UseVisualStyleBackColor = True
        '
        'OneColorCalibrationForm
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.refGroupBox)
        Me.Controls.Add(Me.FlowLayoutPanel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox4a)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.ChromatictyGroupBox)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.RiBitmapCtl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.HelpButton = True
        Me.Name = "OneColorCalibrationForm"
        Me.ShowInTaskbar = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.detGroupBox.ResumeLayout(False)
        Me.detGroupBox.PerformLayout()
        Me.ChromatictyGroupBox.ResumeLayout(False)
        Me.ChromatictyGroupBox.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.GroupBox4a.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.FlowLayoutPanel2.ResumeLayout(False)
        Me.refGroupBox.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RiBitmapCtl1 As SybeRio.RiBitmapCtl
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents YLocationLabel As System.Windows.Forms.Label
    Friend WithEvents detGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RectangleRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CircleRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XLocationLabel As System.Windows.Forms.Label
    Friend WithEvents ChromatictyGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents uvRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CxCyRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ColorSpaceCoordLabel1 As System.Windows.Forms.Label
    Friend WithEvents ColorSpaceCoordLabel0 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents CreateCalibrationButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents YLocationRiDouble As SybeRio.RiDouble
    Friend WithEvents XLocationRiDouble As SybeRio.RiDouble
    Friend WithEvents WidthRiDouble As SybeRio.RiDouble
    Friend WithEvents HeightRiDouble As SybeRio.RiDouble
    Friend WithEvents SizeRiDouble As SybeRio.RiDouble
    Friend WithEvents CyRiDouble As SybeRio.RiDouble
    Friend WithEvents CxRiDouble As SybeRio.RiDouble
    Friend WithEvents X1X2RiDouble As SybeRio.RiDouble
    Friend WithEvents LuminanceLabel As System.Windows.Forms.Label
    Friend WithEvents BrightnessRiDouble As SybeRio.RiDouble
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PhotometerDistanceRiDouble As SybeRio.RiDouble
    Friend WithEvents GroupBox4a As System.Windows.Forms.GroupBox
    Friend WithEvents PhotometerButton As System.Windows.Forms.Button
    Friend WithEvents NDCheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents NDCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Help_Button As System.Windows.Forms.Button
    Friend WithEvents X1X2ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FlowLayoutPanel2 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents AdjustExposureCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AdjustExposureButton As System.Windows.Forms.Button
    Friend WithEvents refGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RefreshColorButton As System.Windows.Forms.Button
    Friend WithEvents RefreshImageButton As System.Windows.Forms.Button
End Class
