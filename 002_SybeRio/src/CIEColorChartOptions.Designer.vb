<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CIEColorChartOptions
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.optColorDiffFormula = New System.Windows.Forms.RadioButton
        Me.chkDrawIlluminants = New System.Windows.Forms.CheckBox
        Me.chkDrawBBCurve = New System.Windows.Forms.CheckBox
        Me.intPlotPoints = New System.Windows.Forms.NumericUpDown
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.chkShowDeltaUV = New System.Windows.Forms.CheckBox
        Me.chkShowCCT = New System.Windows.Forms.CheckBox
        Me.ShowDominantWavelengthCheckBox = New System.Windows.Forms.CheckBox
        Me.ShowColorGamutMaintButton = New System.Windows.Forms.Button
        Me.ColorGamutCheckedListBox = New System.Windows.Forms.CheckedListBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.CyRiDouble = New RiDouble
        Me.CxRiDouble = New RiDouble
        Me.LVRiDouble = New RiDouble
        Me.LABCheckBox = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.intPlotPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(702, 140)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Color Space Conversion && Color Difference Formula"
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.GroupBox5)
        Me.GroupBox2.Controls.Add(Me.GroupBox6)
        Me.GroupBox2.Location = New System.Drawing.Point(19, 69)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(668, 59)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Location = New System.Drawing.Point(6, -546)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(319, 122)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(19, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(281, 84)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "This program provides several color space conversion and color difference formula" & _
            "s. The CIE standard calls for the conversion to the CIE 1976 Lab color space whi" & _
            "ch entails a cube root that varies rapidly over a moderate range in an unhelpful" & _
            " way with perfect ideal standard observer luminance."
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.PictureBox1)
        Me.GroupBox4.Controls.Add(Me.optColorDiffFormula)
        Me.GroupBox4.Enabled = False
        Me.GroupBox4.Location = New System.Drawing.Point(4, -110)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(468, 122)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(153, 10)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(289, 71)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        Me.PictureBox1.WaitOnLoad = True
        '
        'optColorDiffFormula
        '
        Me.optColorDiffFormula.AutoSize = True
        Me.optColorDiffFormula.Checked = True
        Me.optColorDiffFormula.Location = New System.Drawing.Point(34, 32)
        Me.optColorDiffFormula.Name = "optColorDiffFormula"
        Me.optColorDiffFormula.Size = New System.Drawing.Size(102, 17)
        Me.optColorDiffFormula.TabIndex = 0
        Me.optColorDiffFormula.TabStop = True
        Me.optColorDiffFormula.Text = "Color Difference"
        '
        'chkDrawIlluminants
        '
        Me.chkDrawIlluminants.AutoSize = True
        Me.chkDrawIlluminants.Checked = True
        Me.chkDrawIlluminants.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDrawIlluminants.Enabled = False
        Me.chkDrawIlluminants.Location = New System.Drawing.Point(17, 22)
        Me.chkDrawIlluminants.Name = "chkDrawIlluminants"
        Me.chkDrawIlluminants.Size = New System.Drawing.Size(93, 17)
        Me.chkDrawIlluminants.TabIndex = 3
        Me.chkDrawIlluminants.Text = "Draw Planckian"
        '
        'chkDrawBBCurve
        '
        Me.chkDrawBBCurve.AutoSize = True
        Me.chkDrawBBCurve.Checked = True
        Me.chkDrawBBCurve.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDrawBBCurve.Enabled = False
        Me.chkDrawBBCurve.Location = New System.Drawing.Point(17, 14)
        Me.chkDrawBBCurve.Name = "chkDrawBBCurve"
        Me.chkDrawBBCurve.Size = New System.Drawing.Size(85, 17)
        Me.chkDrawBBCurve.TabIndex = 4
        Me.chkDrawBBCurve.Text = "Draw BB Curve"
        '
        'intPlotPoints
        '
        Me.intPlotPoints.Location = New System.Drawing.Point(29, 31)
        Me.intPlotPoints.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.intPlotPoints.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.intPlotPoints.Name = "intPlotPoints"
        Me.intPlotPoints.Size = New System.Drawing.Size(60, 20)
        Me.intPlotPoints.TabIndex = 5
        Me.intPlotPoints.Value = New Decimal(New Integer() {50, 0, 0, 0})
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.chkShowDeltaUV)
        Me.GroupBox5.Controls.Add(Me.chkShowCCT)
        Me.GroupBox5.Controls.Add(Me.ShowDominantWavelengthCheckBox)
        Me.GroupBox5.Controls.Add(Me.ShowColorGamutMaintButton)
        Me.GroupBox5.Controls.Add(Me.ColorGamutCheckedListBox)
        Me.GroupBox5.Location = New System.Drawing.Point(131, 11)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(519, 120)
        Me.GroupBox5.TabIndex = 6
        Me.GroupBox5.TabStop = False
        '
        'chkShowDeltaUV
        '
        Me.chkShowDeltaUV.AutoSize = True
        Me.chkShowDeltaUV.Location = New System.Drawing.Point(347, 23)
        Me.chkShowDeltaUV.Name = "chkShowDeltaUV"
        Me.chkShowDeltaUV.Size = New System.Drawing.Size(91, 17)
        Me.chkShowDeltaUV.TabIndex = 1
        Me.chkShowDeltaUV.Text = "Show Delta uv"
        '
        'chkShowCCT
        '
        Me.chkShowCCT.AutoSize = True
        Me.chkShowCCT.Checked = True
        Me.chkShowCCT.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkShowCCT.Location = New System.Drawing.Point(347, 48)
        Me.chkShowCCT.Name = "chkShowCCT"
        Me.chkShowCCT.Size = New System.Drawing.Size(111, 17)
        Me.chkShowCCT.TabIndex = 2
        Me.chkShowCCT.Text = "Show CCT / ddegK"
        '
        'ShowDominantWavelengthCheckBox
        '
        Me.ShowDominantWavelengthCheckBox.AutoSize = True
        Me.ShowDominantWavelengthCheckBox.Location = New System.Drawing.Point(347, 71)
        Me.ShowDominantWavelengthCheckBox.Name = "ShowDominantWavelengthCheckBox"
        Me.ShowDominantWavelengthCheckBox.Size = New System.Drawing.Size(154, 17)
        Me.ShowDominantWavelengthCheckBox.TabIndex = 5
        Me.ShowDominantWavelengthCheckBox.Text = "Show Dominant Wavelength"
        '
        'ShowColorGamutMaintButton
        '
        Me.ShowColorGamutMaintButton.Location = New System.Drawing.Point(9, 17)
        Me.ShowColorGamutMaintButton.Name = "ShowColorGamutMaintButton"
        Me.ShowColorGamutMaintButton.Size = New System.Drawing.Size(128, 52)
        Me.ShowColorGamutMaintButton.TabIndex = 4
        Me.ShowColorGamutMaintButton.Text = "Maintain Color Gamut Selection"
        '
        'ColorGamutCheckedListBox
        '
        Me.ColorGamutCheckedListBox.CheckOnClick = True
        Me.ColorGamutCheckedListBox.FormattingEnabled = True
        Me.ColorGamutCheckedListBox.Location = New System.Drawing.Point(145, 10)
        Me.ColorGamutCheckedListBox.Name = "ColorGamutCheckedListBox"
        Me.ColorGamutCheckedListBox.Size = New System.Drawing.Size(197, 94)
        Me.ColorGamutCheckedListBox.TabIndex = 3
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.CyRiDouble)
        Me.GroupBox6.Controls.Add(Me.CxRiDouble)
        Me.GroupBox6.Controls.Add(Me.LVRiDouble)
        Me.GroupBox6.Controls.Add(Me.LABCheckBox)
        Me.GroupBox6.Controls.Add(Me.intPlotPoints)
        Me.GroupBox6.Controls.Add(Me.chkDrawBBCurve)
        Me.GroupBox6.Controls.Add(Me.chkDrawIlluminants)
        Me.GroupBox6.Location = New System.Drawing.Point(4, 10)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(122, 120)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(56, 104)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(49, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Intervals"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(95, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(19, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Cy"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(96, 51)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(19, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Cx"
        '
        'CyRiDouble
        '
        Me.CyRiDouble.LowerFence = CType(-1.7976931348623157E+308, Double)
        Me.CyRiDouble.LowerTrigger = CType(-1.7976931348623157E+308, Double)
        Me.CyRiDouble.Location = New System.Drawing.Point(62, 72)
        Me.CyRiDouble.Maximum = CType(1.7976931348623157E+308, Double)
        Me.CyRiDouble.Minimum = CType(-1.7976931348623157E+308, Double)
        Me.CyRiDouble.Name = "CyRiDouble"
        Me.CyRiDouble.Size = New System.Drawing.Size(28, 22)
        Me.CyRiDouble.TabIndex = 12
        Me.CyRiDouble.TextString = "0"
        Me.CyRiDouble.UpperFence = CType(1.7976931348623157E+308, Double)
        Me.CyRiDouble.UpperTrigger = CType(1.7976931348623157E+308, Double)
        Me.CyRiDouble.Value = 0
        '
        'CxRiDouble
        '
        Me.CxRiDouble.LowerFence = CType(-1.7976931348623157E+308, Double)
        Me.CxRiDouble.LowerTrigger = CType(-1.7976931348623157E+308, Double)
        Me.CxRiDouble.Location = New System.Drawing.Point(62, 43)
        Me.CxRiDouble.Maximum = CType(1.7976931348623157E+308, Double)
        Me.CxRiDouble.Minimum = CType(-1.7976931348623157E+308, Double)
        Me.CxRiDouble.Name = "CxRiDouble"
        Me.CxRiDouble.Size = New System.Drawing.Size(28, 22)
        Me.CxRiDouble.TabIndex = 11
        Me.CxRiDouble.TextString = "0"
        Me.CxRiDouble.UpperFence = CType(1.7976931348623157E+308, Double)
        Me.CxRiDouble.UpperTrigger = CType(1.7976931348623157E+308, Double)
        Me.CxRiDouble.Value = 0
        '
        'LVRiDouble
        '
        Me.LVRiDouble.LowerFence = CType(-1.7976931348623157E+308, Double)
        Me.LVRiDouble.LowerTrigger = CType(-1.7976931348623157E+308, Double)
        Me.LVRiDouble.Location = New System.Drawing.Point(62, 14)
        Me.LVRiDouble.Maximum = CType(1.7976931348623157E+308, Double)
        Me.LVRiDouble.Minimum = CType(-1.7976931348623157E+308, Double)
        Me.LVRiDouble.Name = "LVRiDouble"
        Me.LVRiDouble.Size = New System.Drawing.Size(28, 22)
        Me.LVRiDouble.TabIndex = 10
        Me.LVRiDouble.TextString = "0"
        Me.LVRiDouble.UpperFence = CType(1.7976931348623157E+308, Double)
        Me.LVRiDouble.UpperTrigger = CType(1.7976931348623157E+308, Double)
        Me.LVRiDouble.Value = 0
        '
        'LABCheckBox
        '
        Me.LABCheckBox.AutoSize = True
        Me.LABCheckBox.Checked = True
        Me.LABCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LABCheckBox.Location = New System.Drawing.Point(17, 103)
        Me.LABCheckBox.Name = "LABCheckBox"
        Me.LABCheckBox.Size = New System.Drawing.Size(43, 17)
        Me.LABCheckBox.TabIndex = 9
        Me.LABCheckBox.Text = "L*ab"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(552, 159)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(158, 29)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(73, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(82, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(73, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'CIEColorChartOptions
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(718, 197)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CIEColorChartOptions"
        Me.Text = "CIE Chart Options"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.intPlotPoints, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents optColorDiffFormula As System.Windows.Forms.RadioButton
    Friend WithEvents chkDrawIlluminants As System.Windows.Forms.CheckBox
    Friend WithEvents chkDrawBBCurve As System.Windows.Forms.CheckBox
    Friend WithEvents intPlotPoints As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents chkShowDeltaUV As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowCCT As System.Windows.Forms.CheckBox
    Friend WithEvents ShowDominantWavelengthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ShowColorGamutMaintButton As System.Windows.Forms.Button
    Friend WithEvents ColorGamutCheckedListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CyRiDouble As RiDouble
    Friend WithEvents CxRiDouble As RiDouble
    Friend WithEvents LVRiDouble As RiDouble
    Friend WithEvents LABCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
