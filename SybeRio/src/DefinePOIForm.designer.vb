Partial Class DefinePOIForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DefinePOIForm))
        Dim RoiCircle1 As New SybeRio.ROICircle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DefinePOISplitContainer = New System.Windows.Forms.SplitContainer()
        Me.RiBitmapCtl1 = New SybeRio.RiBitmapCtl()
        Me.DefinePOIToolStrip = New System.Windows.Forms.ToolStrip()
        Me.CrossHairsToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.CircleToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.EllipseToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.RectangleToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.PolygonToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.MarkerToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.GridToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.POIDataGridView = New System.Windows.Forms.DataGridView()
        Me.SelectColumn = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DescriptionColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LocationScalingColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.LocationXColumn = New SybeRio.NumericColumn()
        Me.LocationYColumn = New SybeRio.NumericColumn()
        Me.GeometryColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.EvaluationColumn = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.AreaColumn = New SybeRio.NumericColumn()
        Me.LuminanceColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PcntOfCenterColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PcntofMaxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColorCxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColorCyColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColoruColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColorvColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CCTColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SemuColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MaxLumColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.MinLumColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StdDevColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StdDevOverAvgColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DominantWavelengthColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LStarColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.astarColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.bstarColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.groupMinPOIColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.groupMaxPOIColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.groupMinDivMaxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.XCorrColumn = New SybeRio.NumericColumn()
        Me.YCorrColumn = New SybeRio.NumericColumn()
        Me.ZCorrColumn = New SybeRio.NumericColumn()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.DeleteToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveDownToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.MoveUpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButtonCreateGroup = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.NewDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportExportDB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.POISetsToolStripComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.NewPOISetToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.MeasurementSetupBindingNavigatorSaveAsItem = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.DefineToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.FindLEDsButton = New System.Windows.Forms.ToolStripButton()
        Me.FindLedsThresholdToolStripRiDouble = New SybeRio.ToolStripRiDouble(Me.components)
        Me.FindLedsThresholdLabel = New System.Windows.Forms.ToolStripLabel()
        Me.FindLEDsSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumericColumn1 = New SybeRio.NumericColumn()
        Me.NumericColumn2 = New SybeRio.NumericColumn()
        Me.NumericColumn3 = New SybeRio.NumericColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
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
        resources.ApplyResources(Me.DefinePOISplitContainer, "DefinePOISplitContainer")
        Me.DefinePOISplitContainer.Name = "DefinePOISplitContainer"
        '
        'DefinePOISplitContainer.Panel1
        '
        Me.DefinePOISplitContainer.Panel1.Controls.Add(Me.RiBitmapCtl1)
        Me.DefinePOISplitContainer.Panel1.Controls.Add(Me.DefinePOIToolStrip)
        '
        'DefinePOISplitContainer.Panel2
        '
        Me.DefinePOISplitContainer.Panel2.Controls.Add(Me.POIDataGridView)
        Me.DefinePOISplitContainer.Panel2.Controls.Add(Me.ToolStrip3)
        Me.DefinePOISplitContainer.Panel2.Controls.Add(Me.ToolStrip1)
        '
        'RiBitmapCtl1
        '
        Me.RiBitmapCtl1.BitmapImageScaleMode = SybeRio.RiBitmapCtl.ImageScaleMode.Fit
        Me.RiBitmapCtl1.BlobDrawShape = SybeRio.RiBitmapCtl.BlobDrawShapeEnum.Contours
        Me.RiBitmapCtl1.ContourLevelList = CType(resources.GetObject("RiBitmapCtl1.ContourLevelList"), System.Collections.Generic.List(Of Byte))
        Me.RiBitmapCtl1.CrossHairsDisplay = False
        Me.RiBitmapCtl1.DBSettings = Nothing
        Me.RiBitmapCtl1.DefectsSelectable = True
        Me.RiBitmapCtl1.DisplayLegend = True
        resources.ApplyResources(Me.RiBitmapCtl1, "RiBitmapCtl1")
        Me.RiBitmapCtl1.DoubleBuffering = True
        Me.RiBitmapCtl1.DragMode = RiBitmapDragModeType.Normal
        Me.RiBitmapCtl1.EnhanceColorLevel = 0
        Me.RiBitmapCtl1.FalseColorDisplay = False
        Me.RiBitmapCtl1.FalseColorOption = MeasurementBase.FalseColorOptions.ZeroToMax
        Me.RiBitmapCtl1.GammaLevel = CType(0.7!, Single)
        Me.RiBitmapCtl1.GridDisplay = False
        Me.RiBitmapCtl1.HelpButtonDisplay = False
        Me.RiBitmapCtl1.HideCursorBox = False
        Me.RiBitmapCtl1.ImageInitialized = False
        Me.RiBitmapCtl1.InterpolateImage = False
        Me.RiBitmapCtl1.LocationDigits = -1
        Me.RiBitmapCtl1.LogScaleDisplay = False
        Me.RiBitmapCtl1.Measurement = Nothing
        Me.RiBitmapCtl1.Name = "RiBitmapCtl1"
        Me.RiBitmapCtl1.OptionsButtonDisplay = True
        Me.RiBitmapCtl1.Pen = Nothing
        Me.RiBitmapCtl1.PrintButtonDisplay = False
        Me.RiBitmapCtl1.QuantityDisplayed = SybeRio.QuantityEnum.Luminance
        Me.RiBitmapCtl1.RegionOfInterest = Nothing
        Me.RiBitmapCtl1.RoadDisplay = False
        Me.RiBitmapCtl1.ROIArray = New SybeRio.RegionOfInterest(-1) {}
        Me.RiBitmapCtl1.ROISelectedIndex = -1
        Me.RiBitmapCtl1.ROISelectionEnabled = False
        Me.RiBitmapCtl1.SaveButtonDisplay = False
        Me.RiBitmapCtl1.ShowBlobInfo = True
        Me.RiBitmapCtl1.ShowContourLines = False
        Me.RiBitmapCtl1.ShowCrossHairsButton = True
        Me.RiBitmapCtl1.ShowCursor = True
        Me.RiBitmapCtl1.ShowOptions = False
        Me.RiBitmapCtl1.ToolbarDisplayed = True
        Me.RiBitmapCtl1.ToolbarEnabled = True
        Me.RiBitmapCtl1.TrueColorString = "True Color"
        Me.RiBitmapCtl1.ViewRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        RoiCircle1.BackgroundBrush = Nothing
        RoiCircle1.Diameter = 25.0!
        RoiCircle1.DistanceScale = SybeRio.DistanceScaleType.Physical
        RoiCircle1.DistanceUnit = SybeRio.DistanceUnitType.Millimeters
        RoiCircle1.DrawCircleCrosshairs = False
        RoiCircle1.Eval = Nothing
        RoiCircle1.Label = Nothing
        RoiCircle1.LabelList = Nothing
        RoiCircle1.Location = CType(resources.GetObject("RoiCircle1.Location"), System.Drawing.PointF)
        RoiCircle1.LocationDistanceScale = SybeRio.DistanceScaleType.Pixels
        RoiCircle1.LocationDistanceUnit = SybeRio.DistanceUnitType.Millimeters
        RoiCircle1.Radius = 12.5!
        RoiCircle1.Transformation = Nothing
        Me.RiBitmapCtl1.VirtualDetectorRegion = RoiCircle1
        Me.RiBitmapCtl1.VirtualDetectorShow = True
        Me.RiBitmapCtl1.WhiteBackgroundDisplay = False
        '
        'DefinePOIToolStrip
        '
        resources.ApplyResources(Me.DefinePOIToolStrip, "DefinePOIToolStrip")
        Me.DefinePOIToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.DefinePOIToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CrossHairsToolStripButton, Me.CircleToolStripButton, Me.EllipseToolStripButton, Me.RectangleToolStripButton, Me.PolygonToolStripButton, Me.MarkerToolStripButton, Me.MoveToolStripButton, Me.GridToolStripButton})
        Me.DefinePOIToolStrip.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.VerticalStackWithOverflow
        Me.DefinePOIToolStrip.Name = "DefinePOIToolStrip"
        '
        'CrossHairsToolStripButton
        '
        Me.CrossHairsToolStripButton.Checked = True
        Me.CrossHairsToolStripButton.CheckOnClick = True
        Me.CrossHairsToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CrossHairsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.CrossHairsToolStripButton, "CrossHairsToolStripButton")
        Me.CrossHairsToolStripButton.Name = "CrossHairsToolStripButton"
        '
        'CircleToolStripButton
        '
        Me.CircleToolStripButton.CheckOnClick = True
        Me.CircleToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.CircleToolStripButton.Image = My.Resources.Resources.Circle
        resources.ApplyResources(Me.CircleToolStripButton, "CircleToolStripButton")
        Me.CircleToolStripButton.Name = "CircleToolStripButton"
        '
        'EllipseToolStripButton
        '
        Me.EllipseToolStripButton.CheckOnClick = True
        Me.EllipseToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.EllipseToolStripButton.Image = My.Resources.Resources.Oval
        resources.ApplyResources(Me.EllipseToolStripButton, "EllipseToolStripButton")
        Me.EllipseToolStripButton.Name = "EllipseToolStripButton"
        '
        'RectangleToolStripButton
        '
        Me.RectangleToolStripButton.CheckOnClick = True
        Me.RectangleToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.RectangleToolStripButton.Image = My.Resources.Resources.Rectangle
        resources.ApplyResources(Me.RectangleToolStripButton, "RectangleToolStripButton")
        Me.RectangleToolStripButton.Name = "RectangleToolStripButton"
        '
        'PolygonToolStripButton
        '
        Me.PolygonToolStripButton.CheckOnClick = True
        Me.PolygonToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.PolygonToolStripButton.Image = My.Resources.Resources.Polygon
        resources.ApplyResources(Me.PolygonToolStripButton, "PolygonToolStripButton")
        Me.PolygonToolStripButton.Name = "PolygonToolStripButton"
        '
        'MarkerToolStripButton
        '
        Me.MarkerToolStripButton.CheckOnClick = True
        Me.MarkerToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.MarkerToolStripButton, "MarkerToolStripButton")
        Me.MarkerToolStripButton.Name = "MarkerToolStripButton"
        '
        'MoveToolStripButton
        '
        Me.MoveToolStripButton.CheckOnClick = True
        Me.MoveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.MoveToolStripButton, "MoveToolStripButton")
        Me.MoveToolStripButton.Name = "MoveToolStripButton"
        '
        'GridToolStripButton
        '
        Me.GridToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.GridToolStripButton.Image = My.Resources.Resources.POIBitmap
        resources.ApplyResources(Me.GridToolStripButton, "GridToolStripButton")
        Me.GridToolStripButton.Name = "GridToolStripButton"
        '
        'POIDataGridView
        '
        Me.POIDataGridView.AllowUserToAddRows = False
        Me.POIDataGridView.AllowUserToDeleteRows = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.POIDataGridView.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.POIDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.POIDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SelectColumn, Me.DescriptionColumn, Me.LocationScalingColumn, Me.LocationXColumn, Me.LocationYColumn, Me.GeometryColumn, Me.EvaluationColumn, Me.AreaColumn, Me.LuminanceColumn, Me.PcntOfCenterColumn, Me.PcntofMaxColumn, Me.ColorCxColumn, Me.ColorCyColumn, Me.ColoruColumn, Me.ColorvColumn, Me.CCTColumn, Me.SemuColumn, Me.MaxLumColumn, Me.MinLumColumn, Me.StdDevColumn, Me.StdDevOverAvgColumn, Me.DominantWavelengthColumn, Me.LStarColumn, Me.astarColumn, Me.bstarColumn, Me.groupMinPOIColumn, Me.groupMaxPOIColumn, Me.groupMinDivMaxColumn, Me.XCorrColumn, Me.YCorrColumn, Me.ZCorrColumn})
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.POIDataGridView.DefaultCellStyle = DataGridViewCellStyle6
        resources.ApplyResources(Me.POIDataGridView, "POIDataGridView")
        Me.POIDataGridView.Name = "POIDataGridView"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.POIDataGridView.RowHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.POIDataGridView.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        '
        'SelectColumn
        '
        resources.ApplyResources(Me.SelectColumn, "SelectColumn")
        Me.SelectColumn.Name = "SelectColumn"
        '
        'DescriptionColumn
        '
        resources.ApplyResources(Me.DescriptionColumn, "DescriptionColumn")
        Me.DescriptionColumn.Name = "DescriptionColumn"
        Me.DescriptionColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'LocationScalingColumn
        '
        resources.ApplyResources(Me.LocationScalingColumn, "LocationScalingColumn")
        Me.LocationScalingColumn.Name = "LocationScalingColumn"
        '
        'LocationXColumn
        '
        Me.LocationXColumn.DecimalPlaces = 4
        DataGridViewCellStyle3.Format = "N3"
        DataGridViewCellStyle3.NullValue = "0"
        Me.LocationXColumn.DefaultCellStyle = DataGridViewCellStyle3
        resources.ApplyResources(Me.LocationXColumn, "LocationXColumn")
        Me.LocationXColumn.Maximum = 1.7976931348623157E+308R
        Me.LocationXColumn.Minimum = 0R
        Me.LocationXColumn.Name = "LocationXColumn"
        Me.LocationXColumn.NoCommaSeparators = False
        Me.LocationXColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'LocationYColumn
        '
        Me.LocationYColumn.DecimalPlaces = 4
        DataGridViewCellStyle4.Format = "N3"
        DataGridViewCellStyle4.NullValue = "0"
        Me.LocationYColumn.DefaultCellStyle = DataGridViewCellStyle4
        resources.ApplyResources(Me.LocationYColumn, "LocationYColumn")
        Me.LocationYColumn.Maximum = 1.7976931348623157E+308R
        Me.LocationYColumn.Minimum = 0R
        Me.LocationYColumn.Name = "LocationYColumn"
        Me.LocationYColumn.NoCommaSeparators = False
        Me.LocationYColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'GeometryColumn
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GeometryColumn.DefaultCellStyle = DataGridViewCellStyle5
        resources.ApplyResources(Me.GeometryColumn, "GeometryColumn")
        Me.GeometryColumn.Name = "GeometryColumn"
        '
        'EvaluationColumn
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.EvaluationColumn.DefaultCellStyle = DataGridViewCellStyle8
        resources.ApplyResources(Me.EvaluationColumn, "EvaluationColumn")
        Me.EvaluationColumn.Name = "EvaluationColumn"
        '
        'AreaColumn
        '
        Me.AreaColumn.DecimalPlaces = 4
        resources.ApplyResources(Me.AreaColumn, "AreaColumn")
        Me.AreaColumn.Maximum = 1.7976931348623157E+308R
        Me.AreaColumn.Minimum = 0R
        Me.AreaColumn.Name = "AreaColumn"
        Me.AreaColumn.NoCommaSeparators = False
        '
        'LuminanceColumn
        '
        resources.ApplyResources(Me.LuminanceColumn, "LuminanceColumn")
        Me.LuminanceColumn.Name = "LuminanceColumn"
        Me.LuminanceColumn.ReadOnly = True
        Me.LuminanceColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PcntOfCenterColumn
        '
        resources.ApplyResources(Me.PcntOfCenterColumn, "PcntOfCenterColumn")
        Me.PcntOfCenterColumn.Name = "PcntOfCenterColumn"
        Me.PcntOfCenterColumn.ReadOnly = True
        Me.PcntOfCenterColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PcntofMaxColumn
        '
        resources.ApplyResources(Me.PcntofMaxColumn, "PcntofMaxColumn")
        Me.PcntofMaxColumn.Name = "PcntofMaxColumn"
        Me.PcntofMaxColumn.ReadOnly = True
        Me.PcntofMaxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColorCxColumn
        '
        resources.ApplyResources(Me.ColorCxColumn, "ColorCxColumn")
        Me.ColorCxColumn.Name = "ColorCxColumn"
        Me.ColorCxColumn.ReadOnly = True
        Me.ColorCxColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColorCyColumn
        '
        resources.ApplyResources(Me.ColorCyColumn, "ColorCyColumn")
        Me.ColorCyColumn.Name = "ColorCyColumn"
        Me.ColorCyColumn.ReadOnly = True
        Me.ColorCyColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColoruColumn
        '
        resources.ApplyResources(Me.ColoruColumn, "ColoruColumn")
        Me.ColoruColumn.Name = "ColoruColumn"
        Me.ColoruColumn.ReadOnly = True
        Me.ColoruColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColorvColumn
        '
        resources.ApplyResources(Me.ColorvColumn, "ColorvColumn")
        Me.ColorvColumn.Name = "ColorvColumn"
        Me.ColorvColumn.ReadOnly = True
        Me.ColorvColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CCTColumn
        '
        resources.ApplyResources(Me.CCTColumn, "CCTColumn")
        Me.CCTColumn.Name = "CCTColumn"
        Me.CCTColumn.ReadOnly = True
        Me.CCTColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'SemuColumn
        '
        resources.ApplyResources(Me.SemuColumn, "SemuColumn")
        Me.SemuColumn.Name = "SemuColumn"
        Me.SemuColumn.ReadOnly = True
        Me.SemuColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MaxLumColumn
        '
        resources.ApplyResources(Me.MaxLumColumn, "MaxLumColumn")
        Me.MaxLumColumn.Name = "MaxLumColumn"
        Me.MaxLumColumn.ReadOnly = True
        Me.MaxLumColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'MinLumColumn
        '
        resources.ApplyResources(Me.MinLumColumn, "MinLumColumn")
        Me.MinLumColumn.Name = "MinLumColumn"
        Me.MinLumColumn.ReadOnly = True
        Me.MinLumColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'StdDevColumn
        '
        resources.ApplyResources(Me.StdDevColumn, "StdDevColumn")
        Me.StdDevColumn.Name = "StdDevColumn"
        Me.StdDevColumn.ReadOnly = True
        Me.StdDevColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'StdDevOverAvgColumn
        '
        resources.ApplyResources(Me.StdDevOverAvgColumn, "StdDevOverAvgColumn")
        Me.StdDevOverAvgColumn.Name = "StdDevOverAvgColumn"
        Me.StdDevOverAvgColumn.ReadOnly = True
        Me.StdDevOverAvgColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.StdDevOverAvgColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DominantWavelengthColumn
        '
        resources.ApplyResources(Me.DominantWavelengthColumn, "DominantWavelengthColumn")
        Me.DominantWavelengthColumn.Name = "DominantWavelengthColumn"
        Me.DominantWavelengthColumn.ReadOnly = True
        Me.DominantWavelengthColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'LStarColumn
        '
        resources.ApplyResources(Me.LStarColumn, "LStarColumn")
        Me.LStarColumn.Name = "LStarColumn"
        Me.LStarColumn.ReadOnly = True
        Me.LStarColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'astarColumn
        '
        resources.ApplyResources(Me.astarColumn, "astarColumn")
        Me.astarColumn.Name = "astarColumn"
        Me.astarColumn.ReadOnly = True
        Me.astarColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'bstarColumn
        '
        resources.ApplyResources(Me.bstarColumn, "bstarColumn")
        Me.bstarColumn.Name = "bstarColumn"
        Me.bstarColumn.ReadOnly = True
        Me.bstarColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'groupMinPOIColumn
        '
        resources.ApplyResources(Me.groupMinPOIColumn, "groupMinPOIColumn")
        Me.groupMinPOIColumn.Name = "groupMinPOIColumn"
        Me.groupMinPOIColumn.ReadOnly = True
        '
        'groupMaxPOIColumn
        '
        resources.ApplyResources(Me.groupMaxPOIColumn, "groupMaxPOIColumn")
        Me.groupMaxPOIColumn.Name = "groupMaxPOIColumn"
        Me.groupMaxPOIColumn.ReadOnly = True
        '
        'groupMinDivMaxColumn
        '
        resources.ApplyResources(Me.groupMinDivMaxColumn, "groupMinDivMaxColumn")
        Me.groupMinDivMaxColumn.Name = "groupMinDivMaxColumn"
        Me.groupMinDivMaxColumn.ReadOnly = True
        '
        'XCorrColumn
        '
        Me.XCorrColumn.DecimalPlaces = 4
        resources.ApplyResources(Me.XCorrColumn, "XCorrColumn")
        Me.XCorrColumn.Maximum = 1.7976931348623157E+308R
        Me.XCorrColumn.Minimum = 0R
        Me.XCorrColumn.Name = "XCorrColumn"
        Me.XCorrColumn.NoCommaSeparators = False
        Me.XCorrColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.XCorrColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'YCorrColumn
        '
        Me.YCorrColumn.DecimalPlaces = 4
        resources.ApplyResources(Me.YCorrColumn, "YCorrColumn")
        Me.YCorrColumn.Maximum = 1.7976931348623157E+308R
        Me.YCorrColumn.Minimum = 0R
        Me.YCorrColumn.Name = "YCorrColumn"
        Me.YCorrColumn.NoCommaSeparators = False
        Me.YCorrColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.YCorrColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ZCorrColumn
        '
        Me.ZCorrColumn.DecimalPlaces = 4
        resources.ApplyResources(Me.ZCorrColumn, "ZCorrColumn")
        Me.ZCorrColumn.Maximum = 1.7976931348623157E+308R
        Me.ZCorrColumn.Minimum = 0R
        Me.ZCorrColumn.Name = "ZCorrColumn"
        Me.ZCorrColumn.NoCommaSeparators = False
        Me.ZCorrColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ZCorrColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ToolStrip3
        '
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteToolStripButton, Me.ToolStripSeparator2, Me.MoveDownToolStripButton, Me.MoveUpToolStripButton, Me.toolStripSeparator5, Me.CopyToolStripButton, Me.ToolStripSeparator6, Me.ToolStripButtonCreateGroup, Me.ToolStripSeparator7})
        resources.ApplyResources(Me.ToolStrip3, "ToolStrip3")
        Me.ToolStrip3.Name = "ToolStrip3"
        '
        'DeleteToolStripButton
        '
        Me.DeleteToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.DeleteToolStripButton, "DeleteToolStripButton")
        Me.DeleteToolStripButton.Name = "DeleteToolStripButton"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'MoveDownToolStripButton
        '
        Me.MoveDownToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.MoveDownToolStripButton, "MoveDownToolStripButton")
        Me.MoveDownToolStripButton.Name = "MoveDownToolStripButton"
        '
        'MoveUpToolStripButton
        '
        Me.MoveUpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.MoveUpToolStripButton, "MoveUpToolStripButton")
        Me.MoveUpToolStripButton.Name = "MoveUpToolStripButton"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        resources.ApplyResources(Me.toolStripSeparator5, "toolStripSeparator5")
        '
        'CopyToolStripButton
        '
        Me.CopyToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.CopyToolStripButton, "CopyToolStripButton")
        Me.CopyToolStripButton.Name = "CopyToolStripButton"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'ToolStripButtonCreateGroup
        '
        Me.ToolStripButtonCreateGroup.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.ToolStripButtonCreateGroup, "ToolStripButtonCreateGroup")
        Me.ToolStripButtonCreateGroup.Name = "ToolStripButtonCreateGroup"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1, Me.ToolStripSeparator4, Me.POISetsToolStripComboBox, Me.NewPOISetToolStripButton, Me.SaveToolStripButton, Me.MeasurementSetupBindingNavigatorSaveAsItem, Me.ToolStripSeparator1, Me.DefineToolStripButton, Me.toolStripSeparator, Me.ToolStripButton3, Me.ToolStripSeparator3, Me.FindLEDsButton, Me.FindLedsThresholdToolStripRiDouble, Me.FindLedsThresholdLabel, Me.FindLEDsSeparator, Me.HelpToolStripButton})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewDB, Me.OpenDB, Me.ImportExportDB})
        resources.ApplyResources(Me.ToolStripDropDownButton1, "ToolStripDropDownButton1")
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        '
        'NewDB
        '
        Me.NewDB.Name = "NewDB"
        resources.ApplyResources(Me.NewDB, "NewDB")
        '
        'OpenDB
        '
        Me.OpenDB.Name = "OpenDB"
        resources.ApplyResources(Me.OpenDB, "OpenDB")
        '
        'ImportExportDB
        '
        Me.ImportExportDB.Name = "ImportExportDB"
        resources.ApplyResources(Me.ImportExportDB, "ImportExportDB")
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'POISetsToolStripComboBox
        '
        Me.POISetsToolStripComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.POISetsToolStripComboBox.Name = "POISetsToolStripComboBox"
        resources.ApplyResources(Me.POISetsToolStripComboBox, "POISetsToolStripComboBox")
        '
        'NewPOISetToolStripButton
        '
        Me.NewPOISetToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.NewPOISetToolStripButton, "NewPOISetToolStripButton")
        Me.NewPOISetToolStripButton.Name = "NewPOISetToolStripButton"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.SaveToolStripButton, "SaveToolStripButton")
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        '
        'MeasurementSetupBindingNavigatorSaveAsItem
        '
        Me.MeasurementSetupBindingNavigatorSaveAsItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.MeasurementSetupBindingNavigatorSaveAsItem, "MeasurementSetupBindingNavigatorSaveAsItem")
        Me.MeasurementSetupBindingNavigatorSaveAsItem.Name = "MeasurementSetupBindingNavigatorSaveAsItem"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
        '
        'DefineToolStripButton
        '
        Me.DefineToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.DefineToolStripButton, "DefineToolStripButton")
        Me.DefineToolStripButton.Name = "DefineToolStripButton"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        resources.ApplyResources(Me.toolStripSeparator, "toolStripSeparator")
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.ToolStripButton3, "ToolStripButton3")
        Me.ToolStripButton3.Name = "ToolStripButton3"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'FindLEDsButton
        '
        Me.FindLEDsButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.FindLEDsButton, "FindLEDsButton")
        Me.FindLEDsButton.Name = "FindLEDsButton"
        '
        'FindLedsThresholdToolStripRiDouble
        '
        Me.FindLedsThresholdToolStripRiDouble.DecimalPlaces = 1
        Me.FindLedsThresholdToolStripRiDouble.Maximum = 1.7976931348623157E+308R
        Me.FindLedsThresholdToolStripRiDouble.Minimum = 0R
        Me.FindLedsThresholdToolStripRiDouble.Name = "FindLedsThresholdToolStripRiDouble"
        resources.ApplyResources(Me.FindLedsThresholdToolStripRiDouble, "FindLedsThresholdToolStripRiDouble")
        Me.FindLedsThresholdToolStripRiDouble.TimerEnabled = True
        Me.FindLedsThresholdToolStripRiDouble.TimerInterval = 5000
        Me.FindLedsThresholdToolStripRiDouble.Value = 20.0R
        '
        'FindLedsThresholdLabel
        '
        Me.FindLedsThresholdLabel.Name = "FindLedsThresholdLabel"
        resources.ApplyResources(Me.FindLedsThresholdLabel, "FindLedsThresholdLabel")
        '
        'FindLEDsSeparator
        '
        Me.FindLEDsSeparator.Name = "FindLEDsSeparator"
        resources.ApplyResources(Me.FindLEDsSeparator, "FindLEDsSeparator")
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.HelpToolStripButton, "HelpToolStripButton")
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        '
        'DataGridViewTextBoxColumn1
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn1, "DataGridViewTextBoxColumn1")
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'NumericColumn1
        '
        Me.NumericColumn1.DecimalPlaces = 4
        DataGridViewCellStyle9.Format = "N3"
        DataGridViewCellStyle9.NullValue = "0"
        Me.NumericColumn1.DefaultCellStyle = DataGridViewCellStyle9
        resources.ApplyResources(Me.NumericColumn1, "NumericColumn1")
        Me.NumericColumn1.Maximum = 1.7976931348623157E+308R
        Me.NumericColumn1.Minimum = 0R
        Me.NumericColumn1.Name = "NumericColumn1"
        Me.NumericColumn1.NoCommaSeparators = False
        Me.NumericColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'NumericColumn2
        '
        Me.NumericColumn2.DecimalPlaces = 4
        DataGridViewCellStyle11.Format = "N3"
        DataGridViewCellStyle11.NullValue = "0"
        Me.NumericColumn2.DefaultCellStyle = DataGridViewCellStyle11
        resources.ApplyResources(Me.NumericColumn2, "NumericColumn2")
        Me.NumericColumn2.Maximum = 1.7976931348623157E+308R
        Me.NumericColumn2.Minimum = 0R
        Me.NumericColumn2.Name = "NumericColumn2"
        Me.NumericColumn2.NoCommaSeparators = False
        Me.NumericColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'NumericColumn3
        '
        Me.NumericColumn3.DecimalPlaces = 4
        resources.ApplyResources(Me.NumericColumn3, "NumericColumn3")
        Me.NumericColumn3.Maximum = 1.7976931348623157E+308R
        Me.NumericColumn3.Minimum = 0R
        Me.NumericColumn3.Name = "NumericColumn3"
        Me.NumericColumn3.NoCommaSeparators = False
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle10.Format = "N3"
        DataGridViewCellStyle10.NullValue = "0"
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle10
        resources.ApplyResources(Me.DataGridViewTextBoxColumn2, "DataGridViewTextBoxColumn2")
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle1.Format = "N3"
        DataGridViewCellStyle1.NullValue = "0"
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.DataGridViewTextBoxColumn3, "DataGridViewTextBoxColumn3")
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn4
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn4, "DataGridViewTextBoxColumn4")
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn5
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn5, "DataGridViewTextBoxColumn5")
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn6
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn6, "DataGridViewTextBoxColumn6")
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn7
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn7, "DataGridViewTextBoxColumn7")
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn8
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn8, "DataGridViewTextBoxColumn8")
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn9
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn9, "DataGridViewTextBoxColumn9")
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn10
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn10, "DataGridViewTextBoxColumn10")
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn11
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn11, "DataGridViewTextBoxColumn11")
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn12
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn12, "DataGridViewTextBoxColumn12")
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn13
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn13, "DataGridViewTextBoxColumn13")
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn14
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn14, "DataGridViewTextBoxColumn14")
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn15
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn15, "DataGridViewTextBoxColumn15")
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn16
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn16, "DataGridViewTextBoxColumn16")
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn17
        '
        resources.ApplyResources(Me.DataGridViewTextBoxColumn17, "DataGridViewTextBoxColumn17")
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DefinePOIForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DefinePOISplitContainer)
        Me.KeyPreview = True
        Me.Name = "DefinePOIForm"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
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

End Class
