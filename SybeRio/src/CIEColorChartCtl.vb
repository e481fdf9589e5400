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
    ''' <summary>
    ''' The largest number of points the chart keeps; older points go first. 0 keeps all.
    ''' </summary>
    Property gMaxPlotPoints() As Integer
        Get
            Return mMaxPlotPoints
        End Get

        Set(ByVal value As Integer)
            mMaxPlotPoints = value
            ColorChart.MaxColorPlotPoints = value
        End Set
    End Property

    ''' <summary>
    ''' This initializer runs before the body of New. The constructor then sets the field to True
    ''' again after InitializeComponent.
    ''' </summary>
    Private mCheckPointsAgainstColorGamut As Boolean = True

    ''' <summary>
    ''' Whether the Pass/Fail column tests each listed colour against the selected gamuts.
    ''' </summary>
    Property CheckPointsAgainstColorGamut() As Boolean
        Get
            Return mCheckPointsAgainstColorGamut
        End Get
        Set(ByVal value As Boolean)
            mCheckPointsAgainstColorGamut = value
            CheckCIEColorPointsInColorGamuts()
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
            Return RiBitmapCtl1
        End Get
    End Property

    ''' <summary>
    ''' The values shown with the cursor's (or the last point's) coordinates on the chart: CCT,
    ''' distance from the Planckian locus, dominant wavelength, and L*a*b* against
    ''' bLABReferenceColor.
    ''' </summary>
    Friend Property bShowCCT() As Boolean
        Get
            Return ColorChart.ShowCCT
        End Get
        Set(ByVal value As Boolean)
            ColorChart.ShowCCT = value
        End Set
    End Property

    Public Property bShowDeltaUV() As Boolean
        Get
            Return ColorChart.ShowDeltaUV
        End Get
        Set(ByVal Value As Boolean)
            ColorChart.ShowDeltaUV = Value
        End Set
    End Property

    Friend Property bShowDominantWavelength() As Boolean
        Get
            Return ColorChart.ShowDominantWavelength
        End Get
        Set(ByVal value As Boolean)
            ColorChart.ShowDominantWavelength = value
        End Set
    End Property

    Friend Property bShowLAB() As Boolean
        Get
            Return ColorChart.ShowLAB
        End Get
        Set(ByVal value As Boolean)
            ColorChart.ShowLAB = value
        End Set
    End Property


    ''' <summary>
    ''' The white the L*a*b* values are taken against; D65 at 100 until set.
    ''' </summary>
    Friend Property bLABReferenceColor() As CIEColor
        Get
            If ColorChart.LABReferenceColor Is Nothing Then ColorChart.LABReferenceColor = New CIEColor(0.3127F, 0.329F)
            Return ColorChart.LABReferenceColor
        End Get
        Set(ByVal value As CIEColor)
            ColorChart.LABReferenceColor = value
        End Set
    End Property

    Private Sub CIEColorChartCtl_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        HelpToolStripButton_Click(sender, hlpevent)
    End Sub

    ''' <summary>
    ''' Reads the gamuts and draws the chart's background.
    ''' </summary>
    Private Sub CIEColorChartCtl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Me.DesignMode Then Exit Sub
        If mColorGamutList Is Nothing Then LoadColorGamutList()
        AnnotateChart()
    End Sub


    Private Sub SplitContainer1_Resize(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub


    ''' <summary>
    ''' The gamuts kept in the user definitions database, read on first use.
    ''' </summary>
    Public Function GetColorGamuts() As List(Of CIEColorGamut)

        If mColorGamutList Is Nothing Then LoadColorGamutList()
        Return mColorGamutList

    End Function

    ''' <summary>
    ''' Takes the gamuts with their selection (from the options dialog), stores the selection and
    ''' draws the selected gamuts.
    ''' </summary>
    Friend Sub SetColorGamuts(ByVal value As List(Of CIEColorGamut))
        mColorGamutList = value
        UpdateColorGamutSelectionFlags()
        AnnotateChart()
        CheckCIEColorPointsInColorGamuts()
    End Sub

    Property InclinationAngleHeaderText() As String
        Get
            Return InclinationColumn.HeaderText
        End Get
        Set(ByVal Value As String)
            InclinationColumn.HeaderText = Value
        End Set
    End Property
    Property AzimuthXAngleHeaderText() As String
        Get
            Return AzimuthXColumn.HeaderText
        End Get
        Set(ByVal Value As String)
            AzimuthXColumn.HeaderText = Value
        End Set
    End Property


    ''' <summary>
    ''' Reads every gamut with its vertices (x, y) and its selection from the user definitions
    ''' database.
    ''' </summary>
    Public Sub LoadColorGamutList()
        ' The gamut form keeps the gamuts in the working copy of the user definitions.
        UserLevelSet.ResetUserDefinitionsDatabase()
        Dim ds As New UserDefinitions
        Dim GamutTA As New UserDefinitionsTableAdapters.ColorGamutTableAdapter
        Dim VertexTA As New UserDefinitionsTableAdapters.ColorGamutVertexTableAdapter
        GamutTA.Fill(ds.ColorGamut)
        VertexTA.Fill(ds.ColorGamutVertex)

        mColorGamutList = New List(Of CIEColorGamut)
        For Each GamutRow As UserDefinitions.ColorGamutRow In ds.ColorGamut
            Dim Vertices As New List(Of CIEColor)
            For Each VertexRow As UserDefinitions.ColorGamutVertexRow In ds.ColorGamutVertex
                If VertexRow.ColorGamutID = GamutRow.ColorGamutID Then Vertices.Add(New CIEColor(VertexRow.VertexCx, VertexRow.VertexCy))
            Next
            Dim Gamut As New CIEColorGamut(Vertices.ToArray())
            Gamut.Name = GamutRow.ColorGamutDescription
            Gamut.Selected = GamutRow.Selected
            Gamut.DatabaseID = GamutRow.ColorGamutID
            mColorGamutList.Add(Gamut)
        Next
    End Sub
    Private Sub UpdateColorGamutSelectionFlags()
        If mColorGamutList Is Nothing Then Exit Sub
        Dim GamutTA As New UserDefinitionsTableAdapters.ColorGamutTableAdapter
        For Each Gamut As CIEColorGamut In mColorGamutList
            GamutTA.UpdateSelectedFlag(Gamut.Selected, Gamut.DatabaseID)
        Next
    End Sub


    ''' <summary>
    ''' Draws the chart's background into mChartBitmap, one pixel a thousandth of x and y (the
    ''' chart's image coordinates): the grid unless hidden, the blackbody curve, the illuminants and
    ''' the selected gamuts, as the options ask. The bitmap is then shown behind the points.
    ''' </summary>
    Public Sub AnnotateChart()
        If mChartBitmap IsNot Nothing Then mChartBitmap.Dispose()
        mChartBitmap = New Bitmap(800, 900)
        Using gBitmap As Graphics = Graphics.FromImage(mChartBitmap)
            gBitmap.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            If Not mHideGrid Then DrawGridLines(gBitmap)
            If bShowBBCurve Then DrawBBCurve1(gBitmap)
            If bShowIlluminants Then DrawIlluminants(gBitmap)
            If mColorGamutList IsNot Nothing Then
                For Each Gamut As CIEColorGamut In mColorGamutList
                    If Gamut.Selected AndAlso Gamut.CIEColorPoints IsNot Nothing AndAlso Gamut.CIEColorPoints.Length > 2 Then
                        Dim Vertices(Gamut.CIEColorPoints.Length - 1) As Point
                        For i As Integer = 0 To Vertices.Length - 1
                            Vertices(i) = ColorCoordinateToPixel(Gamut.CIEColorPoints(i))
                        Next
                        gBitmap.DrawPolygon(Pens.DarkMagenta, Vertices)
                    End If
                Next
            End If
            If bShowNTSCgamut Then DrawPolygon(New PointF() {New PointF(0.67F, 0.33F), New PointF(0.21F, 0.71F), New PointF(0.14F, 0.08F)}, Pens.SaddleBrown, gBitmap)
            If bShowNTSCgamutModern Then DrawPolygon(New PointF() {New PointF(0.63F, 0.34F), New PointF(0.31F, 0.595F), New PointF(0.155F, 0.07F)}, Pens.DarkCyan, gBitmap)
            If bShowHDTVgamut Then DrawPolygon(New PointF() {New PointF(0.64F, 0.33F), New PointF(0.3F, 0.6F), New PointF(0.15F, 0.06F)}, Pens.DarkBlue, gBitmap)
        End Using
        ColorChart.Image = If(mHideBitmap, Nothing, mChartBitmap)
    End Sub


    ''' <summary>
    ''' Graphics is a reference type, so drawing through a ByVal parameter would work as well. With
    ''' ByRef, the method can also replace the caller's Graphics variable. The same holds for the
    ''' other drawing routines that take gBitmap ByRef.
    ''' </summary>
    ''' <summary>
    ''' The Planckian locus from 1000 K up, through CCT's fine table of CIE 1960 u, v points
    ''' (x = 3u / (2u - 8v + 4), y = 2v / (2u - 8v + 4)), with marks at 2000, 3000, 4000, 6500 and
    ''' 10000 K when bShowTempMarks is set.
    ''' </summary>
    Private Sub DrawBBCurve1(ByRef gBitmap As Drawing.Graphics)
        If CCT.CCTArrayNew(0) Is Nothing Then CCT.ComputeCCTHighAccuracy(0.2F, 0.3F)
        Dim Locus As New List(Of Point)
        For Each p As CCT.CCTPoint In CCT.CCTArrayNew
            Dim d As Single = 2 * p.u - 8 * p.v + 4
            Locus.Add(ColorCoordinateToPixel(New CIEColor(3 * p.u / d, 2 * p.v / d)))
        Next
        gBitmap.DrawLines(Pens.Black, Locus.ToArray())
        If bShowTempMarks Then
            For Each TempK As Single In New Single() {2000, 3000, 4000, 6500, 10000}
                For Each p As CCT.CCTPoint In CCT.CCTArrayNew
                    If p.TempK >= TempK Then
                        Dim d As Single = 2 * p.u - 8 * p.v + 4
                        PlotIlluminantPoint(gBitmap, 3 * p.u / d, 2 * p.v / d, 2, TempK & "K", 4, 4)
                        Exit For
                    End If
                Next
            Next
        End If
    End Sub


    ''' <summary>
    ''' The CIE illuminants A, C, D50, D65 and E at their x, y chromaticities.
    ''' </summary>
    Private Sub DrawIlluminants(ByRef gBitmap As Drawing.Graphics)
        PlotIlluminantPoint(gBitmap, 0.44757F, 0.40745F, 4, "A", 6, -6)
        PlotIlluminantPoint(gBitmap, 0.31006F, 0.31616F, 4, "C", -14, 2)
        PlotIlluminantPoint(gBitmap, 0.34567F, 0.3585F, 4, "D50", 6, -12)
        PlotIlluminantPoint(gBitmap, 0.31271F, 0.32902F, 4, "D65", 6, 2)
        PlotIlluminantPoint(gBitmap, 1 / 3.0F, 1 / 3.0F, 4, "E", 6, -4)
    End Sub
    ''' <summary>
    ''' Moves the chart's cursor to the colour.
    ''' </summary>
    Public Sub DrawCursor(ByVal CIEColor As CIEColor)
        ColorChart.CursorPosition = CIEColor
    End Sub

    ''' <summary>
    ''' Grid lines every 0.05 of x and y.
    ''' </summary>
    Private Sub DrawGridLines(ByRef gBitmap As Drawing.Graphics)
        For i As Integer = 0 To 800 Step 50
            gBitmap.DrawLine(Pens.LightGray, i, 0, i, 899)
        Next
        For i As Integer = 0 To 900 Step 50
            gBitmap.DrawLine(Pens.LightGray, 0, 899 - i, 799, 899 - i)
        Next
    End Sub

    ''' <summary>
    ''' Because points is passed ByRef, the method can replace the caller's array as well as read
    ''' it. The points are x, y chromaticities; the closed polygon is drawn on the chart's
    ''' background.
    ''' </summary>
    Public Sub DrawPolygon(ByRef points As PointF(), ByVal Pen As Drawing.Pen)
        If mChartBitmap Is Nothing Then AnnotateChart()
        Using gBitmap As Graphics = Graphics.FromImage(mChartBitmap)
            DrawPolygon(points, Pen, gBitmap)
        End Using
        ColorChart.ForceRepaint()
    End Sub

    Private Sub DrawPolygon(ByVal points As PointF(), ByVal Pen As Drawing.Pen, ByVal gBitmap As Graphics)
        Dim Vertices(points.Length - 1) As Point
        For i As Integer = 0 To points.Length - 1
            Vertices(i) = ColorCoordinateToPixel(New CIEColor(points(i).X, points(i).Y))
        Next
        gBitmap.DrawPolygon(Pen, Vertices)
    End Sub


    Private Sub DrawSAE_J578gamut1(ByRef gBitmap As Drawing.Graphics)
    End Sub

    Private Sub PlotIlluminantPoint(ByRef gBitmap As Drawing.Graphics, ByVal cX As Single, ByVal cY As Single, ByVal Radius As Integer, ByVal sLable As String, ByVal Xoffset As Integer, ByVal Yoffset As Integer)
        Dim p As Point = ColorCoordinateToPixel(New CIEColor(cX, cY))
        gBitmap.FillEllipse(Brushes.Black, p.X - Radius, p.Y - Radius, 2 * Radius, 2 * Radius)
        Using f As New Font("Arial", 14)
            gBitmap.DrawString(sLable, f, Brushes.Black, p.X + Xoffset, p.Y + Yoffset)
        End Using
    End Sub


    ''' <summary>
    ''' The pixel of the chart's background bitmap for the colour's x, y: one pixel a thousandth,
    ''' y up from the bottom row 899. Example: x 0.3127, y 0.3290 is pixel (313, 570).
    ''' </summary>
    Private Function ColorCoordinateToPixel(ByVal ColorCoordinate As CIEColor) As Point
        Return New Point(CInt(ColorCoordinate.Cx * 1000), 899 - CInt(ColorCoordinate.Cy * 1000))
    End Function

    Private Sub SplitContainer1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs)
    End Sub
    ''' <summary>
    ''' Gives the chart the room its current scale needs beside the image, when it fits.
    ''' </summary>
    Public Sub ResizePanels()
        Dim Wanted As Integer = SplitContainer1.Width - ColorChart.ChartSize.Width - SplitContainer1.SplitterWidth
        If ColorChart.ScaleMode <> CIEImage.ImageScaleMode.Fit AndAlso Wanted > SplitContainer1.Panel1MinSize Then SplitContainer1.SplitterDistance = Wanted
    End Sub


    Private Sub tsCIESizeToFit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCIESizeToFit.Click
        tsCIESizeToFit.Checked = True
        tsCIE1To1.Checked = False
        ColorChart.ScaleMode = CIEImage.ImageScaleMode.Fit
    End Sub


    ''' <summary>
    ''' Each zoom step is a factor of 1.5 on the chart's scale.
    ''' </summary>
    Private Sub tsCIEZoomIn_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCIEZoomIn.Click
        Dim CurrentScale As Single = ColorChart.ImageScale
        tsCIESizeToFit.Checked = False
        ColorChart.ScaleMode = CIEImage.ImageScaleMode.Fixed
        ColorChart.ImageScale = CurrentScale * 1.5F
        ResizePanels()
    End Sub

    Private Sub tsCIEZoomOut_Click1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCIEZoomOut.Click
        Dim CurrentScale As Single = ColorChart.ImageScale
        tsCIESizeToFit.Checked = False
        ColorChart.ScaleMode = CIEImage.ImageScaleMode.Fixed
        ColorChart.ImageScale = CurrentScale / 1.5F
        ResizePanels()
    End Sub
    ''' <summary>
    ''' Shows or hides the background drawn by AnnotateChart.
    ''' </summary>
    Private Sub tsCIEImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCIEImage.Click
        HideBitmap = Not tsCIEImage.Checked
    End Sub


    Public Sub ShowCursor(ByVal Show As Boolean)
        tsCIECrosshairs.Checked = Show
        ColorChart.ShowCursor = Show
    End Sub


    ''' <summary>
    ''' This property is ReadOnly. The returned button can still have its own properties changed by
    ''' the caller.
    ''' </summary>
    Public ReadOnly Property CIECrosshairs() As ToolStripButton
        Get
            Return tsCIECrosshairs
        End Get

    End Property

    Private Sub tsCIECrosshairs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCIECrosshairs.CheckedChanged
        ColorChart.ShowCursor = tsCIECrosshairs.Checked
    End Sub

    ''' <summary>
    ''' One pixel a thousandth of the chart coordinates.
    ''' </summary>
    Private Sub tsCIE1To1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCIE1To1.Click
        tsCIESizeToFit.Checked = False
        ColorChart.ScaleMode = CIEImage.ImageScaleMode.FullResolution
        ResizePanels()
    End Sub


    Private mMeasurement As Measurement

    ''' <summary>
    ''' The measurement shown beside the chart; regions drawn on it are plotted on the chart.
    ''' </summary>
    Public Property Measurement() As Measurement
        Get
            Return mMeasurement
        End Get
        Set(ByVal value As Measurement)
            mMeasurement = value
            RiBitmapCtl1.Measurement = value
        End Set
    End Property

    Private mTotalFlux As Single

    Public Property TotalFlux() As Single
        Get
            Return mTotalFlux
        End Get
        Set(ByVal value As Single)
            mTotalFlux = value
        End Set
    End Property

    Private mCIEColorList As List(Of GoniCIEColor)

    ''' <summary>
    ''' The colours listed below the chart and plotted on it.
    ''' </summary>
    Public Property CIEColorList() As List(Of GoniCIEColor)

        Get
            Return mCIEColorList
        End Get
        Set(ByVal value As List(Of GoniCIEColor))
            mCIEColorList = value
            PutColorListOntoColorChart()
        End Set

    End Property

    ''' <summary>
    ''' One grid row a colour: its angles, x, y, u', v', CCT and X, Y, Z; then the pass/fail
    ''' column and the chart's points.
    ''' </summary>
    Private Sub PutColorListOntoColorChart()
        CIEColorListDataGridView.Rows.Clear()
        If mCIEColorList IsNot Nothing Then
            For Each c As GoniCIEColor In mCIEColorList
                CIEColorListDataGridView.Rows.Add(c.Inclination.ToString("0.0"), c.AzimuthX.ToString("0.0"), c.Cx.ToString("0.0000"), c.Cy.ToString("0.0000"),
                                                  c.u.ToString("0.0000"), c.v.ToString("0.0000"), c.CCTemp.ToString("0"),
                                                  c.X.ToString("G5"), c.Y.ToString("G5"), c.Z.ToString("G5"), "")
            Next
        End If
        CheckCIEColorPointsInColorGamuts()
        ColorChart.ReplaceColorPointList(mCIEColorList)
    End Sub

    Private mTargetList As List(Of Target)
    ''' <summary>
    ''' Up to four targets, taken as red, green, blue and white, shown as the chart's RGB targets.
    ''' </summary>
    Public Property TargetList() As List(Of Target)
        Get
            Return mTargetList
        End Get
        Set(ByVal value As List(Of Target))
            mTargetList = value
            If value Is Nothing Then
                RGBTargetList = Nothing
            Else
                Dim t(3) As Target
                For i As Integer = 0 To Math.Min(3, value.Count - 1)
                    t(i) = value(i)
                Next
                RGBTargetList = New RGBTargetList(t(0), t(1), t(2), t(3))
            End If
        End Set
    End Property

    Private mHideGrid As Boolean
    Private mHideBitmap As Boolean

    Public Property HideGrid() As Boolean
        Get
            Return mHideGrid
        End Get
        Set(ByVal Value As Boolean)
            mHideGrid = Value
            AnnotateChart()
        End Set
    End Property

    Public Property HideBitmap() As Boolean
        Get
            Return mHideBitmap
        End Get
        Set(ByVal Value As Boolean)
            mHideBitmap = Value
            tsCIEImage.Checked = Not Value
            ColorChart.Image = If(Value, Nothing, mChartBitmap)
        End Set
    End Property

    Public Sub ShowGrid(ByVal Show As Boolean)
        HideGrid = Not Show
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

    Private Sub tsCIEClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCIEClear.Click
        Reset()
    End Sub
    ''' <summary>
    ''' Empties the list and the chart's points, lines and polygon.
    ''' </summary>
    Public Sub Reset()
        mCIEColorList = New List(Of GoniCIEColor)
        CIEColorListDataGridView.Rows.Clear()
        ColorChart.ColorPointClearAll()
    End Sub
    ''' <summary>
    ''' Dim at class level declares a Private field.
    ''' </summary>
    Dim HelpButtonVisible As Boolean

    ''' <summary>
    ''' The options dialog works on this chart; its OK applies the choices here.
    ''' </summary>
    Private Sub tsCIEOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCIEOptions.Click
        If frmCIEOptions Is Nothing OrElse frmCIEOptions.IsDisposed Then
            frmCIEOptions = New CIEColorChartOptions
            frmCIEOptions.CIEChart = Me
        End If
        frmCIEOptions.ShowDialog(Me)
        gMaxPlotPoints = CInt(bPlotPoints)
        AnnotateChart()
    End Sub
    ''' <summary>
    ''' This is a Private field as well. The public DBSettings property further down is a separate
    ''' member.
    ''' </summary>
    Dim mDBSettings As DBSettings

    ''' <summary>
    ''' The region of the image whose colour the chart's cursor shows (the image's virtual
    ''' detector).
    ''' </summary>
    Public Property CursorRegion() As RegionOfInterest
        Get
            Return RiBitmapCtl1.VirtualDetectorRegion
        End Get
        Set(ByVal value As RegionOfInterest)
            RiBitmapCtl1.VirtualDetectorRegion = value
        End Set
    End Property


    ''' <summary>
    ''' With the crosshairs on, the chart's cursor follows the colour under the mouse on the image.
    ''' </summary>
    Private Sub RiBitmapCtl1_RiMouseMove(ByVal sender As Object, ByVal e As RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseMove
        If tsCIECrosshairs.Checked AndAlso e.ValidLocation AndAlso e.CIEColor IsNot Nothing Then ColorChart.CursorPosition = e.CIEColor
    End Sub

    Private Sub CopyControl(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent CopyControlToClipBoard(Me, e)
    End Sub

    ''' <summary>
    ''' The control as it is drawn, at its own size or at PrintSize.
    ''' </summary>
    Public Function PrintImage(ByVal UseControlSize As Boolean, ByVal PrintSize As Size) As Drawing.Image

        Dim CacheSize As Size = Me.Size
        If Not UseControlSize Then Me.Size = PrintSize
        Dim Result As Image = Utility.DrawToBitmap(Me, Me.BackColor, Me.Size)
        If Not UseControlSize Then Me.Size = CacheSize
        Return Result
    End Function


    Private Sub PrintFormRaiseEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)
        RaiseEvent PrintFormEvent(Me, e)
    End Sub
    Private mInitialQuantity As Integer


    ''' <summary>
    ''' A click on the image with Plot Points on adds the colour there to the chart.
    ''' </summary>
    Private Sub AddColorPoint(ByVal sender As Object, ByVal e As RiMouseMoveEventArg) Handles RiBitmapCtl1.RiMouseClick
        If PlotPointsToolStripButton.Checked AndAlso e.ValidLocation AndAlso e.CIEColor IsNot Nothing Then ColorChart.ColorPointAdd(New GoniCIEColor(e.CIEColor))
    End Sub

    Private Sub VDSizeToolStripRiDouble_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VDSizeToolStripRiDouble.ValueChanged
        RaiseEvent VDSizeChanged(Me, e)
    End Sub

    ''' <summary>
    ''' A rectangle drawn on the image has its pixels' colours plotted.
    ''' </summary>
    Private Sub RiBitmapCtl1_RegionDrawn(ByVal sender As Object, ByVal e As RegionDrawnEventArg) Handles RiBitmapCtl1.RegionDrawn
        If TypeOf e.Region Is ROIRectangle Then PlotPoints(DirectCast(e.Region, ROIRectangle))
    End Sub

    ''' <summary>
    ''' Plots the colours of the rectangle's pixels, sampled evenly so that about bPlotPoints
    ''' (or every pixel, when fewer) are added: a 100 x 100 rectangle and 100 points take every
    ''' tenth pixel of every tenth row.
    ''' </summary>
    Private Sub PlotPoints(ByVal rectangle As ROIRectangle)
        If mMeasurement Is Nothing Then Exit Sub
        Dim r As Rectangle = rectangle.Rectangle(mMeasurement)
        r.Intersect(New Rectangle(0, 0, mMeasurement.NbrCols, mMeasurement.NbrRows))
        If r.Width <= 0 OrElse r.Height <= 0 Then Exit Sub
        Dim Wanted As Long = If(bPlotPoints > 0, bPlotPoints, CLng(r.Width) * r.Height)
        Dim StepSize As Integer = Math.Max(1, CInt(Math.Floor(Math.Sqrt(CDbl(r.Width) * r.Height / Wanted))))
        For row As Integer = r.Top To r.Bottom - 1 Step StepSize
            For col As Integer = r.Left To r.Right - 1 Step StepSize
                ColorChart.ColorPointAdd(New GoniCIEColor(mMeasurement.GetColor(col, row)))
            Next
        Next
    End Sub


    Private Sub PlotPointsToolStripButton_Checkchanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PlotPointsToolStripButton.CheckedChanged
        If PlotPointsToolStripButton.Checked Then DeltaEToolStripButton.Checked = False
    End Sub

    Public Sub SetDragMode(ByVal dragMode As CIEImage.CIEDragModeType)
        ColorChart.DragMode = dragMode
        DeltaEToolStripButton.Checked = (dragMode = CIEImage.CIEDragModeType.LineDraw)
    End Sub

    Private Sub ColorChart_RGBTargetListChanged(ByVal RGBTargetList As RGBTargetList) Handles ColorChart.RGBTargetListChanged
        mRGBTargetList = RGBTargetList
        RaiseEvent RGBTargetListChanged(Me, New RGBTargetListChangedEventArgs(RGBTargetList) With {.MouseUpOccurred = True})
    End Sub


    Private Sub ColorChart_PolygonDrawn(ByVal polygon As List(Of PointF)) Handles ColorChart.PolygonDrawn
        Dim Colors As New List(Of CIEColor)
        For Each p As PointF In polygon
            Colors.Add(New CIEColor(p.X, p.Y))
        Next
        RaiseEvent PolygonDrawn(Me, New PolygonDrawnEventArgs(Colors))
    End Sub
    Private mRGBTargetList As RGBTargetList


    Private Sub ColorChart_ScaleModeChanged() Handles ColorChart.ScaleModeChanged
        tsCIESizeToFit.Checked = (ColorChart.ScaleMode = CIEImage.ImageScaleMode.Fit)
        tsCIE1To1.Checked = (ColorChart.ScaleMode = CIEImage.ImageScaleMode.FullResolution)
    End Sub

    ''' <summary>
    ''' With the button on, dragging on the chart draws a line with the u'v' difference of its ends.
    ''' </summary>
    Private Sub DeltaEToolStripButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeltaEToolStripButton.CheckedChanged
        If DeltaEToolStripButton.Checked Then
            PlotPointsToolStripButton.Checked = False
            ColorChart.DragMode = CIEImage.CIEDragModeType.LineDraw
        ElseIf ColorChart.DragMode = CIEImage.CIEDragModeType.LineDraw Then
            ColorChart.DragMode = CIEImage.CIEDragModeType.Normal
        End If
    End Sub


    Private Sub RiBitmapCtl1_VDSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RiBitmapCtl1.VDSizeChanged
        RaiseEvent VDSizeChanged(Me, e)
    End Sub

    ''' <summary>
    ''' The colour of the row becomes the chart's cursor.
    ''' </summary>
    Private Sub PutCurrentRowasPosition(ByVal Row As Integer)
        If mCIEColorList Is Nothing OrElse Row < 0 OrElse Row >= mCIEColorList.Count Then Exit Sub
        ColorChart.CursorPosition = mCIEColorList(Row)
    End Sub

    Private Sub CIEColorListDataGridView_RowEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles CIEColorListDataGridView.RowEnter
        PutCurrentRowasPosition(e.RowIndex)
    End Sub
    Private Sub CIEColorListDataGridView_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles CIEColorListDataGridView.RowPostPaint
        ' The row header shows the row's number, from 1.
        TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString, CIEColorListDataGridView.Font, e.RowBounds.Location + New Size(4, 4), Color.Black)
    End Sub

    ''' <summary>
    ''' PASS when the colour lies in every selected gamut, else FAIL; empty when not checked.
    ''' </summary>
    Private Sub CheckCIEColorPointsInColorGamuts()
        If mCIEColorList Is Nothing Then Exit Sub
        For i As Integer = 0 To Math.Min(mCIEColorList.Count, CIEColorListDataGridView.Rows.Count) - 1
            Dim Result As String = ""
            If mCheckPointsAgainstColorGamut AndAlso mColorGamutList IsNot Nothing Then
                Dim Pass As Boolean = True
                Dim AnySelected As Boolean = False
                For Each Gamut As CIEColorGamut In mColorGamutList
                    If Gamut.Selected Then
                        AnySelected = True
                        Pass = Pass AndAlso Gamut.ColorInGamut(mCIEColorList(i))
                    End If
                Next
                If AnySelected Then Result = If(Pass, "PASS", "FAIL")
            End If
            CIEColorListDataGridView.Rows(i).Cells(PassFailColumn.Index).Value = Result
        Next
    End Sub


    Public Sub SetDataGridViewHeaderText(ByVal ColIndex As Integer, ByVal HeaderText As String)
        CIEColorListDataGridView.Columns(ColIndex).HeaderText = HeaderText
    End Sub



    ''' <summary>
    ''' Asks for the starting cell and the columns, then for the file, and writes the list to Excel.
    ''' </summary>
    Private Sub ExcelFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExcelFileToolStripMenuItem.Click
        Using Options As New ExcelOptions
            Dim Names(CIEColorListDataGridView.Columns.Count - 1) As String
            For i As Integer = 0 To Names.Length - 1
                Names(i) = CIEColorListDataGridView.Columns(i).HeaderText
            Next
            Options.ColumnNames = Names
            If Options.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            SaveFileDialog1.FilterIndex = 2
            If SaveFileDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            ExportData(DataExport.ExportType.Excel, SaveFileDialog1.FileName, Options.Column, Options.Row, Options.SelectedColumns)
        End Using
    End Sub

    Private Sub TextFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextFileToolStripMenuItem.Click
        SaveFileDialog1.FilterIndex = 1
        If SaveFileDialog1.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
        ExportData(DataExport.ExportType.Text, SaveFileDialog1.FileName)
    End Sub

    ''' <summary>
    ''' If StartColumn or StartRow is omitted, it defaults to -1. SelectedColumns defaults to eleven
    ''' "1" characters, which is the same count as the named grid columns from InclinationColumn to
    ''' PassFailColumn.
    ''' </summary>
    ''' <summary>
    ''' Writes the header and one row a listed colour, keeping the columns whose character in
    ''' SelectedColumns is "1" (columns past its end are kept). Excel gets one cell a value from the
    ''' starting cell on (column and row from 1, e.g. 2 and 3 start at B3) and is saved to filename
    ''' and shown; other targets get tab separated lines, led by empty lines and cells up to the
    ''' starting cell.
    ''' </summary>
    Private Sub ExportData(ByVal type As DataExport.ExportType, ByVal filename As String, Optional ByVal StartColumn As Integer = -1, Optional ByVal StartRow As Integer = -1, Optional ByVal SelectedColumns As String = "11111111111")
        Dim ToExcel As Boolean = (type = DataExport.ExportType.Excel OrElse type = DataExport.ExportType.Excel12)
        mExportObj = DataExport.DataExportManager.CreateExportObj(type)
        mExportObj.Open(filename)
        Dim Row As Integer = Math.Max(1, StartRow)
        Dim FirstColumn As Integer = Math.Max(1, StartColumn)
        If Not ToExcel Then
            For i As Integer = 2 To Row
                mExportObj.AddLine("")
            Next
        End If

        Dim Lines As New List(Of List(Of String))
        Dim Header As New List(Of String)
        For c As Integer = 0 To CIEColorListDataGridView.Columns.Count - 1
            If c >= SelectedColumns.Length OrElse SelectedColumns(c) = "1"c Then Header.Add(CIEColorListDataGridView.Columns(c).HeaderText)
        Next
        Lines.Add(Header)
        For Each GridRow As DataGridViewRow In CIEColorListDataGridView.Rows
            Dim Cells As New List(Of String)
            For c As Integer = 0 To CIEColorListDataGridView.Columns.Count - 1
                If c >= SelectedColumns.Length OrElse SelectedColumns(c) = "1"c Then Cells.Add(CStr(GridRow.Cells(c).Value))
            Next
            Lines.Add(Cells)
        Next

        For Each Line As List(Of String) In Lines
            If ToExcel Then
                For k As Integer = 0 To Line.Count - 1
                    CObj(mExportObj).CellData(Row, FirstColumn + k) = Line(k)
                Next
                Row += 1
            Else
                mExportObj.AddLine(New String(ControlChars.Tab, FirstColumn - 1) & String.Join(ControlChars.Tab, Line))
            End If
        Next
        If ToExcel Then
            mExportObj.Save()
            mExportObj.Show()
        Else
            mExportObj.Close()
        End If
    End Sub


    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        Help.ShowHelp(Me, CommonFunctions.HelpPath(), HelpNavigator.Topic, CommonFunctions.HelpTopicPrefix() & "CIE Color Chart.htm")
    End Sub
    Property HelpButtonDisplay() As Boolean

        Get
            Return HelpButtonVisible
        End Get
        Set(ByVal value As Boolean)
            HelpButtonVisible = value
            HelpToolStripButton.Visible = value
        End Set
    End Property


#Region "DatabaseSettings"
    ''' <summary>
    ''' The settings store; the chart's options are read from it when it is set.
    ''' </summary>
    Public Property DBSettings() As DBSettings
        Get
            Return mDBSettings
        End Get
        Set(ByVal Value As DBSettings)
            mDBSettings = Value
            RiBitmapCtl1.DBSettings = Value
            If Value IsNot Nothing Then SetSettingsfromDBSettings()
        End Set
    End Property

    ''' <summary>
    ''' The options CIEColorChartOptions stores under "CIEColorChart".
    ''' </summary>
    Private Sub SetSettingsfromDBSettings()
        bShowBBCurve = CBool(mDBSettings.GetSetting("CIEColorChart", "ShowBBCurve", "True"))
        bShowIlluminants = CBool(mDBSettings.GetSetting("CIEColorChart", "ShowIlluminants", "True"))
        bPlotPoints = CLng(mDBSettings.GetSetting("CIEColorChart", "NbrPlotPoints", "100"))
        bShowCCT = CBool(mDBSettings.GetSetting("CIEColorChart", "ShowCCT", "False"))
        bShowDeltaUV = CBool(mDBSettings.GetSetting("CIEColorChart", "ShowDeltaUV", "False"))
        bShowDominantWavelength = CBool(mDBSettings.GetSetting("CIEColorChart", "ShowDominantWavelength", "False"))
        bShowLAB = CBool(mDBSettings.GetSetting("CIEColorChart", "ShowLABValues", "False"))
        bLABReferenceColor = New CIEColor(mDBSettings.GetSingleSetting("CIEColorChart", "LABLvRef", 100), mDBSettings.GetSingleSetting("CIEColorChart", "LABCxRef", 0.3127), mDBSettings.GetSingleSetting("CIEColorChart", "LABCyRef", 0.329), ColorSpace.CIE1931xy)
        gMaxPlotPoints = CInt(bPlotPoints)
        AnnotateChart()
    End Sub
#End Region

    Public Sub SetPositionLabels(ByVal LocX As String, ByVal LocY As String)
        RiBitmapCtl1.SetPositionLabels(LocX, LocY)
    End Sub
    Public Property WhiteBackgroundDisplay() As Boolean
        Get
            Return RiBitmapCtl1.WhiteBackgroundDisplay
        End Get

        Set(ByVal value As Boolean)
            RiBitmapCtl1.WhiteBackgroundDisplay = value
        End Set
    End Property



    Public Property GridDisplay() As Boolean
        Get
            Return RiBitmapCtl1.GridDisplay
        End Get

        Set(ByVal value As Boolean)
            RiBitmapCtl1.GridDisplay = value
        End Set
    End Property


    Public Sub ShowQuantityComboBox(ByVal value As Boolean)
        RiBitmapCtl1.ShowQuantityComboBox(value)
    End Sub

    ''' <summary>
    ''' The red, green, blue and white targets drawn on the chart.
    ''' </summary>
    Public Property RGBTargetList() As RGBTargetList
        Get
            Return mRGBTargetList
        End Get
        Set(ByVal Value As RGBTargetList)
            mRGBTargetList = Value
            ColorChart.RGBTargetList = Value
            ColorChart.ForceRepaint()
        End Set
    End Property


End Class
