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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GridPointsForm))
        Me.CreateButton = New System.Windows.Forms.Button()
        Me.TheCancelButton = New System.Windows.Forms.Button()
        Me.SetEvalTypesButton = New System.Windows.Forms.Button()
        Me.PointTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GeometryInfoGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GeometryDistanceScaleTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.NumberPointsRadioButton = New System.Windows.Forms.RadioButton()
        Me.PointSpacingRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DistanceScaleTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.PointSpacingGroupBox = New System.Windows.Forms.GroupBox()
        Me.DontOverlapRadioButton = New System.Windows.Forms.RadioButton()
        Me.InwardsRadioButton = New System.Windows.Forms.RadioButton()
        Me.OverlapRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LocationUnitLabel2 = New System.Windows.Forms.Label()
        Me.LocationUnitLabel1 = New System.Windows.Forms.Label()
        Me.RowSpacingRiDouble = New SybeRio.RiDouble(Me.components)
        Me.ColumnSpacingRiDouble = New SybeRio.RiDouble(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PercentSpacingGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.VerticalNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.HorizontalNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.CircleGeomGroupBox = New System.Windows.Forms.GroupBox()
        Me.RegionUnitLabel1 = New System.Windows.Forms.Label()
        Me.DiameterRiDouble = New SybeRio.RiDouble(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.RectangleGeomGroupBox = New System.Windows.Forms.GroupBox()
        Me.RegionUnitLabel3 = New System.Windows.Forms.Label()
        Me.HeightRiDouble = New SybeRio.RiDouble(Me.components)
        Me.Label13 = New System.Windows.Forms.Label()
        Me.RegionUnitLabel2 = New System.Windows.Forms.Label()
        Me.WidthRiDouble = New SybeRio.RiDouble(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GeometryInfoGroupBox.SuspendLayout()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.PointSpacingGroupBox.SuspendLayout()
        Me.PercentSpacingGroupBox.SuspendLayout()
        CType(Me.VerticalNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HorizontalNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CircleGeomGroupBox.SuspendLayout()
        Me.RectangleGeomGroupBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CreateButton
        '
        resources.ApplyResources(Me.CreateButton, "CreateButton")
        Me.CreateButton.Name = "CreateButton"
        Me.CreateButton.UseVisualStyleBackColor = True
        '
        'TheCancelButton
        '
        resources.ApplyResources(Me.TheCancelButton, "TheCancelButton")
        Me.TheCancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.TheCancelButton.Name = "TheCancelButton"
        Me.TheCancelButton.UseVisualStyleBackColor = True
        '
        'SetEvalTypesButton
        '
        resources.ApplyResources(Me.SetEvalTypesButton, "SetEvalTypesButton")
        Me.SetEvalTypesButton.Name = "SetEvalTypesButton"
        Me.SetEvalTypesButton.UseVisualStyleBackColor = True
        '
        'PointTypeComboBox
        '
        Me.PointTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PointTypeComboBox.FormattingEnabled = True
        Me.PointTypeComboBox.Items.AddRange(New Object() {resources.GetString("PointTypeComboBox.Items"), resources.GetString("PointTypeComboBox.Items1"), resources.GetString("PointTypeComboBox.Items2")})
        resources.ApplyResources(Me.PointTypeComboBox, "PointTypeComboBox")
        Me.PointTypeComboBox.Name = "PointTypeComboBox"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GeometryInfoGroupBox
        '
        Me.GeometryInfoGroupBox.Controls.Add(Me.Label4)
        Me.GeometryInfoGroupBox.Controls.Add(Me.GeometryDistanceScaleTypeComboBox)
        Me.GeometryInfoGroupBox.Controls.Add(Me.Label1)
        Me.GeometryInfoGroupBox.Controls.Add(Me.PointTypeComboBox)
        resources.ApplyResources(Me.GeometryInfoGroupBox, "GeometryInfoGroupBox")
        Me.GeometryInfoGroupBox.Name = "GeometryInfoGroupBox"
        Me.GeometryInfoGroupBox.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'GeometryDistanceScaleTypeComboBox
        '
        Me.GeometryDistanceScaleTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GeometryDistanceScaleTypeComboBox.FormattingEnabled = True
        resources.ApplyResources(Me.GeometryDistanceScaleTypeComboBox, "GeometryDistanceScaleTypeComboBox")
        Me.GeometryDistanceScaleTypeComboBox.Name = "GeometryDistanceScaleTypeComboBox"
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox7)
        Me.FlowLayoutPanel1.Controls.Add(Me.PointSpacingGroupBox)
        Me.FlowLayoutPanel1.Controls.Add(Me.PercentSpacingGroupBox)
        Me.FlowLayoutPanel1.Controls.Add(Me.GeometryInfoGroupBox)
        Me.FlowLayoutPanel1.Controls.Add(Me.CircleGeomGroupBox)
        Me.FlowLayoutPanel1.Controls.Add(Me.RectangleGeomGroupBox)
        Me.FlowLayoutPanel1.Controls.Add(Me.GroupBox2)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.NumberPointsRadioButton)
        Me.GroupBox7.Controls.Add(Me.PointSpacingRadioButton)
        Me.GroupBox7.Controls.Add(Me.Label5)
        Me.GroupBox7.Controls.Add(Me.DistanceScaleTypeComboBox)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'NumberPointsRadioButton
        '
        resources.ApplyResources(Me.NumberPointsRadioButton, "NumberPointsRadioButton")
        Me.NumberPointsRadioButton.Name = "NumberPointsRadioButton"
        Me.NumberPointsRadioButton.UseVisualStyleBackColor = True
        '
        'PointSpacingRadioButton
        '
        resources.ApplyResources(Me.PointSpacingRadioButton, "PointSpacingRadioButton")
        Me.PointSpacingRadioButton.Checked = True
        Me.PointSpacingRadioButton.Name = "PointSpacingRadioButton"
        Me.PointSpacingRadioButton.TabStop = True
        Me.PointSpacingRadioButton.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'DistanceScaleTypeComboBox
        '
        Me.DistanceScaleTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DistanceScaleTypeComboBox.FormattingEnabled = True
        resources.ApplyResources(Me.DistanceScaleTypeComboBox, "DistanceScaleTypeComboBox")
        Me.DistanceScaleTypeComboBox.Name = "DistanceScaleTypeComboBox"
        '
        'PointSpacingGroupBox
        '
        Me.PointSpacingGroupBox.Controls.Add(Me.DontOverlapRadioButton)
        Me.PointSpacingGroupBox.Controls.Add(Me.InwardsRadioButton)
        Me.PointSpacingGroupBox.Controls.Add(Me.OverlapRadioButton)
        Me.PointSpacingGroupBox.Controls.Add(Me.Label9)
        Me.PointSpacingGroupBox.Controls.Add(Me.LocationUnitLabel2)
        Me.PointSpacingGroupBox.Controls.Add(Me.LocationUnitLabel1)
        Me.PointSpacingGroupBox.Controls.Add(Me.RowSpacingRiDouble)
        Me.PointSpacingGroupBox.Controls.Add(Me.ColumnSpacingRiDouble)
        Me.PointSpacingGroupBox.Controls.Add(Me.Label8)
        Me.PointSpacingGroupBox.Controls.Add(Me.Label7)
        resources.ApplyResources(Me.PointSpacingGroupBox, "PointSpacingGroupBox")
        Me.PointSpacingGroupBox.Name = "PointSpacingGroupBox"
        Me.PointSpacingGroupBox.TabStop = False
        '
        'DontOverlapRadioButton
        '
        resources.ApplyResources(Me.DontOverlapRadioButton, "DontOverlapRadioButton")
        Me.DontOverlapRadioButton.Name = "DontOverlapRadioButton"
        Me.DontOverlapRadioButton.UseVisualStyleBackColor = True
        '
        'InwardsRadioButton
        '
        resources.ApplyResources(Me.InwardsRadioButton, "InwardsRadioButton")
        Me.InwardsRadioButton.Name = "InwardsRadioButton"
        Me.InwardsRadioButton.UseVisualStyleBackColor = True
        '
        'OverlapRadioButton
        '
        resources.ApplyResources(Me.OverlapRadioButton, "OverlapRadioButton")
        Me.OverlapRadioButton.Checked = True
        Me.OverlapRadioButton.Name = "OverlapRadioButton"
        Me.OverlapRadioButton.TabStop = True
        Me.OverlapRadioButton.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'LocationUnitLabel2
        '
        resources.ApplyResources(Me.LocationUnitLabel2, "LocationUnitLabel2")
        Me.LocationUnitLabel2.Name = "LocationUnitLabel2"
        '
        'LocationUnitLabel1
        '
        resources.ApplyResources(Me.LocationUnitLabel1, "LocationUnitLabel1")
        Me.LocationUnitLabel1.Name = "LocationUnitLabel1"
        '
        'RowSpacingRiDouble
        '
        Me.RowSpacingRiDouble.AllowInvalidValues = False
        Me.RowSpacingRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.RowSpacingRiDouble, "RowSpacingRiDouble")
        Me.RowSpacingRiDouble.Maximum = 1.7976931348623157E+308R
        Me.RowSpacingRiDouble.Minimum = 0R
        Me.RowSpacingRiDouble.Name = "RowSpacingRiDouble"
        Me.RowSpacingRiDouble.NoCommaSeparators = False
        Me.RowSpacingRiDouble.TimerEnabled = False
        Me.RowSpacingRiDouble.TimerInterval = 5000
        Me.RowSpacingRiDouble.Value = 0R
        '
        'ColumnSpacingRiDouble
        '
        Me.ColumnSpacingRiDouble.AllowInvalidValues = False
        Me.ColumnSpacingRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.ColumnSpacingRiDouble, "ColumnSpacingRiDouble")
        Me.ColumnSpacingRiDouble.Maximum = 1.7976931348623157E+308R
        Me.ColumnSpacingRiDouble.Minimum = 0R
        Me.ColumnSpacingRiDouble.Name = "ColumnSpacingRiDouble"
        Me.ColumnSpacingRiDouble.NoCommaSeparators = False
        Me.ColumnSpacingRiDouble.TimerEnabled = False
        Me.ColumnSpacingRiDouble.TimerInterval = 5000
        Me.ColumnSpacingRiDouble.Value = 0R
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'PercentSpacingGroupBox
        '
        Me.PercentSpacingGroupBox.Controls.Add(Me.Label6)
        Me.PercentSpacingGroupBox.Controls.Add(Me.Label2)
        Me.PercentSpacingGroupBox.Controls.Add(Me.VerticalNumericUpDown)
        Me.PercentSpacingGroupBox.Controls.Add(Me.HorizontalNumericUpDown)
        resources.ApplyResources(Me.PercentSpacingGroupBox, "PercentSpacingGroupBox")
        Me.PercentSpacingGroupBox.Name = "PercentSpacingGroupBox"
        Me.PercentSpacingGroupBox.TabStop = False
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'VerticalNumericUpDown
        '
        Me.VerticalNumericUpDown.DecimalPlaces = 3
        Me.VerticalNumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        resources.ApplyResources(Me.VerticalNumericUpDown, "VerticalNumericUpDown")
        Me.VerticalNumericUpDown.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.VerticalNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.VerticalNumericUpDown.Name = "VerticalNumericUpDown"
        Me.VerticalNumericUpDown.Value = New Decimal(New Integer() {3333, 0, 0, 262144})
        '
        'HorizontalNumericUpDown
        '
        Me.HorizontalNumericUpDown.DecimalPlaces = 3
        Me.HorizontalNumericUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 131072})
        resources.ApplyResources(Me.HorizontalNumericUpDown, "HorizontalNumericUpDown")
        Me.HorizontalNumericUpDown.Maximum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.HorizontalNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 196608})
        Me.HorizontalNumericUpDown.Name = "HorizontalNumericUpDown"
        Me.HorizontalNumericUpDown.Value = New Decimal(New Integer() {3333, 0, 0, 262144})
        '
        'CircleGeomGroupBox
        '
        Me.CircleGeomGroupBox.Controls.Add(Me.RegionUnitLabel1)
        Me.CircleGeomGroupBox.Controls.Add(Me.DiameterRiDouble)
        Me.CircleGeomGroupBox.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.CircleGeomGroupBox, "CircleGeomGroupBox")
        Me.CircleGeomGroupBox.Name = "CircleGeomGroupBox"
        Me.CircleGeomGroupBox.TabStop = False
        '
        'RegionUnitLabel1
        '
        resources.ApplyResources(Me.RegionUnitLabel1, "RegionUnitLabel1")
        Me.RegionUnitLabel1.Name = "RegionUnitLabel1"
        '
        'DiameterRiDouble
        '
        Me.DiameterRiDouble.AllowInvalidValues = False
        Me.DiameterRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.DiameterRiDouble, "DiameterRiDouble")
        Me.DiameterRiDouble.Maximum = 1.7976931348623157E+308R
        Me.DiameterRiDouble.Minimum = 0R
        Me.DiameterRiDouble.Name = "DiameterRiDouble"
        Me.DiameterRiDouble.NoCommaSeparators = False
        Me.DiameterRiDouble.TimerEnabled = False
        Me.DiameterRiDouble.TimerInterval = 5000
        Me.DiameterRiDouble.Value = 25.0R
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'RectangleGeomGroupBox
        '
        Me.RectangleGeomGroupBox.Controls.Add(Me.RegionUnitLabel3)
        Me.RectangleGeomGroupBox.Controls.Add(Me.HeightRiDouble)
        Me.RectangleGeomGroupBox.Controls.Add(Me.Label13)
        Me.RectangleGeomGroupBox.Controls.Add(Me.RegionUnitLabel2)
        Me.RectangleGeomGroupBox.Controls.Add(Me.WidthRiDouble)
        Me.RectangleGeomGroupBox.Controls.Add(Me.Label11)
        resources.ApplyResources(Me.RectangleGeomGroupBox, "RectangleGeomGroupBox")
        Me.RectangleGeomGroupBox.Name = "RectangleGeomGroupBox"
        Me.RectangleGeomGroupBox.TabStop = False
        '
        'RegionUnitLabel3
        '
        resources.ApplyResources(Me.RegionUnitLabel3, "RegionUnitLabel3")
        Me.RegionUnitLabel3.Name = "RegionUnitLabel3"
        '
        'HeightRiDouble
        '
        Me.HeightRiDouble.AllowInvalidValues = False
        Me.HeightRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.HeightRiDouble, "HeightRiDouble")
        Me.HeightRiDouble.Maximum = 1.7976931348623157E+308R
        Me.HeightRiDouble.Minimum = 0R
        Me.HeightRiDouble.Name = "HeightRiDouble"
        Me.HeightRiDouble.NoCommaSeparators = False
        Me.HeightRiDouble.TimerEnabled = False
        Me.HeightRiDouble.TimerInterval = 5000
        Me.HeightRiDouble.Value = 0R
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'RegionUnitLabel2
        '
        resources.ApplyResources(Me.RegionUnitLabel2, "RegionUnitLabel2")
        Me.RegionUnitLabel2.Name = "RegionUnitLabel2"
        '
        'WidthRiDouble
        '
        Me.WidthRiDouble.AllowInvalidValues = False
        Me.WidthRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.WidthRiDouble, "WidthRiDouble")
        Me.WidthRiDouble.Maximum = 1.7976931348623157E+308R
        Me.WidthRiDouble.Minimum = 0R
        Me.WidthRiDouble.Name = "WidthRiDouble"
        Me.WidthRiDouble.NoCommaSeparators = False
        Me.WidthRiDouble.TimerEnabled = False
        Me.WidthRiDouble.TimerInterval = 5000
        Me.WidthRiDouble.Value = 0R
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.SetEvalTypesButton)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TheCancelButton)
        Me.Panel1.Controls.Add(Me.CreateButton)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'GridPointsForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GridPointsForm"
        Me.GeometryInfoGroupBox.ResumeLayout(False)
        Me.GeometryInfoGroupBox.PerformLayout()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.PointSpacingGroupBox.ResumeLayout(False)
        Me.PointSpacingGroupBox.PerformLayout()
        Me.PercentSpacingGroupBox.ResumeLayout(False)
        Me.PercentSpacingGroupBox.PerformLayout()
        CType(Me.VerticalNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HorizontalNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CircleGeomGroupBox.ResumeLayout(False)
        Me.CircleGeomGroupBox.PerformLayout()
        Me.RectangleGeomGroupBox.ResumeLayout(False)
        Me.RectangleGeomGroupBox.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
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
    Friend WithEvents CircleGeomGroupBox As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents GeometryDistanceScaleTypeComboBox As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents DistanceScaleTypeComboBox As ComboBox
    Friend WithEvents RegionUnitLabel1 As Label
    Friend WithEvents DiameterRiDouble As RiDouble
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents NumberPointsRadioButton As RadioButton
    Friend WithEvents PointSpacingRadioButton As RadioButton
    Friend WithEvents PointSpacingGroupBox As GroupBox
    Friend WithEvents LocationUnitLabel2 As Label
    Friend WithEvents LocationUnitLabel1 As Label
    Friend WithEvents RowSpacingRiDouble As RiDouble
    Friend WithEvents ColumnSpacingRiDouble As RiDouble
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents RectangleGeomGroupBox As GroupBox
    Friend WithEvents RegionUnitLabel3 As Label
    Friend WithEvents HeightRiDouble As RiDouble
    Friend WithEvents Label13 As Label
    Friend WithEvents RegionUnitLabel2 As Label
    Friend WithEvents WidthRiDouble As RiDouble
    Friend WithEvents Label11 As Label
    Friend WithEvents OverlapRadioButton As RadioButton
    Friend WithEvents DontOverlapRadioButton As RadioButton
    Friend WithEvents InwardsRadioButton As RadioButton
    Friend WithEvents PercentSpacingGroupBox As GroupBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents VerticalNumericUpDown As NumericUpDown
    Friend WithEvents HorizontalNumericUpDown As NumericUpDown
    Friend WithEvents Panel1 As Panel
End Class
