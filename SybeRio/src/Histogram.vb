' A user control that shows a measurement image above a histogram chart of one chosen quantity,
' counted over a region drawn on the image or over the whole image. Setting Measurement fills the
' quantity list and builds the first histogram. Later changes to the quantity, bin count, scale
' buttons, range fields or region all lead into CreateHistogram. It picks an analysis class for
' the quantity, runs it, rebuilds the chart series and then calls GenerateGraph to redo the
' labels. The shared mInHere flag stops CreateHistogram from running again from inside itself,
' because it writes to the same range fields whose change events call it. Settings go to and come
' from DBSettings under "Histogram", and are saved again when the control is disposed.
Imports System.ComponentModel
Imports System.Math
Imports System.Drawing.Printing

Imports Xceed.Chart.Standard
Imports Xceed.Chart.Core
Imports Xceed.Chart.Export
Imports Xceed.Chart.Print

Public Class Histogram

    Public Event CopyControlToClipBoard(ByVal e As EventArgs)
    ' Event declaration, to tell the main form 
    ' when the VirtualDetectorRegions have changed
    Public Event VDSizeChanged(ByVal VDRegion As RegionOfInterest)
    'Event declaration to print the histogram object
    Public Event PrintFormEvent(ByVal e As PrintPageEventArgs)

#Region "Declarations"
    ''' <summary>
    ''' Read from NbrBinsNumericUpDown at each build; it is handed to the analysis and is also the
    ''' divisor for the bin size shown.
    ''' </summary>
    Private mNbrBins As Double
    ''' <summary>
    ''' Only element 0 of this array, mRectWidth and mRectHeight is read, as a bar's start, width
    ''' and height in chart values, by CalculateCartesianLineEndPoints.
    ''' </summary>
    Private mRectBegX() As Double
    Private mRectWidth() As Double
    Private mRectHeight() As Double
    Private mRectCenter() As PointF

    Private mMeasurement As MeasurementBase

    ''' <summary>
    ''' The analysis from the last build, replaced on every CreateHistogram. It is Nothing until the
    ''' first build, so GenerateGraph and ExportData check it first.
    ''' </summary>
    Private analysisBase As HistogramAnalysisBase
    ''' <summary>
    ''' The region on the image the histogram counts. Nothing means the whole image, and setting
    ''' Measurement resets it to that.
    ''' </summary>
    Protected mVirtualDetector As RegionOfInterest
    Private mOldVDSize As Double
    Private moldXMaxValue As Double
    Private mInitialized As Boolean
    Private mTopTitle As String
    Private mLeftTitle, mRightTitle, mBottomTitle As String
    Private mEditTitleClicked As Boolean
    Private mXTitle As String
    Private mRectPositionChanged As Boolean

    ''' <summary>
    ''' Both scale options are set from the radio buttons' Tag text. The constructor starts X at
    ''' MinToMax, and Y starts at its default value 0, ZeroToMax.
    ''' </summary>
    Private mXScale As XScaleOption
    Private mYScale As YScaleOption

    ' added for measurement manager
    Public Enum XScaleOption
        ZeroToMax = 0
        MinToMax = 1
        Fixed = 2
    End Enum

    Public Enum YScaleOption
        ZeroToMax = 0
        LogScale = 1
        Fixed = 2
    End Enum

    'Tool zoom for the data
    Private WithEvents mDataZoomTool As DataZoomTool
    'Pan tool to move the data
    Private WithEvents mDataPanTool As DataPanTool
    Private m_DataCursorTool As DataCursorTool

    ''' <summary>
    ''' Kept after an export so that Histogram_Disposed can hide an Excel export that is still
    ''' shown.
    ''' </summary>
    Private mExportObj As DataExport.IDataExport
    ''' <summary>
    ''' The re-entry guard. CreateHistogram returns at once while it is True, and
    ''' PrintFormRaiseEvent holds it True while the print dialog is open.
    ''' </summary>
    Private mInHere As Boolean
    Private HelpButtonVisible As Boolean

    Private mDBSettings As DBSettings

    ''' <summary>
    ''' The ID of the quantity last chosen, by SetQuantity or the combo box. SetToInitialQuantity
    ''' looks for it in the list.
    ''' </summary>
    Private mInitialQuantity As Integer
    ''' <summary>
    ''' Set only by SetXAxisTitle. Nothing and "" both mean no title, since VB compares Nothing as
    ''' equal to an empty string.
    ''' </summary>
    Private mUserXAxisTitle As String

    ''' <summary>
    ''' Icon handles made with GetHicon. Histogram_Disposed frees each one with DestroyIcon if it
    ''' was created.
    ''' </summary>
    Private mChartCursorIcon As IntPtr
    Private mCrosshairsIcon As IntPtr

#End Region

    ''' <summary>
    ''' SetupQuantityComboBox runs before mInitialized is set and then CreateHistogram runs once, so
    ''' filling the list does not build a histogram part way. Setting Nothing only clears the region
    ''' and leaves the old chart in place.
    ''' </summary>
    Public Property Measurement() As MeasurementBase
        Get
            Return mMeasurement
        End Get
        Set(ByVal value As MeasurementBase)
            mMeasurement = value
            ' Nothing passes through unchanged. A new measurement is shown whole, histogram and
            ' image, until a region is drawn on the image.
            Me.HistogramRiBitmapCtl.Measurement = mMeasurement
            mVirtualDetector = Nothing
            If mMeasurement IsNot Nothing Then
                SetupQuantityComboBox()
                mInitialized = True
                CreateHistogram()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Gives the host direct access to the image control that the region is drawn on.
    ''' </summary>
    Public ReadOnly Property RiBitmapCtl() As RiBitmapCtl
        Get
            Return HistogramRiBitmapCtl
        End Get
    End Property

    ''' <summary>
    ''' Hides or shows the histogram chart below the image.
    ''' </summary>
    Public Sub HideLowerPanel(ByVal Hide As Boolean)
        VerticalSplitContainer.Panel2Collapsed = Hide
    End Sub

    ''' <summary>
    ''' Offers the quantities a histogram can be made of: luminance, and for a tristimulus
    ''' measurement also the CIE 1931 and 1976 chromaticities, CCT and the tristimulus values.
    ''' </summary>
    Private Sub SetupQuantityComboBox()
        ' With mInHere True, the SelectedIndexChanged handler still runs during Clear and Add, but
        ' its CreateHistogram call returns at once.
        mInHere = True
        QuantityToolStripComboBox.Items.Clear()
        QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.Luminance, mMeasurement.PhotometricTermName()))
        If mMeasurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.CxCy, "CIE 1931 x, y"))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.uv, "CIE 1976 u', v'"))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.CCT, "CCT"))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.XYZ, "Tristimulus X, Y, Z"))
        End If
        mInHere = False
        SetToInitialQuantity()
    End Sub

    ''' <summary>
    ''' Selects the quantity last asked for with SetQuantity, or the first one offered when the
    ''' measurement has no histogram of it.
    ''' </summary>
    Private Sub SetToInitialQuantity()
        mInHere = True
        ' With an empty list, for example when SetQuantity is called before any measurement, -1
        ' leaves nothing selected.
        QuantityToolStripComboBox.SelectedIndex = If(QuantityToolStripComboBox.Items.Count > 0, 0, -1)
        For Each Item As Quantity In QuantityToolStripComboBox.Items
            If Item.ID = mInitialQuantity Then QuantityToolStripComboBox.SelectedItem = Item
        Next
        mInHere = False
    End Sub

    ''' <summary>
    ''' The histogram is built right away only when a measurement is set; without one,
    ''' CreateHistogram returns at once.
    ''' </summary>
    Public Sub SetQuantity(ByVal Quantity As QuantityEnum)
        mInitialQuantity = Quantity
        SetToInitialQuantity()
        CreateHistogram()
    End Sub

#Region "Setup Graph"

    ''' <summary>
    ''' All chart labels are made here with font size 6 at the top. verticalMargin is the offset
    ''' down from the top, the same measure the statistics labels step by 4.
    ''' </summary>
    Private Function CreateChartLabel(ByVal text As String, ByVal color As System.Drawing.Color, ByVal verticalMargin As Single) As Xceed.Chart.Standard.ChartLabel
        Dim newLabel As New Xceed.Chart.Standard.ChartLabel()
        newLabel.VerticalAlignment = ChartVerticalAlignment.Top
        newLabel.HorizontalAlignment = ChartHorizontalAlignment.Near
        newLabel.VerticalMargin = verticalMargin
        newLabel.Foreground = color
        newLabel.FontSize = 6
        newLabel.Text = text
        Return newLabel
    End Function

    ''' <summary>
    ''' The header is black, aligned near, at margin 0, so it sits above the white side titles at
    ''' margin 5.
    ''' </summary>
    Private Function CreateHeader(ByVal text As String) As Xceed.Chart.Standard.ChartLabel
        Dim header As ChartLabel = CreateChartLabel(text, System.Drawing.Color.Black, 0)
        Return header
    End Function

    ''' <summary>
    ''' Same as the left title made in GenerateGraph, but aligned to the far side.
    ''' </summary>
    Private Function CreateRightLabel(ByVal text As String) As Xceed.Chart.Standard.ChartLabel
        Dim right As ChartLabel = CreateChartLabel(text, System.Drawing.Color.White, 5)
        right.HorizontalAlignment = ChartHorizontalAlignment.Far
        Return right
    End Function

    'Setup the Graphic control
    Private Sub GenerateGraph()
        ' Clearing first lets the timer call this again and again without stacking copies of the
        ' labels.
        HistogramChartControl.Labels.Clear()

        Dim topTitle As Xceed.Chart.Standard.ChartLabel = CreateHeader(mTopTitle)
        Me.HistogramChartControl.Labels.Add(topTitle)

        Dim rightTitle As Xceed.Chart.Standard.ChartLabel = CreateRightLabel(mRightTitle)
        Me.HistogramChartControl.Labels.Add(rightTitle)

        Dim leftTitle As Xceed.Chart.Standard.ChartLabel = CreateChartLabel(mLeftTitle, System.Drawing.Color.White, 5)
        Me.HistogramChartControl.Labels.Add(leftTitle)

        ' The analysis' own labels (its statistics) follow below the header, 4 percent apart.
        If analysisBase IsNot Nothing Then
            ' The first statistic shares margin 5 with the side titles; three statistics land at
            ' 5, 9 and 13.
            Dim y As Single = 5
            For Each label As HistogramLabel In analysisBase.ChartLabels
                Me.HistogramChartControl.Labels.Add(CreateChartLabel(label.Text, label.Color, y))
                y += 4
            Next
        End If

        Me.HistogramChartControl.Refresh()
    End Sub

    ''' <summary>
    ''' Counts the chosen quantity in the region drawn on the image, or in the whole image, into the
    ''' number of bins asked for, and draws the counts (percent of the counted pixels) as area
    ''' series over the quantity's range. The X and Y ranges follow the scale options; in the
    ''' automatic ones the range found is written back into the range fields.
    ''' </summary>
    Private Sub CreateHistogram()
        ' Returns when there is no measurement, before the first measurement has set mInitialized,
        ' or while a build or print dialog holds mInHere.
        If mMeasurement Is Nothing OrElse Not mInitialized OrElse mInHere Then Exit Sub
        mInHere = True
        ' The Finally clears mInHere even when the analysis throws; otherwise every later build
        ' would return at once.
        Try
            Dim Region As Rectangle
            ' Only a rectangle narrows the count. Any other region kind counts the whole image but
            ' is still handed over as VirtualDetector below.
            If TypeOf mVirtualDetector Is ROIRectangle Then
                Region = DirectCast(mVirtualDetector, ROIRectangle).Rectangle(mMeasurement)
            Else
                Region = New Rectangle(0, 0, mMeasurement.NbrCols, mMeasurement.NbrRows)
            End If
            Dim Rect As New ROIRectangle(Region)
            ' For a region at 10, 20 of size 100 by 50, the center is 60, 45.
            Dim RectCenter As New PointF(Region.X + Region.Width / 2.0F, Region.Y + Region.Height / 2.0F)

            ' The up-down holds a Decimal, and the analyses take a Double.
            mNbrBins = Convert.ToDouble(NbrBinsNumericUpDown.Value)
            ' -1 leaves a limit to the data.
            Dim YMax As Double = If(mYScale = YScaleOption.Fixed, YMaxRiDouble.Value, -1)
            ' X limits stay at -1 unless the X scale is Fixed; then they come from the range
            ' fields.
            Dim XMax As Double = -1
            Dim XMin As Double = -1
            If mXScale = XScaleOption.Fixed Then
                XMax = XMaxRiDouble.Value
                XMin = XMinRiDouble.Value
            End If

            Dim Quantity As QuantityEnum = QuantityEnum.Luminance
            ' With nothing selected the histogram is of luminance.
            If QuantityToolStripComboBox.SelectedItem IsNot Nothing Then Quantity = CType(QuantityToolStripComboBox.SelectedItem, Quantity).ID
            ' Case Else covers luminance and any ID without a case of its own.
            Select Case Quantity
                Case QuantityEnum.CxCy
                    analysisBase = New CIE1931Histogram(mMeasurement, Rect, RectCenter, mNbrBins, YMax, XMax, XMin)
                Case QuantityEnum.uv
                    analysisBase = New CIE1976Histogram(mMeasurement, Rect, RectCenter, mNbrBins, YMax, XMax, XMin)
                Case QuantityEnum.CCT
                    analysisBase = New CCTHistogram(mMeasurement, Rect, RectCenter, mNbrBins, YMax, XMax, XMin)
                Case QuantityEnum.XYZ
                    analysisBase = New TristimulusHistogram(mMeasurement, Rect, RectCenter, mNbrBins, YMax, XMax, XMin)
                Case Else
                    analysisBase = New LuminanceHistogram(mMeasurement, Rect, RectCenter, mNbrBins, YMax, XMax, XMin)
            End Select
            analysisBase.VirtualDetector = mVirtualDetector
            analysisBase.Analyze()

            ' The chart is removed and added again, so series and axis settings from the last
            ' build do not carry over.
            HistogramChartControl.Charts.Clear()
            Dim Chart As Chart = HistogramChartControl.Charts.Add()
            ' Left, top, width and height of the plot area: it ends at 93 across and 84 down,
            ' leaving a band above for the labels.
            Chart.Margins = New RectangleF(15, 12, 78, 72)
            Dim XAxis As Axis = Chart.Axis(StandardAxis.PrimaryX)
            Dim YAxis As Axis = Chart.Axis(StandardAxis.PrimaryY)
            XAxis.SetMajorShowAtWall(ChartWallType.Back, True)
            YAxis.SetMajorShowAtWall(ChartWallType.Back, True)
            XAxis.MajorGridLine.Pattern = Xceed.Chart.GraphicsCore.LinePattern.WidePunctuated
            YAxis.MajorGridLine.Pattern = Xceed.Chart.GraphicsCore.LinePattern.WidePunctuated

            Select Case mYScale
                Case YScaleOption.LogScale
                    ' A logarithmic axis cannot show zero, so its lower end is a small positive count.
                    YAxis.ScaleMode = AxisScaleMode.Logarithmic
                    YAxis.LogarithmicScale.AutoMin = False
                    YAxis.LogarithmicScale.Min = 0.01
                    ' Writing the found maximum back raises ValueChanged, and Changed calls
                    ' CreateHistogram, which returns because mInHere is still True. The field
                    ' therefore holds the last automatic maximum when Fixed is chosen later.
                    YMaxRiDouble.Value = analysisBase.YMaxValue
                Case YScaleOption.Fixed
                    ' The fixed maximum is also the YMax the analysis was given above.
                    YAxis.NumericScale.AutoMin = False
                    YAxis.NumericScale.AutoMax = False
                    YAxis.NumericScale.Min = 0
                    YAxis.NumericScale.Max = YMaxRiDouble.Value
                Case Else
                    YAxis.NumericScale.AutoMin = False
                    YAxis.NumericScale.Min = 0
                    YMaxRiDouble.Value = analysisBase.YMaxValue
            End Select

            ' Fixed takes both ends from the fields. ZeroToMax pins the minimum at 0 and lets the
            ' chart pick its own maximum. MinToMax lets the chart pick both. In the automatic
            ' cases the fields are filled with the data range.
            Select Case mXScale
                Case XScaleOption.Fixed
                    XAxis.NumericScale.AutoMin = False
                    XAxis.NumericScale.AutoMax = False
                    XAxis.NumericScale.Min = XMinRiDouble.Value
                    XAxis.NumericScale.Max = XMaxRiDouble.Value
                Case XScaleOption.ZeroToMax
                    XAxis.NumericScale.AutoMin = False
                    XAxis.NumericScale.Min = 0
                    XMinRiDouble.Value = 0
                    XMaxRiDouble.Value = analysisBase.MaxValue
                Case Else
                    XMinRiDouble.Value = analysisBase.MinValue
                    XMaxRiDouble.Value = analysisBase.MaxValue
            End Select
            ' Bin size always comes from the analysis range, not from the axis. For example,
            ' MinValue 0, MaxValue 1000 and 50 bins give 20, even when the axis is fixed.
            BinSizeRiDouble.Value = (analysisBase.MaxValue - analysisBase.MinValue) / mNbrBins

            ' The titles typed in the options win over the analysis' own X title.
            XAxis.Title = If(mUserXAxisTitle <> "", mUserXAxisTitle, analysisBase.XAxisTitle)
            ' The Y title comes straight from the text box. XAxisTextBox is saved and restored but
            ' does not set the X title here.
            YAxis.Title = YAxisTextBox.Text

            For Each DataSeries As HistogramDataSeries In analysisBase.ChartDataSeries
                ' Each series is half transparent, so the series of x and y (or X, Y and Z) stay
                ' visible where they overlap.
                Dim Area As AreaSeries = CType(Chart.Series.Add(SeriesType.Area), AreaSeries)
                Area.AreaFillEffect.Color = DataSeries.Color
                Area.AreaFillEffect.SetTransparencyPercent(50)
                ' Setting UseXValues places each area point at its X value rather than at its
                ' index.
                Area.Values.FillFromEnumerable(DataSeries.Values)
                Area.XValues.FillFromEnumerable(DataSeries.ValuesX)
                Area.UseXValues = True
            Next
        Finally
            mInHere = False
        End Try
        ' This runs only after a build that did not throw, and after mInHere is cleared.
        GenerateGraph()
    End Sub

#End Region

#Region "Setup Data"

    ''' <summary>
    ''' A region drawn on the image becomes the region the histogram is made of.
    ''' </summary>
    Private Sub HistogramRiBitmapCtl_RegionDrawn(ByVal sender As Object, ByVal e As RegionDrawnEventArg) Handles HistogramRiBitmapCtl.RegionDrawn
        ' The property setter rebuilds the histogram before the host hears of the new region.
        VirtualDetectorRegion = e.Region
        RaiseEvent VDSizeChanged(e.Region)
    End Sub


    ''' <summary>
    ''' InitializeComponent must run first, because the tools are added to the chart it creates.
    ''' Zoom and pan are active from the start; the data cursor tool is added hidden.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()

        mDataZoomTool = New DataZoomTool
        mDataPanTool = New DataPanTool
        Me.HistogramChartControl.InteractivityOperations.Add(mDataZoomTool)
        Me.HistogramChartControl.InteractivityOperations.Add(mDataPanTool)

        SetUpDataCursorTool()

        Me.mXScale = XScaleOption.MinToMax
    End Sub

#End Region

    Private Sub SetUpDataCursorTool()
        '
        ' HistogramChartControl
        '
        Me.m_DataCursorTool = New Xceed.Chart.Core.DataCursorTool

        'just show left horizontal line...
        Me.m_DataCursorTool.SnapLines = Xceed.Chart.Core.ChartSnapLine.YAxisLine

        ' Change the color of the crosshairs in history
        Dim myCursor As System.Windows.Forms.Cursor
        Dim myBitmap As Bitmap
        ' White is made transparent before the icon handle is taken. The bitmap is then disposed
        ' because only the handle is kept, and the handle is freed in Histogram_Disposed.
        myBitmap = New Bitmap(My.Resources.Crosshairs)
        myBitmap.MakeTransparent(Color.White)
        mChartCursorIcon = myBitmap.GetHicon()
        myBitmap.Dispose()
        myCursor = New System.Windows.Forms.Cursor(mChartCursorIcon)
        Me.HistogramChartControl.Cursor = myCursor

        ' Add event handlers for the data cursor tool
        AddHandler Me.m_DataCursorTool.BeginDrag, New System.EventHandler(AddressOf Me.OnDataCursorChange)
        AddHandler Me.m_DataCursorTool.EndDrag, New System.EventHandler(AddressOf Me.OnDataCursorChange)

        ' Make the crosshair tool not visible
        Me.m_DataCursorTool.Visibility = Xceed.Chart.Core.ToolVisibility.Collapsed
        ' The tool starts collapsed and cannot drag a rectangle; tsCrosshairs_CheckedChanged makes
        ' it visible.
        Me.m_DataCursorTool.CanRectSnap = False
        Me.m_DataCursorTool.CanRectDrag = Xceed.Chart.Core.ToolState.Disabled

        ' Add the date cursor to the chart's tools
        Me.HistogramChartControl.InteractivityOperations.Add(Me.m_DataCursorTool)
    End Sub

    ' Method on the data cursor tool changed
    Private Sub OnDataCursorChange(ByVal sender As Object, ByVal eventargs As System.EventArgs)
        If Not Me.m_DataCursorTool Is Nothing Then

            ' Cannot get More Then 2 data cursor points
        End If
    End Sub

    ''' <summary>
    ''' Runs only once all three bar arrays exist. It turns bar 0 into a pixel rectangle, makes it
    ''' the region (which rebuilds the histogram), then tells the host through VDSizeChanged.
    ''' </summary>
    Private Sub RectPositionChanged()
        Dim virtDetReg As ROIRectangle
        Dim myVirtualDetector As RegionOfInterest
        Dim myRegion As RectangleF

        If Not (Me.mRectWidth Is Nothing) AndAlso Not (Me.mRectHeight Is Nothing) AndAlso Not (Me.mRectBegX Is Nothing) Then
            ' determine the cartesian line endpoints from the data cursor tool
            virtDetReg = CType(CalculateCartesianLineEndPoints(), ROIRectangle)

            myVirtualDetector = virtDetReg

            VirtualDetectorRegion = myVirtualDetector

            RaiseEvent VDSizeChanged(myVirtualDetector)

        End If

    End Sub

    ' Method To calculate cartesian line end points...
    Private Function CalculateCartesianLineEndPoints() As ROIRectangle
        ' Determine the points Of the line        
        Dim x1, y1, x2, y2 As Int32
        Dim roiRect As ROIRectangle

        Dim widthAxis As XAxisBase
        Dim heightAxis As YAxisBase


        ' Let's detect the axes used by the dota cursor tool
        widthAxis = DirectCast(mDataZoomTool.XAxis, XAxisBase)
        ' The axes of the zoom tool are used to turn chart values into pixels.
        heightAxis = DirectCast(mDataZoomTool.YAxis, YAxisBase)

        ' If the bar start maps to 40, its end to 60, value 0 to 200 and the bar height to 80,
        ' FromLTRB gives a rectangle at 40, 80 that is 20 wide and 120 high.
        x1 = System.Convert.ToInt32(widthAxis.ValueToPixels(mRectBegX(0)))
        x2 = System.Convert.ToInt32(widthAxis.ValueToPixels(mRectBegX(0) + mRectWidth(0)))
        y2 = System.Convert.ToInt32(heightAxis.ValueToPixels(0))
        y1 = System.Convert.ToInt32(heightAxis.ValueToPixels(mRectHeight(0)))

        roiRect = New ROIRectangle(Rectangle.FromLTRB(x1, y1, x2, y2))

        Return roiRect
    End Function

#Region "ToolStrip, QuantityComboBox, Export, PrintImage, RefreshTimer, SizeToFit,ClipBoard"
    Private Sub QuantityToolStripComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuantityToolStripComboBox.SelectedIndexChanged
        ' The choice is remembered before rebuilding. While the list is being filled, the rebuild
        ' returns at once because of mInHere.
        If QuantityToolStripComboBox.SelectedItem IsNot Nothing Then mInitialQuantity = CType(QuantityToolStripComboBox.SelectedItem, Quantity).ID
        CreateHistogram()
    End Sub

    Private Sub HistogramRiBitmapCtl_CopyControlToClipBoard(ByVal sender As Object, ByVal e As System.EventArgs) Handles HistogramRiBitmapCtl.CopyControlToClipBoard
        ' The unit label is hidden only for the copy, then set back to what it was before.
        Dim oldUnitLabel = UnitLabel.Visible

        UnitLabel.Visible = False

        PrintCopyFormClass.CopyControl(Me)

        ' Reset the UnitLabel
        UnitLabel.Visible = oldUnitLabel
    End Sub

    ''' <summary>
    ''' When UseControlSize is False, the control is resized to PrintSize just for the drawing and
    ''' then set back, so the image has the print size. A wait cursor shows meanwhile.
    ''' </summary>
    Public Function PrintImage(ByVal UseControlSize As Boolean, ByVal PrintSize As Size) As Image
        Dim savedCursor = Me.Cursor

        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Dim cacheSize = Size

        If UseControlSize = False Then
            Size = PrintSize
        End If

        Dim rtnBitmap As Bitmap = CType(Utility.DrawToBitmap(Me, Me.BackColor, Me.Size), Bitmap)

        If UseControlSize = False Then
            Size = cacheSize
        End If

        Me.Cursor = savedCursor
        Return rtnBitmap
    End Function

    Private Sub PrintFormRaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        ' mInHere blocks a second dialog, and also stops rebuilds while this one is open.
        ' PrintFormEvent is raised only when the user picks OK.
        If mInHere = False Then
            Dim printItems As New FormPrinting(Me)
            'Show the print dialog
            Dim printDialog As New PrintDialog()

            printDialog.Document = printItems.PrintDocument

            mInHere = (printDialog.ShowDialog = DialogResult.OK)

            If mInHere Then
                RaiseEvent PrintFormEvent(New PrintPageEventArgs(Nothing, Nothing, Nothing, Nothing))
            End If

            mInHere = False

        End If
    End Sub

    Private Sub OptionsToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripButton.Click
        ' The options panel follows the checked state of the button that raised the click.
        DisplayOptionsPanel.Visible = CType(sender, ToolStripButton).Checked
    End Sub

    ''' <summary>
    ''' Redrawing the labels on each tick makes changes such as SetTopTitle appear without a
    ''' rebuild.
    ''' </summary>
    Private Sub RefreshGraphTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshGraphTimer.Tick
        GenerateGraph()
    End Sub

    Private Sub HistogramRiBitmapCtl_SizetoFit(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HistogramRiBitmapCtl.SizetoFit
        HistogramRiBitmapCtl.BitmapImageScaleMode = RiBitmapCtl.ImageScaleMode.Fit
    End Sub

    Private Sub chkSetYAxis_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        '
    End Sub

    ''' <summary>
    ''' A new number of bins or a new fixed range makes the histogram again.
    ''' </summary>
    Private Sub Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles NbrBinsNumericUpDown.ValueChanged, XMinRiDouble.ValueChanged, XMaxRiDouble.ValueChanged, YMaxRiDouble.ValueChanged
        ' This also fires from CreateHistogram's own writes to the range fields; those calls
        ' return at once because of mInHere.
        CreateHistogram()
    End Sub

    Private Sub Changed1(ByVal sender As Object, ByVal e As System.EventArgs)
        '
    End Sub

    Private Sub Changed2(ByVal sender As Object, ByVal e As System.EventArgs)
        '
    End Sub

    Private Sub Changed3(ByVal sender As Object, ByVal e As System.EventArgs)
        '
    End Sub

    Private Sub Changed5(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Changed6(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btnTitleEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTitleEditor.Click
        ' The panel and the button are set together so they stay in step, which
        ' SaveSettingsToDBSettings relies on.
        mEditTitleClicked = True
        DisplayOptionsPanel.Visible = True
        OptionsToolStripButton.Checked = True
    End Sub

    Private Sub dataZoomTool_EndDrag(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Histogram_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Settings are saved only when a DBSettings was given. Each icon handle is freed only if
        ' it was created.
        If mDBSettings IsNot Nothing Then SaveSettingsToDBSettings()
        If Not mExportObj Is Nothing Then
            If mExportObj.Visible = True Then
                mExportObj.Hide()
            End If
        End If
        If mChartCursorIcon <> IntPtr.Zero Then DestroyIcon(mChartCursorIcon)
        If mCrosshairsIcon <> IntPtr.Zero Then DestroyIcon(mCrosshairsIcon)
    End Sub

    Private Sub Histogram_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The timer starts only once the control is loaded.
        RefreshGraphTimer.Enabled = True
    End Sub

    Private Sub SizeToFitToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SizeToFitToolStripButton.Click
        Me.HistogramRiBitmapCtl_SizetoFit(sender, e)
    End Sub


    ' Function to display crosshairs on Histogram Bitmap control
    Private Sub tsCrosshairs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCrosshairs.CheckedChanged

        ' Turning crosshairs on shows the cursor tool and makes the crosshair icon once, without
        ' transparency. It also removes zoom and pan so that drags on the chart go to the cursor
        ' tool. Turning it off does the reverse and sets the arrow cursor back.
        If tsCrosshairs.Checked Then
            Me.m_DataCursorTool.Visibility = Xceed.Chart.Core.ToolVisibility.Visible
            If mCrosshairsIcon = IntPtr.Zero Then
                ' The Using block disposes the bitmap after the icon handle is taken; the handle
                ' is kept for later switches.
                Using crosshairsBitmap As Bitmap = My.Resources.Crosshairs
                    mCrosshairsIcon = crosshairsBitmap.GetHicon
                End Using
            End If
            Cursor = New Cursor(mCrosshairsIcon)

            Me.m_DataCursorTool.CanRectDrag = Xceed.Chart.Core.ToolState.Disabled
            Me.m_DataCursorTool.CanSetNewSnapLoc = Xceed.Chart.Core.ToolState.Disabled


            ' remove the data pan and data zoom tool
            Me.HistogramChartControl.InteractivityOperations.Remove(mDataZoomTool)
            Me.HistogramChartControl.InteractivityOperations.Remove(mDataPanTool)
        Else
            Me.m_DataCursorTool.Visibility = Xceed.Chart.Core.ToolVisibility.Collapsed
            Me.HistogramChartControl.Refresh()
            Cursor = Cursors.Arrow

            ' add the data pan and data zoom tools
            Me.HistogramChartControl.InteractivityOperations.Add(Me.mDataZoomTool)
            Me.HistogramChartControl.InteractivityOperations.Add(Me.mDataPanTool)
        End If
    End Sub

    Private Sub XAxisRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
 Handles XAxisAuto0MaxRadioButton.CheckedChanged, XAxisFixedRadioButton.CheckedChanged, _
    XAxisAutoMinMaxRadioButton.CheckedChanged

        ' A button that turns off also raises CheckedChanged; only the one turning on sets the
        ' scale, so each switch builds once.
        If Not CType(sender, RadioButton).Checked Then Exit Sub
        ' The Tag is matched ignoring case, so a Tag of "fixed" gives Fixed.
        mXScale = CType([Enum].Parse(GetType(XScaleOption), CType(sender, RadioButton).Tag.ToString, True), XScaleOption)
        CreateHistogram()
    End Sub


    Private Sub YAxisRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles YAxis0MaxRadioButton.CheckedChanged, YAxisFixedRadioButton.CheckedChanged, _
       YAxisLogRadioButton.CheckedChanged

        If Not CType(sender, RadioButton).Checked Then Exit Sub
        mYScale = CType([Enum].Parse(GetType(YScaleOption), CType(sender, RadioButton).Tag.ToString, True), YScaleOption)
        CreateHistogram()
    End Sub

    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click

        'Measurement name help
        System.Windows.Forms.Help.ShowHelp(Me, "zennenex.chm", "Products/IndPages/Histogram.htm")
    End Sub

    Public Property HelpButtonDisplay() As Boolean
        Get
            ' The getter returns True whatever was set; the setter only stores the value in
            ' HelpButtonVisible.
            Return True
        End Get
        Set(ByVal value As Boolean)
            HelpButtonVisible = value
        End Set
    End Property

    Public Property DBSettings() As DBSettings
        Get
            Return mDBSettings
        End Get
        Set(ByVal value As SybeRio.DBSettings)
            ' Setting Nothing only drops the settings object; nothing is loaded or saved.
            mDBSettings = value
            ' Settings never saved yet are first stored as the control shows them, then read back.
            If mDBSettings Is Nothing Then Exit Property
            If mDBSettings.GetSettings("Histogram").Length = 0 Then SaveSettingsToDBSettings()
            SetSettingsfromDBSettings()
        End Set
    End Property

    ''' <summary>
    ''' Stores what SetSettingsfromDBSettings reads: the axis titles, bins, scale choices, options
    ''' panel and crosshairs.
    ''' </summary>
    Private Sub SaveSettingsToDBSettings()
        ' Each key is the name of the control it stores, and SetSettingsfromDBSettings reads the
        ' same keys back.
        Me.mDBSettings.SaveSetting("Histogram", "XAxisTextBox", Me.XAxisTextBox.Text)
        Me.mDBSettings.SaveSetting("Histogram", "YAxisTextBox", Me.YAxisTextBox.Text)
        Me.mDBSettings.SaveSetting("Histogram", "BinSizeRiDouble", Me.BinSizeRiDouble.Text)
        Me.mDBSettings.SaveSetting("Histogram", "NbrBinsNumericUpDown", Me.NbrBinsNumericUpDown.Value.ToString)
        Me.mDBSettings.SaveSetting("Histogram", "XAxisAutoMinMaxRadioButton", Me.XAxisAutoMinMaxRadioButton.Checked.ToString)
        Me.mDBSettings.SaveSetting("Histogram", "XAxisAuto0MaxRadioButton", Me.XAxisAuto0MaxRadioButton.Checked.ToString)
        Me.mDBSettings.SaveSetting("Histogram", "XAxisFixedRadioButton", Me.XAxisFixedRadioButton.Checked.ToString)
        Me.mDBSettings.SaveSetting("Histogram", "YAxis0MaxRadioButton", Me.YAxis0MaxRadioButton.Checked.ToString)
        Me.mDBSettings.SaveSetting("Histogram", "YAxisFixedRadioButton", Me.YAxisFixedRadioButton.Checked.ToString)
        Me.mDBSettings.SaveSetting("Histogram", "YAxisLogRadioButton", Me.YAxisLogRadioButton.Checked.ToString)
        Me.mDBSettings.SaveSetting("Histogram", "OptionsButton", Me.OptionsToolStripButton.Checked.ToString)
        ' The panel follows the options button (see OptionsToolStripButton_Click); its Visible reads False once the window is closing.
        Me.mDBSettings.SaveSetting("Histogram", "DisplayOptionsPanel", Me.OptionsToolStripButton.Checked.ToString)
        Me.mDBSettings.SaveSetting("Histogram", "tsCrosshairs", Me.tsCrosshairs.Checked.ToString)
    End Sub

    Private Sub SetSettingsfromDBSettings()
        ' Setting a radio button to True raises CheckedChanged, which sets the scale and rebuilds.
        ' Any stored flag other than a Boolean text makes Boolean.Parse throw.
        Me.XAxisTextBox.Text = Me.mDBSettings.GetSetting("Histogram", "XAxisTextBox")
        Me.YAxisTextBox.Text = Me.mDBSettings.GetSetting("Histogram", "YAxisTextBox")
        Me.BinSizeRiDouble.Text = Me.mDBSettings.GetSetting("Histogram", "BinSizeRiDouble")
        ' The stored text is converted to Decimal. A value outside the up-down's range throws, and
        ' a new value raises ValueChanged, which rebuilds.
        Me.NbrBinsNumericUpDown.Value = Me.mDBSettings.GetSetting("Histogram", "NbrBinsNumericUpDown")
        Me.XAxisAutoMinMaxRadioButton.Checked = Boolean.Parse(Me.mDBSettings.GetSetting("Histogram", "XAxisAutoMinMaxRadioButton"))
        Me.XAxisAuto0MaxRadioButton.Checked = Boolean.Parse(Me.mDBSettings.GetSetting("Histogram", "XAxisAuto0MaxRadioButton"))
        Me.XAxisFixedRadioButton.Checked = Boolean.Parse(Me.mDBSettings.GetSetting("Histogram", "XAxisFixedRadioButton"))

        Me.YAxis0MaxRadioButton.Checked = Boolean.Parse(Me.mDBSettings.GetSetting("Histogram", "YAxis0MaxRadioButton"))
        Me.YAxisFixedRadioButton.Checked = Boolean.Parse(Me.mDBSettings.GetSetting("Histogram", "YAxisFixedRadioButton"))
        Me.YAxisLogRadioButton.Checked = Boolean.Parse(Me.mDBSettings.GetSetting("Histogram", "YAxisLogRadioButton"))
        Me.OptionsToolStripButton.Checked = Boolean.Parse(Me.mDBSettings.GetSetting("Histogram", "OptionsButton"))
        Me.DisplayOptionsPanel.Visible = Boolean.Parse(Me.mDBSettings.GetSetting("Histogram", "DisplayOptionsPanel"))
        Me.tsCrosshairs.Checked = Boolean.Parse(Me.mDBSettings.GetSetting("Histogram", "tsCrosshairs"))

    End Sub

    ''' <summary>
    ''' mXScale is set directly, so the X radio buttons keep their old state and no rebuild is
    ''' started here.
    ''' </summary>
    Public Sub SetXAxisMinMaxValues(ByVal MinValue As Single, ByVal MaxValue As Single)
        Me.XMinRiDouble.Text = CStr(MinValue)
        Me.XMaxRiDouble.Text = CStr(MaxValue)

        mXScale = XScaleOption.Fixed
    End Sub

    Public Sub SetXAxisTitle(ByVal Title As String)
        Me.XAxisTextBox.Text = Title
        mUserXAxisTitle = Title
        ' This updates the chart now, and mUserXAxisTitle keeps the title for later builds.
        If HistogramChartControl.Charts.Count > 0 Then Me.HistogramChartControl.Charts(0).Axis(StandardAxis.PrimaryX).Title = Title
    End Sub

    Public Sub SetNumberOfBins(ByVal NumBins As Integer)
        ' A new value raises ValueChanged, which rebuilds the histogram.
        Me.NbrBinsNumericUpDown.Value = NumBins
    End Sub

    Public Sub SetTopTitle(ByVal Title As String)
        ' The title shows at the next GenerateGraph, at the latest on the next timer tick.
        mTopTitle = Title
    End Sub

    Private Sub Histogram_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs)
    End Sub

    ''' <summary>
    ''' Writes the histogram: a line with the X and Y titles, then for each series its label and
    ''' one "bin start TAB percent" line a bin. Excel saves to filename and is shown; a text file is
    ''' written to filename.
    ''' </summary>
    Private Sub ExportData(ByVal type As DataExport.ExportType, ByVal filename As String)
        ' Nothing is exported before the first histogram is built.
        If analysisBase Is Nothing Then Exit Sub
        mExportObj = DataExport.DataExportManager.CreateExportObj(type)
        mExportObj.Open(filename)
        ' The header uses the analysis' own X title, not a title set by SetXAxisTitle.
        mExportObj.AddLine(analysisBase.XAxisTitle & vbTab & YAxisTextBox.Text)
        For Each DataSeries As HistogramDataSeries In analysisBase.ChartDataSeries
            mExportObj.AddLine(DataSeries.Label)
            ' Pairs are written up to the shorter list: 50 counts and 51 X values give 50 lines.
            For i As Integer = 0 To Math.Min(DataSeries.Values.Count, DataSeries.ValuesX.Count) - 1
                mExportObj.AddLine(DataSeries.ValuesX(i).ToString & vbTab & DataSeries.Values(i).ToString)
            Next
        Next
        ' An Excel export is saved and shown, and stays in mExportObj so that Disposed can hide
        ' it. Other types are closed right away.
        If type = DataExport.ExportType.Excel OrElse type = DataExport.ExportType.Excel12 Then
            mExportObj.Save()
            mExportObj.Show()
        Else
            mExportObj.Close()
        End If
    End Sub

    Private Sub TextFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextFileToolStripMenuItem.Click
        ' The export runs only when the user confirms a file name.
        Using Dialog As New SaveFileDialog With {.Filter = "Text files (*.txt)|*.txt", .FileName = "Histogram.txt"}
            If Dialog.ShowDialog(Me) = DialogResult.OK Then ExportData(DataExport.ExportType.Text, Dialog.FileName)
        End Using
    End Sub

    Private Sub ExcelFileToolStripMenuItem_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExcelFileToolStripMenuItem.Click
        ' The export runs only when the user confirms a file name.
        Using Dialog As New SaveFileDialog With {.Filter = "Excel files (*.xls)|*.xls", .FileName = "Histogram.xls"}
            If Dialog.ShowDialog(Me) = DialogResult.OK Then ExportData(DataExport.ExportType.Excel, Dialog.FileName)
        End Using
    End Sub

    'Set the Positions Labels Pointer on move
    Public Sub SetPositionLabels(ByVal LocX As String, ByVal LocY As String)
        '
    End Sub

    Public Property WhiteBackgroundDisplay() As Boolean
        Get
            ' The getter returns True whatever is set.
            Return True
        End Get
        Set(ByVal value As Boolean)
            '
        End Set
    End Property

    Public Property GridDisplay() As Boolean
        Get
            ' The getter returns True whatever is set.
            Return True
        End Get
        Set(ByVal value As Boolean)
            '
        End Set
    End Property

    Public Sub ShowQuantityComboBox(ByVal value As Boolean)
        '
    End Sub

#End Region

    Public Property VirtualDetectorRegion() As RegionOfInterest
        Get
            ' Nothing means the whole image.
            Return mVirtualDetector
        End Get
        Set(ByVal myValue As RegionOfInterest)
            ' Nothing goes back to the whole image.
            mVirtualDetector = myValue
            ' Without a measurement this returns at once and the region is only stored.
            CreateHistogram()
        End Set
    End Property

End Class
