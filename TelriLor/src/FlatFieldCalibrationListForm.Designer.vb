<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FlatFieldCalibrationListForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FlatFieldCalibrationListForm))
        Me.PMSystem_MasterDataSet = New TelriLor.PMSystem_MasterDataSet()
        Me.FlatFieldCalibrationBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FlatFieldCalibrationBindingNavigator = New System.Windows.Forms.BindingNavigator(Me.components)
        Me.BindingNavigatorCountItem = New System.Windows.Forms.ToolStripLabel()
        Me.BindingNavigatorDeleteItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveFirstItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMovePreviousItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorPositionItem = New System.Windows.Forms.ToolStripTextBox()
        Me.BindingNavigatorSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BindingNavigatorMoveNextItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorMoveLastItem = New System.Windows.Forms.ToolStripButton()
        Me.BindingNavigatorSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.FlatFieldCalibrationBindingNavigatorSaveItem = New System.Windows.Forms.ToolStripButton()
        Me.FlatFieldCalibrationDataGridView = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BindingNavigatorEditItem = New System.Windows.Forms.ToolStripButton()
        Me.CalibrationID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CalibrationDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MeasurementTypeColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.HorzBinLevel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.VertBinLevel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CameraDist = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CalibrationNotes = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.PMSystem_MasterDataSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlatFieldCalibrationBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FlatFieldCalibrationBindingNavigator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlatFieldCalibrationBindingNavigator.SuspendLayout()
        CType(Me.FlatFieldCalibrationDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PMSystem_MasterDataSet
        '
        Me.PMSystem_MasterDataSet.DataSetName = "PMSystem_MasterDataSet"
        Me.PMSystem_MasterDataSet.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'FlatFieldCalibrationBindingSource
        '
        Me.FlatFieldCalibrationBindingSource.DataMember = "FlatFieldCalibration"
        Me.FlatFieldCalibrationBindingSource.DataSource = Me.PMSystem_MasterDataSet
        Me.FlatFieldCalibrationBindingSource.Filter = "WillDeleteSw = 'n'"
        '
        'FlatFieldCalibrationBindingNavigator
        '
        Me.FlatFieldCalibrationBindingNavigator.AddNewItem = Nothing
        Me.FlatFieldCalibrationBindingNavigator.BindingSource = Me.FlatFieldCalibrationBindingSource
        Me.FlatFieldCalibrationBindingNavigator.CountItem = Me.BindingNavigatorCountItem
        Me.FlatFieldCalibrationBindingNavigator.DeleteItem = Me.BindingNavigatorDeleteItem
        Me.FlatFieldCalibrationBindingNavigator.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BindingNavigatorMoveFirstItem, Me.BindingNavigatorMovePreviousItem, Me.BindingNavigatorSeparator, Me.BindingNavigatorPositionItem, Me.BindingNavigatorCountItem, Me.BindingNavigatorSeparator1, Me.BindingNavigatorMoveNextItem, Me.BindingNavigatorMoveLastItem, Me.BindingNavigatorSeparator2, Me.BindingNavigatorDeleteItem, Me.FlatFieldCalibrationBindingNavigatorSaveItem, Me.BindingNavigatorEditItem})
        Me.FlatFieldCalibrationBindingNavigator.Location = New System.Drawing.Point(0, 0)
        Me.FlatFieldCalibrationBindingNavigator.MoveFirstItem = Me.BindingNavigatorMoveFirstItem
        Me.FlatFieldCalibrationBindingNavigator.MoveLastItem = Me.BindingNavigatorMoveLastItem
        Me.FlatFieldCalibrationBindingNavigator.MoveNextItem = Me.BindingNavigatorMoveNextItem
        Me.FlatFieldCalibrationBindingNavigator.MovePreviousItem = Me.BindingNavigatorMovePreviousItem
        Me.FlatFieldCalibrationBindingNavigator.Name = "FlatFieldCalibrationBindingNavigator"
        Me.FlatFieldCalibrationBindingNavigator.PositionItem = Me.BindingNavigatorPositionItem
        Me.FlatFieldCalibrationBindingNavigator.Size = New System.Drawing.Size(687, 25)
        Me.FlatFieldCalibrationBindingNavigator.TabIndex = 2
        Me.FlatFieldCalibrationBindingNavigator.Text = "BindingNavigator1"
        '
        'BindingNavigatorCountItem
        '
        Me.BindingNavigatorCountItem.Name = "BindingNavigatorCountItem"
        Me.BindingNavigatorCountItem.Size = New System.Drawing.Size(40, 22)
        Me.BindingNavigatorCountItem.Text = "of {0}"
        Me.BindingNavigatorCountItem.ToolTipText = "Total number of items"
        '
        'BindingNavigatorDeleteItem
        '
        Me.BindingNavigatorDeleteItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.BindingNavigatorDeleteItem.Image = Global.TelriLor.My.Resources.Resources.PMRemove
        Me.BindingNavigatorDeleteItem.Name = "BindingNavigatorDeleteItem"
        Me.BindingNavigatorDeleteItem.RightToLeftAutoMirrorImage = True
        Me.BindingNavigatorDeleteItem.Size = New System.Drawing.Size(23, 22)
        Me.BindingNavigatorDeleteItem.Text = "Delete"
        Me.BindingNavigatorDeleteItem.Visible = False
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
        Me.BindingNavigatorPositionItem.Size = New System.Drawing.Size(50, 21)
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
        'FlatFieldCalibrationBindingNavigatorSaveItem
        '
        Me.FlatFieldCalibrationBindingNavigatorSaveItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.FlatFieldCalibrationBindingNavigatorSaveItem.Enabled = False
        Me.FlatFieldCalibrationBindingNavigatorSaveItem.Image = CType(resources.GetObject("FlatFieldCalibrationBindingNavigatorSaveItem.Image"), System.Drawing.Image)
        Me.FlatFieldCalibrationBindingNavigatorSaveItem.Name = "FlatFieldCalibrationBindingNavigatorSaveItem"
        Me.FlatFieldCalibrationBindingNavigatorSaveItem.RightToLeftAutoMirrorImage = True
        Me.FlatFieldCalibrationBindingNavigatorSaveItem.Size = New System.Drawing.Size(23, 22)
        Me.FlatFieldCalibrationBindingNavigatorSaveItem.Text = "Save Data"
        Me.FlatFieldCalibrationBindingNavigatorSaveItem.Visible = False
        '
        'FlatFieldCalibrationDataGridView
        '
        Me.FlatFieldCalibrationDataGridView.AllowUserToAddRows = False
        Me.FlatFieldCalibrationDataGridView.AllowUserToDeleteRows = False
        Me.FlatFieldCalibrationDataGridView.AutoGenerateColumns = False
        Me.FlatFieldCalibrationDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FlatFieldCalibrationDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CalibrationID, Me.CalibrationDesc, Me.MeasurementTypeColumn, Me.HorzBinLevel, Me.VertBinLevel, Me.CameraDist, Me.fNumber, Me.CalibrationNotes})
        Me.FlatFieldCalibrationDataGridView.DataSource = Me.FlatFieldCalibrationBindingSource
        Me.FlatFieldCalibrationDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlatFieldCalibrationDataGridView.Location = New System.Drawing.Point(0, 25)
        Me.FlatFieldCalibrationDataGridView.Name = "FlatFieldCalibrationDataGridView"
        Me.FlatFieldCalibrationDataGridView.ReadOnly = True
        Me.FlatFieldCalibrationDataGridView.RowHeadersVisible = False
        Me.FlatFieldCalibrationDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.FlatFieldCalibrationDataGridView.Size = New System.Drawing.Size(687, 120)
        Me.FlatFieldCalibrationDataGridView.TabIndex = 3
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "ExposureFactor"
        Me.DataGridViewTextBoxColumn3.HeaderText = "EF"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'BindingNavigatorEditItem
        '
        Me.BindingNavigatorEditItem.Image = Global.TelriLor.My.Resources.Resources.PMEditDataForm
        Me.BindingNavigatorEditItem.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.BindingNavigatorEditItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.BindingNavigatorEditItem.Name = "BindingNavigatorEditItem"
        Me.BindingNavigatorEditItem.Size = New System.Drawing.Size(97, 22)
        Me.BindingNavigatorEditItem.Text = "Edit Selected"
        '
        'CalibrationID
        '
        Me.CalibrationID.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.CalibrationID.DataPropertyName = "ID"
        Me.CalibrationID.HeaderText = "ID"
        Me.CalibrationID.Name = "CalibrationID"
        Me.CalibrationID.ReadOnly = True
        Me.CalibrationID.Width = 5
        '
        'CalibrationDesc
        '
        Me.CalibrationDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CalibrationDesc.DataPropertyName = "CalibrationDesc"
        Me.CalibrationDesc.FillWeight = 150.0!
        Me.CalibrationDesc.HeaderText = "Description"
        Me.CalibrationDesc.Name = "CalibrationDesc"
        Me.CalibrationDesc.ReadOnly = True
        '
        'MeasurementTypeColumn
        '
        Me.MeasurementTypeColumn.DataPropertyName = "MeasurementType"
        Me.MeasurementTypeColumn.HeaderText = "Measurement"
        Me.MeasurementTypeColumn.Name = "MeasurementTypeColumn"
        Me.MeasurementTypeColumn.ReadOnly = True
        '
        'HorzBinLevel
        '
        Me.HorzBinLevel.DataPropertyName = "HorzBinLevel"
        Me.HorzBinLevel.HeaderText = "HorzBin"
        Me.HorzBinLevel.Name = "HorzBinLevel"
        Me.HorzBinLevel.ReadOnly = True
        '
        'VertBinLevel
        '
        Me.VertBinLevel.DataPropertyName = "VertBinLevel"
        Me.VertBinLevel.HeaderText = "VertBin"
        Me.VertBinLevel.Name = "VertBinLevel"
        Me.VertBinLevel.ReadOnly = True
        '
        'CameraDist
        '
        Me.CameraDist.DataPropertyName = "CameraDistance"
        Me.CameraDist.HeaderText = "DistFromLens"
        Me.CameraDist.Name = "CameraDist"
        Me.CameraDist.ReadOnly = True
        '
        'fNumber
        '
        Me.fNumber.DataPropertyName = "fNumber"
        Me.fNumber.HeaderText = "fNumber"
        Me.fNumber.Name = "fNumber"
        Me.fNumber.ReadOnly = True
        '
        'CalibrationNotes
        '
        Me.CalibrationNotes.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.CalibrationNotes.DataPropertyName = "CalibrationNotes"
        Me.CalibrationNotes.HeaderText = "Notes"
        Me.CalibrationNotes.Name = "CalibrationNotes"
        Me.CalibrationNotes.ReadOnly = True
        '
        'FlatFieldCalibrationListForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(687, 145)
        Me.Controls.Add(Me.FlatFieldCalibrationDataGridView)
        Me.Controls.Add(Me.FlatFieldCalibrationBindingNavigator)
        Me.HelpButton = True
        Me.Icon = Global.TelriLor.My.Resources.Resources.PMLogo_vs
        Me.Name = "FlatFieldCalibrationListForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Flat Field Calibration Factor List"
        CType(Me.PMSystem_MasterDataSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FlatFieldCalibrationBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlatFieldCalibrationBindingSource.Sort = "MeasurementType, HorzBinLevel, VertBinLevel, CameraDistance, fNumber"
        CType(Me.FlatFieldCalibrationBindingNavigator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlatFieldCalibrationBindingNavigator.ResumeLayout(False)
        Me.FlatFieldCalibrationBindingNavigator.PerformLayout()
        CType(Me.FlatFieldCalibrationDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PMSystem_MasterDataSet As PMSystem_MasterDataSet
    Friend WithEvents FlatFieldCalibrationBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents FlatFieldCalibrationBindingNavigator As System.Windows.Forms.BindingNavigator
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
    Friend WithEvents FlatFieldCalibrationBindingNavigatorSaveItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents FlatFieldCalibrationDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents BindingNavigatorEditItem As System.Windows.Forms.ToolStripButton
    Friend WithEvents CalibrationID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CalibrationDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents MeasurementTypeColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents HorzBinLevel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents VertBinLevel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CameraDist As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents fNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CalibrationNotes As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
