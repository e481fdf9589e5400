<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditZhagaDialog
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
        Me.UnitsLabel2 = New System.Windows.Forms.Label()
        Me.UnitsLabel1 = New System.Windows.Forms.Label()
        Me.RegionUnitLabel = New System.Windows.Forms.Label()
        Me.ZhagaDiameterRiDouble = New RiDouble()
        Me.ZhagaLabelD = New System.Windows.Forms.Label()
        Me.ZhagaYLocationRiDouble = New RiDouble()
        Me.ZhagaLabelY = New System.Windows.Forms.Label()
        Me.ZhagaXLocationRiDouble = New RiDouble()
        Me.ZhagaLabelX = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.ButtonTest = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UnitsLabel2
        '
        Me.UnitsLabel2.AutoSize = True
        Me.UnitsLabel2.Location = New System.Drawing.Point(103, 62)
        Me.UnitsLabel2.Name = "UnitsLabel2"
        Me.UnitsLabel2.Size = New System.Drawing.Size(95, 13)
        Me.UnitsLabel2.TabIndex = 21
        Me.UnitsLabel2.Text = "Editting with Units:"
        '
        'UnitsLabel1
        '
        Me.UnitsLabel1.AutoSize = True
        Me.UnitsLabel1.Location = New System.Drawing.Point(103, 34)
        Me.UnitsLabel1.Name = "UnitsLabel1"
        Me.UnitsLabel1.Size = New System.Drawing.Size(95, 13)
        Me.UnitsLabel1.TabIndex = 20
        Me.UnitsLabel1.Text = "Editting with Units:"
        '
        'RegionUnitLabel
        '
        Me.RegionUnitLabel.AutoSize = True
        Me.RegionUnitLabel.Location = New System.Drawing.Point(295, 9)
        Me.RegionUnitLabel.Name = "RegionUnitLabel"
        Me.RegionUnitLabel.Size = New System.Drawing.Size(76, 13)
        Me.RegionUnitLabel.TabIndex = 19
        Me.RegionUnitLabel.Text = "Units: inches"
        '
        'ZhagaDiameterRiDouble
        '
        Me.ZhagaDiameterRiDouble.Location = New System.Drawing.Point(200, 30)
        Me.ZhagaDiameterRiDouble.Name = "ZhagaDiameterRiDouble"
        Me.ZhagaDiameterRiDouble.Size = New System.Drawing.Size(68, 20)
        Me.ZhagaDiameterRiDouble.TabIndex = 18
        '
        'ZhagaLabelD
        '
        Me.ZhagaLabelD.AutoSize = True
        Me.ZhagaLabelD.Location = New System.Drawing.Point(42, 34)
        Me.ZhagaLabelD.Name = "ZhagaLabelD"
        Me.ZhagaLabelD.Size = New System.Drawing.Size(48, 13)
        Me.ZhagaLabelD.TabIndex = 17
        Me.ZhagaLabelD.Text = "Diameter"
        '
        'ZhagaYLocationRiDouble
        '
        Me.ZhagaYLocationRiDouble.Location = New System.Drawing.Point(200, 82)
        Me.ZhagaYLocationRiDouble.Name = "ZhagaYLocationRiDouble"
        Me.ZhagaYLocationRiDouble.Size = New System.Drawing.Size(68, 20)
        Me.ZhagaYLocationRiDouble.TabIndex = 24
        '
        'ZhagaLabelY
        '
        Me.ZhagaLabelY.AutoSize = True
        Me.ZhagaLabelY.Location = New System.Drawing.Point(95, 86)
        Me.ZhagaLabelY.Name = "ZhagaLabelY"
        Me.ZhagaLabelY.Size = New System.Drawing.Size(13, 13)
        Me.ZhagaLabelY.TabIndex = 23
        Me.ZhagaLabelY.Text = "Y"
        '
        'ZhagaXLocationRiDouble
        '
        Me.ZhagaXLocationRiDouble.Location = New System.Drawing.Point(200, 56)
        Me.ZhagaXLocationRiDouble.Name = "ZhagaXLocationRiDouble"
        Me.ZhagaXLocationRiDouble.Size = New System.Drawing.Size(68, 20)
        Me.ZhagaXLocationRiDouble.TabIndex = 22
        '
        'ZhagaLabelX
        '
        Me.ZhagaLabelX.AutoSize = True
        Me.ZhagaLabelX.Location = New System.Drawing.Point(96, 60)
        Me.ZhagaLabelX.Name = "ZhagaLabelX"
        Me.ZhagaLabelX.Size = New System.Drawing.Size(13, 13)
        Me.ZhagaLabelX.TabIndex = 21
        Me.ZhagaLabelX.Text = "X"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 139)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(387, 29)
        Me.TableLayoutPanel1.TabIndex = 25
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.Location = New System.Drawing.Point(231, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Size = New System.Drawing.Size(100, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(56, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(100, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'ButtonTest
        '
        Me.ButtonTest.Location = New System.Drawing.Point(269, 30)
        Me.ButtonTest.Name = "ButtonTest"
        Me.ButtonTest.Size = New System.Drawing.Size(91, 69)
        Me.ButtonTest.TabIndex = 26
        Me.ButtonTest.Text = "Test"
        '
        'EditZhagaDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(387, 168)
        Me.Controls.Add(Me.ButtonTest)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.ZhagaYLocationRiDouble)
        Me.Controls.Add(Me.ZhagaLabelY)
        Me.Controls.Add(Me.ZhagaXLocationRiDouble)
        Me.Controls.Add(Me.ZhagaLabelX)
        Me.Controls.Add(Me.UnitsLabel2)
        Me.Controls.Add(Me.UnitsLabel1)
        Me.Controls.Add(Me.RegionUnitLabel)
        Me.Controls.Add(Me.ZhagaDiameterRiDouble)
        Me.Controls.Add(Me.ZhagaLabelD)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditZhagaDialog"
        Me.ShowInTaskbar = False
        Me.Text = "Edit Zhaga"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UnitsLabel2 As System.Windows.Forms.Label
    Friend WithEvents UnitsLabel1 As System.Windows.Forms.Label
    Friend WithEvents RegionUnitLabel As System.Windows.Forms.Label
    Friend WithEvents ZhagaDiameterRiDouble As RiDouble
    Friend WithEvents ZhagaLabelD As System.Windows.Forms.Label
    Friend WithEvents ZhagaYLocationRiDouble As RiDouble
    Friend WithEvents ZhagaLabelY As System.Windows.Forms.Label
    Friend WithEvents ZhagaXLocationRiDouble As RiDouble
    Friend WithEvents ZhagaLabelX As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents ButtonTest As System.Windows.Forms.Button
End Class
