' Declares the designer-held half of a Windows Forms user control: the child controls it hosts,
' the public events it offers to a containing form, and the private fields that carry its state
' between handlers in the other part of the partial class. Dispose releases the designer's
' component container and then hands off to the base UserControl. Every control field is declared
' WithEvents, so handler methods in any part of the class can bind to them with Handles clauses.
' The events use delegate types supplied by the imported libraries.
Imports System.ComponentModel
Imports SybeRioCS
Imports RadiantCameraCommon

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class RiBitmapCtl
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' components may still be Nothing here, so the check avoids a NullReferenceException.
		' Skipping it when disposing is False follows the standard Dispose pattern, which leaves
		' managed objects alone during finalization.
		If disposing AndAlso components IsNot Nothing Then
			' Disposing the container releases each component that was added to it, so those
			' components need no separate cleanup here.
			components.Dispose()
		End If
		' The base call runs whether or not the container existed, so the control's own handle and
		' its child controls are always released.
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As IContainer

	''' <summary>
	''' Because these fields are WithEvents, assigning a new instance to one of them detaches its
	''' Handles-bound handlers from the old object and attaches them to the new one. Replacing a
	''' control therefore keeps its wiring, while disposing it without reassigning the field leaves
	''' handlers on the old object.
	''' </summary>
	Friend WithEvents MinMaxOptionsPanel As System.Windows.Forms.Panel
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents VDWidthRiDouble As RiDouble
	Friend WithEvents VDHeightRiDouble As RiDouble
	Friend WithEvents VDSizeRiDouble As RiDouble
	Friend WithEvents VDWidthLabel As System.Windows.Forms.Label
	Friend WithEvents VDHeightLabel As System.Windows.Forms.Label
	Friend WithEvents VDSizeLabel As System.Windows.Forms.Label
	Friend WithEvents RectangleRadioButton As System.Windows.Forms.RadioButton
	Friend WithEvents CircleRadioButton As System.Windows.Forms.RadioButton
	Friend WithEvents ColorSpacevCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents CCTCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents PixelLocCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents VirtualDetectorPanel As System.Windows.Forms.Panel
	Friend WithEvents MaxValueRiDouble As RiDouble
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents MinValueRiDouble As RiDouble
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents MaxTrackBar As System.Windows.Forms.TrackBar
	Friend WithEvents MinTrackBar As System.Windows.Forms.TrackBar
	Friend WithEvents Panel6 As System.Windows.Forms.Panel
	Friend WithEvents MinMaxInputPanel As System.Windows.Forms.Panel
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents StdDeviationRadioButton As System.Windows.Forms.RadioButton
	Friend WithEvents ZeroToMaxRadioButton As System.Windows.Forms.RadioButton
	Friend WithEvents MinToMaxRadioButton As System.Windows.Forms.RadioButton
	Friend WithEvents CustomRadioButton As System.Windows.Forms.RadioButton
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	''' <summary>
	''' Both timers are Windows Forms timers, whose Tick fires on the UI thread, so their handlers
	''' can update the controls above without Invoke.
	''' </summary>
	Friend WithEvents RefreshTimer As System.Windows.Forms.Timer
	Friend WithEvents VDTimer As System.Windows.Forms.Timer
	Friend WithEvents TristimulusCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents DisplayOptsGroupBox As System.Windows.Forms.GroupBox
	Friend WithEvents LogScaleCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents WhiteBackgroundCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents ContourLinesCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents tsCIEPrint As System.Windows.Forms.ToolStripButton
	Friend WithEvents CopyToolStripButton As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents FalseColorToolStripButton As System.Windows.Forms.ToolStripButton
	Friend WithEvents tsSeparator2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents tsSeparator3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents tsZoomIn As System.Windows.Forms.ToolStripButton
	Friend WithEvents tsZoomOut As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents VDSizeToolStripLabel As System.Windows.Forms.ToolStripLabel
	Friend WithEvents VDSizeToolStripRiDouble As ToolStripRiDouble
	Friend WithEvents OptionsToolStripButton As System.Windows.Forms.ToolStripButton
	Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
	Friend WithEvents UserScaleToolStripDropDownButton As System.Windows.Forms.ToolStripDropDownButton
	Friend WithEvents UserLevelButton As System.Windows.Forms.Button
	Friend WithEvents GridDisplayCheckbox As System.Windows.Forms.CheckBox
	Friend WithEvents CrosshairsCheckbox As System.Windows.Forms.CheckBox
	Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents PolygonRadioButton As System.Windows.Forms.RadioButton
	Friend WithEvents tsSizeToFit As System.Windows.Forms.ToolStripButton
	Friend WithEvents ShowMinMaxCheckBox As System.Windows.Forms.CheckBox
	Friend WithEvents VDPanel As System.Windows.Forms.Panel
	Friend WithEvents toolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents HelpToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents LABCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RefColorButton As System.Windows.Forms.Button
    Friend WithEvents CursorValueToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents RoadDisplayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EditRoadButton As System.Windows.Forms.Button
    Friend WithEvents InterpolateImageCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CustomButtonToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents CustomOptionCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DefinePOIButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SEMUCheckBox As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' These are custom-delegate events with no explicit backing field. In VB, RaiseEvent on an
    ''' event with no subscribers does nothing, so raising any of them needs no null check.
    ''' </summary>
    Public Event ROIDefectMouseMove As ROIDefectMouseMoveEventHandler
    Public Event ROIDefectMouseClick As ROIDefectMouseClickEventHandler
    Public Event ROIMouseDblClick As ROIMouseDblClickEventHandler
    Public Event RiMouseMove As RiMouseMoveEventHandler
    Public Event RiMouseClick As RiMouseClickEventHandler
    Public Event RiMouseClick2 As RiMouseClick2EventHandler
    Public Event RiMouseDblClick As RiMouseDblClickEventHandler
    Public Event RiMouseUp As RiMouseUpEventHandler
    Public Event RiMouseDown As RiMouseDownEventHandler
    Public Event RiMouseEnter As RiMouseEnterEventHandler
    Public Event RiMouseLeave As RiMouseLeaveEventHandler
    Public Event RiKeyUp As RiKeyUpEventHandler

    Public Event VDSizeChanged As VDSizeChangedEventHandler
    Public Event RegionDrawn As RegionDrawnEventHandler 'Raised when a Rectangle region has been drawn
    Public Event DragRectangle As DragRectangleEventHandler 'Raised when Right Mouse Button has been used to draw a rectangle
    Public Event CopyControlToClipBoard As CopyControlToClipBoardEventHandler
    Public Event CopyFormToClipBoard As CopyFormToClipBoardEventHandler
    Public Event PrintForm As PrintFormEventHandler
    Public Event SizetoFit As SizetoFitEventHandler
    Public Event QuantityDisplayedChanged As QuantityDisplayedChangedEventHandler
    Public Event CustomButtonClicked As CustomButtonClickedEventHandler
    Public Event CustomOptionCheckChanged As CustomOptionCheckChangedEventHandler
    Public Event ZoomRectangleDrawn As ZoomRectangleDrawnEventHandler
    Public Event ZoomInButtonClicked As ZoomInButtonClickedEventHandler
    Public Event ZoomOutButtonClicked As ZoomOutButtonClickedEventHandler
    Public Event OneToOneButtonClicked As OneToOneButtonClickedEventHandler
    Public Event ViewRectangleChanged As ViewRectangleChangedEventHandler
    Public Event MeasurementChanged As MeasurementChangedEventHandler
    Public Event DefinePOIButtonClicked As DefinePOIButtonClickedEventHandler

#Region "MemberVariables"

#Region "Drawing members"
    ''' <summary>
    ''' Boolean fields start False, so grid drawing is off until something sets this flag.
    ''' </summary>
    Private mDrawGridLines As Boolean
    Private mDetectorSize As Single  'For drawing grid
#End Region
#Region "Measurement members"
    ''' <summary>
    ''' Starts as Nothing, so any code that reads the current measurement before one has been
    ''' assigned must check for Nothing first.
    ''' </summary>
    Private mMeasurement As MeasurementBase 'Current measurement being displayed
#End Region


#End Region

    'The existing cursorregion
    Private mCursorRegion As RegionOfInterest

    ''' <summary>
    ''' These Boolean flags all start False when the control is constructed.
    ''' </summary>
    Private mShowLegend As Boolean
    Private mMeasurementLoading As Boolean
    Private mVDExternalChange As Boolean
    Private mLABReferenceColor As CIEColor

    Private mDBSettings As DBSettings

    'Initial Quatity to be displayed
    Private mInitialQuantity As Integer
    ''' <summary>
    ''' Integer fields start at 0 until assigned.
    ''' </summary>
    Private mInitialColorQuantity As Integer

    Private mVirtualDetectorShow As Boolean
    Private mLoadingQuantityComboBox As Boolean

    Private mTrueColorString As String

    ''' <summary>
    ''' Declared without New, so the list is Nothing until an instance is created, and calling Add
    ''' before that throws.
    ''' </summary>
    Private mContourLevelList As List(Of Byte)

    Private mToolbarDisplayed As Boolean

    Private mShowCrossHairsButton As Boolean

    ''' <summary>
    ''' These flags start False. Because they are plain fields, setting one does not by itself
    ''' change the Visible property of any toolbar button; code must apply the value to the button.
    ''' </summary>
    Private PrintToolStripButtonVisible As Boolean
    Private SaveToolStripButtonVisible As Boolean
    Private HelpButtonVisible As Boolean


    ''' <summary>
    ''' This is an auto-implemented property with a hidden backing field. It defaults to False until
    ''' a caller or the designer sets it.
    ''' </summary>
    Public Property AllowScrollZoom As Boolean

    ''' <summary>
    ''' The array is Nothing, with no length, until it is assigned, so indexing it or reading Length
    ''' before then throws.
    ''' </summary>
    Private LevelList As ListItem()
    ''' <summary>
    ''' An enum field starts at the enum's zero value until assigned.
    ''' </summary>
    Private TempDragMode As RiBitmapDragModeType
    ''' <summary>
    ''' Starts False.
    ''' </summary>
    Private mCreatingPolyPoint As Boolean
    Private mOptionsButtonDisplay As Boolean
    ''' <summary>
    ''' A String field starts as Nothing rather than an empty string, so code that uses it as a path
    ''' should handle Nothing.
    ''' </summary>
    Private mHelpFile As String
End Class
