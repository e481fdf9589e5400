<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorGamutMaintForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ColorGamutMaintForm))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ColorGamutVertexBindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.ColorGamutBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.UserDefinitions = New SybeRio.UserDefinitions()
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorAddNewItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorDeleteItem = New System.Windows.Forms.ToolStripButton()
        Me.ColorGamutVertexBindingNavigatorSaveItem = New System.Windows.Forms.ToolStripButton()
        Me.ColorGamutVertexBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ColorGamutVertexDataGridView = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DeleteColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.InvalidColor = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ColorGamutComboBox = New System.Windows.Forms.ComboBox()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ColorGamutVertexTableAdapter = New SybeRio.UserDefinitionsTableAdapters.ColorGamutVertexTableAdapter()
        Me.ColorGamutTableAdapter = New SybeRio.UserDefinitionsTableAdapters.ColorGamutTableAdapter()
        Me.AddNewVertexButton = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.ColorGamutVertexBindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ColorGamutVertexBindingNavigator.SuspendLayout()
        CType(Me.ColorGamutBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserDefinitions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColorGamutVertexBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColorGamutVertexDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ColorGamutVertexBindingNavigator
        '
        Me.ColorGamutVertexBindingNavigator.AddNewItem = Nothing
        Me.ColorGamutVertexBindingNavigator.BindingSource = Me.ColorGamutBindingSource
        Me.ColorGamutVertexBindingNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.ColorGamutVertexBindingNavigator.DeleteItem = Nothing
        Me.ColorGamutVertexBindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorAddNewItem, Me.BindingNavigatorDeleteItem, Me.ColorGamutVertexBindingNavigatorSaveItem})
        resources.ApplyResources(Me.ColorGamutVertexBindingNavigator, "ColorGamutVertexBindingNavigator")
        Me.ColorGamutVertexBindingNavigator.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.ColorGamutVertexBindingNavigator.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.ColorGamutVertexBindingNavigator.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.ColorGamutVertexBindingNavigator.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.ColorGamutVertexBindingNavigator.Name = "ColorGamutVertexBindingNavigator"
        Me.ColorGamutVertexBindingNavigator.PositionItem = Me.BindingNavigatorPositionItem
        '
        'ColorGamutBindingSource
        '
        Me.ColorGamutBindingSource.DataMember = "ColorGamut"
        Me.ColorGamutBindingSource.DataSource = Me.UserDefinitions
        '
        'UserDefinitions
        '
        Me.UserDefinitions.DataSetName = "UserDefinitions"
        Me.UserDefinitions.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        resources.ApplyResources(Me.BindingNavigatorCountItem, "BindingNavigatorCountItem")
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.BindingNavigatorMoveFirstItem, "BindingNavigatorMoveFirstItem")
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.BindingNavigatorMovePreviousItem, "BindingNavigatorMovePreviousItem")
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        resources.ApplyResources(Me.BindingNavigatorSeparator, "BindingNavigatorSeparator")
        '
        'BindingNavigatorPositionItem
        '
        resources.ApplyResources(Me.BindingNavigatorPositionItem, "BindingNavigatorPositionItem")
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        resources.ApplyResources(Me.BindingNavigatorSeparator1, "BindingNavigatorSeparator1")
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.BindingNavigatorMoveNextItem, "BindingNavigatorMoveNextItem")
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.BindingNavigatorMoveLastItem, "BindingNavigatorMoveLastItem")
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        resources.ApplyResources(Me.BindingNavigatorSeparator2, "BindingNavigatorSeparator2")
        '
        'BindingNavigatorAddNewItem
        '
        Me.BindingNavigatorAddNewItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.BindingNavigatorAddNewItem, "BindingNavigatorAddNewItem")
        Me.BindingNavigatorAddNewItem.Name = "BindingNavigatorAddNewItem"
        '
        'BindingNavigatorDeleteItem
        '
        Me.BindingNavigatorDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.BindingNavigatorDeleteItem, "BindingNavigatorDeleteItem")
        Me.BindingNavigatorDeleteItem.Name = "BindingNavigatorDeleteItem"
        '
        'ColorGamutVertexBindingNavigatorSaveItem
        '
        Me.ColorGamutVertexBindingNavigatorSaveItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ColorGamutVertexBindingNavigatorSaveItem, "ColorGamutVertexBindingNavigatorSaveItem")
        Me.ColorGamutVertexBindingNavigatorSaveItem.Name = "ColorGamutVertexBindingNavigatorSaveItem"
        '
        'ColorGamutVertexBindingSource
        '
        Me.ColorGamutVertexBindingSource.DataMember = "ColorGamutVertex"
        Me.ColorGamutVertexBindingSource.DataSource = Me.UserDefinitions
        '
        'ColorGamutVertexDataGridView
        '
        Me.ColorGamutVertexDataGridView.AllowUserToAddRows = False
        Me.ColorGamutVertexDataGridView.AllowUserToDeleteRows = False
        resources.ApplyResources(Me.ColorGamutVertexDataGridView, "ColorGamutVertexDataGridView")
        Me.ColorGamutVertexDataGridView.AutoGenerateColumns = False
        Me.ColorGamutVertexDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ColorGamutVertexDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DeleteColumn, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.InvalidColor})
        Me.ColorGamutVertexDataGridView.DataSource = Me.ColorGamutVertexBindingSource
        Me.ColorGamutVertexDataGridView.Name = "ColorGamutVertexDataGridView"
        Me.ColorGamutVertexDataGridView.RowTemplate.Height = 24
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "ColorGamutVertexID"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "ColorGamutID"
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DeleteColumn
        '
        Me.DeleteColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.ButtonFace
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.ButtonFace
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        Me.DeleteColumn.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.DeleteColumn, "DeleteColumn")
        Me.DeleteColumn.Name = "DeleteColumn"
        Me.DeleteColumn.Text = "Delete"
        Me.DeleteColumn.UseColumnTextForButtonValue = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "VertexCx"
        DataGridViewCellStyle2.Format = "N4"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle2
        resources.ApplyResources(Me.DataGridViewTextBoxColumn3, "DataGridViewTextBoxColumn3")
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "VertexCy"
        DataGridViewCellStyle3.Format = "N4"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.DataGridViewTextBoxColumn4, "DataGridViewTextBoxColumn4")
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'InvalidColor
        '
        Me.InvalidColor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.InvalidColor.DataPropertyName = "InvalidColor"
        resources.ApplyResources(Me.InvalidColor, "InvalidColor")
        Me.InvalidColor.Name = "InvalidColor"
        '
        'ColorGamutComboBox
        '
        resources.ApplyResources(Me.ColorGamutComboBox, "ColorGamutComboBox")
        Me.ColorGamutComboBox.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Append
        Me.ColorGamutComboBox.DataSource = Me.ColorGamutBindingSource
        Me.ColorGamutComboBox.DisplayMember = "ColorGamutDescription"
        Me.ColorGamutComboBox.Name = "ColorGamutComboBox"
        Me.ColorGamutComboBox.ValueMember = "ColorGamutID"
        '
        'SaveButton
        '
        resources.ApplyResources(Me.SaveButton, "SaveButton")
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'CloseButton
        '
        resources.ApplyResources(Me.CloseButton, "CloseButton")
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ColorGamutVertexTableAdapter
        '
        Me.ColorGamutVertexTableAdapter.ClearBeforeFill = True
        '
        'ColorGamutTableAdapter
        '
        Me.ColorGamutTableAdapter.ClearBeforeFill = True
        '
        'AddNewVertexButton
        '
        resources.ApplyResources(Me.AddNewVertexButton, "AddNewVertexButton")
        Me.AddNewVertexButton.Name = "AddNewVertexButton"
        Me.AddNewVertexButton.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'ColorGamutMaintForm
        '
        Me.AcceptButton = Me.SaveButton
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.CloseButton
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.AddNewVertexButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.ColorGamutComboBox)
        Me.Controls.Add(Me.ColorGamutVertexDataGridView)
        Me.Controls.Add(Me.ColorGamutVertexBindingNavigator)
        Me.Name = "ColorGamutMaintForm"
        Me.ShowInTaskbar = False
        CType(Me.ColorGamutVertexBindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ColorGamutVertexBindingNavigator.ResumeLayout(False)
        Me.ColorGamutVertexBindingNavigator.PerformLayout()
        CType(Me.ColorGamutBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserDefinitions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColorGamutVertexBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColorGamutVertexDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents UserDefinitions As SybeRio.UserDefinitions
    Private WithEvents ColorGamutVertexBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents ColorGamutVertexTableAdapter As SybeRio.UserDefinitionsTableAdapters.ColorGamutVertexTableAdapter
    Private WithEvents ColorGamutVertexBindingNavigator As System.Windows.Forms.BindingNavigator
    Private WithEvents BindingNavigatorAddNewItem As System.Windows.Forms.ToolStripButton
    Private WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Private WithEvents BindingNavigatorDeleteItem As System.Windows.Forms.ToolStripButton
    Private WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Private WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Private WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Private WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Private WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Private WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Private WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ColorGamutVertexBindingNavigatorSaveItem As System.Windows.Forms.ToolStripButton
    Private WithEvents ColorGamutVertexDataGridView As System.Windows.Forms.DataGridView
    Private WithEvents ColorGamutBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents ColorGamutTableAdapter As SybeRio.UserDefinitionsTableAdapters.ColorGamutTableAdapter
    Private WithEvents ColorGamutComboBox As System.Windows.Forms.ComboBox
    Private WithEvents SaveButton As System.Windows.Forms.Button
    Private WithEvents CloseButton As System.Windows.Forms.Button
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents AddNewVertexButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DeleteColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents InvalidColor As System.Windows.Forms.DataGridViewCheckBoxColumn

End Class
