<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Legend
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Legend))
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.LegendDataGridView = New System.Windows.Forms.DataGridView
        Me.LegendColor = New System.Windows.Forms.DataGridViewImageColumn
        Me.Value = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AvgValueBetweenColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AvgValueAboveLowerValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FluxBetweenColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FluxAboveLowerValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AreaBetweenColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AreaAboveLowerValueColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.WidthColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.HeightColumn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.LegendDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LegendDataGridView
        '
        Me.LegendDataGridView.AllowUserToAddRows = False
        Me.LegendDataGridView.AllowUserToDeleteRows = False
        Me.LegendDataGridView.AllowUserToResizeColumns = False
        Me.LegendDataGridView.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        Me.LegendDataGridView.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.LegendDataGridView.BackgroundColor = System.Drawing.Color.White
        Me.LegendDataGridView.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.LegendDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LegendDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LegendColor, Me.Value, Me.AvgValueBetweenColumn, Me.AvgValueAboveLowerValueColumn, Me.FluxBetweenColumn, Me.FluxAboveLowerValueColumn, Me.AreaBetweenColumn, Me.AreaAboveLowerValueColumn, Me.WidthColumn, Me.HeightColumn})
        Me.LegendDataGridView.Dock = System.Windows.Forms.DockStyle.Top
        Me.LegendDataGridView.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.LegendDataGridView.Location = New System.Drawing.Point(0, 0)
        Me.LegendDataGridView.Name = "LegendDataGridView"
        Me.LegendDataGridView.ReadOnly = True
        Me.LegendDataGridView.RowHeadersVisible = False
        Me.LegendDataGridView.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.LegendDataGridView.Size = New System.Drawing.Size(424, 290)
        Me.LegendDataGridView.TabIndex = 7
        '
        'LegendColor
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = CType(resources.GetObject("DataGridViewCellStyle2.NullValue"), Object)
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.LegendColor.DefaultCellStyle = DataGridViewCellStyle2
        Me.LegendColor.HeaderText = ""
        Me.LegendColor.Name = "LegendColor"
        Me.LegendColor.ReadOnly = True
        Me.LegendColor.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LegendColor.Width = 18
        '
        'Value
        '
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Value.DefaultCellStyle = DataGridViewCellStyle20
        Me.Value.HeaderText = "Title"
        Me.Value.Name = "Value"
        Me.Value.ReadOnly = True
        Me.Value.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Value.Width = 104
        '
        'AvgValueBetweenColumn
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "N3"
        DataGridViewCellStyle21.NullValue = Nothing
        Me.AvgValueBetweenColumn.DefaultCellStyle = DataGridViewCellStyle21
        Me.AvgValueBetweenColumn.HeaderText = "Avg"
        Me.AvgValueBetweenColumn.Name = "AvgValueBetweenColumn"
        Me.AvgValueBetweenColumn.ReadOnly = True
        '
        'AvgValueAboveLowerValueColumn
        '
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Format = "N3"
        DataGridViewCellStyle22.NullValue = Nothing
        Me.AvgValueAboveLowerValueColumn.DefaultCellStyle = DataGridViewCellStyle22
        Me.AvgValueAboveLowerValueColumn.HeaderText = "Avg>Lower"
        Me.AvgValueAboveLowerValueColumn.Name = "AvgValueAboveLowerValueColumn"
        Me.AvgValueAboveLowerValueColumn.ReadOnly = True
        '
        'FluxBetweenColumn
        '
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "N1"
        DataGridViewCellStyle23.NullValue = Nothing
        Me.FluxBetweenColumn.DefaultCellStyle = DataGridViewCellStyle23
        Me.FluxBetweenColumn.HeaderText = "Flux (lm)"
        Me.FluxBetweenColumn.Name = "FluxBetweenColumn"
        Me.FluxBetweenColumn.ReadOnly = True
        '
        'FluxAboveLowerValueColumn
        '
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle24.Format = "N1"
        DataGridViewCellStyle24.NullValue = Nothing
        Me.FluxAboveLowerValueColumn.DefaultCellStyle = DataGridViewCellStyle24
        Me.FluxAboveLowerValueColumn.HeaderText = "Flux>Lower (lm)"
        Me.FluxAboveLowerValueColumn.Name = "FluxAboveLowerValueColumn"
        Me.FluxAboveLowerValueColumn.ReadOnly = True
        Me.FluxAboveLowerValueColumn.Width = 105
        '
        'AreaBetweenColumn
        '
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.Format = "N2"
        DataGridViewCellStyle25.NullValue = Nothing
        Me.AreaBetweenColumn.DefaultCellStyle = DataGridViewCellStyle25
        Me.AreaBetweenColumn.HeaderText = "Area (%)"
        Me.AreaBetweenColumn.Name = "AreaBetweenColumn"
        Me.AreaBetweenColumn.ReadOnly = True
        '
        'AreaAboveLowerValueColumn
        '
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle26.Format = "N2"
        DataGridViewCellStyle26.NullValue = Nothing
        Me.AreaAboveLowerValueColumn.DefaultCellStyle = DataGridViewCellStyle26
        Me.AreaAboveLowerValueColumn.HeaderText = "Area>Lower (%)"
        Me.AreaAboveLowerValueColumn.Name = "AreaAboveLowerValueColumn"
        Me.AreaAboveLowerValueColumn.ReadOnly = True
        Me.AreaAboveLowerValueColumn.Width = 105
        '
        'WidthColumn
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "N3"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.WidthColumn.DefaultCellStyle = DataGridViewCellStyle3
        Me.WidthColumn.HeaderText = "Width"
        Me.WidthColumn.Name = "WidthColumn"
        Me.WidthColumn.ReadOnly = True
        '
        'HeightColumn
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N3"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.HeightColumn.DefaultCellStyle = DataGridViewCellStyle4
        Me.HeightColumn.HeaderText = "Height"
        Me.HeightColumn.Name = "HeightColumn"
        Me.HeightColumn.ReadOnly = True
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.ControlLightLight
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn1.HeaderText = "Title"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn1.Width = 102
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N4"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn2.HeaderText = "Avg"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        Me.DataGridViewTextBoxColumn2.Width = 60
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N4"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn3.HeaderText = "Area"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Visible = False
        Me.DataGridViewTextBoxColumn3.Width = 60
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N4"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn4.HeaderText = "Width"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Visible = False
        Me.DataGridViewTextBoxColumn4.Width = 60
        '
        'DataGridViewTextBoxColumn5
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N4"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridViewTextBoxColumn5.HeaderText = "Height"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Visible = False
        Me.DataGridViewTextBoxColumn5.Width = 60
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N4"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn6.HeaderText = "Width"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 75
        '
        'DataGridViewTextBoxColumn7
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N4"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle11
        Me.DataGridViewTextBoxColumn7.HeaderText = "Height"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 75
        '
        'DataGridViewTextBoxColumn8
        '
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "N3"
        DataGridViewCellStyle12.NullValue = Nothing
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle12
        Me.DataGridViewTextBoxColumn8.HeaderText = "Width"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'DataGridViewTextBoxColumn9
        '
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "N3"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle13
        Me.DataGridViewTextBoxColumn9.HeaderText = "Height"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'Legend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LegendDataGridView)
        Me.Name = "Legend"
        Me.Size = New System.Drawing.Size(424, 290)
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
    Friend WithEvents LegendColor As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Value As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AvgValueBetweenColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AvgValueAboveLowerValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FluxBetweenColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FluxAboveLowerValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AreaBetweenColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AreaAboveLowerValueColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WidthColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents HeightColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
