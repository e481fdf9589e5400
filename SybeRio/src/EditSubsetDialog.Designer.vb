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
        Me.TableLayoutPanel1.SuspendLayout
        Me.GroupBox1.SuspendLayout
        Me.SuspendLayout
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(197, 425)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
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
        'listBoxContains
        '
        Me.listBoxContains.FormattingEnabled = true
        Me.listBoxContains.Location = New System.Drawing.Point(12, 75)
        Me.listBoxContains.Name = "listBoxContains"
        Me.listBoxContains.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.listBoxContains.Size = New System.Drawing.Size(138, 199)
        Me.listBoxContains.Sorted = true
        Me.listBoxContains.TabIndex = 1
        '
        'btnAdd
        '
        Me.btnAdd.BackgroundImage = My.Resources.Resources._112_LeftArrowLong_Blue
        Me.btnAdd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnAdd.Location = New System.Drawing.Point(156, 96)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(41, 38)
        Me.btnAdd.TabIndex = 2
        Me.btnAdd.UseVisualStyleBackColor = true
        '
        'btnRemove
        '
        Me.btnRemove.BackgroundImage = My.Resources.Resources._112_RightArrowLong_Blue
        Me.btnRemove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnRemove.Location = New System.Drawing.Point(156, 140)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(41, 38)
        Me.btnRemove.TabIndex = 3
        Me.btnRemove.UseVisualStyleBackColor = true
        '
        'ListBoxDoesNotContain
        '
        Me.ListBoxDoesNotContain.FormattingEnabled = true
        Me.ListBoxDoesNotContain.Location = New System.Drawing.Point(203, 75)
        Me.ListBoxDoesNotContain.Name = "ListBoxDoesNotContain"
        Me.ListBoxDoesNotContain.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ListBoxDoesNotContain.Size = New System.Drawing.Size(138, 199)
        Me.ListBoxDoesNotContain.Sorted = true
        Me.ListBoxDoesNotContain.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(12, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Group Members"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(200, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Available"
        '
        'cmbSubsetType
        '
        Me.cmbSubsetType.FormattingEnabled = true
        Me.cmbSubsetType.Location = New System.Drawing.Point(78, 12)
        Me.cmbSubsetType.Name = "cmbSubsetType"
        Me.cmbSubsetType.Size = New System.Drawing.Size(189, 21)
        Me.cmbSubsetType.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = true
        Me.Label3.Location = New System.Drawing.Point(9, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Group Type"
        '
        'chkShowLabels
        '
        Me.chkShowLabels.AutoSize = true
        Me.chkShowLabels.Location = New System.Drawing.Point(12, 280)
        Me.chkShowLabels.Name = "chkShowLabels"
        Me.chkShowLabels.Size = New System.Drawing.Size(134, 17)
        Me.chkShowLabels.TabIndex = 10
        Me.chkShowLabels.Text = "Show Values in Bitmap"
        Me.chkShowLabels.UseVisualStyleBackColor = true
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbDependencyReference)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbDependencyType)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.chkUseDependency)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 310)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(328, 105)
        Me.GroupBox1.TabIndex = 27
        Me.GroupBox1.TabStop = false
        Me.GroupBox1.Text = "Dependency"
        '
        'cmbDependencyReference
        '
        Me.cmbDependencyReference.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDependencyReference.FormattingEnabled = true
        Me.cmbDependencyReference.Location = New System.Drawing.Point(69, 72)
        Me.cmbDependencyReference.Name = "cmbDependencyReference"
        Me.cmbDependencyReference.Size = New System.Drawing.Size(253, 21)
        Me.cmbDependencyReference.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = true
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(6, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Reference"
        '
        'cmbDependencyType
        '
        Me.cmbDependencyType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDependencyType.FormattingEnabled = true
        Me.cmbDependencyType.Location = New System.Drawing.Point(107, 42)
        Me.cmbDependencyType.Name = "cmbDependencyType"
        Me.cmbDependencyType.Size = New System.Drawing.Size(215, 21)
        Me.cmbDependencyType.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = true
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(6, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(95, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Dependency Type"
        '
        'chkUseDependency
        '
        Me.chkUseDependency.AutoSize = true
        Me.chkUseDependency.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.chkUseDependency.Location = New System.Drawing.Point(6, 19)
        Me.chkUseDependency.Name = "chkUseDependency"
        Me.chkUseDependency.Size = New System.Drawing.Size(109, 17)
        Me.chkUseDependency.TabIndex = 0
        Me.chkUseDependency.Text = "Use Dependency"
        Me.chkUseDependency.UseVisualStyleBackColor = true
        '
        'EditSubsetDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(355, 466)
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
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "EditSubsetDialog"
        Me.ShowInTaskbar = false
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit Group Parameters"
        Me.TableLayoutPanel1.ResumeLayout(false)
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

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
