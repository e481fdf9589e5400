<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GridPointsForm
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
        Me.CreateButton = New System.Windows.Forms.Button
        Me.TheCancelButton = New System.Windows.Forms.Button
        Me.SetEvalTypesButton = New System.Windows.Forms.Button
        Me.PointTypeComboBox = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GeometryInfoGroupBox = New System.Windows.Forms.GroupBox
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CircleGeomGroupBox = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GeometryDistanceScaleTypeComboBox = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.DistanceScaleTypeComboBox = New System.Windows.Forms.ComboBox
        Me.RegionUnitLabel1 = New System.Windows.Forms.Label
        Me.DiameterRiDouble = New SybeRio.RiDouble
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.NumberPointsRadioButton = New System.Windows.Forms.RadioButton
        Me.PointSpacingRadioButton = New System.Windows.Forms.RadioButton
        Me.PointSpacingGroupBox = New System.Windows.Forms.GroupBox
        Me.LocationUnitLabel2 = New System.Windows.Forms.Label
        Me.LocationUnitLabel1 = New System.Windows.Forms.Label
        Me.RowSpacingRiDouble = New SybeRio.RiDouble
        Me.ColumnSpacingRiDouble = New SybeRio.RiDouble
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.RectangleGeomGroupBox = New System.Windows.Forms.GroupBox
        Me.RegionUnitLabel3 = New System.Windows.Forms.Label
        Me.HeightRiDouble = New SybeRio.RiDouble
        Me.Label13 = New System.Windows.Forms.Label
        Me.RegionUnitLabel2 = New System.Windows.Forms.Label
        Me.WidthRiDouble = New SybeRio.RiDouble
        Me.Label11 = New System.Windows.Forms.Label
        Me.OverlapRadioButton = New System.Windows.Forms.RadioButton
        Me.DontOverlapRadioButton = New System.Windows.Forms.RadioButton
        Me.InwardsRadioButton = New System.Windows.Forms.RadioButton
        Me.PercentSpacingGroupBox = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.VerticalNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.HorizontalNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GeometryInfoGroupBox.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.CircleGeomGroupBox.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.PointSpacingGroupBox.SuspendLayout()
        Me.RectangleGeomGroupBox.SuspendLayout()
        Me.PercentSpacingGroupBox.SuspendLayout()
        CType(Me.VerticalNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HorizontalNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CreateButton
        '
        Me.CreateButton.Location = New System.Drawing.Point(105, 2)
        Me.CreateButton.Name = "CreateButton"
        Me.CreateButton.Size = New System.Drawing.Size(93, 23)
        Me.CreateButton.TabIndex = 1
        Me.CreateButton.Text = "C&reate Points"
        Me.CreateButton.UseVisualStyleBackColor = True
        '
        'TheCancelButton
        '
        Me.TheCancelButton.Location = New System.Drawing.Point(2, 2)
        Me.TheCancelButton.Name = "TheCancelButton"
        Me.TheCancelButton.Size = New System.Drawing.Size(100, 23)
        Me.TheCancelButton.TabIndex = 0
        Me.TheCancelButton.Text = "&Cancel"
        Me.TheCancelButton.UseVisualStyleBackColor = True
        '
        'SetEvalTypesButton
        '
        Me.SetEvalTypesButton.Location = New System.Drawing.Point(340, 274)
        Me.SetEvalTypesButton.Name = "SetEvalTypesButton"
        Me.SetEvalTypesButton.Size = New System.Drawing.Size(99, 23)
        Me.SetEvalTypesButton.TabIndex = 6
        Me.SetEvalTypesButton.Text = "Set Eval Types"
        Me.SetEvalTypesButton.UseVisualStyleBackColor = True
        '
        'PointTypeComboBox
        '
        Me.PointTypeComboBox.FormattingEnabled = True
        Me.PointTypeComboBox.Items.AddRange(New Object() {"Grid", "Array"})
        Me.PointTypeComboBox.Location = New System.Drawing.Point(3, 276)
        Me.PointTypeComboBox.Name = "PointTypeComboBox"
        Me.PointTypeComboBox.Size = New System.Drawing.Size(140, 21)
        Me.PointTypeComboBox.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(0, 260)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(60, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Point Type"
        '
        'GeometryInfoGroupBox
        '
        Me.GeometryInfoGroupBox.Controls.Add(Me.FlowLayoutPanel1)
        Me.GeometryInfoGroupBox.Location = New System.Drawing.Point(12, 3)
        Me.GeometryInfoGroupBox.Name = "GeometryInfoGroupBox"
        Me.GeometryInfoGroupBox.Size = New System.Drawing.Size(437, 112)
        Me.GeometryInfoGroupBox.TabIndex = 2
        Me.GeometryInfoGroupBox.TabStop = False
        Me.GeometryInfoGroupBox.Text = "Geometry Info"
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox2)
        Me.FlowLayoutPanel1.Controls.Add(Me.RectangleGeomGroupBox)
        Me.FlowLayoutPanel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(3, 16)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(431, 93)
        Me.FlowLayoutPanel1.TabIndex = 6
        Me.FlowLayoutPanel1.WrapContents = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CircleGeomGroupBox)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(314, 102)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Circle Geometry"
        '
        'CircleGeomGroupBox
        '
        Me.CircleGeomGroupBox.Controls.Add(Me.Label4)
        Me.CircleGeomGroupBox.Controls.Add(Me.GeometryDistanceScaleTypeComboBox)
        Me.CircleGeomGroupBox.Controls.Add(Me.Label5)
        Me.CircleGeomGroupBox.Controls.Add(Me.DistanceScaleTypeComboBox)
        Me.CircleGeomGroupBox.Controls.Add(Me.RegionUnitLabel1)
        Me.CircleGeomGroupBox.Controls.Add(Me.DiameterRiDouble)
        Me.CircleGeomGroupBox.Controls.Add(Me.Label3)
        Me.CircleGeomGroupBox.Location = New System.Drawing.Point(6, 12)
        Me.CircleGeomGroupBox.Name = "CircleGeomGroupBox"
        Me.CircleGeomGroupBox.Size = New System.Drawing.Size(296, 84)
        Me.CircleGeomGroupBox.TabIndex = 5
        Me.CircleGeomGroupBox.TabStop = False
        Me.CircleGeomGroupBox.Text = "Circle Geometry"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(3, 47)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Geomerty Distance:"
        '
        'GeometryDistanceScaleTypeComboBox
        '
        Me.GeometryDistanceScaleTypeComboBox.FormattingEnabled = True
        Me.GeometryDistanceScaleTypeComboBox.Items.AddRange(New Object() {"Pixel", "Logical"})
        Me.GeometryDistanceScaleTypeComboBox.Location = New System.Drawing.Point(111, 44)
        Me.GeometryDistanceScaleTypeComboBox.Name = "GeometryDistanceScaleTypeComboBox"
        Me.GeometryDistanceScaleTypeComboBox.Size = New System.Drawing.Size(94, 21)
        Me.GeometryDistanceScaleTypeComboBox.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(3, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(102, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Location Distance:"
        '
        'DistanceScaleTypeComboBox
        '
        Me.DistanceScaleTypeComboBox.FormattingEnabled = True
        Me.DistanceScaleTypeComboBox.Items.AddRange(New Object() {"Pixel", "Logical"})
        Me.DistanceScaleTypeComboBox.Location = New System.Drawing.Point(111, 16)
        Me.DistanceScaleTypeComboBox.Name = "DistanceScaleTypeComboBox"
        Me.DistanceScaleTypeComboBox.Size = New System.Drawing.Size(94, 21)
        Me.DistanceScaleTypeComboBox.TabIndex = 7
        '
        'RegionUnitLabel1
        '
        Me.RegionUnitLabel1.AutoSize = True
        Me.RegionUnitLabel1.Location = New System.Drawing.Point(269, 65)
        Me.RegionUnitLabel1.Name = "RegionUnitLabel1"
        Me.RegionUnitLabel1.Size = New System.Drawing.Size(14, 13)
        Me.RegionUnitLabel1.TabIndex = 6
        Me.RegionUnitLabel1.Text = "px"
        '
        'DiameterRiDouble
        '
        Me.DiameterRiDouble.Location = New System.Drawing.Point(111, 62)
        Me.DiameterRiDouble.Maximum = 100000000
        Me.DiameterRiDouble.Minimum = 0
        Me.DiameterRiDouble.Name = "DiameterRiDouble"
        Me.DiameterRiDouble.SelectedUnitType = SybeRio.DistanceUnitType.eMinimumBoundingBoxPixel
        Me.DiameterRiDouble.ShowUnits = False
        Me.DiameterRiDouble.Size = New System.Drawing.Size(155, 20)
        Me.DiameterRiDouble.TabIndex = 5
        Me.DiameterRiDouble.Value = Nothing
        Me.DiameterRiDouble.ValueDouble = Nothing
        Me.DiameterRiDouble.ValueString = Nothing
        Me.DiameterRiDouble.ValueText = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Diameter"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.NumberPointsRadioButton)
        Me.GroupBox7.Controls.Add(Me.PointSpacingRadioButton)
        Me.GroupBox7.Controls.Add(Me.PointSpacingGroupBox)
        Me.GroupBox7.Controls.Add(Me.Label8)
        Me.GroupBox7.Controls.Add(Me.Label7)
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.Controls.Add(Me.OverlapRadioButton)
        Me.GroupBox7.Controls.Add(Me.DontOverlapRadioButton)
        Me.GroupBox7.Controls.Add(Me.InwardsRadioButton)
        Me.GroupBox7.Controls.Add(Me.PercentSpacingGroupBox)
        Me.GroupBox7.Controls.Add(Me.VerticalNumericUpDown)
        Me.GroupBox7.Controls.Add(Me.HorizontalNumericUpDown)
        Me.GroupBox7.Location = New System.Drawing.Point(3, 112)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(437, 145)
        Me.GroupBox7.TabIndex = 3
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Spacing"
        '
        'NumberPointsRadioButton
        '
        Me.NumberPointsRadioButton.AutoSize = True
        Me.NumberPointsRadioButton.Location = New System.Drawing.Point(6, 54)
        Me.NumberPointsRadioButton.Name = "NumberPointsRadioButton"
        Me.NumberPointsRadioButton.Size = New System.Drawing.Size(95, 17)
        Me.NumberPointsRadioButton.TabIndex = 10
        Me.NumberPointsRadioButton.TabStop = True
        Me.NumberPointsRadioButton.Text = "Number Points"
        Me.NumberPointsRadioButton.UseVisualStyleBackColor = True
        '
        'PointSpacingRadioButton
        '
        Me.PointSpacingRadioButton.AutoSize = True
        Me.PointSpacingRadioButton.Location = New System.Drawing.Point(6, 20)
        Me.PointSpacingRadioButton.Name = "PointSpacingRadioButton"
        Me.PointSpacingRadioButton.Size = New System.Drawing.Size(92, 17)
        Me.PointSpacingRadioButton.TabIndex = 9
        Me.PointSpacingRadioButton.TabStop = True
        Me.PointSpacingRadioButton.Text = "Point Spacing"
        Me.PointSpacingRadioButton.UseVisualStyleBackColor = True
        '
        'PointSpacingGroupBox
        '
        Me.PointSpacingGroupBox.Controls.Add(Me.LocationUnitLabel2)
        Me.PointSpacingGroupBox.Controls.Add(Me.LocationUnitLabel1)
        Me.PointSpacingGroupBox.Controls.Add(Me.RowSpacingRiDouble)
        Me.PointSpacingGroupBox.Controls.Add(Me.ColumnSpacingRiDouble)
        Me.PointSpacingGroupBox.Location = New System.Drawing.Point(110, 14)
        Me.PointSpacingGroupBox.Name = "PointSpacingGroupBox"
        Me.PointSpacingGroupBox.Size = New System.Drawing.Size(181, 69)
        Me.PointSpacingGroupBox.TabIndex = 4
        Me.PointSpacingGroupBox.TabStop = False
        '
        'LocationUnitLabel2
        '
        Me.LocationUnitLabel2.AutoSize = True
        Me.LocationUnitLabel2.Location = New System.Drawing.Point(154, 17)
        Me.LocationUnitLabel2.Name = "LocationUnitLabel2"
        Me.LocationUnitLabel2.Size = New System.Drawing.Size(23, 13)
        Me.LocationUnitLabel2.TabIndex = 5
        Me.LocationUnitLabel2.Text = "mm"
        '
        'LocationUnitLabel1
        '
        Me.LocationUnitLabel1.AutoSize = True
        Me.LocationUnitLabel1.Location = New System.Drawing.Point(154, 45)
        Me.LocationUnitLabel1.Name = "LocationUnitLabel1"
        Me.LocationUnitLabel1.Size = New System.Drawing.Size(23, 13)
        Me.LocationUnitLabel1.TabIndex = 4
        Me.LocationUnitLabel1.Text = "mm"
        '
        'RowSpacingRiDouble
        '
        Me.RowSpacingRiDouble.Location = New System.Drawing.Point(7, 14)
        Me.RowSpacingRiDouble.Maximum = 100000000
        Me.RowSpacingRiDouble.Minimum = 0
        Me.RowSpacingRiDouble.Name = "RowSpacingRiDouble"
        Me.RowSpacingRiDouble.SelectedUnitType = SybeRio.DistanceUnitType.eMinimumBoundingBoxMM
        Me.RowSpacingRiDouble.ShowUnits = False
        Me.RowSpacingRiDouble.Size = New System.Drawing.Size(141, 20)
        Me.RowSpacingRiDouble.TabIndex = 3
        Me.RowSpacingRiDouble.Value = Nothing
        Me.RowSpacingRiDouble.ValueDouble = Nothing
        Me.RowSpacingRiDouble.ValueString = Nothing
        Me.RowSpacingRiDouble.ValueText = ""
        '
        'ColumnSpacingRiDouble
        '
        Me.ColumnSpacingRiDouble.Location = New System.Drawing.Point(7, 42)
        Me.ColumnSpacingRiDouble.Maximum = 100000000
        Me.ColumnSpacingRiDouble.Minimum = 0
        Me.ColumnSpacingRiDouble.Name = "ColumnSpacingRiDouble"
        Me.ColumnSpacingRiDouble.SelectedUnitType = SybeRio.DistanceUnitType.eMinimumBoundingBoxMM
        Me.ColumnSpacingRiDouble.ShowUnits = False
        Me.ColumnSpacingRiDouble.Size = New System.Drawing.Size(141, 20)
        Me.ColumnSpacingRiDouble.TabIndex = 2
        Me.ColumnSpacingRiDouble.Value = Nothing
        Me.ColumnSpacingRiDouble.ValueDouble = Nothing
        Me.ColumnSpacingRiDouble.ValueString = Nothing
        Me.ColumnSpacingRiDouble.ValueText = ""
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(22, 42)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(132, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Percent Spacing Satisfies:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(14, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Vertical"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 101)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Horizontal"
        '
        'RectangleGeomGroupBox
        '
        Me.RectangleGeomGroupBox.Controls.Add(Me.RegionUnitLabel3)
        Me.RectangleGeomGroupBox.Controls.Add(Me.HeightRiDouble)
        Me.RectangleGeomGroupBox.Controls.Add(Me.Label13)
        Me.RectangleGeomGroupBox.Controls.Add(Me.RegionUnitLabel2)
        Me.RectangleGeomGroupBox.Controls.Add(Me.WidthRiDouble)
        Me.RectangleGeomGroupBox.Controls.Add(Me.Label11)
        Me.RectangleGeomGroupBox.Location = New System.Drawing.Point(3, 111)
        Me.RectangleGeomGroupBox.Name = "RectangleGeomGroupBox"
        Me.RectangleGeomGroupBox.Size = New System.Drawing.Size(419, 82)
        Me.RectangleGeomGroupBox.TabIndex = 8
        Me.RectangleGeomGroupBox.TabStop = False
        Me.RectangleGeomGroupBox.Text = "Rectangle Geometry"
        '
        'RegionUnitLabel3
        '
        Me.RegionUnitLabel3.AutoSize = True
        Me.RegionUnitLabel3.Location = New System.Drawing.Point(291, 19)
        Me.RegionUnitLabel3.Name = "RegionUnitLabel3"
        Me.RegionUnitLabel3.Size = New System.Drawing.Size(14, 13)
        Me.RegionUnitLabel3.TabIndex = 4
        Me.RegionUnitLabel3.Text = "px"
        '
        'HeightRiDouble
        '
        Me.HeightRiDouble.Location = New System.Drawing.Point(80, 18)
        Me.HeightRiDouble.Maximum = 100000000
        Me.HeightRiDouble.Minimum = 0
        Me.HeightRiDouble.Name = "HeightRiDouble"
        Me.HeightRiDouble.SelectedUnitType = SybeRio.DistanceUnitType.eMinimumBoundingBoxPixel
        Me.HeightRiDouble.ShowUnits = False
        Me.HeightRiDouble.Size = New System.Drawing.Size(205, 20)
        Me.HeightRiDouble.TabIndex = 3
        Me.HeightRiDouble.Value = Nothing
        Me.HeightRiDouble.ValueDouble = Nothing
        Me.HeightRiDouble.ValueString = Nothing
        Me.HeightRiDouble.ValueText = ""
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(32, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(38, 13)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Height"
        '
        'RegionUnitLabel2
        '
        Me.RegionUnitLabel2.AutoSize = True
        Me.RegionUnitLabel2.Location = New System.Drawing.Point(291, 47)
        Me.RegionUnitLabel2.Name = "RegionUnitLabel2"
        Me.RegionUnitLabel2.Size = New System.Drawing.Size(14, 13)
        Me.RegionUnitLabel2.TabIndex = 1
        Me.RegionUnitLabel2.Text = "px"
        '
        'WidthRiDouble
        '
        Me.WidthRiDouble.Location = New System.Drawing.Point(80, 46)
        Me.WidthRiDouble.Maximum = 100000000
        Me.WidthRiDouble.Minimum = 0
        Me.WidthRiDouble.Name = "WidthRiDouble"
        Me.WidthRiDouble.SelectedUnitType = SybeRio.DistanceUnitType.eMinimumBoundingBoxPixel
        Me.WidthRiDouble.ShowUnits = False
        Me.WidthRiDouble.Size = New System.Drawing.Size(205, 20)
        Me.WidthRiDouble.TabIndex = 2
        Me.WidthRiDouble.Value = Nothing
        Me.WidthRiDouble.ValueDouble = Nothing
        Me.WidthRiDouble.ValueString = Nothing
        Me.WidthRiDouble.ValueText = ""
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(35, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 13)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "Width"
        '
        'OverlapRadioButton
        '
        Me.OverlapRadioButton.AutoSize = True
        Me.OverlapRadioButton.Location = New System.Drawing.Point(22, 16)
        Me.OverlapRadioButton.Name = "OverlapRadioButton"
        Me.OverlapRadioButton.Size = New System.Drawing.Size(62, 17)
        Me.OverlapRadioButton.TabIndex = 3
        Me.OverlapRadioButton.TabStop = True
        Me.OverlapRadioButton.Text = "Overlap"
        Me.OverlapRadioButton.UseVisualStyleBackColor = True
        '
        'DontOverlapRadioButton
        '
        Me.DontOverlapRadioButton.AutoSize = True
        Me.DontOverlapRadioButton.Location = New System.Drawing.Point(22, 32)
        Me.DontOverlapRadioButton.Name = "DontOverlapRadioButton"
        Me.DontOverlapRadioButton.Size = New System.Drawing.Size(82, 17)
        Me.DontOverlapRadioButton.TabIndex = 2
        Me.DontOverlapRadioButton.TabStop = True
        Me.DontOverlapRadioButton.Text = "Don't Overlap"
        Me.DontOverlapRadioButton.UseVisualStyleBackColor = True
        '
        'InwardsRadioButton
        '
        Me.InwardsRadioButton.AutoSize = True
        Me.InwardsRadioButton.Location = New System.Drawing.Point(22, 48)
        Me.InwardsRadioButton.Name = "InwardsRadioButton"
        Me.InwardsRadioButton.Size = New System.Drawing.Size(71, 17)
        Me.InwardsRadioButton.TabIndex = 1
        Me.InwardsRadioButton.TabStop = True
        Me.InwardsRadioButton.Text = "Inwards"
        Me.InwardsRadioButton.UseVisualStyleBackColor = True
        '
        'PercentSpacingGroupBox
        '
        Me.PercentSpacingGroupBox.Controls.Add(Me.Label6)
        Me.PercentSpacingGroupBox.Controls.Add(Me.Label2)
        Me.PercentSpacingGroupBox.Location = New System.Drawing.Point(305, 13)
        Me.PercentSpacingGroupBox.Name = "PercentSpacingGroupBox"
        Me.PercentSpacingGroupBox.Size = New System.Drawing.Size(126, 73)
        Me.PercentSpacingGroupBox.TabIndex = 0
        Me.PercentSpacingGroupBox.TabStop = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(111, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(12, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "%"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(89, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Width"
        '
        'VerticalNumericUpDown
        '
        Me.VerticalNumericUpDown.Location = New System.Drawing.Point(63, 76)
        Me.VerticalNumericUpDown.Name = "VerticalNumericUpDown"
        Me.VerticalNumericUpDown.Size = New System.Drawing.Size(47, 20)
        Me.VerticalNumericUpDown.TabIndex = 1
        '
        'HorizontalNumericUpDown
        '
        Me.HorizontalNumericUpDown.Location = New System.Drawing.Point(63, 98)
        Me.HorizontalNumericUpDown.Name = "HorizontalNumericUpDown"
        Me.HorizontalNumericUpDown.Size = New System.Drawing.Size(47, 20)
        Me.HorizontalNumericUpDown.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.CreateButton)
        Me.Panel1.Controls.Add(Me.TheCancelButton)
        Me.Panel1.Location = New System.Drawing.Point(244, 303)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(205, 25)
        Me.Panel1.TabIndex = 7
        '
        'GridPointsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(461, 332)
        Me.Controls.Add(Me.SetEvalTypesButton)
        Me.Controls.Add(Me.PointTypeComboBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GeometryInfoGroupBox)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GridPointsForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Grid Points"
        Me.GeometryInfoGroupBox.ResumeLayout(False)
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.CircleGeomGroupBox.ResumeLayout(False)
        Me.CircleGeomGroupBox.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.PointSpacingGroupBox.ResumeLayout(False)
        Me.PointSpacingGroupBox.PerformLayout()
        Me.RectangleGeomGroupBox.ResumeLayout(False)
        Me.RectangleGeomGroupBox.PerformLayout()
        Me.PercentSpacingGroupBox.ResumeLayout(False)
        Me.PercentSpacingGroupBox.PerformLayout()
        CType(Me.VerticalNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HorizontalNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CreateButton As System.Windows.Forms.Button
    Friend WithEvents TheCancelButton As System.Windows.Forms.Button
    Friend WithEvents SetEvalTypesButton As System.Windows.Forms.Button
    Friend WithEvents PointTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GeometryInfoGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CircleGeomGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GeometryDistanceScaleTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DistanceScaleTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents RegionUnitLabel1 As System.Windows.Forms.Label
    Friend WithEvents DiameterRiDouble As SybeRio.RiDouble
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents NumberPointsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PointSpacingRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PointSpacingGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents LocationUnitLabel2 As System.Windows.Forms.Label
    Friend WithEvents LocationUnitLabel1 As System.Windows.Forms.Label
    Friend WithEvents RowSpacingRiDouble As SybeRio.RiDouble
    Friend WithEvents ColumnSpacingRiDouble As SybeRio.RiDouble
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents RectangleGeomGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RegionUnitLabel3 As System.Windows.Forms.Label
    Friend WithEvents HeightRiDouble As SybeRio.RiDouble
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents RegionUnitLabel2 As System.Windows.Forms.Label
    Friend WithEvents WidthRiDouble As SybeRio.RiDouble
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents OverlapRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents DontOverlapRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents InwardsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents PercentSpacingGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents VerticalNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents HorizontalNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

End Class
