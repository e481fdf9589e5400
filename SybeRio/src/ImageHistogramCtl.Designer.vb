<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ImageHistogramCtl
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImageHistogramCtl))
        Me.VerticalSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.HistogramChartControl = New SybeRio.XceedXSectionControl()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.image1RiCheckBox = New SybeRio.ToolStripRiCheckBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.image2RiCheckBox = New SybeRio.ToolStripRiCheckBox()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.image3RiCheckBox = New SybeRio.ToolStripRiCheckBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.image4RiCheckBox = New SybeRio.ToolStripRiCheckBox()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.image5RiCheckBox = New SybeRio.ToolStripRiCheckBox()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.image6RiCheckBox = New SybeRio.ToolStripRiCheckBox()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.SizeToFitToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.lblBinSize = New System.Windows.Forms.Label()
        Me.NbrBinsNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.lblNbrBins = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.YAxisLogRadioButton = New System.Windows.Forms.RadioButton()
        Me.YAxisFixedRadioButton = New System.Windows.Forms.RadioButton()
        Me.YAxis0MaxRadioButton = New System.Windows.Forms.RadioButton()
        Me.YMaxRiDouble = New SybeRio.RiDouble(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.XMaxRiDouble = New SybeRio.RiDouble(Me.components)
        Me.lblXMax = New System.Windows.Forms.Label()
        Me.XMinRiDouble = New SybeRio.RiDouble(Me.components)
        Me.lblXMin = New System.Windows.Forms.Label()
        Me.XAxisAuto0MaxRadioButton = New System.Windows.Forms.RadioButton()
        Me.XAxisFixedRadioButton = New System.Windows.Forms.RadioButton()
        Me.XAxisAutoMinMaxRadioButton = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.BinSizeRiDouble = New SybeRio.RiDouble(Me.components)
        CType(Me.VerticalSplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.VerticalSplitContainer.Panel2.SuspendLayout()
        Me.VerticalSplitContainer.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.NbrBinsNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'VerticalSplitContainer
        '
        resources.ApplyResources(Me.VerticalSplitContainer, "VerticalSplitContainer")
        Me.VerticalSplitContainer.Name = "VerticalSplitContainer"
        Me.VerticalSplitContainer.Panel1Collapsed = True
        '
        'VerticalSplitContainer.Panel2
        '
        Me.VerticalSplitContainer.Panel2.Controls.Add(Me.HistogramChartControl)
        Me.VerticalSplitContainer.Panel2.Controls.Add(Me.ToolStrip1)
        '
        'HistogramChartControl
        '
        Me.HistogramChartControl.BackColor = System.Drawing.SystemColors.Control
        Me.HistogramChartControl.Charts = CType(resources.GetObject("HistogramChartControl.Charts"), Xceed.Chart.Core.ChartCollection)
        resources.ApplyResources(Me.HistogramChartControl, "HistogramChartControl")
        Me.HistogramChartControl.InteractivityOperations = CType(resources.GetObject("HistogramChartControl.InteractivityOperations"), Xceed.Chart.Core.InteractivityOperationsCollection)
        Me.HistogramChartControl.Labels = CType(resources.GetObject("HistogramChartControl.Labels"), Xceed.Chart.Standard.ChartLabelCollection)
        Me.HistogramChartControl.Name = "HistogramChartControl"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.image1RiCheckBox, Me.ToolStripSeparator2, Me.image2RiCheckBox, Me.ToolStripSeparator3, Me.image3RiCheckBox, Me.ToolStripSeparator4, Me.image4RiCheckBox, Me.ToolStripSeparator5, Me.image5RiCheckBox, Me.ToolStripSeparator6, Me.image6RiCheckBox, Me.ToolStripSeparator7, Me.SizeToFitToolStripButton, Me.ToolStripSeparator8, Me.HelpToolStripButton})
        resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
        Me.ToolStrip1.Name = "ToolStrip1"
        '
        'image1RiCheckBox
        '
        Me.image1RiCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.image1RiCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.image1RiCheckBox.Checked = False
        Me.image1RiCheckBox.Name = "image1RiCheckBox"
        resources.ApplyResources(Me.image1RiCheckBox, "image1RiCheckBox")
        Me.image1RiCheckBox.ThreeState = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
        '
        'image2RiCheckBox
        '
        Me.image2RiCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.image2RiCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.image2RiCheckBox.Checked = False
        Me.image2RiCheckBox.Name = "image2RiCheckBox"
        resources.ApplyResources(Me.image2RiCheckBox, "image2RiCheckBox")
        Me.image2RiCheckBox.ThreeState = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'image3RiCheckBox
        '
        Me.image3RiCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.image3RiCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.image3RiCheckBox.Checked = False
        Me.image3RiCheckBox.Name = "image3RiCheckBox"
        resources.ApplyResources(Me.image3RiCheckBox, "image3RiCheckBox")
        Me.image3RiCheckBox.ThreeState = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'image4RiCheckBox
        '
        Me.image4RiCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.image4RiCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.image4RiCheckBox.Checked = False
        Me.image4RiCheckBox.Name = "image4RiCheckBox"
        resources.ApplyResources(Me.image4RiCheckBox, "image4RiCheckBox")
        Me.image4RiCheckBox.ThreeState = False
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'image5RiCheckBox
        '
        Me.image5RiCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.image5RiCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.image5RiCheckBox.Checked = False
        Me.image5RiCheckBox.Name = "image5RiCheckBox"
        resources.ApplyResources(Me.image5RiCheckBox, "image5RiCheckBox")
        Me.image5RiCheckBox.ThreeState = False
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'image6RiCheckBox
        '
        Me.image6RiCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.image6RiCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.image6RiCheckBox.Checked = False
        Me.image6RiCheckBox.Name = "image6RiCheckBox"
        resources.ApplyResources(Me.image6RiCheckBox, "image6RiCheckBox")
        Me.image6RiCheckBox.ThreeState = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'SizeToFitToolStripButton
        '
        Me.SizeToFitToolStripButton.Checked = True
        Me.SizeToFitToolStripButton.CheckOnClick = True
        Me.SizeToFitToolStripButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SizeToFitToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SizeToFitToolStripButton.Image = Global.SybeRio.My.Resources.Resources.resize
        resources.ApplyResources(Me.SizeToFitToolStripButton, "SizeToFitToolStripButton")
        Me.SizeToFitToolStripButton.Name = "SizeToFitToolStripButton"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.HelpToolStripButton, "HelpToolStripButton")
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        '
        'lblBinSize
        '
        resources.ApplyResources(Me.lblBinSize, "lblBinSize")
        Me.lblBinSize.Name = "lblBinSize"
        '
        'NbrBinsNumericUpDown
        '
        Me.NbrBinsNumericUpDown.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        resources.ApplyResources(Me.NbrBinsNumericUpDown, "NbrBinsNumericUpDown")
        Me.NbrBinsNumericUpDown.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.NbrBinsNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NbrBinsNumericUpDown.Name = "NbrBinsNumericUpDown"
        Me.NbrBinsNumericUpDown.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'lblNbrBins
        '
        resources.ApplyResources(Me.lblNbrBins, "lblNbrBins")
        Me.lblNbrBins.Name = "lblNbrBins"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.VerticalSplitContainer)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBox5)
        Me.Panel2.Controls.Add(Me.GroupBox3)
        Me.Panel2.Controls.Add(Me.GroupBox2)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.YAxisLogRadioButton)
        Me.GroupBox5.Controls.Add(Me.YAxisFixedRadioButton)
        Me.GroupBox5.Controls.Add(Me.YAxis0MaxRadioButton)
        Me.GroupBox5.Controls.Add(Me.YMaxRiDouble)
        Me.GroupBox5.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'YAxisLogRadioButton
        '
        resources.ApplyResources(Me.YAxisLogRadioButton, "YAxisLogRadioButton")
        Me.YAxisLogRadioButton.Name = "YAxisLogRadioButton"
        Me.YAxisLogRadioButton.TabStop = True
        Me.YAxisLogRadioButton.UseVisualStyleBackColor = True
        '
        'YAxisFixedRadioButton
        '
        resources.ApplyResources(Me.YAxisFixedRadioButton, "YAxisFixedRadioButton")
        Me.YAxisFixedRadioButton.Name = "YAxisFixedRadioButton"
        Me.YAxisFixedRadioButton.TabStop = True
        Me.YAxisFixedRadioButton.UseVisualStyleBackColor = True
        '
        'YAxis0MaxRadioButton
        '
        resources.ApplyResources(Me.YAxis0MaxRadioButton, "YAxis0MaxRadioButton")
        Me.YAxis0MaxRadioButton.Checked = True
        Me.YAxis0MaxRadioButton.Name = "YAxis0MaxRadioButton"
        Me.YAxis0MaxRadioButton.TabStop = True
        Me.YAxis0MaxRadioButton.UseVisualStyleBackColor = True
        '
        'YMaxRiDouble
        '
        Me.YMaxRiDouble.AllowInvalidValues = False
        Me.YMaxRiDouble.DecimalPlaces = 2
        resources.ApplyResources(Me.YMaxRiDouble, "YMaxRiDouble")
        Me.YMaxRiDouble.Maximum = 1.7976931348623157E+308R
        Me.YMaxRiDouble.Minimum = 0R
        Me.YMaxRiDouble.Name = "YMaxRiDouble"
        Me.YMaxRiDouble.NoCommaSeparators = False
        Me.YMaxRiDouble.TimerEnabled = False
        Me.YMaxRiDouble.TimerInterval = 5000
        Me.YMaxRiDouble.Value = 0R
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.XMaxRiDouble)
        Me.GroupBox3.Controls.Add(Me.lblXMax)
        Me.GroupBox3.Controls.Add(Me.XMinRiDouble)
        Me.GroupBox3.Controls.Add(Me.lblXMin)
        Me.GroupBox3.Controls.Add(Me.XAxisAuto0MaxRadioButton)
        Me.GroupBox3.Controls.Add(Me.XAxisFixedRadioButton)
        Me.GroupBox3.Controls.Add(Me.XAxisAutoMinMaxRadioButton)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'XMaxRiDouble
        '
        Me.XMaxRiDouble.AllowInvalidValues = False
        Me.XMaxRiDouble.DecimalPlaces = 2
        resources.ApplyResources(Me.XMaxRiDouble, "XMaxRiDouble")
        Me.XMaxRiDouble.Maximum = 1.7976931348623157E+308R
        Me.XMaxRiDouble.Minimum = 0R
        Me.XMaxRiDouble.Name = "XMaxRiDouble"
        Me.XMaxRiDouble.NoCommaSeparators = False
        Me.XMaxRiDouble.TimerEnabled = False
        Me.XMaxRiDouble.TimerInterval = 5000
        Me.XMaxRiDouble.Value = 0R
        '
        'lblXMax
        '
        resources.ApplyResources(Me.lblXMax, "lblXMax")
        Me.lblXMax.Name = "lblXMax"
        '
        'XMinRiDouble
        '
        Me.XMinRiDouble.AllowInvalidValues = False
        Me.XMinRiDouble.DecimalPlaces = 2
        resources.ApplyResources(Me.XMinRiDouble, "XMinRiDouble")
        Me.XMinRiDouble.Maximum = 1.7976931348623157E+308R
        Me.XMinRiDouble.Minimum = 0R
        Me.XMinRiDouble.Name = "XMinRiDouble"
        Me.XMinRiDouble.NoCommaSeparators = False
        Me.XMinRiDouble.TimerEnabled = False
        Me.XMinRiDouble.TimerInterval = 5000
        Me.XMinRiDouble.Value = 0R
        '
        'lblXMin
        '
        resources.ApplyResources(Me.lblXMin, "lblXMin")
        Me.lblXMin.Name = "lblXMin"
        '
        'XAxisAuto0MaxRadioButton
        '
        resources.ApplyResources(Me.XAxisAuto0MaxRadioButton, "XAxisAuto0MaxRadioButton")
        Me.XAxisAuto0MaxRadioButton.Name = "XAxisAuto0MaxRadioButton"
        Me.XAxisAuto0MaxRadioButton.TabStop = True
        Me.XAxisAuto0MaxRadioButton.UseVisualStyleBackColor = True
        '
        'XAxisFixedRadioButton
        '
        resources.ApplyResources(Me.XAxisFixedRadioButton, "XAxisFixedRadioButton")
        Me.XAxisFixedRadioButton.Name = "XAxisFixedRadioButton"
        Me.XAxisFixedRadioButton.TabStop = True
        Me.XAxisFixedRadioButton.UseVisualStyleBackColor = True
        '
        'XAxisAutoMinMaxRadioButton
        '
        resources.ApplyResources(Me.XAxisAutoMinMaxRadioButton, "XAxisAutoMinMaxRadioButton")
        Me.XAxisAutoMinMaxRadioButton.Checked = True
        Me.XAxisAutoMinMaxRadioButton.Name = "XAxisAutoMinMaxRadioButton"
        Me.XAxisAutoMinMaxRadioButton.TabStop = True
        Me.XAxisAutoMinMaxRadioButton.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.UnitLabel)
        Me.GroupBox2.Controls.Add(Me.BinSizeRiDouble)
        Me.GroupBox2.Controls.Add(Me.lblBinSize)
        Me.GroupBox2.Controls.Add(Me.NbrBinsNumericUpDown)
        Me.GroupBox2.Controls.Add(Me.lblNbrBins)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'UnitLabel
        '
        resources.ApplyResources(Me.UnitLabel, "UnitLabel")
        Me.UnitLabel.Name = "UnitLabel"
        '
        'BinSizeRiDouble
        '
        Me.BinSizeRiDouble.AllowInvalidValues = False
        Me.BinSizeRiDouble.DecimalPlaces = 2
        resources.ApplyResources(Me.BinSizeRiDouble, "BinSizeRiDouble")
        Me.BinSizeRiDouble.Maximum = 1.7976931348623157E+308R
        Me.BinSizeRiDouble.Minimum = 0R
        Me.BinSizeRiDouble.Name = "BinSizeRiDouble"
        Me.BinSizeRiDouble.NoCommaSeparators = False
        Me.BinSizeRiDouble.TimerEnabled = False
        Me.BinSizeRiDouble.TimerInterval = 5000
        Me.BinSizeRiDouble.Value = 0R
        '
        'ImageHistogramCtl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "ImageHistogramCtl"
        Me.VerticalSplitContainer.Panel2.ResumeLayout(False)
        Me.VerticalSplitContainer.Panel2.PerformLayout()
        CType(Me.VerticalSplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.VerticalSplitContainer.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.NbrBinsNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents VerticalSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents HistogramChartControl As SybeRio.XceedXSectionControl
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents NbrBinsNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblNbrBins As System.Windows.Forms.Label
    Friend WithEvents lblBinSize As System.Windows.Forms.Label
    Friend WithEvents BinSizeRiDouble As SybeRio.RiDouble
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents image1RiCheckBox As SybeRio.ToolStripRiCheckBox
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents image2RiCheckBox As SybeRio.ToolStripRiCheckBox
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents image3RiCheckBox As SybeRio.ToolStripRiCheckBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents image4RiCheckBox As SybeRio.ToolStripRiCheckBox
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents image5RiCheckBox As SybeRio.ToolStripRiCheckBox
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents image6RiCheckBox As SybeRio.ToolStripRiCheckBox
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SizeToFitToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents XAxisAuto0MaxRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XAxisFixedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XAxisAutoMinMaxRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XMaxRiDouble As SybeRio.RiDouble
    Friend WithEvents lblXMax As System.Windows.Forms.Label
    Friend WithEvents XMinRiDouble As SybeRio.RiDouble
    Friend WithEvents lblXMin As System.Windows.Forms.Label
    Private WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents YAxisLogRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YAxisFixedRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YAxis0MaxRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YMaxRiDouble As SybeRio.RiDouble
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
