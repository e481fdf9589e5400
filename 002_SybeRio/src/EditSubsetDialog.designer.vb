<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EditSubsetDialog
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.listBoxContains = New System.Windows.Forms.ListBox()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.ListBoxDoesNotContain = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbSubsetType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkShowLabels = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbDependencyReference = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbDependencyType = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkUseDependency = New System.Windows.Forms.CheckBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 451)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(612, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(150, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(100, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.Location = New System.Drawing.Point(356, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(100, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'listBoxContains
        '
        Me.listBoxContains.Location = New System.Drawing.Point(263, 75)
        Me.listBoxContains.Name = "listBoxContains"
        Me.listBoxContains.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.listBoxContains.Size = New System.Drawing.Size(329, 212)
        Me.listBoxContains.Sorted = True
        Me.listBoxContains.TabIndex = 2
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(6, 330)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(261, 23)
        Me.btnAdd.TabIndex = 3
        Me.btnAdd.Text = "Add ->"
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(6, 359)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(261, 23)
        Me.btnRemove.TabIndex = 4
        Me.btnRemove.Text = "<- Remove"
        '
        'ListBoxDoesNotContain
        '
        Me.ListBoxDoesNotContain.Location = New System.Drawing.Point(6, 75)
        Me.ListBoxDoesNotContain.Name = "ListBoxDoesNotContain"
        Me.ListBoxDoesNotContain.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxDoesNotContain.Size = New System.Drawing.Size(261, 212)
        Me.ListBoxDoesNotContain.Sorted = True
        Me.ListBoxDoesNotContain.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(264, 28)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Parameters not included in subset"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(266, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(326, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Parameters included in subset"
        '
        'cmbSubsetType
        '
        Me.cmbSubsetType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSubsetType.FormattingEnabled = True
        Me.cmbSubsetType.Location = New System.Drawing.Point(89, 12)
        Me.cmbSubsetType.Name = "cmbSubsetType"
        Me.cmbSubsetType.Size = New System.Drawing.Size(171, 21)
        Me.cmbSubsetType.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Subset Type:"
        '
        'chkShowLabels
        '
        Me.chkShowLabels.AutoSize = True
        Me.chkShowLabels.Location = New System.Drawing.Point(299, 14)
        Me.chkShowLabels.Name = "chkShowLabels"
        Me.chkShowLabels.Size = New System.Drawing.Size(129, 17)
        Me.chkShowLabels.TabIndex = 2
        Me.chkShowLabels.Text = "Show Labels in Data"
        Me.chkShowLabels.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbDependencyReference)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbDependencyType)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.chkUseDependency)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 375)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(576, 62)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'cmbDependencyReference
        '
        Me.cmbDependencyReference.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDependencyReference.FormattingEnabled = True
        Me.cmbDependencyReference.Location = New System.Drawing.Point(366, 37)
        Me.cmbDependencyReference.Name = "cmbDependencyReference"
        Me.cmbDependencyReference.Size = New System.Drawing.Size(194, 21)
        Me.cmbDependencyReference.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(311, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Reference"
        '
        'cmbDependencyType
        '
        Me.cmbDependencyType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDependencyType.FormattingEnabled = True
        Me.cmbDependencyType.Location = New System.Drawing.Point(78, 37)
        Me.cmbDependencyType.Name = "cmbDependencyType"
        Me.cmbDependencyType.Size = New System.Drawing.Size(227, 21)
        Me.cmbDependencyType.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(31, 41)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(31, 13)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "Type"
        '
        'chkUseDependency
        '
        Me.chkUseDependency.AutoSize = True
        Me.chkUseDependency.Location = New System.Drawing.Point(16, 14)
        Me.chkUseDependency.Name = "chkUseDependency"
        Me.chkUseDependency.Size = New System.Drawing.Size(207, 17)
        Me.chkUseDependency.TabIndex = 0
        Me.chkUseDependency.Text = "Use POI Dependency Coordinate System"
        Me.chkUseDependency.UseVisualStyleBackColor = True
        '
        'EditSubsetDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(612, 480)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkShowLabels)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbSubsetType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ListBoxDoesNotContain)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.listBoxContains)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EditSubsetDialog"
        Me.ShowInTaskbar = False
        Me.Text = "Edit Subsets"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents listBoxContains As System.Windows.Forms.ListBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents ListBoxDoesNotContain As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbSubsetType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkShowLabels As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbDependencyReference As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbDependencyType As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents chkUseDependency As System.Windows.Forms.CheckBox
End Class
