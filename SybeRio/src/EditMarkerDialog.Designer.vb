<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditMarkerDialog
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
        Me.UnitsLabel2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.DistanceScaleTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.RegionUnitLabel = New System.Windows.Forms.Label()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.MarkerSizeRiDouble = New RiDouble(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.YLocationRiDouble = New RiDouble(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.XLocationRiDouble = New RiDouble(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GeometryDistanceScaleTypeComboBox = New System.Windows.Forms.ComboBox()
        Me.ApplyToAllMarkersCheckBox = New System.Windows.Forms.CheckBox()
        Me.UnitsLabel1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UnitsLabel2
        '
        Me.UnitsLabel2.AutoSize = True
        Me.UnitsLabel2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UnitsLabel2.Location = New System.Drawing.Point(227, 129)
        Me.UnitsLabel2.Name = "UnitsLabel2"
        Me.UnitsLabel2.Size = New System.Drawing.Size(29, 13)
        Me.UnitsLabel2.TabIndex = 33
        Me.UnitsLabel2.Text = "(mm)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(32, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(86, 13)
        Me.Label5.TabIndex = 31
        Me.Label5.Text = "Location Scaling"
        '
        'DistanceScaleTypeComboBox
        '
        Me.DistanceScaleTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DistanceScaleTypeComboBox.FormattingEnabled = True
        Me.DistanceScaleTypeComboBox.Location = New System.Drawing.Point(142, 35)
        Me.DistanceScaleTypeComboBox.Name = "DistanceScaleTypeComboBox"
        Me.DistanceScaleTypeComboBox.Size = New System.Drawing.Size(121, 21)
        Me.DistanceScaleTypeComboBox.TabIndex = 22
        '
        'RegionUnitLabel
        '
        Me.RegionUnitLabel.AutoSize = True
        Me.RegionUnitLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RegionUnitLabel.Location = New System.Drawing.Point(227, 160)
        Me.RegionUnitLabel.Name = "RegionUnitLabel"
        Me.RegionUnitLabel.Size = New System.Drawing.Size(29, 13)
        Me.RegionUnitLabel.TabIndex = 30
        Me.RegionUnitLabel.Text = "(mm)"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'MarkerSizeRiDouble
        '
        Me.MarkerSizeRiDouble.AllowInvalidValues = False
        Me.MarkerSizeRiDouble.DecimalPlaces = 3
        Me.MarkerSizeRiDouble.Location = New System.Drawing.Point(130, 144)
        Me.MarkerSizeRiDouble.Maximum = 1.7976931348623157E+308R
        Me.MarkerSizeRiDouble.Minimum = 0R
        Me.MarkerSizeRiDouble.Name = "MarkerSizeRiDouble"
        Me.MarkerSizeRiDouble.NoCommaSeparators = False
        Me.MarkerSizeRiDouble.Size = New System.Drawing.Size(79, 20)
        Me.MarkerSizeRiDouble.TabIndex = 25
        Me.MarkerSizeRiDouble.Text = "0.000"
        Me.MarkerSizeRiDouble.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.MarkerSizeRiDouble.TimerEnabled = False
        Me.MarkerSizeRiDouble.TimerInterval = 5000
        Me.MarkerSizeRiDouble.Value = 0R
        Me.MarkerSizeRiDouble.WordWrap = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(20, 147)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 13)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Marker Size:"
        '
        'YLocationRiDouble
        '
        Me.YLocationRiDouble.AllowInvalidValues = False
        Me.YLocationRiDouble.DecimalPlaces = 3
        Me.YLocationRiDouble.Location = New System.Drawing.Point(142, 126)
        Me.YLocationRiDouble.Maximum = 1.7976931348623157E+308R
        Me.YLocationRiDouble.Minimum = -1.7976931348623157E+308R
        Me.YLocationRiDouble.Name = "YLocationRiDouble"
        Me.YLocationRiDouble.NoCommaSeparators = False
        Me.YLocationRiDouble.Size = New System.Drawing.Size(79, 20)
        Me.YLocationRiDouble.TabIndex = 24
        Me.YLocationRiDouble.Text = "0.000"
        Me.YLocationRiDouble.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.YLocationRiDouble.TimerEnabled = False
        Me.YLocationRiDouble.TimerInterval = 5000
        Me.YLocationRiDouble.Value = 0R
        Me.YLocationRiDouble.WordWrap = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label2.Location = New System.Drawing.Point(32, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 13)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "Y Center Location:"
        '
        'XLocationRiDouble
        '
        Me.XLocationRiDouble.AllowInvalidValues = False
        Me.XLocationRiDouble.DecimalPlaces = 3
        Me.XLocationRiDouble.Location = New System.Drawing.Point(142, 98)
        Me.XLocationRiDouble.Maximum = 1.7976931348623157E+308R
        Me.XLocationRiDouble.Minimum = -1.7976931348623157E+308R
        Me.XLocationRiDouble.Name = "XLocationRiDouble"
        Me.XLocationRiDouble.NoCommaSeparators = False
        Me.XLocationRiDouble.Size = New System.Drawing.Size(79, 20)
        Me.XLocationRiDouble.TabIndex = 23
        Me.XLocationRiDouble.Text = "0.000"
        Me.XLocationRiDouble.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.XLocationRiDouble.TimerEnabled = False
        Me.XLocationRiDouble.TimerInterval = 5000
        Me.XLocationRiDouble.Value = 0R
        Me.XLocationRiDouble.WordWrap = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(32, 101)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "X Center Location:"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(118, 231)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 26
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.UnitsLabel1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.GeometryDistanceScaleTypeComboBox)
        Me.GroupBox1.Controls.Add(Me.ApplyToAllMarkersCheckBox)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.MarkerSizeRiDouble)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(271, 213)
        Me.GroupBox1.TabIndex = 37
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Properties"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(20, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Geometry Scaling"
        '
        'GeometryDistanceScaleTypeComboBox
        '
        Me.GeometryDistanceScaleTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GeometryDistanceScaleTypeComboBox.FormattingEnabled = True
        Me.GeometryDistanceScaleTypeComboBox.Location = New System.Drawing.Point(130, 54)
        Me.GeometryDistanceScaleTypeComboBox.Name = "GeometryDistanceScaleTypeComboBox"
        Me.GeometryDistanceScaleTypeComboBox.Size = New System.Drawing.Size(121, 21)
        Me.GeometryDistanceScaleTypeComboBox.TabIndex = 32
        '
        'ApplyToAllMarkersCheckBox
        '
        Me.ApplyToAllMarkersCheckBox.AutoSize = True
        Me.ApplyToAllMarkersCheckBox.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.ApplyToAllMarkersCheckBox.Location = New System.Drawing.Point(23, 180)
        Me.ApplyToAllMarkersCheckBox.Name = "ApplyToAllMarkersCheckBox"
        Me.ApplyToAllMarkersCheckBox.Size = New System.Drawing.Size(119, 17)
        Me.ApplyToAllMarkersCheckBox.TabIndex = 30
        Me.ApplyToAllMarkersCheckBox.Text = "Apply to All Markers"
        Me.ApplyToAllMarkersCheckBox.UseVisualStyleBackColor = True
        '
        'UnitsLabel1
        '
        Me.UnitsLabel1.AutoSize = True
        Me.UnitsLabel1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.UnitsLabel1.Location = New System.Drawing.Point(215, 89)
        Me.UnitsLabel1.Name = "UnitsLabel1"
        Me.UnitsLabel1.Size = New System.Drawing.Size(29, 13)
        Me.UnitsLabel1.TabIndex = 34
        Me.UnitsLabel1.Text = "(mm)"
        '
        'EditMarkerDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(296, 271)
        Me.Controls.Add(Me.UnitsLabel2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DistanceScaleTypeComboBox)
        Me.Controls.Add(Me.RegionUnitLabel)
        Me.Controls.Add(Me.YLocationRiDouble)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.XLocationRiDouble)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "EditMarkerDialog"
        Me.Text = "Edit Marker Parameters"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UnitsLabel2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DistanceScaleTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents RegionUnitLabel As System.Windows.Forms.Label
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents MarkerSizeRiDouble As RiDouble
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents YLocationRiDouble As RiDouble
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents XLocationRiDouble As RiDouble
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GeometryDistanceScaleTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ApplyToAllMarkersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UnitsLabel1 As System.Windows.Forms.Label
End Class
