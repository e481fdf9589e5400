<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditCircleDialog
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EditCircleDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.RegionUnitLabel = New System.Windows.Forms.Label()
        Me.DiameterRiDouble = New RiDouble(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.YLocationRiDouble = New RiDouble(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.XLocationRiDouble = New RiDouble(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DistanceScaleTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UnitsLabel1 = New System.Windows.Forms.Label()
        Me.UnitsLabel2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GeometryDistanceScaleTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.ApplyToAllCirclesCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbDependencyReference = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbDependencyType = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkUseDependency = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'RegionUnitLabel
        '
        resources.ApplyResources(Me.RegionUnitLabel, "RegionUnitLabel")
        Me.RegionUnitLabel.Name = "RegionUnitLabel"
        '
        'DiameterRiDouble
        '
        Me.DiameterRiDouble.AllowInvalidValues = False
        Me.DiameterRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.DiameterRiDouble, "DiameterRiDouble")
        Me.DiameterRiDouble.Maximum = 1.7976931348623157E+308R
        Me.DiameterRiDouble.Minimum = 0.0R
        Me.DiameterRiDouble.Name = "DiameterRiDouble"
        Me.DiameterRiDouble.NoCommaSeparators = False
        Me.DiameterRiDouble.TimerEnabled = False
        Me.DiameterRiDouble.TimerInterval = 5000
        Me.DiameterRiDouble.Value = 0.0R
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'YLocationRiDouble
        '
        Me.YLocationRiDouble.AllowInvalidValues = False
        Me.YLocationRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.YLocationRiDouble, "YLocationRiDouble")
        Me.YLocationRiDouble.Maximum = 1.7976931348623157E+308R
        Me.YLocationRiDouble.Minimum = -1.7976931348623157E+308R
        Me.YLocationRiDouble.Name = "YLocationRiDouble"
        Me.YLocationRiDouble.NoCommaSeparators = False
        Me.YLocationRiDouble.TimerEnabled = False
        Me.YLocationRiDouble.TimerInterval = 5000
        Me.YLocationRiDouble.Value = 0.0R
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'XLocationRiDouble
        '
        Me.XLocationRiDouble.AllowInvalidValues = False
        Me.XLocationRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.XLocationRiDouble, "XLocationRiDouble")
        Me.XLocationRiDouble.Maximum = 1.7976931348623157E+308R
        Me.XLocationRiDouble.Minimum = -1.7976931348623157E+308R
        Me.XLocationRiDouble.Name = "XLocationRiDouble"
        Me.XLocationRiDouble.NoCommaSeparators = False
        Me.XLocationRiDouble.TimerEnabled = False
        Me.XLocationRiDouble.TimerInterval = 5000
        Me.XLocationRiDouble.Value = 0.0R
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'DistanceScaleTypeComboBox
        '
        Me.DistanceScaleTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DistanceScaleTypeComboBox.FormattingEnabled = True
        resources.ApplyResources(Me.DistanceScaleTypeComboBox, "DistanceScaleTypeComboBox")
        Me.DistanceScaleTypeComboBox.Name = "DistanceScaleTypeComboBox"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'UnitsLabel1
        '
        resources.ApplyResources(Me.UnitsLabel1, "UnitsLabel1")
        Me.UnitsLabel1.Name = "UnitsLabel1"
        '
        'UnitsLabel2
        '
        resources.ApplyResources(Me.UnitsLabel2, "UnitsLabel2")
        Me.UnitsLabel2.Name = "UnitsLabel2"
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
        'ApplyToAllCirclesCheckBox
        '
        resources.ApplyResources(Me.ApplyToAllCirclesCheckBox, "ApplyToAllCirclesCheckBox")
        Me.ApplyToAllCirclesCheckBox.Name = "ApplyToAllCirclesCheckBox"
        Me.ApplyToAllCirclesCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbDependencyReference)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cmbDependencyType)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.chkUseDependency)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'cmbDependencyReference
        '
        Me.cmbDependencyReference.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDependencyReference.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDependencyReference, "cmbDependencyReference")
        Me.cmbDependencyReference.Name = "cmbDependencyReference"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'cmbDependencyType
        '
        Me.cmbDependencyType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDependencyType.FormattingEnabled = True
        resources.ApplyResources(Me.cmbDependencyType, "cmbDependencyType")
        Me.cmbDependencyType.Name = "cmbDependencyType"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'chkUseDependency
        '
        resources.ApplyResources(Me.chkUseDependency, "chkUseDependency")
        Me.chkUseDependency.Name = "chkUseDependency"
        Me.chkUseDependency.UseVisualStyleBackColor = True
        '
        'EditCircleDialog
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ApplyToAllCirclesCheckBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.GeometryDistanceScaleTypeComboBox)
        Me.Controls.Add(Me.UnitsLabel2)
        Me.Controls.Add(Me.UnitsLabel1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DistanceScaleTypeComboBox)
        Me.Controls.Add(Me.RegionUnitLabel)
        Me.Controls.Add(Me.DiameterRiDouble)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.YLocationRiDouble)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.XLocationRiDouble)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditCircleDialog"
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents RegionUnitLabel As System.Windows.Forms.Label
    Friend WithEvents DiameterRiDouble As RiDouble
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents YLocationRiDouble As RiDouble
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents XLocationRiDouble As RiDouble
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DistanceScaleTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel1 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GeometryDistanceScaleTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ApplyToAllCirclesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbDependencyType As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkUseDependency As System.Windows.Forms.CheckBox
    Friend WithEvents cmbDependencyReference As System.Windows.Forms.ComboBox

End Class
