<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Legend
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.LegendDataGridView = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LegendColor = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AvgValueBetweenColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AvgValueAboveLowerValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FluxBetweenColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FluxAboveLowerValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AreaBetweenColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AreaAboveLowerValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WidthColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.HeightColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.LegendDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LegendDataGridView
        '
        Me.LegendDataGridView.AllowUserToAddRows = False
        Me.LegendDataGridView.AllowUserToDeleteRows = False
        Me.LegendDataGridView.AllowUserToResizeColumns = False
        Me.LegendDataGridView.AllowUserToResizeRows = False
        Me.LegendDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LegendDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LegendColor, Me.Value, Me.AvgValueBetweenColumn, Me.AvgValueAboveLowerValueColumn, Me.FluxBetweenColumn, Me.FluxAboveLowerValueColumn, Me.AreaBetweenColumn, Me.AreaAboveLowerValueColumn, Me.WidthColumn, Me.HeightColumn})
        Me.LegendDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LegendDataGridView.Location = New System.Drawing.Point(0, 0)
        Me.LegendDataGridView.MultiSelect = False
        Me.LegendDataGridView.Name = "LegendDataGridView"
        Me.LegendDataGridView.ReadOnly = True
        Me.LegendDataGridView.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.LegendDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.LegendDataGridView.Size = New System.Drawing.Size(397, 256)
        Me.LegendDataGridView.TabIndex = 0
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.FillWeight = 1.0!
        Me.DataGridViewTextBoxColumn1.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.FillWeight = 1.0!
        Me.DataGridViewTextBoxColumn2.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.FillWeight = 1.0!
        Me.DataGridViewTextBoxColumn3.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.FillWeight = 1.0!
        Me.DataGridViewTextBoxColumn4.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.FillWeight = 1.0!
        Me.DataGridViewTextBoxColumn5.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.FillWeight = 1.0!
        Me.DataGridViewTextBoxColumn6.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.FillWeight = 1.0!
        Me.DataGridViewTextBoxColumn7.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.FillWeight = 1.0!
        Me.DataGridViewTextBoxColumn8.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.FillWeight = 1.0!
        Me.DataGridViewTextBoxColumn9.HeaderText = "Text"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        '
        'LegendColor
        '
        Me.LegendColor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.LegendColor.HeaderText = "Color"
        Me.LegendColor.Name = "LegendColor"
        Me.LegendColor.ReadOnly = True
        Me.LegendColor.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LegendColor.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Value
        '
        Me.Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Value.FillWeight = 1.0!
        Me.Value.HeaderText = "Value"
        Me.Value.Name = "Value"
        '
        'AvgValueBetweenColumn
        '
        Me.AvgValueBetweenColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.AvgValueBetweenColumn.FillWeight = 1.0!
        Me.AvgValueBetweenColumn.HeaderText = "Avg. Between"
        Me.AvgValueBetweenColumn.Name = "AvgValueBetweenColumn"
        '
        'AvgValueAboveLowerValueColumn
        '
        Me.AvgValueAboveLowerValueColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.AvgValueAboveLowerValueColumn.FillWeight = 1.0!
        Me.AvgValueAboveLowerValueColumn.HeaderText = "Avg. Above Lower Value"
        Me.AvgValueAboveLowerValueColumn.Name = "AvgValueAboveLowerValueColumn"
        '
        'FluxBetweenColumn
        '
        Me.FluxBetweenColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FluxBetweenColumn.FillWeight = 1.0!
        Me.FluxBetweenColumn.HeaderText = "Flux Between"
        Me.FluxBetweenColumn.Name = "FluxBetweenColumn"
        '
        'FluxAboveLowerValueColumn
        '
        Me.FluxAboveLowerValueColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.FluxAboveLowerValueColumn.FillWeight = 1.0!
        Me.FluxAboveLowerValueColumn.HeaderText = "Flux Above Lower Value"
        Me.FluxAboveLowerValueColumn.Name = "FluxAboveLowerValueColumn"
        '
        'AreaBetweenColumn
        '
        Me.AreaBetweenColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.AreaBetweenColumn.FillWeight = 1.0!
        Me.AreaBetweenColumn.HeaderText = "Area Between"
        Me.AreaBetweenColumn.Name = "AreaBetweenColumn"
        '
        'AreaAboveLowerValueColumn
        '
        Me.AreaAboveLowerValueColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.AreaAboveLowerValueColumn.FillWeight = 1.0!
        Me.AreaAboveLowerValueColumn.HeaderText = "Area Above Lower Value"
        Me.AreaAboveLowerValueColumn.Name = "AreaAboveLowerValueColumn"
        '
        'WidthColumn
        '
        Me.WidthColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.WidthColumn.FillWeight = 1.0!
        Me.WidthColumn.HeaderText = "Width"
        Me.WidthColumn.Name = "WidthColumn"
        '
        'HeightColumn
        '
        Me.HeightColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.HeightColumn.FillWeight = 1.0!
        Me.HeightColumn.HeaderText = "Height"
        Me.HeightColumn.Name = "HeightColumn"
        '
        'Legend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Azure
        Me.Controls.Add(Me.LegendDataGridView)
        Me.Name = "Legend"
        Me.Size = New System.Drawing.Size(397, 256)
        CType(Me.LegendDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LegendDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LegendColor As DataGridViewImageColumn
    Friend WithEvents Value As DataGridViewTextBoxColumn
    Friend WithEvents AvgValueBetweenColumn As DataGridViewTextBoxColumn
    Friend WithEvents AvgValueAboveLowerValueColumn As DataGridViewTextBoxColumn
    Friend WithEvents FluxBetweenColumn As DataGridViewTextBoxColumn
    Friend WithEvents FluxAboveLowerValueColumn As DataGridViewTextBoxColumn
    Friend WithEvents AreaBetweenColumn As DataGridViewTextBoxColumn
    Friend WithEvents AreaAboveLowerValueColumn As DataGridViewTextBoxColumn
    Friend WithEvents WidthColumn As DataGridViewTextBoxColumn
    Friend WithEvents HeightColumn As DataGridViewTextBoxColumn

End Class
