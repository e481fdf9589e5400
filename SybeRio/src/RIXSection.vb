' Declares the fields and disposal logic of a Windows Forms user control that combines a bitmap
' control and a chart control inside a split container with a tool strip, two marker group boxes,
' line statistics labels, a data grid of lines and an options panel holding Y-range controls.
' Alongside the child controls it holds chart, measurement, analysis, title and export state, plus
' one private and two public events. The WithEvents declarations let methods with Handles clauses
' bind to these controls and tools. Dispose releases the component container and then the base
' control.
Imports System
Imports System.IO.File
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports SybeRio.XSection
Imports System.Drawing

Imports CameraImage31
Imports SybeRio.DataExport
Imports SybeRio.ImageProcessing

Imports Xceed.Chart.Core
Imports Xceed.Chart.Standard
Imports Xceed.Chart.UIControls

Imports Xceed.Utils.DataSources

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RIXSection
   Inherits UserControl


   ' ReSharper disable InconsistentNaming
   ' ReSharper disable FieldCanBeMadeReadOnly.Local
   ' ReSharper disable UnusedMember.Local

   Private Const MaxLines As Integer = 4
#Region "Persistent Fields"

   ''' <summary>
   ''' Container that Dispose releases; it can remain Nothing, so Dispose checks it before use.
   ''' </summary>
   Private components As System.ComponentModel.IContainer

   Friend WithEvents YAxisTextBox As TextBox
   Friend WithEvents XAxisTextBox As TextBox
   Friend WithEvents VerticalSplitContainer As SplitContainer
   Friend WithEvents XSectionRiBitmapCtl As RiBitmapCtl
   Friend WithEvents XSectionChartControl As XceedXSectionControl
   Friend WithEvents ToolStrip1 As ToolStrip
   Friend WithEvents VDSizeToolStripLabel As ToolStripLabel
   Friend WithEvents VDSizeToolStripRiDouble As ToolStripRiDouble
   Friend WithEvents QuantityToolStripComboBox As ToolStripComboBox
   Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
   Friend WithEvents OptionsToolStripButton As ToolStripButton
   ''' <summary>
   ''' A Windows Forms Timer raises Tick on the UI thread, so its handlers can update the chart and
   ''' labels without marshalling; EndDragTimer behaves the same way.
   ''' </summary>
   Friend WithEvents RefreshGraphTimer As System.Windows.Forms.Timer
   Friend WithEvents GraphPanel As Panel
   Friend WithEvents BottomPanel As Panel
   Friend WithEvents GroupBox2 As GroupBox
   Friend WithEvents Label7 As Label
   Friend WithEvents Label5 As Label
   Friend WithEvents Marker1GroupBox As GroupBox
   Friend WithEvents Marker1LevelNumericUpDown As NumericUpDown
   Friend WithEvents Label11 As Label
   Friend WithEvents Marker1MaxRadioButton As RadioButton
   Friend WithEvents Marker1CenterRadioButton As RadioButton
   Friend WithEvents Marker1OffRadioButton As RadioButton
   Friend WithEvents Marker2GroupBox As GroupBox
   Friend WithEvents Marker2MaxRadioButton As RadioButton
   Friend WithEvents Marker2CenterRadioButton As RadioButton
   Friend WithEvents Marker2OffRadioButton As RadioButton
   Friend WithEvents Marker2LevelNumericUpDown As NumericUpDown
   Friend WithEvents Label8 As Label
   Friend WithEvents MarkerWidth1Label As Label
   Friend WithEvents Label9 As Label
   Friend WithEvents MarkerWidth2Label As Label
   Friend WithEvents Label12 As Label
   Friend WithEvents LineStatsGroupBox As GroupBox
   Friend WithEvents LineStats3Label As Label
   Friend WithEvents LineStats2Label As Label
   Friend WithEvents LineStats1Label As Label
   Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
   Friend WithEvents LinesDataGridView As DataGridView
   Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
   Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
   Friend WithEvents NumericUpDownColumn1 As NumericUpDownColumn
   Friend WithEvents NumericUpDownColumn2 As NumericUpDownColumn
   Friend WithEvents NumericUpDownColumn3 As NumericUpDownColumn
   Friend WithEvents btnTitleEditor As Button
   Friend WithEvents ExportToolStripButton As ToolStripSplitButton
   Friend WithEvents TextFileToolStripMenuItem As ToolStripMenuItem
   Friend WithEvents ExcelFileToolStripMenuItem As ToolStripMenuItem
   Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
   Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
   Friend WithEvents tsSizeToFit As ToolStripButton
   Friend WithEvents DisplayOptionsPanel As Panel
   Friend WithEvents DisplayOptsGroupBox As GroupBox
   Friend WithEvents tsCrosshairs As CheckBox
   Friend WithEvents CosineCurveCheckBox As CheckBox
   Friend WithEvents OptionsSplitContainer As System.Windows.Forms.SplitContainer
   Friend WithEvents OptionsGroupBox As System.Windows.Forms.GroupBox
   Friend WithEvents Label4 As System.Windows.Forms.Label
   Friend WithEvents YMaxRiDouble As RiDouble
   Friend WithEvents YMinRiDouble As RiDouble
   Friend WithEvents Label1 As System.Windows.Forms.Label
   Friend WithEvents FixedRadioButton As System.Windows.Forms.RadioButton
   Friend WithEvents AutoMinMaxRadioButton As System.Windows.Forms.RadioButton
   Friend WithEvents Auto0MaxRadioButton As System.Windows.Forms.RadioButton
   ''' <summary>
   ''' Grid columns are declared by type only; the Show column holds check boxes, the Type column a
   ''' combo box, and the Position columns numeric up-down editors.
   ''' </summary>
   Friend WithEvents ShowColumn As System.Windows.Forms.DataGridViewCheckBoxColumn
   Friend WithEvents TypeColumn As System.Windows.Forms.DataGridViewComboBoxColumn
   Friend WithEvents PositionVertColumn As SybeRio.NumericUpDownColumn
   Friend WithEvents LocationVert As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents PositionHorzColumn As SybeRio.NumericUpDownColumn
   Friend WithEvents LocationHoriz As System.Windows.Forms.DataGridViewTextBoxColumn
   Friend WithEvents PositionRotColumn As SybeRio.NumericUpDownColumn
   Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
   Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
   Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
   Friend WithEvents EndDragTimer As System.Windows.Forms.Timer
   Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
   Friend WithEvents PolarChartToolStripButton As System.Windows.Forms.ToolStripButton
   Friend WithEvents ClipboardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
   Friend WithEvents CopyOptionsCheckBox As System.Windows.Forms.CheckBox

#End Region
#Region "Private Fields"

   Private mChart As Chart
   Private mMeasurement As MeasurementBase
   ''' <summary>
   ''' A Boolean field starts False until something assigns it.
   ''' </summary>
   Private mVDExternalChange As Boolean
   ''' <summary>
   ''' An Integer field starts at 0, which is the first grid row, not -1, so code that reads it
   ''' before any assignment sees row 0.
   ''' </summary>
   Private mSelectedLineRowIndex As Integer
   ' ReSharper restore FieldCanBeMadeReadOnly.Local

   Private Event CopyControlToClipBoard As CopyControlToClipBoardEventHandler
   ''' <summary>
   ''' RaiseEvent on these public events does nothing when no handler is attached, so raising them
   ''' needs no null check.
   ''' </summary>
   Public Event VDSizeChanged As VDSizeChangedEventHandler
   Public Event PrintFormEvent As PrintFormEventEventHandler
   ' ReSharper restore InconsistentNaming

   Private mDataCursorTool As DataCursorTool
   Private mAnalysisBase As XSectionAnalysisBase
   ''' <summary>
   ''' PointF is a value type, so this starts at (0, 0) rather than Nothing.
   ''' </summary>
   Private mAxisSizeInChartCoordinates As System.Drawing.PointF
   ''' <summary>
   ''' These title strings start as Nothing until assigned, so code that reads them must allow for
   ''' Nothing as well as an empty string.
   ''' </summary>
   Private mTopTitle As String
   Private mLeftTitle As String
   Private mBottomTitle As String
   Private mXTitle As String
   Private mYTitle As String
   Private mShowOptionsPanel As Boolean
   ''' <summary>
   ''' Because these are WithEvents, assigning a new tool instance detaches handlers from the old
   ''' one and attaches them to the new one; assigning Nothing detaches them.
   ''' </summary>
   Friend WithEvents mDataZoomTool As DataZoomTool
   Friend WithEvents mDataPanTool As DataPanTool
   Private mExportObj As DataExport.IDataExport
   Private mDBSettings As DBSettings
#End Region

   ''' <summary>
   ''' Marks the method as non-user code, so the debugger steps over it by default.
   ''' </summary>
   <System.Diagnostics.DebuggerNonUserCode()> _
   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      ' AndAlso short-circuits, so the container is touched only on an explicit Dispose call and
      ' only when it exists; when disposing is False, managed objects are left alone.
      If disposing AndAlso components IsNot Nothing Then
         components.Dispose()
      End If
      ' The base call runs last so that UserControl can still release its child controls and
      ' window handle after the container has been released.
      MyBase.Dispose(disposing)
   End Sub

End Class
