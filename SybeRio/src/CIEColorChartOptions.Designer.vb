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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CIEColorChartOptions))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkDrawIlluminants = New System.Windows.Forms.CheckBox()
        Me.chkDrawBBCurve = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ColorGamutCheckedListBox = New System.Windows.Forms.CheckedListBox()
        Me.ShowColorGamutMaintButton = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.optColorDiffFormula = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.intPlotPoints = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ShowDominantWavelengthCheckBox = New System.Windows.Forms.CheckBox()
        Me.chkShowDeltaUV = New System.Windows.Forms.CheckBox()
        Me.chkShowCCT = New System.Windows.Forms.CheckBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.LABCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CyRiDouble = New SybeRio.RiDouble(Me.components)
        Me.CxRiDouble = New SybeRio.RiDouble(Me.components)
        Me.LVRiDouble = New SybeRio.RiDouble(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.intPlotPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkDrawIlluminants)
        Me.GroupBox1.Controls.Add(Me.chkDrawBBCurve)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chkDrawIlluminants
        '
        resources.ApplyResources(Me.chkDrawIlluminants, "chkDrawIlluminants")
        Me.chkDrawIlluminants.Name = "chkDrawIlluminants"
        Me.chkDrawIlluminants.UseVisualStyleBackColor = True
        '
        'chkDrawBBCurve
        '
        resources.ApplyResources(Me.chkDrawBBCurve, "chkDrawBBCurve")
        Me.chkDrawBBCurve.Name = "chkDrawBBCurve"
        Me.chkDrawBBCurve.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ColorGamutCheckedListBox)
        Me.GroupBox2.Controls.Add(Me.ShowColorGamutMaintButton)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'ColorGamutCheckedListBox
        '
        Me.ColorGamutCheckedListBox.FormattingEnabled = True
        resources.ApplyResources(Me.ColorGamutCheckedListBox, "ColorGamutCheckedListBox")
        Me.ColorGamutCheckedListBox.Name = "ColorGamutCheckedListBox"
        '
        'ShowColorGamutMaintButton
        '
        resources.ApplyResources(Me.ShowColorGamutMaintButton, "ShowColorGamutMaintButton")
        Me.ShowColorGamutMaintButton.Name = "ShowColorGamutMaintButton"
        Me.ShowColorGamutMaintButton.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.PictureBox1)
        Me.GroupBox3.Controls.Add(Me.optColorDiffFormula)
        Me.GroupBox3.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.formula
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'optColorDiffFormula
        '
        resources.ApplyResources(Me.optColorDiffFormula, "optColorDiffFormula")
        Me.optColorDiffFormula.Checked = True
        Me.optColorDiffFormula.Name = "optColorDiffFormula"
        Me.optColorDiffFormula.TabStop = True
        Me.optColorDiffFormula.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.intPlotPoints)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'intPlotPoints
        '
        resources.ApplyResources(Me.intPlotPoints, "intPlotPoints")
        Me.intPlotPoints.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.intPlotPoints.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.intPlotPoints.Name = "intPlotPoints"
        Me.intPlotPoints.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ShowDominantWavelengthCheckBox)
        Me.GroupBox5.Controls.Add(Me.chkShowDeltaUV)
        Me.GroupBox5.Controls.Add(Me.chkShowCCT)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'ShowDominantWavelengthCheckBox
        '
        resources.ApplyResources(Me.ShowDominantWavelengthCheckBox, "ShowDominantWavelengthCheckBox")
        Me.ShowDominantWavelengthCheckBox.Name = "ShowDominantWavelengthCheckBox"
        Me.ShowDominantWavelengthCheckBox.UseVisualStyleBackColor = True
        '
        'chkShowDeltaUV
        '
        resources.ApplyResources(Me.chkShowDeltaUV, "chkShowDeltaUV")
        Me.chkShowDeltaUV.Name = "chkShowDeltaUV"
        Me.chkShowDeltaUV.UseVisualStyleBackColor = True
        '
        'chkShowCCT
        '
        resources.ApplyResources(Me.chkShowCCT, "chkShowCCT")
        Me.chkShowCCT.Name = "chkShowCCT"
        Me.chkShowCCT.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.LABCheckBox)
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.CyRiDouble)
        Me.GroupBox6.Controls.Add(Me.CxRiDouble)
        Me.GroupBox6.Controls.Add(Me.LVRiDouble)
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'LABCheckBox
        '
        resources.ApplyResources(Me.LABCheckBox, "LABCheckBox")
        Me.LABCheckBox.Name = "LABCheckBox"
        Me.LABCheckBox.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'CyRiDouble
        '
        Me.CyRiDouble.AllowInvalidValues = False
        Me.CyRiDouble.DecimalPlaces = 4
        resources.ApplyResources(Me.CyRiDouble, "CyRiDouble")
        Me.CyRiDouble.Maximum = 0.9R
        Me.CyRiDouble.Minimum = CType(0, Double)
        Me.CyRiDouble.Name = "CyRiDouble"
        Me.CyRiDouble.NoCommaSeparators = False
        Me.CyRiDouble.TimerEnabled = False
        Me.CyRiDouble.TimerInterval = CType(5000, Long)
        Me.CyRiDouble.Value = CType(0, Double)
        '
        'CxRiDouble
        '
        Me.CxRiDouble.AllowInvalidValues = False
        Me.CxRiDouble.DecimalPlaces = 4
        resources.ApplyResources(Me.CxRiDouble, "CxRiDouble")
        Me.CxRiDouble.Maximum = 0.8R
        Me.CxRiDouble.Minimum = CType(0, Double)
        Me.CxRiDouble.Name = "CxRiDouble"
        Me.CxRiDouble.NoCommaSeparators = False
        Me.CxRiDouble.TimerEnabled = False
        Me.CxRiDouble.TimerInterval = CType(5000, Long)
        Me.CxRiDouble.Value = CType(0, Double)
        '
        'LVRiDouble
        '
        Me.LVRiDouble.AllowInvalidValues = False
        Me.LVRiDouble.DecimalPlaces = 3
        resources.ApplyResources(Me.LVRiDouble, "LVRiDouble")
        Me.LVRiDouble.Maximum = 1.7976931348623157E+308R
        Me.LVRiDouble.Minimum = 0R
        Me.LVRiDouble.Name = "LVRiDouble"
        Me.LVRiDouble.NoCommaSeparators = False
        Me.LVRiDouble.TimerEnabled = False
        Me.LVRiDouble.TimerInterval = CType(5000, Long)
        Me.LVRiDouble.Value = CType(0, Double)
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
        'CIEColorChartOptions
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.Cancel_Button
        Me.ControlBox = False
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "CIEColorChartOptions"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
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
    Friend WithEvents CyRiDouble As SybeRio.RiDouble
    Friend WithEvents CxRiDouble As SybeRio.RiDouble
    Friend WithEvents LVRiDouble As SybeRio.RiDouble
    Friend WithEvents LABCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class
