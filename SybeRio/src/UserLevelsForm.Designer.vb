<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserLevelsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserLevelsForm))
        Me.UserLevelsComboBox = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ColorChooserDataGridView = New System.Windows.Forms.DataGridView()
        Me.ValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColorColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChooseColorColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.DeleteColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ARGBColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.QuantityComboBox = New System.Windows.Forms.ComboBox()
        Me.PercentageRadioButton = New System.Windows.Forms.RadioButton()
        Me.QuantityRadioButton = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SortToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.DiscreteCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AutogenPanel = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NbrLevelsRiInt = New RiInt()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.MinRiDouble = New RiDouble()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.MaxRiDouble = New RiDouble()
        Me.GenerateButton = New System.Windows.Forms.Button()
        Me.PctLabel2 = New System.Windows.Forms.Label()
        Me.PctLabel1 = New System.Windows.Forms.Label()
        CType(Me.ColorChooserDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.AutogenPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'UserLevelsComboBox
        '
        Me.UserLevelsComboBox.FormattingEnabled = True
        Me.UserLevelsComboBox.Location = New System.Drawing.Point(66, 10)
        Me.UserLevelsComboBox.Name = "UserLevelsComboBox"
        Me.UserLevelsComboBox.Size = New System.Drawing.Size(188, 21)
        Me.UserLevelsComboBox.Sorted = True
        Me.UserLevelsComboBox.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Layer To"
        '
        'ColorChooserDataGridView
        '
        Me.ColorChooserDataGridView.AllowUserToAddRows = False
        Me.ColorChooserDataGridView.AllowUserToDeleteRows = False
        Me.ColorChooserDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ColorChooserDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ValueColumn, Me.ColorColumn, Me.ChooseColorColumn, Me.DeleteColumn, Me.ARGBColumn})
        Me.ColorChooserDataGridView.Location = New System.Drawing.Point(0, 57)
        Me.ColorChooserDataGridView.Name = "ColorChooserDataGridView"
        Me.ColorChooserDataGridView.RowHeadersWidth = 10
        Me.ColorChooserDataGridView.Size = New System.Drawing.Size(309, 283)
        Me.ColorChooserDataGridView.TabIndex = 2
        '
        'ValueColumn
        '
        Me.ValueColumn.HeaderText = "Value"
        Me.ValueColumn.Name = "ValueColumn"
        '
        'ColorColumn
        '
        Me.ColorColumn.HeaderText = "Color"
        Me.ColorColumn.Name = "ColorColumn"
        Me.ColorColumn.ReadOnly = True
        Me.ColorColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ChooseColorColumn
        '
        Me.ChooseColorColumn.HeaderText = "Choose Color"
        Me.ChooseColorColumn.Name = "ChooseColorColumn"
        Me.ChooseColorColumn.ReadOnly = True
        Me.ChooseColorColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.ChooseColorColumn.Text = "Color"
        Me.ChooseColorColumn.UseColumnTextForButtonValue = True
        '
        'DeleteColumn
        '
        Me.DeleteColumn.HeaderText = ""
        Me.DeleteColumn.Name = "DeleteColumn"
        Me.DeleteColumn.Text = "Delete"
        Me.DeleteColumn.UseColumnTextForButtonValue = True
        '
        'ARGBColumn
        '
        Me.ARGBColumn.HeaderText = "ARGB"
        Me.ARGBColumn.Name = "ARGBColumn"
        Me.ARGBColumn.Visible = False
        '
        'QuantityComboBox
        '
        Me.QuantityComboBox.FormattingEnabled = True
        Me.QuantityComboBox.Location = New System.Drawing.Point(17, 20)
        Me.QuantityComboBox.Name = "QuantityComboBox"
        Me.QuantityComboBox.Size = New System.Drawing.Size(219, 21)
        Me.QuantityComboBox.Sorted = True
        Me.QuantityComboBox.TabIndex = 3
        '
        'PercentageRadioButton
        '
        Me.PercentageRadioButton.AutoSize = True
        Me.PercentageRadioButton.Location = New System.Drawing.Point(255, 20)
        Me.PercentageRadioButton.Name = "PercentageRadioButton"
        Me.PercentageRadioButton.Size = New System.Drawing.Size(85, 17)
        Me.PercentageRadioButton.TabIndex = 4
        Me.PercentageRadioButton.TabStop = True
        Me.PercentageRadioButton.Text = "Percentage"
        Me.PercentageRadioButton.UseVisualStyleBackColor = True
        '
        'QuantityRadioButton
        '
        Me.QuantityRadioButton.AutoSize = True
        Me.QuantityRadioButton.Location = New System.Drawing.Point(124, 20)
        Me.QuantityRadioButton.Name = "QuantityRadioButton"
        Me.QuantityRadioButton.Size = New System.Drawing.Size(66, 17)
        Me.QuantityRadioButton.TabIndex = 5
        Me.QuantityRadioButton.TabStop = True
        Me.QuantityRadioButton.Text = "Quantity"
        Me.QuantityRadioButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PercentageRadioButton)
        Me.GroupBox1.Controls.Add(Me.QuantityRadioButton)
        Me.GroupBox1.Controls.Add(Me.QuantityComboBox)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 36)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(352, 47)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Range Selection"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.SortToolStripButton, Me.ToolStripSeparator1, Me.DeleteToolStripButton, Me.ToolStripButton1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(353, 25)
        Me.ToolStrip1.TabIndex = 7
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(74, 22)
        Me.NewToolStripButton.Text = "&New UDL"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.Image = Global.SybeRio.My.Resources.Resources.Save
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(57, 22)
        Me.SaveToolStripButton.Text = "&Save"
        '
        'SortToolStripButton
        '
        Me.SortToolStripButton.Image = Global.SybeRio.My.Resources.Resources.Refresh
        Me.SortToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SortToolStripButton.Name = "SortToolStripButton"
        Me.SortToolStripButton.Size = New System.Drawing.Size(53, 22)
        Me.SortToolStripButton.Text = "Sort"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'DeleteToolStripButton
        '
        Me.DeleteToolStripButton.Image = Global.SybeRio.My.Resources.Resources.DELETE
        Me.DeleteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteToolStripButton.Name = "DeleteToolStripButton"
        Me.DeleteToolStripButton.Size = New System.Drawing.Size(97, 22)
        Me.DeleteToolStripButton.Text = "Delete UDL"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = Global.SybeRio.My.Resources.Resources.Import
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(105, 22)
        Me.ToolStripButton1.Text = "Load a UDL"
        '
        'DiscreteCheckBox
        '
        Me.DiscreteCheckBox.AutoSize = True
        Me.DiscreteCheckBox.Location = New System.Drawing.Point(226, 13)
        Me.DiscreteCheckBox.Name = "DiscreteCheckBox"
        Me.DiscreteCheckBox.Size = New System.Drawing.Size(110, 17)
        Me.DiscreteCheckBox.TabIndex = 8
        Me.DiscreteCheckBox.Text = "Use Discrete Set"
        Me.DiscreteCheckBox.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(408, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "User Defined: "
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.AutogenPanel)
        Me.Panel1.Location = New System.Drawing.Point(2, 334)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(351, 163)
        Me.Panel1.TabIndex = 11
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Value"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Color"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Choose Color"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'AutogenPanel
        '
        Me.AutogenPanel.Controls.Add(Me.PctLabel2)
        Me.AutogenPanel.Controls.Add(Me.PctLabel1)
        Me.AutogenPanel.Controls.Add(Me.GenerateButton)
        Me.AutogenPanel.Controls.Add(Me.MaxRiDouble)
        Me.AutogenPanel.Controls.Add(Me.Label5)
        Me.AutogenPanel.Controls.Add(Me.MinRiDouble)
        Me.AutogenPanel.Controls.Add(Me.Label4)
        Me.AutogenPanel.Controls.Add(Me.NbrLevelsRiInt)
        Me.AutogenPanel.Controls.Add(Me.Label3)
        Me.AutogenPanel.Location = New System.Drawing.Point(2, 3)
        Me.AutogenPanel.Name = "AutogenPanel"
        Me.AutogenPanel.Size = New System.Drawing.Size(345, 157)
        Me.AutogenPanel.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(16, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Number of Udl Levels"
        '
        'NbrLevelsRiInt
        '
        Me.NbrLevelsRiInt.Location = New System.Drawing.Point(202, 9)
        Me.NbrLevelsRiInt.Maximum = 1000
        Me.NbrLevelsRiInt.Minimum = 5
        Me.NbrLevelsRiInt.Name = "NbrLevelsRiInt"
        Me.NbrLevelsRiInt.Size = New System.Drawing.Size(100, 20)
        Me.NbrLevelsRiInt.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(16, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(28, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Min:"
        '
        'MinRiDouble
        '
        Me.MinRiDouble.Location = New System.Drawing.Point(67, 47)
        Me.MinRiDouble.Maximum = 1000000
        Me.MinRiDouble.Minimum = 0
        Me.MinRiDouble.Name = "MinRiDouble"
        Me.MinRiDouble.Size = New System.Drawing.Size(100, 20)
        Me.MinRiDouble.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(175, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(30, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Max:"
        '
        'MaxRiDouble
        '
        Me.MaxRiDouble.Location = New System.Drawing.Point(232, 47)
        Me.MaxRiDouble.Maximum = 1000000
        Me.MaxRiDouble.Minimum = 0
        Me.MaxRiDouble.Name = "MaxRiDouble"
        Me.MaxRiDouble.Size = New System.Drawing.Size(100, 20)
        Me.MaxRiDouble.TabIndex = 5
        '
        'GenerateButton
        '
        Me.GenerateButton.Location = New System.Drawing.Point(116, 85)
        Me.GenerateButton.Name = "GenerateButton"
        Me.GenerateButton.Size = New System.Drawing.Size(127, 23)
        Me.GenerateButton.TabIndex = 6
        Me.GenerateButton.Text = "Generate"
        Me.GenerateButton.UseVisualStyleBackColor = True
        '
        'PctLabel2
        '
        Me.PctLabel2.AutoSize = True
        Me.PctLabel2.Location = New System.Drawing.Point(317, 50)
        Me.PctLabel2.Name = "PctLabel2"
        Me.PctLabel2.Size = New System.Drawing.Size(19, 13)
        Me.PctLabel2.TabIndex = 7
        Me.PctLabel2.Text = "%"
        '
        'PctLabel1
        '
        Me.PctLabel1.AutoSize = True
        Me.PctLabel1.Location = New System.Drawing.Point(152, 50)
        Me.PctLabel1.Name = "PctLabel1"
        Me.PctLabel1.Size = New System.Drawing.Size(19, 13)
        Me.PctLabel1.TabIndex = 8
        Me.PctLabel1.Text = "%"
        '
        'UserLevelsForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(353, 507)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.DiscreteCheckBox)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.ColorChooserDataGridView)
        Me.Controls.Add(Me.UserLevelsComboBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.GroupBox1)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "UserLevelsForm"
        Me.ShowIcon = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "User defined levels"
        CType(Me.ColorChooserDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.AutogenPanel.ResumeLayout(False)
        Me.AutogenPanel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UserLevelsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ColorChooserDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents QuantityComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents PercentageRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents QuantityRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SortToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents DeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DiscreteCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AutogenPanel As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents NbrLevelsRiInt As RiInt
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents MinRiDouble As RiDouble
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MaxRiDouble As RiDouble
    Friend WithEvents GenerateButton As System.Windows.Forms.Button
    Friend WithEvents PctLabel2 As System.Windows.Forms.Label
    Friend WithEvents PctLabel1 As System.Windows.Forms.Label
    Friend WithEvents ValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColorColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChooseColorColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents DeleteColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ARGBColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
