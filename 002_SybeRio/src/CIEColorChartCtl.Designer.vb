<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CIEColorChartCtl
    Inherits System.Windows.Forms.UserControl

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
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
