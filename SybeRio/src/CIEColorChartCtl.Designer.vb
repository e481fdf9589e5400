<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CIEColorChartCtl
    Inherits System.Windows.Forms.UserControl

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
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.tsCIEOptions = New System.Windows.Forms.ToolStripButton()
        Me.tsCIEClear = New System.Windows.Forms.ToolStripButton()
        Me.tsCIECrosshairs = New System.Windows.Forms.ToolStripButton()
        Me.tsCIEImage = New System.Windows.Forms.ToolStripButton()
        Me.tsCIESizeToFit = New System.Windows.Forms.ToolStripButton()
        Me.tsCIEZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.tsCIEZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.tsCIE1To1 = New System.Windows.Forms.ToolStripButton()
        Me.PlotPointsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DeltaEToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.tsCIESeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsCIESeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsCIESeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.VDSizeToolStripLabel = New System.Windows.Forms.ToolStripLabel()
        Me.VDSizeToolStripRiDouble = New SybeRio.ToolStripRiDouble()
        Me.ExportToolStripButton = New System.Windows.Forms.ToolStripSplitButton()
        Me.TextFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExcelFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.RiBitmapCtl1 = New SybeRio.RiBitmapCtl()
        Me.ColorChart = New SybeRio.CIEImage(Me.components)
        Me.CIEColorListDataGridView = New System.Windows.Forms.DataGridView()
        Me.InclinationColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.AzimuthXColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CyColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.uColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.vColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CCTColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.XColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.YColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ZColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PassFailColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolBar.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.CIEColorListDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBar
        '
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsCIEOptions, Me.tsCIESeparator1, Me.tsCIEClear, Me.tsCIESeparator3, Me.tsCIECrosshairs, Me.tsCIEImage, Me.tsCIESeparator4, Me.tsCIESizeToFit, Me.tsCIEZoomIn, Me.tsCIEZoomOut, Me.tsCIE1To1, Me.ToolStripSeparator1, Me.VDSizeToolStripLabel, Me.VDSizeToolStripRiDouble, Me.PlotPointsToolStripButton, Me.DeltaEToolStripButton, Me.ExportToolStripButton, Me.ToolStripSeparator2, Me.HelpToolStripButton})
        Me.ToolBar.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.Size = New System.Drawing.Size(800, 25)
        Me.ToolBar.TabIndex = 0
        '
        'tsCIEOptions
        '
        Me.tsCIEOptions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIEOptions.Image = Global.SybeRio.My.Resources.Resources.Options
        Me.tsCIEOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIEOptions.Name = "tsCIEOptions"
        Me.tsCIEOptions.Size = New System.Drawing.Size(23, 22)
        Me.tsCIEOptions.Text = "Options"
        '
        'tsCIEClear
        '
        Me.tsCIEClear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIEClear.Image = Global.SybeRio.My.Resources.Resources.clear
        Me.tsCIEClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIEClear.Name = "tsCIEClear"
        Me.tsCIEClear.Size = New System.Drawing.Size(23, 22)
        Me.tsCIEClear.Text = "Clear"
        '
        'tsCIECrosshairs
        '
        Me.tsCIECrosshairs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIECrosshairs.Image = Global.SybeRio.My.Resources.Resources.Crosshairs
        Me.tsCIECrosshairs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIECrosshairs.Name = "tsCIECrosshairs"
        Me.tsCIECrosshairs.Size = New System.Drawing.Size(23, 22)
        Me.tsCIECrosshairs.Text = "Crosshairs"
        Me.tsCIECrosshairs.CheckOnClick = True
        '
        'tsCIEImage
        '
        Me.tsCIEImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIEImage.Image = Global.SybeRio.My.Resources.Resources.tools_icon
        Me.tsCIEImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIEImage.Name = "tsCIEImage"
        Me.tsCIEImage.Size = New System.Drawing.Size(23, 22)
        Me.tsCIEImage.Text = "Show Image"
        Me.tsCIEImage.CheckOnClick = True
        '
        'tsCIESizeToFit
        '
        Me.tsCIESizeToFit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIESizeToFit.Image = Global.SybeRio.My.Resources.Resources.SizetoFit
        Me.tsCIESizeToFit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIESizeToFit.Name = "tsCIESizeToFit"
        Me.tsCIESizeToFit.Size = New System.Drawing.Size(23, 22)
        Me.tsCIESizeToFit.Text = "Size to Fit"
        '
        'tsCIEZoomIn
        '
        Me.tsCIEZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIEZoomIn.Image = Global.SybeRio.My.Resources.Resources.ZoomIn
        Me.tsCIEZoomIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIEZoomIn.Name = "tsCIEZoomIn"
        Me.tsCIEZoomIn.Size = New System.Drawing.Size(23, 22)
        Me.tsCIEZoomIn.Text = "Zoom In"
        '
        'tsCIEZoomOut
        '
        Me.tsCIEZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIEZoomOut.Image = Global.SybeRio.My.Resources.Resources.ZoomOut
        Me.tsCIEZoomOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIEZoomOut.Name = "tsCIEZoomOut"
        Me.tsCIEZoomOut.Size = New System.Drawing.Size(23, 22)
        Me.tsCIEZoomOut.Text = "Zoom Out"
        '
        'tsCIE1To1
        '
        Me.tsCIE1To1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsCIE1To1.Image = Global.SybeRio.My.Resources.Resources.oneto1
        Me.tsCIE1To1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCIE1To1.Name = "tsCIE1To1"
        Me.tsCIE1To1.Size = New System.Drawing.Size(23, 22)
        Me.tsCIE1To1.Text = "1 to 1"
        '
        'PlotPointsToolStripButton
        '
        Me.PlotPointsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PlotPointsToolStripButton.Image = Global.SybeRio.My.Resources.Resources.Circle
        Me.PlotPointsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.PlotPointsToolStripButton.Name = "PlotPointsToolStripButton"
        Me.PlotPointsToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.PlotPointsToolStripButton.Text = "Plot Points"
        Me.PlotPointsToolStripButton.CheckOnClick = True
        '
        'DeltaEToolStripButton
        '
        Me.DeltaEToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.DeltaEToolStripButton.Image = Global.SybeRio.My.Resources.Resources.spectraDeltaE
        Me.DeltaEToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeltaEToolStripButton.Name = "DeltaEToolStripButton"
        Me.DeltaEToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.DeltaEToolStripButton.Text = "Delta u'v' Line"
        Me.DeltaEToolStripButton.CheckOnClick = True
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = Global.SybeRio.My.Resources.Resources.Help
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.HelpToolStripButton.Text = "Help"
        Me.tsCIEImage.Checked = True
        Me.tsCIEImage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsCIESizeToFit.CheckOnClick = True
        Me.tsCIESizeToFit.Checked = True
        Me.tsCIESizeToFit.CheckState = System.Windows.Forms.CheckState.Checked
        '
        'tsCIESeparator1
        '
        Me.tsCIESeparator1.Name = "tsCIESeparator1"
        Me.tsCIESeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsCIESeparator3
        '
        Me.tsCIESeparator3.Name = "tsCIESeparator3"
        Me.tsCIESeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsCIESeparator4
        '
        Me.tsCIESeparator4.Name = "tsCIESeparator4"
        Me.tsCIESeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 25)
        '
        'VDSizeToolStripLabel
        '
        Me.VDSizeToolStripLabel.Name = "VDSizeToolStripLabel"
        Me.VDSizeToolStripLabel.Size = New System.Drawing.Size(50, 22)
        Me.VDSizeToolStripLabel.Text = "VD Size:"
        '
        'VDSizeToolStripRiDouble
        '
        Me.VDSizeToolStripRiDouble.DecimalPlaces = 0
        Me.VDSizeToolStripRiDouble.Minimum = 1
        Me.VDSizeToolStripRiDouble.Name = "VDSizeToolStripRiDouble"
        Me.VDSizeToolStripRiDouble.Size = New System.Drawing.Size(50, 25)
        Me.VDSizeToolStripRiDouble.ToolTipText = "Size in pixels of the square region plotted with Plot Points"
        Me.VDSizeToolStripRiDouble.Value = 20
        '
        'ExportToolStripButton
        '
        Me.ExportToolStripButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TextFileToolStripMenuItem, Me.ExcelFileToolStripMenuItem})
        Me.ExportToolStripButton.Image = Global.SybeRio.My.Resources.Resources.Export
        Me.ExportToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExportToolStripButton.Name = "ExportToolStripButton"
        Me.ExportToolStripButton.Size = New System.Drawing.Size(32, 22)
        Me.ExportToolStripButton.Text = "Export"
        '
        'TextFileToolStripMenuItem
        '
        Me.TextFileToolStripMenuItem.Image = Global.SybeRio.My.Resources.Resources.TextFile
        Me.TextFileToolStripMenuItem.Name = "TextFileToolStripMenuItem"
        Me.TextFileToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.TextFileToolStripMenuItem.Text = " &Text File"
        '
        'ExcelFileToolStripMenuItem
        '
        Me.ExcelFileToolStripMenuItem.Image = Global.SybeRio.My.Resources.Resources.Excel
        Me.ExcelFileToolStripMenuItem.Name = "ExcelFileToolStripMenuItem"
        Me.ExcelFileToolStripMenuItem.Size = New System.Drawing.Size(123, 22)
        Me.ExcelFileToolStripMenuItem.Text = " &Excel File"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 25)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.CIEColorListDataGridView)
        Me.SplitContainer2.Size = New System.Drawing.Size(800, 575)
        Me.SplitContainer2.SplitterDistance = 420
        Me.SplitContainer2.TabIndex = 1
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1.Controls.Add(Me.RiBitmapCtl1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ColorChart)
        Me.SplitContainer1.Size = New System.Drawing.Size(800, 420)
        Me.SplitContainer1.SplitterDistance = 400
        Me.SplitContainer1.TabIndex = 0
        '
        'RiBitmapCtl1
        '
        Me.RiBitmapCtl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RiBitmapCtl1.Location = New System.Drawing.Point(0, 0)
        Me.RiBitmapCtl1.Name = "RiBitmapCtl1"
        Me.RiBitmapCtl1.Size = New System.Drawing.Size(400, 420)
        Me.RiBitmapCtl1.TabIndex = 0
        '
        'ColorChart
        '
        Me.ColorChart.BackColor = System.Drawing.Color.White
        Me.ColorChart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ColorChart.Location = New System.Drawing.Point(0, 0)
        Me.ColorChart.Name = "ColorChart"
        Me.ColorChart.Size = New System.Drawing.Size(396, 420)
        Me.ColorChart.TabIndex = 0
        '
        'CIEColorListDataGridView
        '
        Me.CIEColorListDataGridView.AllowUserToAddRows = False
        Me.CIEColorListDataGridView.AllowUserToDeleteRows = False
        Me.CIEColorListDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.CIEColorListDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.InclinationColumn, Me.AzimuthXColumn, Me.CxColumn, Me.CyColumn, Me.uColumn, Me.vColumn, Me.CCTColumn, Me.XColumn, Me.YColumn, Me.ZColumn, Me.PassFailColumn})
        Me.CIEColorListDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CIEColorListDataGridView.Location = New System.Drawing.Point(0, 0)
        Me.CIEColorListDataGridView.Name = "CIEColorListDataGridView"
        Me.CIEColorListDataGridView.ReadOnly = True
        Me.CIEColorListDataGridView.RowHeadersWidth = 40
        Me.CIEColorListDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.CIEColorListDataGridView.Size = New System.Drawing.Size(800, 151)
        Me.CIEColorListDataGridView.TabIndex = 0
        '
        'InclinationColumn
        '
        Me.InclinationColumn.HeaderText = "Inclination"
        Me.InclinationColumn.Name = "InclinationColumn"
        Me.InclinationColumn.ReadOnly = True
        Me.InclinationColumn.Width = 64
        '
        'AzimuthXColumn
        '
        Me.AzimuthXColumn.HeaderText = "Azimuth X"
        Me.AzimuthXColumn.Name = "AzimuthXColumn"
        Me.AzimuthXColumn.ReadOnly = True
        Me.AzimuthXColumn.Width = 64
        '
        'CxColumn
        '
        Me.CxColumn.HeaderText = "Cx"
        Me.CxColumn.Name = "CxColumn"
        Me.CxColumn.ReadOnly = True
        Me.CxColumn.Width = 64
        '
        'CyColumn
        '
        Me.CyColumn.HeaderText = "Cy"
        Me.CyColumn.Name = "CyColumn"
        Me.CyColumn.ReadOnly = True
        Me.CyColumn.Width = 64
        '
        'uColumn
        '
        Me.uColumn.HeaderText = "u'"
        Me.uColumn.Name = "uColumn"
        Me.uColumn.ReadOnly = True
        Me.uColumn.Width = 64
        '
        'vColumn
        '
        Me.vColumn.HeaderText = "v'"
        Me.vColumn.Name = "vColumn"
        Me.vColumn.ReadOnly = True
        Me.vColumn.Width = 64
        '
        'CCTColumn
        '
        Me.CCTColumn.HeaderText = "CCT"
        Me.CCTColumn.Name = "CCTColumn"
        Me.CCTColumn.ReadOnly = True
        Me.CCTColumn.Width = 64
        '
        'XColumn
        '
        Me.XColumn.HeaderText = "X"
        Me.XColumn.Name = "XColumn"
        Me.XColumn.ReadOnly = True
        Me.XColumn.Width = 64
        '
        'YColumn
        '
        Me.YColumn.HeaderText = "Y"
        Me.YColumn.Name = "YColumn"
        Me.YColumn.ReadOnly = True
        Me.YColumn.Width = 64
        '
        'ZColumn
        '
        Me.ZColumn.HeaderText = "Z"
        Me.ZColumn.Name = "ZColumn"
        Me.ZColumn.ReadOnly = True
        Me.ZColumn.Width = 64
        '
        'PassFailColumn
        '
        Me.PassFailColumn.HeaderText = "Pass/Fail"
        Me.PassFailColumn.Name = "PassFailColumn"
        Me.PassFailColumn.ReadOnly = True
        Me.PassFailColumn.Width = 64
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.Filter = "Text files (*.txt)|*.txt|Excel files (*.xls)|*.xls"
        '
        'CIEColorChartCtl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer2)
        Me.Controls.Add(Me.ToolBar)
        Me.Name = "CIEColorChartCtl"
        Me.Size = New System.Drawing.Size(800, 600)
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.CIEColorListDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ColorChart As SybeRio.CIEImage
    Friend WithEvents tsCIEOptions As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCIESeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsCIEClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCIESeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsCIECrosshairs As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCIEImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCIESeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsCIESizeToFit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCIEZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCIEZoomOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCIE1To1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents VDSizeToolStripLabel As System.Windows.Forms.ToolStripLabel
    Friend WithEvents RiBitmapCtl1 As SybeRio.RiBitmapCtl
    Friend WithEvents VDSizeToolStripRiDouble As SybeRio.ToolStripRiDouble
    Friend WithEvents PlotPointsToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeltaEToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents CIEColorListDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn10 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ExportToolStripButton As System.Windows.Forms.ToolStripSplitButton
    Private WithEvents TextFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ExcelFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents DataGridViewTextBoxColumn11 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents InclinationColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AzimuthXColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CyColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents uColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents vColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CCTColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents XColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents YColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ZColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PassFailColumn As System.Windows.Forms.DataGridViewTextBoxColumn

End Class
