<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiAreaColorCalibrationForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MultiAreaColorCalibrationForm))
        Me.DefinePOISplitContainer = New System.Windows.Forms.SplitContainer()
        Me.RiBitmapCtl1 = New SybeRio.RiBitmapCtl()
        Me.DefinePOIToolStrip = New System.Windows.Forms.ToolStrip()
        Me.POIDataGridView = New System.Windows.Forms.DataGridView()
        Me.DescriptionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LocationScalingColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.LocationXColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LocationYColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GeometryColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColorCalColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.BaseToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.DescriptionToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CrossHairsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.RectangleToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.NewToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DefinePOISplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DefinePOISplitContainer.Panel1.SuspendLayout()
        Me.DefinePOISplitContainer.Panel2.SuspendLayout()
        Me.DefinePOISplitContainer.SuspendLayout()
        Me.DefinePOIToolStrip.SuspendLayout()
        CType(Me.POIDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip3.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DefinePOISplitContainer
        '
        Me.DefinePOISplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DefinePOISplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.DefinePOISplitContainer.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.DefinePOISplitContainer.Name = "DefinePOISplitContainer"
        Me.DefinePOISplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'DefinePOISplitContainer.Panel1
        '
        Me.DefinePOISplitContainer.Panel1.Controls.Add(Me.RiBitmapCtl1)
        Me.DefinePOISplitContainer.Panel1.Controls.Add(Me.DefinePOIToolStrip)
        Me.DefinePOISplitContainer.Panel1.Controls.Add(Me.ToolStrip1)
        '
        'DefinePOISplitContainer.Panel2
        '
        Me.DefinePOISplitContainer.Panel2.Controls.Add(Me.POIDataGridView)
        Me.DefinePOISplitContainer.Panel2.Controls.Add(Me.ToolStrip3)
        Me.DefinePOISplitContainer.Size = New System.Drawing.Size(859, 550)
        Me.DefinePOISplitContainer.SplitterDistance = 297
        Me.DefinePOISplitContainer.SplitterWidth = 5
        Me.DefinePOISplitContainer.TabIndex = 2
        '
        'RiBitmapCtl1
        '
        Me.RiBitmapCtl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RiBitmapCtl1.Location = New System.Drawing.Point(0, 56)
        Me.RiBitmapCtl1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.RiBitmapCtl1.Name = "RiBitmapCtl1"
        Me.RiBitmapCtl1.Size = New System.Drawing.Size(859, 241)
        Me.RiBitmapCtl1.TabIndex = 0
        '
        'DefinePOIToolStrip
        '
        Me.DefinePOIToolStrip.Dock = System.Windows.Forms.DockStyle.Top
        Me.DefinePOIToolStrip.ImageScalingSize = New System.Drawing.Size(17, 21)
        Me.DefinePOIToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripButton, Me.SaveToolStripButton, Me.toolStripSeparator, Me.MoveToolStripButton, Me.HelpToolStripButton})
        Me.DefinePOIToolStrip.Location = New System.Drawing.Point(0, 28)
        Me.DefinePOIToolStrip.Name = "DefinePOIToolStrip"
        Me.DefinePOIToolStrip.Size = New System.Drawing.Size(859, 28)
        Me.DefinePOIToolStrip.TabIndex = 1
        '
        'POIDataGridView
        '
        Me.POIDataGridView.AllowUserToAddRows = False
        Me.POIDataGridView.AllowUserToDeleteRows = False
        Me.POIDataGridView.AllowUserToOrderColumns = True
        Me.POIDataGridView.BackgroundColor = System.Drawing.SystemColors.Control
        Me.POIDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.POIDataGridView.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Single
        Me.POIDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.POIDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DescriptionColumn, Me.LocationScalingColumn, Me.LocationXColumn, Me.LocationYColumn, Me.GeometryColumn, Me.ColorCalColumn})
        Me.POIDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.POIDataGridView.Location = New System.Drawing.Point(0, 28)
        Me.POIDataGridView.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.POIDataGridView.Name = "POIDataGridView"
        Me.POIDataGridView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.POIDataGridView.Size = New System.Drawing.Size(859, 220)
        Me.POIDataGridView.TabIndex = 2
        '
        'DescriptionColumn
        '
        Me.DescriptionColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DescriptionColumn.HeaderText = "Description"
        Me.DescriptionColumn.Name = "DescriptionColumn"
        Me.DescriptionColumn.Width = 82
        '
        'LocationScalingColumn
        '
        Me.LocationScalingColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.LocationScalingColumn.HeaderText = "Scaling"
        Me.LocationScalingColumn.Items.AddRange(New Object() {"Image", "Image Center Relative", "Screen Location", "Screen Center Relative", "Display As Is"})
        Me.LocationScalingColumn.Name = "LocationScalingColumn"
        '
        'LocationXColumn
        '
        Me.LocationXColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.LocationXColumn.HeaderText = "X"
        Me.LocationXColumn.Name = "LocationXColumn"
        Me.LocationXColumn.Width = 5
        '
        'LocationYColumn
        '
        Me.LocationYColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.LocationYColumn.HeaderText = "Y"
        Me.LocationYColumn.Name = "LocationYColumn"
        Me.LocationYColumn.Width = 5
        '
        'GeometryColumn
        '
        Me.GeometryColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.GeometryColumn.HeaderText = "Geometry"
        Me.GeometryColumn.Name = "GeometryColumn"
        '
        'ColorCalColumn
        '
        Me.ColorCalColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.ColorCalColumn.HeaderText = "Color Calibration"
        Me.ColorCalColumn.Name = "ColorCalColumn"
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolStrip3.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripButton, Me.ToolStripSeparator2, Me.CopyToolStripButton})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(859, 28)
        Me.ToolStrip3.TabIndex = 1
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'DeleteToolStripButton
        '
        Me.DeleteToolStripButton.Image = CType(resources.GetObject("DeleteToolStripButton.Image"), System.Drawing.Image)
        Me.DeleteToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.DeleteToolStripButton.Name = "DeleteToolStripButton"
        Me.DeleteToolStripButton.Size = New System.Drawing.Size(93, 25)
        Me.DeleteToolStripButton.Text = "Delete"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 28)
        '
        'CopyToolStripButton
        '
        Me.CopyToolStripButton.Image = CType(resources.GetObject("CopyToolStripButton.Image"), System.Drawing.Image)
        Me.CopyToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CopyToolStripButton.Name = "CopyToolStripButton"
        Me.CopyToolStripButton.Size = New System.Drawing.Size(78, 25)
        Me.CopyToolStripButton.Text = "Copy"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(17, 21)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.BaseToolStripComboBox, Me.ToolStripLabel2, Me.DescriptionToolStripComboBox, Me.ToolStripSeparator3, Me.CrossHairsToolStripButton, Me.RectangleToolStripButton, Me.ToolStripSeparator1})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(859, 28)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(46, 25)
        Me.ToolStripLabel1.Text = "Base:"
        '
        'BaseToolStripComboBox
        '
        Me.BaseToolStripComboBox.Items.AddRange(New Object() {"Center of Screen", "Measurement Location", "Insight SE Location", "Profiler Location"})
        Me.BaseToolStripComboBox.Name = "BaseToolStripComboBox"
        Me.BaseToolStripComboBox.Size = New System.Drawing.Size(256, 28)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(86, 25)
        Me.ToolStripLabel2.Text = "Description:"
        '
        'DescriptionToolStripComboBox
        '
        Me.DescriptionToolStripComboBox.Name = "DescriptionToolStripComboBox"
        Me.DescriptionToolStripComboBox.Size = New System.Drawing.Size(121, 28)
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 28)
        '
        'CrossHairsToolStripButton
        '
        Me.CrossHairsToolStripButton.CheckOnClick = True
        Me.CrossHairsToolStripButton.Image = CType(resources.GetObject("CrossHairsToolStripButton.Image"), System.Drawing.Image)
        Me.CrossHairsToolStripButton.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.CrossHairsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.CrossHairsToolStripButton.Name = "CrossHairsToolStripButton"
        Me.CrossHairsToolStripButton.Size = New System.Drawing.Size(112, 25)
        Me.CrossHairsToolStripButton.Tag = "0"
        Me.CrossHairsToolStripButton.Text = "Cross Hairs"
        '
        'RectangleToolStripButton
        '
        Me.RectangleToolStripButton.CheckOnClick = True
        Me.RectangleToolStripButton.Image = CType(resources.GetObject("RectangleToolStripButton.Image"), System.Drawing.Image)
        Me.RectangleToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.RectangleToolStripButton.Name = "RectangleToolStripButton"
        Me.RectangleToolStripButton.Size = New System.Drawing.Size(100, 25)
        Me.RectangleToolStripButton.Text = "Rectangle"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 28)
        '
        'NewToolStripButton
        '
        Me.NewToolStripButton.Image = CType(resources.GetObject("NewToolStripButton.Image"), System.Drawing.Image)
        Me.NewToolStripButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.NewToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripButton.Name = "NewToolStripButton"
        Me.NewToolStripButton.Size = New System.Drawing.Size(56, 25)
        Me.NewToolStripButton.Text = "New"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(60, 25)
        Me.SaveToolStripButton.Text = "Save"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 28)
        '
        'MoveToolStripButton
        '
        Me.MoveToolStripButton.Checked = True
        Me.MoveToolStripButton.CheckOnClick = True
        Me.MoveToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MoveToolStripButton.Image = CType(resources.GetObject("MoveToolStripButton.Image"), System.Drawing.Image)
        Me.MoveToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.MoveToolStripButton.Name = "MoveToolStripButton"
        Me.MoveToolStripButton.Size = New System.Drawing.Size(65, 25)
        Me.MoveToolStripButton.Text = "Move"
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(60, 25)
        Me.HelpToolStripButton.Text = "Help"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Location X CCD"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 5
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Location Y CCD"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 5
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.DataGridViewTextBoxColumn3.HeaderText = "Geometry"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'MultiAreaColorCalibrationForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(859, 550)
        Me.Controls.Add(Me.DefinePOISplitContainer)
        Me.Icon = Global.TelriLor.My.Resources.RiProductIcon.Radiant
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "MultiAreaColorCalibrationForm"
        Me.Text = "Multi Area Color Calibration"
        Me.DefinePOISplitContainer.Panel1.ResumeLayout(False)
        Me.DefinePOISplitContainer.Panel1.PerformLayout()
        Me.DefinePOISplitContainer.Panel2.ResumeLayout(False)
        Me.DefinePOISplitContainer.Panel2.PerformLayout()
        CType(Me.DefinePOISplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DefinePOISplitContainer.ResumeLayout(False)
        Me.DefinePOIToolStrip.ResumeLayout(False)
        Me.DefinePOIToolStrip.PerformLayout()
        CType(Me.POIDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DefinePOISplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents RiBitmapCtl1 As SybeRio.RiBitmapCtl

    Friend WithEvents DefinePOIToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents POIDataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStrip3 As System.Windows.Forms.ToolStrip
    Friend WithEvents DeleteToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents BaseToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents CrossHairsToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RectangleToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents NewToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MoveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescriptionToolStripComboBox As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents DescriptionColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LocationScalingColumn As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents LocationXColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents LocationYColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GeometryColumn As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ColorCalColumn As System.Windows.Forms.DataGridViewComboBoxColumn
End Class
