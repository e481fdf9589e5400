<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RIPrintDialog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RIPrintDialog))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.PrintersComboBox = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CopiesNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PageSettingButton = New System.Windows.Forms.Button()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.PreviewButton = New System.Windows.Forms.Button()
        Me.CollateCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.NoCollatePictureBox = New System.Windows.Forms.PictureBox()
        Me.CollatePictureBox = New System.Windows.Forms.PictureBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PagesRadioButton = New System.Windows.Forms.RadioButton()
        Me.AllRadioButton = New System.Windows.Forms.RadioButton()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.FromPageRiInt = New SybeRio.RiInt(Me.components)
        Me.ToPageRiInt = New SybeRio.RiInt(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.CopiesNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.NoCollatePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CollatePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(229, 194)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 4
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Print"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'PrintersComboBox
        '
        Me.PrintersComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrintersComboBox.FormattingEnabled = True
        Me.PrintersComboBox.Location = New System.Drawing.Point(50, 19)
        Me.PrintersComboBox.Name = "PrintersComboBox"
        Me.PrintersComboBox.Size = New System.Drawing.Size(310, 21)
        Me.PrintersComboBox.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.PrintersComboBox)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(368, 84)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Printer"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'CopiesNumericUpDown
        '
        Me.CopiesNumericUpDown.Location = New System.Drawing.Point(118, 16)
        Me.CopiesNumericUpDown.Name = "CopiesNumericUpDown"
        Me.CopiesNumericUpDown.Size = New System.Drawing.Size(110, 20)
        Me.CopiesNumericUpDown.TabIndex = 1
        Me.CopiesNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(94, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Number of Copies:"
        '
        'PageSettingButton
        '
        Me.PageSettingButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PageSettingButton.Location = New System.Drawing.Point(82, 197)
        Me.PageSettingButton.Name = "PageSettingButton"
        Me.PageSettingButton.Size = New System.Drawing.Size(93, 23)
        Me.PageSettingButton.TabIndex = 3
        Me.PageSettingButton.Text = "Page Settings..."
        Me.PageSettingButton.UseVisualStyleBackColor = True
        '
        'PreviewButton
        '
        Me.PreviewButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PreviewButton.Location = New System.Drawing.Point(12, 197)
        Me.PreviewButton.Name = "PreviewButton"
        Me.PreviewButton.Size = New System.Drawing.Size(64, 23)
        Me.PreviewButton.TabIndex = 2
        Me.PreviewButton.Text = "Preview"
        Me.PreviewButton.UseVisualStyleBackColor = True
        '
        'CollateCheckBox
        '
        Me.CollateCheckBox.AutoSize = True
        Me.CollateCheckBox.Location = New System.Drawing.Point(118, 57)
        Me.CollateCheckBox.Name = "CollateCheckBox"
        Me.CollateCheckBox.Size = New System.Drawing.Size(58, 17)
        Me.CollateCheckBox.TabIndex = 2
        Me.CollateCheckBox.Text = "Collate"
        Me.CollateCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.NoCollatePictureBox)
        Me.GroupBox2.Controls.Add(Me.CollatePictureBox)
        Me.GroupBox2.Controls.Add(Me.CollateCheckBox)
        Me.GroupBox2.Controls.Add(Me.CopiesNumericUpDown)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 102)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(234, 89)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Copies"
        '
        'NoCollatePictureBox
        '
        Me.NoCollatePictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.NoCollatePictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NoCollatePictureBox.Image = CType(resources.GetObject("NoCollatePictureBox.Image"), System.Drawing.Image)
        Me.NoCollatePictureBox.Location = New System.Drawing.Point(9, 44)
        Me.NoCollatePictureBox.Name = "NoCollatePictureBox"
        Me.NoCollatePictureBox.Size = New System.Drawing.Size(95, 38)
        Me.NoCollatePictureBox.TabIndex = 11
        Me.NoCollatePictureBox.TabStop = False
        '
        'CollatePictureBox
        '
        Me.CollatePictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.CollatePictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CollatePictureBox.Image = CType(resources.GetObject("CollatePictureBox.Image"), System.Drawing.Image)
        Me.CollatePictureBox.Location = New System.Drawing.Point(9, 44)
        Me.CollatePictureBox.Name = "CollatePictureBox"
        Me.CollatePictureBox.Size = New System.Drawing.Size(95, 38)
        Me.CollatePictureBox.TabIndex = 10
        Me.CollatePictureBox.TabStop = False
        Me.CollatePictureBox.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.PagesRadioButton)
        Me.GroupBox3.Controls.Add(Me.AllRadioButton)
        Me.GroupBox3.Controls.Add(Me.FromPageRiInt)
        Me.GroupBox3.Controls.Add(Me.ToPageRiInt)
        Me.GroupBox3.Location = New System.Drawing.Point(376, 107)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(242, 77)
        Me.GroupBox3.TabIndex = 9
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Page Range"
        Me.GroupBox3.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(173, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(19, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "to:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(88, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "from:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PagesRadioButton
        '
        Me.PagesRadioButton.AutoSize = True
        Me.PagesRadioButton.Location = New System.Drawing.Point(8, 42)
        Me.PagesRadioButton.Name = "PagesRadioButton"
        Me.PagesRadioButton.Size = New System.Drawing.Size(55, 17)
        Me.PagesRadioButton.TabIndex = 12
        Me.PagesRadioButton.TabStop = True
        Me.PagesRadioButton.Text = "Pages"
        Me.PagesRadioButton.UseVisualStyleBackColor = True
        '
        'AllRadioButton
        '
        Me.AllRadioButton.AutoSize = True
        Me.AllRadioButton.Checked = True
        Me.AllRadioButton.Location = New System.Drawing.Point(8, 19)
        Me.AllRadioButton.Name = "AllRadioButton"
        Me.AllRadioButton.Size = New System.Drawing.Size(36, 17)
        Me.AllRadioButton.TabIndex = 10
        Me.AllRadioButton.TabStop = True
        Me.AllRadioButton.Text = "All"
        Me.AllRadioButton.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(279, 46)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(81, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Preferences"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FromPageRiInt
        '
        Me.FromPageRiInt.AllowInvalidValues = False
        Me.FromPageRiInt.DecimalPlaces = 0
        Me.FromPageRiInt.Location = New System.Drawing.Point(122, 41)
        Me.FromPageRiInt.Maximum = 1.7976931348623157E+308R
        Me.FromPageRiInt.Minimum = 0R
        Me.FromPageRiInt.Name = "FromPageRiInt"
        Me.FromPageRiInt.NoCommaSeparators = False
        Me.FromPageRiInt.Size = New System.Drawing.Size(38, 20)
        Me.FromPageRiInt.TabIndex = 11
        Me.FromPageRiInt.Text = "1"
        Me.FromPageRiInt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.FromPageRiInt.TimerEnabled = False
        Me.FromPageRiInt.TimerInterval = 5000
        Me.FromPageRiInt.Value = 1
        Me.FromPageRiInt.WordWrap = False
        '
        'ToPageRiInt
        '
        Me.ToPageRiInt.AllowInvalidValues = False
        Me.ToPageRiInt.DecimalPlaces = 0
        Me.ToPageRiInt.Location = New System.Drawing.Point(198, 42)
        Me.ToPageRiInt.Maximum = 1.7976931348623157E+308R
        Me.ToPageRiInt.Minimum = 0R
        Me.ToPageRiInt.Name = "ToPageRiInt"
        Me.ToPageRiInt.NoCommaSeparators = False
        Me.ToPageRiInt.Size = New System.Drawing.Size(38, 20)
        Me.ToPageRiInt.TabIndex = 10
        Me.ToPageRiInt.Text = "1"
        Me.ToPageRiInt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToPageRiInt.TimerEnabled = False
        Me.ToPageRiInt.TimerInterval = 5000
        Me.ToPageRiInt.Value = 1
        Me.ToPageRiInt.WordWrap = False
        '
        'RIPrintDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(387, 235)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.PreviewButton)
        Me.Controls.Add(Me.PageSettingButton)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RIPrintDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.CopiesNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.NoCollatePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CollatePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents PrintersComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CopiesNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PageSettingButton As System.Windows.Forms.Button
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PreviewButton As System.Windows.Forms.Button
    Friend WithEvents CollateCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ToPageRiInt As RiInt
    Friend WithEvents AllRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents FromPageRiInt As RiInt
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PagesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CollatePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents NoCollatePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
