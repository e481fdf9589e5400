<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class POIImportExportForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(POIImportExportForm))
        Me.CloseButton = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DeleteCurrentPOISetButton = New System.Windows.Forms.Button()
        Me.DeleteImportPOISetButton = New System.Windows.Forms.Button()
        Me.ExportPOISetButton = New System.Windows.Forms.Button()
        Me.ImportPOISetButton = New System.Windows.Forms.Button()
        Me.OpenImportPOIDBButton = New System.Windows.Forms.Button()
        Me.CurrentPOIDBTextBox = New System.Windows.Forms.TextBox()
        Me.ImportPOIDBTextBox = New System.Windows.Forms.TextBox()
        Me.CurrentPOISetDataGrid = New System.Windows.Forms.DataGridView()
        Me.ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CurrentPOIDBLabel = New System.Windows.Forms.Label()
        Me.CurrentPOISetsLabel = New System.Windows.Forms.Label()
        Me.ImportPOISetsLabel = New System.Windows.Forms.Label()
        Me.ImportPOIDBLabel = New System.Windows.Forms.Label()
        Me.OpenCurrentPOIDBButton = New System.Windows.Forms.Button()
        Me.ImportPOISetDataGrid = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.CurrentPOISetDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImportPOISetDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CloseButton
        '
        resources.ApplyResources(Me.CloseButton, "CloseButton")
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.UseVisualStyleBackColor = True
        '
        'DeleteCurrentPOISetButton
        '
        resources.ApplyResources(Me.DeleteCurrentPOISetButton, "DeleteCurrentPOISetButton")
        Me.DeleteCurrentPOISetButton.Name = "DeleteCurrentPOISetButton"
        Me.ToolTip1.SetToolTip(Me.DeleteCurrentPOISetButton, resources.GetString("DeleteCurrentPOISetButton.ToolTip"))
        Me.DeleteCurrentPOISetButton.UseVisualStyleBackColor = True
        '
        'DeleteImportPOISetButton
        '
        resources.ApplyResources(Me.DeleteImportPOISetButton, "DeleteImportPOISetButton")
        Me.DeleteImportPOISetButton.Name = "DeleteImportPOISetButton"
        Me.ToolTip1.SetToolTip(Me.DeleteImportPOISetButton, resources.GetString("DeleteImportPOISetButton.ToolTip"))
        Me.DeleteImportPOISetButton.UseVisualStyleBackColor = True
        '
        'ExportPOISetButton
        '
        resources.ApplyResources(Me.ExportPOISetButton, "ExportPOISetButton")
        Me.ExportPOISetButton.Name = "ExportPOISetButton"
        Me.ToolTip1.SetToolTip(Me.ExportPOISetButton, resources.GetString("ExportPOISetButton.ToolTip"))
        Me.ExportPOISetButton.UseVisualStyleBackColor = True
        '
        'ImportPOISetButton
        '
        resources.ApplyResources(Me.ImportPOISetButton, "ImportPOISetButton")
        Me.ImportPOISetButton.Name = "ImportPOISetButton"
        Me.ToolTip1.SetToolTip(Me.ImportPOISetButton, resources.GetString("ImportPOISetButton.ToolTip"))
        Me.ImportPOISetButton.UseVisualStyleBackColor = True
        '
        'OpenImportPOIDBButton
        '
        resources.ApplyResources(Me.OpenImportPOIDBButton, "OpenImportPOIDBButton")
        Me.OpenImportPOIDBButton.Name = "OpenImportPOIDBButton"
        Me.ToolTip1.SetToolTip(Me.OpenImportPOIDBButton, resources.GetString("OpenImportPOIDBButton.ToolTip"))
        Me.OpenImportPOIDBButton.UseVisualStyleBackColor = True
        '
        'CurrentPOIDBTextBox
        '
        Me.CurrentPOIDBTextBox.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.CurrentPOIDBTextBox, "CurrentPOIDBTextBox")
        Me.CurrentPOIDBTextBox.Name = "CurrentPOIDBTextBox"
        Me.CurrentPOIDBTextBox.ReadOnly = True
        '
        'ImportPOIDBTextBox
        '
        Me.ImportPOIDBTextBox.BackColor = System.Drawing.SystemColors.ControlLightLight
        resources.ApplyResources(Me.ImportPOIDBTextBox, "ImportPOIDBTextBox")
        Me.ImportPOIDBTextBox.Name = "ImportPOIDBTextBox"
        Me.ImportPOIDBTextBox.ReadOnly = True
        '
        'CurrentPOISetDataGrid
        '
        Me.CurrentPOISetDataGrid.AllowUserToAddRows = False
        Me.CurrentPOISetDataGrid.AllowUserToDeleteRows = False
        Me.CurrentPOISetDataGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.CurrentPOISetDataGrid, "CurrentPOISetDataGrid")
        Me.CurrentPOISetDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CurrentPOISetDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ID, Me.Description})
        Me.CurrentPOISetDataGrid.Name = "CurrentPOISetDataGrid"
        '
        'ID
        '
        resources.ApplyResources(Me.ID, "ID")
        Me.ID.Name = "ID"
        Me.ID.ReadOnly = True
        '
        'Description
        '
        Me.Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.Description, "Description")
        Me.Description.Name = "Description"
        Me.Description.ReadOnly = True
        '
        'CurrentPOIDBLabel
        '
        resources.ApplyResources(Me.CurrentPOIDBLabel, "CurrentPOIDBLabel")
        Me.CurrentPOIDBLabel.Name = "CurrentPOIDBLabel"
        '
        'CurrentPOISetsLabel
        '
        resources.ApplyResources(Me.CurrentPOISetsLabel, "CurrentPOISetsLabel")
        Me.CurrentPOISetsLabel.Name = "CurrentPOISetsLabel"
        '
        'ImportPOISetsLabel
        '
        resources.ApplyResources(Me.ImportPOISetsLabel, "ImportPOISetsLabel")
        Me.ImportPOISetsLabel.Name = "ImportPOISetsLabel"
        '
        'ImportPOIDBLabel
        '
        resources.ApplyResources(Me.ImportPOIDBLabel, "ImportPOIDBLabel")
        Me.ImportPOIDBLabel.Name = "ImportPOIDBLabel"
        '
        'OpenCurrentPOIDBButton
        '
        resources.ApplyResources(Me.OpenCurrentPOIDBButton, "OpenCurrentPOIDBButton")
        Me.OpenCurrentPOIDBButton.Name = "OpenCurrentPOIDBButton"
        Me.OpenCurrentPOIDBButton.UseVisualStyleBackColor = True
        '
        'ImportPOISetDataGrid
        '
        Me.ImportPOISetDataGrid.AllowUserToAddRows = False
        Me.ImportPOISetDataGrid.AllowUserToDeleteRows = False
        Me.ImportPOISetDataGrid.AllowUserToResizeRows = False
        resources.ApplyResources(Me.ImportPOISetDataGrid, "ImportPOISetDataGrid")
        Me.ImportPOISetDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ImportPOISetDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.ImportPOISetDataGrid.Name = "ImportPOISetDataGrid"
        '
        'DataGridViewTextBoxColumn3
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn3, "DataGridViewTextBoxColumn3")
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.DataGridViewTextBoxColumn4, "DataGridViewTextBoxColumn4")
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn1
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'POIImportExportForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ImportPOISetDataGrid)
        Me.Controls.Add(Me.OpenCurrentPOIDBButton)
        Me.Controls.Add(Me.ImportPOISetsLabel)
        Me.Controls.Add(Me.ImportPOIDBLabel)
        Me.Controls.Add(Me.CurrentPOISetsLabel)
        Me.Controls.Add(Me.CurrentPOIDBLabel)
        Me.Controls.Add(Me.ImportPOISetButton)
        Me.Controls.Add(Me.ExportPOISetButton)
        Me.Controls.Add(Me.DeleteImportPOISetButton)
        Me.Controls.Add(Me.DeleteCurrentPOISetButton)
        Me.Controls.Add(Me.CurrentPOISetDataGrid)
        Me.Controls.Add(Me.ImportPOIDBTextBox)
        Me.Controls.Add(Me.OpenImportPOIDBButton)
        Me.Controls.Add(Me.CurrentPOIDBTextBox)
        Me.Controls.Add(Me.CloseButton)
        Me.Name = "POIImportExportForm"
        CType(Me.CurrentPOISetDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImportPOISetDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents CurrentPOIDBTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ImportPOIDBTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OpenImportPOIDBButton As System.Windows.Forms.Button
    Friend WithEvents CurrentPOISetDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents DeleteCurrentPOISetButton As System.Windows.Forms.Button
    Friend WithEvents DeleteImportPOISetButton As System.Windows.Forms.Button
    Friend WithEvents ExportPOISetButton As System.Windows.Forms.Button
    Friend WithEvents ImportPOISetButton As System.Windows.Forms.Button
    Friend WithEvents CurrentPOIDBLabel As System.Windows.Forms.Label
    Friend WithEvents CurrentPOISetsLabel As System.Windows.Forms.Label
    Friend WithEvents ImportPOISetsLabel As System.Windows.Forms.Label
    Friend WithEvents ImportPOIDBLabel As System.Windows.Forms.Label
    Friend WithEvents OpenCurrentPOIDBButton As System.Windows.Forms.Button
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImportPOISetDataGrid As System.Windows.Forms.DataGridView
    Friend WithEvents ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
