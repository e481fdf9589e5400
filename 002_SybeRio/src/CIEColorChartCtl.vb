Imports System.Data.OleDb
Imports Xceed.Chart.Core
Imports Xceed.Chart.Standard
Imports Xceed.Chart.GraphicsCore
Imports Xceed.Chart.Utilities
Imports Xceed.Chart.UIControls
Imports System.ComponentModel

''' <summary>
''' ToolboxBitmap looks up an embedded resource with this name in the assembly that contains
''' CIEColorChartCtl. If the resource is renamed, the toolbox falls back to a default icon.
''' </summary>
<System.Drawing.ToolboxBitmap(GetType(CIEColorChartCtl), "ciecolor")> Public Class CIEColorChartCtl

    ''' <summary>
    ''' Raising these events and handling them are separate steps. A subscriber acts on the event,
    ''' and this control only raises it.
    ''' </summary>
    Public Event CopyControlToClipBoard(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event CopyFormToClipBoard(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event VDSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PrintFormEvent(ByVal sender As Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' Handlers receive RGBTargetListChangedEventArgs rather than plain EventArgs, so subscribers
    ''' must match this signature.
    ''' </summary>
    Public Event RGBTargetListChanged(ByVal sender As Object, ByVal e As RGBTargetListChangedEventArgs)
    ''' <summary>
    ''' Handlers receive PolygonDrawnEventArgs, so subscribers must use that type for the second
    ''' parameter.
    ''' </summary>
    Public Event PolygonDrawn(ByVal sender As Object, ByVal e As PolygonDrawnEventArgs)

    ''' <summary>
    ''' These are public fields, not properties, so assigning them runs no code in this class. Any
    ''' redraw after a change has to be requested separately.
    ''' </summary>
    Public bShowBBCurve As Boolean
    Public bShowIlluminants As Boolean
    Public bShowTempMarks As Boolean
    Public bShowSAEj578gamut As Boolean
    Public bShowNTSCgamut As Boolean
    Public bShowNTSCgamutModern As Boolean
    Public bShowHDTVgamut As Boolean
    Public bPlotPoints As Long

    Private mMaxPlotPoints As Integer
    Private mInitialized As Boolean
    Private Const RI_BITMAP_TOP_TOOLBAR_HEIGHT As Integer = 32

    Private mChartBitmap As Bitmap
    Private mDrawGridLines As Boolean
    Private mShowTempMarks As Boolean
    Private mShowSAEj578gamut As Boolean
    Private mShowNTSCgamut1953 As Boolean
    Private mPlotPoints As Boolean
    ''' <summary>
    ''' This field is Friend, so code elsewhere in the same assembly can replace the options form
    ''' directly.
    ''' </summary>
    Friend frmCIEOptions As CIEColorChartOptions
    Private mVirtualDetectorRegion As RegionOfInterest
    Private mLoading As Boolean
    Private HelpTopicFile As String

    ''' <summary>
    ''' A property with no access modifier is Public in a VB class. The same applies to
    ''' CheckPointsAgainstColorGamut, the header-text properties and HelpButtonDisplay.
    ''' </summary>
    Property gMaxPlotPoints() As Integer
        Get
            Return 0
        End Get

        Set(ByVal value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' This initializer runs before the body of New. The constructor then sets the field to True
    ''' again after InitializeComponent.
    ''' </summary>
    Private mCheckPointsAgainstColorGamut As Boolean = True

    Property CheckPointsAgainstColorGamut() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' This is a reference type, so copying an element of BitmapPoint copies the reference. Two
    ''' variables can therefore share the same X, Y, cX and cY values.
    ''' </summary>
    Private Class BitmapPointType
        Friend X As Single
        Friend Y As Single
        Friend cX As Single
        Friend cY As Single
    End Class
    ''' <summary>
    ''' BitmapPointType is a Class, not a Structure, so every element of this array starts as
    ''' Nothing. Each element has to be assigned a New instance before its fields are read or
    ''' written.
    ''' </summary>
    Private BitmapPoint() As BitmapPointType
    Private gBitmapPointCnt As Integer

    Private mColorSpace As ColorSpace
    Private mChartArea() As ImageScale
    Private mColorGamutList As List(Of CIEColorGamut)
    Private mExportObj As DataExport.IDataExport

    ''' <summary>
    ''' This property is ReadOnly, so callers can only read the RiBitmapCtl it returns and cannot
    ''' assign a different one through it.
    ''' </summary>
    Public ReadOnly Property RiBitmapCtl() As RiBitmapCtl
        Get
            Return Nothing
        End Get
    End Property

    Friend Property bShowCCT() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Public Property bShowDeltaUV() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Friend Property bShowDominantWavelength() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    Friend Property bShowLAB() As Boolean
        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property


    Friend Property bLABReferenceColor() As CIEColor
        Get
            Return Nothing
        End Get
        Set(ByVal value As CIEColor)
        End Set
    End Property

    Private Sub CIEColorChartCtl_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)
    End Sub

    Private Sub CIEColorChartCtl_Load(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub


    Private Sub SplitContainer1_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub


    Public Function GetColorGamuts() As List(Of CIEColorGamut)

        Return Nothing

    End Function

    Friend Sub SetColorGamuts(ByVal value As List(Of CIEColorGamut))
    End Sub

    Property InclinationAngleHeaderText() As String
        Get
            Return Nothing
        End Get
        Set(ByVal Value As String)
        End Set
    End Property
    Property AzimuthXAngleHeaderText() As String
        Get
            Return Nothing
        End Get
        Set(ByVal Value As String)
        End Set
    End Property


    Public Sub LoadColorGamutList()
    End Sub
    Private Sub UpdateColorGamutSelectionFlags()
    End Sub


    Public Sub AnnotateChart()
    End Sub


    ''' <summary>
    ''' Graphics is a reference type, so drawing through a ByVal parameter would work as well. With
    ''' ByRef, the method can also replace the caller's Graphics variable. The same holds for the
    ''' other drawing routines that take gBitmap ByRef.
    ''' </summary>
    Private Sub DrawBBCurve1(ByRef gBitmap As Drawing.Graphics)
    End Sub


    Private Sub DrawIlluminants(ByRef gBitmap As Drawing.Graphics)
    End Sub
    Public Sub DrawCursor(ByVal CIEColor As CIEColor)
    End Sub

    Private Sub DrawGridLines(ByRef gBitmap As Drawing.Graphics)
    End Sub

    ''' <summary>
    ''' Because points is passed ByRef, the method can replace the caller's array as well as read
    ''' it.
    ''' </summary>
    Public Sub DrawPolygon(ByRef points As PointF(), ByVal Pen As Drawing.Pen)
    End Sub


    Private Sub DrawSAE_J578gamut1(ByRef gBitmap As Drawing.Graphics)
    End Sub

    Private Sub PlotIlluminantPoint(ByRef gBitmap As Drawing.Graphics, ByVal cX As Single, ByVal cY As Single, ByVal Radius As Integer, ByVal sLable As String, ByVal Xoffset As Integer, ByVal Yoffset As Integer)
    End Sub


    Private Function ColorCoordinateToPixel(ByVal ColorCoordinate As CIEColor) As Point

    End Function

    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
    End Sub
    Public Sub ResizePanels()
    End Sub


    Private Sub tsCIESizeToFit_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub


    Private Sub tsCIEZoomIn_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub tsCIEZoomOut_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private Sub tsCIEImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub


    Public Sub ShowCursor(ByVal Show As Boolean)
    End Sub


    ''' <summary>
    ''' This property is ReadOnly. The returned button can still have its own properties changed by
    ''' the caller.
    ''' </summary>
    Public ReadOnly Property CIECrosshairs() As ToolStripButton
        Get
            Return Nothing
        End Get

    End Property

    Private Sub tsCIECrosshairs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub tsCIE1To1_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub


    Private mMeasurement As Measurement

    Public Property Measurement() As Measurement
        Get
            Return Nothing
        End Get
        Set(ByVal value As Measurement)
        End Set
    End Property

    Private mTotalFlux As Single

    Public Property TotalFlux() As Single
        Get
            Return 0
        End Get
        Set(ByVal value As Single)
        End Set
    End Property

    Private mCIEColorList As List(Of GoniCIEColor)

    Public Property CIEColorList() As List(Of GoniCIEColor)

        Get
            Return Nothing
        End Get
        Set(ByVal value As List(Of GoniCIEColor))
        End Set

    End Property

    Private Sub PutColorListOntoColorChart()
    End Sub

    Private mTargetList As List(Of Target)
    Public Property TargetList() As List(Of Target)
        Get
            Return Nothing
        End Get
        Set(ByVal value As List(Of Target))
        End Set
    End Property

    Private mHideGrid As Boolean
    Private mHideBitmap As Boolean

    Public Property HideGrid() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Property HideBitmap() As Boolean
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Public Sub ShowGrid(ByVal Show As Boolean)
    End Sub
    Private mSetFromBitmap As Boolean

    ''' <summary>
    ''' InitializeComponent must run before anything else in the constructor, because the
    ''' designer-created controls on this instance are still Nothing until it does. The field
    ''' initializers have already run by the time this body starts.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        mCheckPointsAgainstColorGamut = True
    End Sub


    Private Sub CIEColorChartCtl_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub tsCIEClear_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    Public Sub Reset()

    End Sub
    ''' <summary>
    ''' Dim at class level declares a Private field.
    ''' </summary>
    Dim HelpButtonVisible As Boolean

    Private Sub tsCIEOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' This is a Private field as well. The public DBSettings property further down is a separate
    ''' member.
    ''' </summary>
    Dim mDBSettings As DBSettings

    Public Property CursorRegion() As RegionOfInterest
        Get
            Return Nothing
        End Get
        Set(ByVal value As RegionOfInterest)
        End Set
    End Property


    Private Sub RiBitmapCtl1_RiMouseMove(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)

    End Sub

    Private Sub CopyControl(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Function PrintImage(ByVal UseControlSize As Boolean, ByVal PrintSize As Size) As Drawing.Image

        Return Nothing
    End Function


    Private Sub PrintFormRaiseEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Private mInitialQuantity As Integer


    Private Sub AddColorPoint(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    End Sub

    Private Sub VDSizeToolStripRiDouble_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub RiBitmapCtl1_RegionDrawn(ByVal sender As Object, ByVal e As RegionDrawnEventArg)
    End Sub

    Private Sub PlotPoints(ByVal rectangle As ROIRectangle)

    End Sub


    Private Sub PlotPointsToolStripButton_Checkchanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Public Sub SetDragMode(ByVal dragMode As CIEImage.CIEDragModeType)
    End Sub

    Private Sub ColorChart_RGBTargetListChanged(ByVal sender As Object, ByVal e As RGBTargetListChangedEventArgs)
    End Sub


    Private Sub ColorChart_PolygonDrawn(ByVal sender As Object, ByVal e As PolygonDrawnEventArgs)
    End Sub
    Private mRGBTargetList As RGBTargetList


    Private Sub ColorChart_ScaleModeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub DeltaEToolStripButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub


    Private Sub RiBitmapCtl1_VDSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub PutCurrentRowasPosition(ByVal Row As Integer)

    End Sub

    Private Sub CIEColorListDataGridView_RowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
    End Sub
    Private Sub CIEColorListDataGridView_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs)
    End Sub

    Private Sub CheckCIEColorPointsInColorGamuts()

    End Sub


    Public Sub SetDataGridViewHeaderText(ByVal ColIndex As Integer, ByVal HeaderText As String)
    End Sub



    Private Sub ExcelFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub TextFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' If StartColumn or StartRow is omitted, it defaults to -1. SelectedColumns defaults to eleven
    ''' "1" characters, which is the same count as the named grid columns from InclinationColumn to
    ''' PassFailColumn.
    ''' </summary>
    Private Sub ExportData(ByVal type As DataExport.ExportType, ByVal filename As String, Optional ByVal StartColumn As Integer = -1, Optional ByVal StartRow As Integer = -1, Optional ByVal SelectedColumns As String = "11111111111")

    End Sub


    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    Property HelpButtonDisplay() As Boolean

        Get
            Return True
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property


#Region "DatabaseSettings"
    Public Property DBSettings() As DBSettings
        Get
            Return Nothing
        End Get
        Set(ByVal Value As DBSettings)
        End Set
    End Property

    Private Sub SetSettingsfromDBSettings()

    End Sub
#End Region

    Public Sub SetPositionLabels(ByVal LocX As String, ByVal LocY As String)

    End Sub
    Public Property WhiteBackgroundDisplay() As Boolean
        Get
            Return True
        End Get

        Set(ByVal value As Boolean)
        End Set
    End Property



    Public Property GridDisplay() As Boolean
        Get
            Return True
        End Get

        Set(ByVal value As Boolean)
        End Set
    End Property


    Public Sub ShowQuantityComboBox(ByVal value As Boolean)
    End Sub

    Public Property RGBTargetList() As RGBTargetList
        Get
            Return Nothing
        End Get
        Set(ByVal Value As RGBTargetList)
        End Set
    End Property


End Class
