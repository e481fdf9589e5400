<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageScalingCalibrationListForm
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageScalingCalibrationListForm))
        Me.PMSystem_MasterDataSet = New PMSystem_MasterDataSet
        Me.ImageScalingCalibrationTableAdapter = New PMSystem_MasterDataSetTableAdapters.ImageScalingCalibrationTableAdapter
        Me.ImageScalingCalibrationBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.ImageScalingCalibrationBindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel
        Me.BindingNavigatorDeleteItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ImageScalingCalibrationBindingNavigatorSaveItem = New System.Windows.Forms.ToolStripButton
        Me.ImageScalingCalibrationDataGridView = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.ImageScalingCalibrationBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageScalingCalibrationBindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ImageScalingCalibrationBindingNavigator.SuspendLayout()
        CType(Me.ImageScalingCalibrationDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PMSystem_MasterDataSet
        '
        Me.PMSystem_MasterDataSet.EnforceConstraints = False
        '
        'ImageScalingCalibrationBindingSource
        '
        Me.ImageScalingCalibrationBindingSource.DataMember = "ImageScalingCalibration"
        Me.ImageScalingCalibrationBindingSource.DataSource = Me.PMSystem_MasterDataSet
        '
        'ImageScalingCalibrationBindingNavigator
        '
        Me.ImageScalingCalibrationBindingNavigator.AddNewItem = Nothing
        Me.ImageScalingCalibrationBindingNavigator.BindingSource = Me.ImageScalingCalibrationBindingSource
        Me.ImageScalingCalibrationBindingNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.ImageScalingCalibrationBindingNavigator.DeleteItem = Me.BindingNavigatorDeleteItem
        Me.ImageScalingCalibrationBindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorDeleteItem, Me.ImageScalingCalibrationBindingNavigatorSaveItem})
        Me.ImageScalingCalibrationBindingNavigator.Location = New System.Drawing.Point(0, 0)
        Me.ImageScalingCalibrationBindingNavigator.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.ImageScalingCalibrationBindingNavigator.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.ImageScalingCalibrationBindingNavigator.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.ImageScalingCalibrationBindingNavigator.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.ImageScalingCalibrationBindingNavigator.Name = "ImageScalingCalibrationBindingNavigator"
        Me.ImageScalingCalibrationBindingNavigator.PositionItem = Me.BindingNavigatorPositionItem
        Me.ImageScalingCalibrationBindingNavigator.Size = New System.Drawing.Size(849, 25)
        Me.ImageScalingCalibrationBindingNavigator.TabIndex = 1
        Me.ImageScalingCalibrationBindingNavigator.Text = "BindingNavigator1"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(39, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total number of items"
        '
        'BindingNavigatorDeleteItem
        '
        Me.BindingNavigatorDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorDeleteItem.Image = CType(resources.GetObject("BindingNavigatorDeleteItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorDeleteItem.Name = "BindingNavigatorDeleteItem"
        Me.BindingNavigatorDeleteItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorDeleteItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorDeleteItem.Text = "Delete"
        '
        'BindingNavigatorMoveFirstItem
        '
        Me.BindingNavigatorMoveFirstItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveFirstItem.Image = CType(resources.GetObject("BindingNavigatorMoveFirstItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveFirstItem.Name = "BindingNavigatorMoveFirstItem"
        Me.BindingNavigatorMoveFirstItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveFirstItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveFirstItem.Text = "Move first"
        '
        'BindingNavigatorMovePreviousItem
        '
        Me.BindingNavigatorMovePreviousItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMovePreviousItem.Image = CType(resources.GetObject("BindingNavigatorMovePreviousItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMovePreviousItem.Name = "BindingNavigatorMovePreviousItem"
        Me.BindingNavigatorMovePreviousItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMovePreviousItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMovePreviousItem.Text = "Move previous"
        '
        'BindingNavigatorSeparator
        '
        Me.BindingNavigatorSeparator.Name = "BindingNavigatorSeparator"
        Me.BindingNavigatorSeparator.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorPositionItem
        '
        Me.BindingNavigatorPositionItem.AccessibleName = "Position"
        Me.BindingNavigatorPositionItem.AutoSize = False
        Me.BindingNavigatorPositionItem.Name = "BindingNavigatorPositionItem"
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 23)
        Me.BindingNavigatorPositionItem.Text = "0"
        Me.BindingNavigatorPositionItem.ToolTipText = "Current position"
        '
        'BindingNavigatorSeparator1
        '
        Me.BindingNavigatorSeparator1.Name = "BindingNavigatorSeparator1"
        Me.BindingNavigatorSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'BindingNavigatorMoveNextItem
        '
        Me.BindingNavigatorMoveNextItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveNextItem.Image = CType(resources.GetObject("BindingNavigatorMoveNextItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveNextItem.Name = "BindingNavigatorMoveNextItem"
        Me.BindingNavigatorMoveNextItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveNextItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveNextItem.Text = "Move next"
        '
        'BindingNavigatorMoveLastItem
        '
        Me.BindingNavigatorMoveLastItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorMoveLastItem.Image = CType(resources.GetObject("BindingNavigatorMoveLastItem.Image"), System.Drawing.Image)
        Me.BindingNavigatorMoveLastItem.Name = "BindingNavigatorMoveLastItem"
        Me.BindingNavigatorMoveLastItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorMoveLastItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorMoveLastItem.Text = "Move last"
        '
        'BindingNavigatorSeparator2
        '
        Me.BindingNavigatorSeparator2.Name = "BindingNavigatorSeparator2"
        Me.BindingNavigatorSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'ImageScalingCalibrationBindingNavigatorSaveItem
        '
        Me.ImageScalingCalibrationBindingNavigatorSaveItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ImageScalingCalibrationBindingNavigatorSaveItem.Image = CType(resources.GetObject("ImageScalingCalibrationBindingNavigatorSaveItem.Image"), System.Drawing.Image)
        Me.ImageScalingCalibrationBindingNavigatorSaveItem.Name = "ImageScalingCalibrationBindingNavigatorSaveItem"
        Me.ImageScalingCalibrationBindingNavigatorSaveItem.RightToLeftAutoMirrorImage = True
        Me.ImageScalingCalibrationBindingNavigatorSaveItem.Size = New System.Drawing.Size(23, 22)
        Me.ImageScalingCalibrationBindingNavigatorSaveItem.Text = "Save Data"
        '
        'ImageScalingCalibrationDataGridView
        '
        Me.ImageScalingCalibrationDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ImageScalingCalibrationDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7})
        Me.ImageScalingCalibrationDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ImageScalingCalibrationDataGridView.Location = New System.Drawing.Point(0, 25)
        Me.ImageScalingCalibrationDataGridView.Name = "ImageScalingCalibrationDataGridView"
        Me.ImageScalingCalibrationDataGridView.RowHeadersVisible = False
        Me.ImageScalingCalibrationDataGridView.Size = New System.Drawing.Size(849, 439)
        Me.ImageScalingCalibrationDataGridView.TabIndex = 2
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "CalibratedDateTime"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Date/Time"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "Description"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "ImageSizeInMicrons"
        Me.DataGridViewTextBoxColumn6.HeaderText = "Image Size In Microns"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "Pixels"
        Me.DataGridViewTextBoxColumn7.HeaderText = "Pixels"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'ImageScalingCalibrationListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(849, 464)
        Me.Controls.Add(Me.ImageScalingCalibrationDataGridView)
        Me.Controls.Add(Me.ImageScalingCalibrationBindingNavigator)
        Me.HelpButton = True
        Me.Name = "ImageScalingCalibrationListForm"
        Me.Text = "Image Scale Calibrations"
        CType(Me.ImageScalingCalibrationBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageScalingCalibrationBindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ImageScalingCalibrationBindingNavigator.ResumeLayout(False)
        Me.ImageScalingCalibrationBindingNavigator.PerformLayout()
        CType(Me.ImageScalingCalibrationDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PMSystem_MasterDataSet As PMSystem_MasterDataSet
    Friend WithEvents ImageScalingCalibrationTableAdapter As PMSystem_MasterDataSetTableAdapters.ImageScalingCalibrationTableAdapter
    Friend WithEvents ImageScalingCalibrationBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ImageScalingCalibrationBindingNavigator As System.Windows.Forms.BindingNavigator
    Friend WithEvents BindingNavigatorCountItem As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BindingNavigatorDeleteItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveFirstItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMovePreviousItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorPositionItem As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents BindingNavigatorSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BindingNavigatorMoveNextItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorMoveLastItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents BindingNavigatorSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ImageScalingCalibrationBindingNavigatorSaveItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageScalingCalibrationDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
