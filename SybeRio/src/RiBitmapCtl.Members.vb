Imports System.Drawing

''' <summary>
''' The control's public settings and its toolbar. Display settings live in the inner image control
''' (ImageCtl) and are passed through, so the control and the image never disagree; the toolbar and
''' option panel controls follow the settings they show.
''' </summary>
Partial Public Class RiBitmapCtl

    ''' <summary>
    ''' Wires the inner image's events to the forwarding handlers, then sets the backing fields for
    ''' the toolbar flags. The fields are set directly rather than through their properties, so the
    ''' toolbar controls keep their designer state. mTrueColorString must be set before any
    ''' Measurement is assigned, because LoadQuantityComboBox labels the true colour entry with it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' The image's mouse and view events are passed on with this control as sender.
        AddHandler ImageCtl.RiMouseMove, AddressOf ImageCtl_RiMouseMove
        AddHandler ImageCtl.RiMouseClick, AddressOf ImageCtl_RiMouseClick
        AddHandler ImageCtl.RiMouseDown, AddressOf ImageCtl_RiMouseDown
        AddHandler ImageCtl.RiMouseUp, AddressOf ImageCtl_RiMouseUp
        AddHandler ImageCtl.RegionDrawn, AddressOf ImageCtl_RegionDrawn
        AddHandler ImageCtl.ViewRectangleChanged, AddressOf ImageCtl_ViewRectangleChanged
        AddHandler ImageCtl.ROIMouseDblClick, AddressOf ImageCtl_ROIMouseDblClick
        mToolbarDisplayed = True
        mOptionsButtonDisplay = True
        mShowCrossHairsButton = True
        mTrueColorString = "True Color"
        ' Set through the property so the option panel, the virtual detector panel and the Options
        ' button start out agreeing. mVirtualDetectorShow is still False at this point, so the
        ' virtual detector panel is hidden as well.
        ShowOptions = False
        ' The detector size box shows the size of the round detector the image starts with (mm).
        VDSizeToolStripRiDouble.Value = DirectCast(ImageCtl.VirtualDetector, ROICircle).Diameter
    End Sub

#Region "Measurement and regions"

    ''' <summary>
    ''' The measurement shown. Setting it raises MeasurementChanged.
    ''' </summary>
    Public Property Measurement() As MeasurementBase
        Get
            ' Returns the control's own field, not ImageCtl.Measurement. The two match only while
            ' the measurement is always assigned through this property.
            Return mMeasurement
        End Get
        Set(ByVal Value As MeasurementBase)
            ' The order matters. The field and ImageCtl are updated first, because
            ' LoadQuantityComboBox reads mMeasurement for its content and ImageCtl.Quantity to
            ' reselect the entry shown. Listeners are told last, when the combo box is already
            ' rebuilt.
            mMeasurement = Value
            ImageCtl.Measurement = Value
            ' LoadQuantityComboBox dereferences mMeasurement, so it is skipped for Nothing. The
            ' combo box then keeps the entries of the previous measurement.
            If Value IsNot Nothing Then LoadQuantityComboBox()
            RaiseEvent MeasurementChanged(Me, New MeasurementChangedEventArg(Value))
        End Set
    End Property

    ''' <summary>
    ''' The virtual detector: the region whose values the cursor box reports.
    ''' </summary>
    Public Property VirtualDetectorRegion() As RegionOfInterest
        Get
            ' The control keeps no copy of its own. The detector lives only in ImageCtl, so
            ' readers and writers on either side always see the same region.
            Return ImageCtl.VirtualDetector
        End Get
        Set(ByVal Value As RegionOfInterest)
            ImageCtl.VirtualDetector = Value
        End Set
    End Property

    Public Property RegionOfInterest() As RegionOfInterest
        Get
            Return ImageCtl.RegionOfInterest
        End Get
        Set(ByVal Value As RegionOfInterest)
            ImageCtl.RegionOfInterest = Value
        End Set
    End Property

    ''' <summary>
    ''' The regions drawn over the image, e.g. the points of a POI set.
    ''' </summary>
    Public Property ROIArray() As RegionOfInterest()
        Get
            Return ImageCtl.ROIArray
        End Get
        Set(ByVal Value As RegionOfInterest())
            ImageCtl.ROIArray = Value
        End Set
    End Property

    Public Property ROISelectedIndex() As Integer
        Get
            Return ImageCtl.ROISelectedIndex
        End Get
        Set(ByVal Value As Integer)
            ImageCtl.ROISelectedIndex = Value
        End Set
    End Property

    Public Property ROISelectionEnabled() As Boolean
        Get
            Return ImageCtl.ROISelectionEnabled
        End Get
        Set(ByVal Value As Boolean)
            ImageCtl.ROISelectionEnabled = Value
        End Set
    End Property

    ''' <summary>
    ''' What a mouse drag on the image does (pan, draw a region, place a marker ...).
    ''' </summary>
    Public Property DragMode() As RiBitmapDragModeType
        Get
            Return ImageCtl.DragMode
        End Get
        Set(ByVal Value As RiBitmapDragModeType)
            ImageCtl.DragMode = Value
        End Set
    End Property

    Public Property DefectsSelectable() As Boolean
        Get
            Return ImageCtl.DefectsSelectable
        End Get
        Set(ByVal Value As Boolean)
            ImageCtl.DefectsSelectable = Value
        End Set
    End Property

    Public Property Pen() As Pen
        Get
            Return ImageCtl.Pen
        End Get
        Set(ByVal Value As Pen)
            ImageCtl.Pen = Value
        End Set
    End Property

    ''' <summary>
    ''' Size of a circular virtual detector in millimeters; 0 when the detector is not a circle.
    ''' </summary>
    Public ReadOnly Property VDSizemm() As Single
        Get
            ' Converting to millimeters needs the measurement's scale, so a missing measurement
            ' gives 0 just like a non-circular detector. For example, a rectangular detector makes
            ' TryCast return Nothing, and the result is 0.
            Dim c As ROICircle = TryCast(VirtualDetectorRegion, ROICircle)
            If c Is Nothing OrElse mMeasurement Is Nothing Then Return 0
            Return c.Sizemm(mMeasurement)
        End Get
    End Property

    ''' <summary>
    ''' Width of a rectangular virtual detector in millimeters; 0 when the detector is not a
    ''' rectangle.
    ''' </summary>
    Public ReadOnly Property VDWidthmm() As Single
        Get
            ' Same pattern as VDSizemm. A circular detector or a missing measurement gives 0.
            Dim r As ROIRectangle = TryCast(VirtualDetectorRegion, ROIRectangle)
            If r Is Nothing OrElse mMeasurement Is Nothing Then Return 0
            Return r.Widthmm(mMeasurement)
        End Get
    End Property

    ''' <summary>
    ''' For a circle, both VDWidthmm and VDHeightmm are 0; only VDSizemm reports its diameter.
    ''' </summary>
    Public ReadOnly Property VDHeightmm() As Single
        Get
            Dim r As ROIRectangle = TryCast(VirtualDetectorRegion, ROIRectangle)
            If r Is Nothing OrElse mMeasurement Is Nothing Then Return 0
            Return r.Heightmm(mMeasurement)
        End Get
    End Property

#End Region

#Region "Display settings"

    Public Property QuantityDisplayed() As QuantityEnum
        Get
            Return ImageCtl.Quantity
        End Get
        Set(ByVal Value As QuantityEnum)
            ' RefreshBitmap rebuilds the picture for the new quantity before listeners are told.
            ' The quantity combo box is not reselected here; LoadQuantityComboBox reselects the
            ' entry on the next measurement.
            ImageCtl.Quantity = Value
            ImageCtl.RefreshBitmap()
            RaiseEvent QuantityDisplayedChanged(Me, New QuantityDisplayedEventArg(Value))
        End Set
    End Property

    Public Property BitmapImageScaleMode() As ImageScaleMode
        Get
            Return ImageCtl.ScaleMode
        End Get
        Set(ByVal Value As ImageScaleMode)
            ' Only the two scale modes that have a button are mirrored. For example,
            ' FullResolution checks ts1To1 and unchecks tsSizeToFit, and any other mode unchecks
            ' both.
            ImageCtl.ScaleMode = Value
            ts1To1.Checked = (Value = ImageScaleMode.FullResolution)
            tsSizeToFit.Checked = (Value = ImageScaleMode.Fit)
        End Set
    End Property

    Public Property FalseColorDisplay() As Boolean
        Get
            Return ImageCtl.FalseColor
        End Get
        Set(ByVal Value As Boolean)
            ' The pixel colours depend on this flag, so the bitmap is rebuilt, not merely
            ' repainted. The button's checked state is set afterwards so the toolbar shows the new
            ' state.
            ImageCtl.FalseColor = Value
            ImageCtl.RefreshBitmap()
            FalseColorToolStripButton.Checked = Value
        End Set
    End Property

    Public Property FalseColorOption() As MeasurementBase.FalseColorOptions
        Get
            Return ImageCtl.FalseColorOption
        End Get
        Set(ByVal Value As MeasurementBase.FalseColorOptions)
            ' Checking a radio button raises FalseColorRange_CheckedChanged. That handler writes
            ' the same option again and refreshes, so the bitmap can be rebuilt twice. The four
            ' comparisons check at most one button.
            ImageCtl.FalseColorOption = Value
            ImageCtl.RefreshBitmap()
            ZeroToMaxRadioButton.Checked = (Value = MeasurementBase.FalseColorOptions.ZeroToMax)
            MinToMaxRadioButton.Checked = (Value = MeasurementBase.FalseColorOptions.MinToMax)
            StdDeviationRadioButton.Checked = (Value = MeasurementBase.FalseColorOptions.StdDeviation)
            CustomRadioButton.Checked = (Value = MeasurementBase.FalseColorOptions.Custom)
        End Set
    End Property

    ''' <summary>
    ''' Shows the false colour scale from MinValue to MaxValue (the Custom option).
    ''' </summary>
    Public Sub SetFalseColorCustomMinMaxValues(ByVal MinValue As Single, ByVal MaxValue As Single)
        ' The range is stored in ImageCtl before the option switches to Custom, so the redraw done
        ' by FalseColorOption already uses the new bounds. The two boxes are updated so the option
        ' panel shows the same range.
        ImageCtl.FalseColorCustomMinValue = MinValue
        ImageCtl.FalseColorCustomMaxValue = MaxValue
        MinValueRiDouble.Value = MinValue
        MaxValueRiDouble.Value = MaxValue
        FalseColorOption = MeasurementBase.FalseColorOptions.Custom
    End Sub

    Public Property GammaLevel() As Single
        Get
            Return ImageCtl.GammaLevel
        End Get
        Set(ByVal Value As Single)
            ' No RefreshBitmap call is made here, unlike FalseColorDisplay; redrawing is left to
            ' ImageCtl or the caller.
            ImageCtl.GammaLevel = Value
        End Set
    End Property

    Public Property EnhanceColorLevel() As Short
        Get
            Return ImageCtl.EnhanceColorLevel
        End Get
        Set(ByVal Value As Short)
            ImageCtl.EnhanceColorLevel = Value
        End Set
    End Property

    Public Property LogScaleDisplay() As Boolean
        Get
            Return ImageCtl.LogScale
        End Get
        Set(ByVal Value As Boolean)
            ' Setting the check box raises DisplayOption_CheckedChanged only when its state
            ' changes. That handler copies all seven option boxes into ImageCtl, so each of these
            ' setters must keep its box in step, or the next box change would overwrite the value.
            ImageCtl.LogScale = Value
            ImageCtl.RefreshBitmap()
            LogScaleCheckBox.Checked = Value
        End Set
    End Property

    Public Property WhiteBackgroundDisplay() As Boolean
        Get
            Return ImageCtl.WhiteBackground
        End Get
        Set(ByVal Value As Boolean)
            ImageCtl.WhiteBackground = Value
            ImageCtl.RefreshBitmap()
            WhiteBackgroundCheckBox.Checked = Value
        End Set
    End Property

    Public Property GridDisplay() As Boolean
        Get
            Return ImageCtl.GridDisplay
        End Get
        Set(ByVal Value As Boolean)
            ' No explicit redraw is made here. The redraw comes from DisplayOption_CheckedChanged,
            ' which runs only when the check box actually changes state.
            ImageCtl.GridDisplay = Value
            GridDisplayCheckbox.Checked = Value
        End Set
    End Property

    Public Property CrossHairsDisplay() As Boolean
        Get
            Return ImageCtl.CrossHairDisplay
        End Get
        Set(ByVal Value As Boolean)
            ImageCtl.CrossHairDisplay = Value
            CrosshairsCheckbox.Checked = Value
        End Set
    End Property

    Public Property ShowContourLines() As Boolean
        Get
            Return ImageCtl.ShowContourLines
        End Get
        Set(ByVal Value As Boolean)
            ImageCtl.ShowContourLines = Value
            ContourLinesCheckBox.Checked = Value
        End Set
    End Property

    ''' <summary>
    ''' The levels (0 to 255 of the display scale) at which contour lines are drawn.
    ''' </summary>
    Public Property ContourLevelList() As List(Of Byte)
        Get
            ' Returns the field held by this control, not ImageCtl's value. The two match only
            ' while the list is set through this property.
            Return mContourLevelList
        End Get
        Set(ByVal Value As List(Of Byte))
            mContourLevelList = Value
            ImageCtl.ContourLevelList = Value
        End Set
    End Property

    Public Property RoadDisplay() As Boolean
        Get
            Return ImageCtl.RoadDisplay
        End Get
        Set(ByVal Value As Boolean)
            ImageCtl.RoadDisplay = Value
            RoadDisplayCheckBox.Checked = Value
        End Set
    End Property

    Public Property InterpolateImage() As Boolean
        Get
            Return ImageCtl.InterpolateImage
        End Get
        Set(ByVal Value As Boolean)
            ImageCtl.InterpolateImage = Value
            InterpolateImageCheckBox.Checked = Value
        End Set
    End Property

    Public Property DisplayLegend() As Boolean
        Get
            Return ImageCtl.DisplayLegend
        End Get
        Set(ByVal Value As Boolean)
            ' Not mirrored by any toolbar or option control, so only code changes it.
            ImageCtl.DisplayLegend = Value
        End Set
    End Property

    Public Property DoubleBuffering() As Boolean
        Get
            Return ImageCtl.DoubleBuffering
        End Get
        Set(ByVal Value As Boolean)
            ImageCtl.DoubleBuffering = Value
        End Set
    End Property

    Public Property BlobDrawShape() As BlobDrawShapeEnum
        Get
            Return ImageCtl.BlobDrawShape
        End Get
        Set(ByVal Value As BlobDrawShapeEnum)
            ImageCtl.BlobDrawShape = Value
        End Set
    End Property

    Public Property ShowBlobInfo() As Boolean
        Get
            Return ImageCtl.ShowBlobInfo
        End Get
        Set(ByVal Value As Boolean)
            ImageCtl.ShowBlobInfo = Value
        End Set
    End Property

    Public Property ShowCursor() As Boolean
        Get
            Return ImageCtl.ShowCursor
        End Get
        Set(ByVal Value As Boolean)
            ImageCtl.ShowCursor = Value
        End Set
    End Property

    ''' <summary>
    ''' Decimal digits of the cursor location; -1 chooses them from the distance unit.
    ''' </summary>
    Public Property LocationDigits() As Integer
        Get
            Return ImageCtl.LocationDigits
        End Get
        Set(ByVal Value As Integer)
            ImageCtl.LocationDigits = Value
        End Set
    End Property

    Public Property ImageInitialized() As Boolean
        Get
            Return ImageCtl.Initialized
        End Get
        Set(ByVal Value As Boolean)
            ImageCtl.Initialized = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides the pixel location in the virtual detector readout.
    ''' </summary>
    Public Sub ShowPixelLocations(ByVal Value As Boolean)
        ' Checking the box runs VDReadout_CheckedChanged, which copies all six readout boxes into
        ' ImageCtl. The direct assignment that follows applies the value even when the box was
        ' already in that state.
        PixelLocCheckBox.Checked = Value
        ImageCtl.VDShowPixelLocation = Value
    End Sub

    Public Sub SetPositionLabels(ByVal LocX As String, ByVal LocY As String)
        ImageCtl.SetPositionLabels(LocX, LocY)
    End Sub

    ''' <summary>
    ''' The label of the true colour entry in the quantity list.
    ''' </summary>
    Public Property TrueColorString() As String
        Get
            Return mTrueColorString
        End Get
        Set(ByVal Value As String)
            ' Only stored. The list is not rebuilt, so a new label appears the next time a
            ' Measurement is assigned.
            mTrueColorString = Value
        End Set
    End Property

    Public Property VirtualDetectorShow() As Boolean
        Get
            Return mVirtualDetectorShow
        End Get
        Set(ByVal Value As Boolean)
            mVirtualDetectorShow = Value
            ' The virtual detector panel is shown only when this flag is set and the option panel
            ' is visible; ShowOptions applies the same rule. Either property can therefore be set
            ' first. For example, True with the options hidden keeps the panel hidden until
            ' ShowOptions becomes True.
            VirtualDetectorPanel.Visible = Value AndAlso MinMaxOptionsPanel.Visible
        End Set
    End Property

    ''' <summary>
    ''' The settings database that the option panel reads and writes; Nothing keeps the settings in
    ''' the control only.
    ''' </summary>
    Public Property DBSettings() As DBSettings
        Get
            Return mDBSettings
        End Get
        Set(ByVal Value As DBSettings)
            ' Only stored here. Nothing in these members reads it.
            mDBSettings = Value
        End Set
    End Property

#End Region

#Region "Toolbar and options panel"

    Public Property ToolbarDisplayed() As Boolean
        Get
            Return mToolbarDisplayed
        End Get
        Set(ByVal Value As Boolean)
            ' The requested state is kept in a field because a control's Visible property reads
            ' False while its parent is not shown. The getter therefore reports what was asked
            ' for, not what is on screen.
            mToolbarDisplayed = Value
            ToolStrip1.Visible = Value
        End Set
    End Property

    Public Property ToolbarEnabled() As Boolean
        Get
            Return ToolStrip1.Enabled
        End Get
        Set(ByVal Value As Boolean)
            ToolStrip1.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows or hides the option panels beside the image (false colour range, display options and
    ''' virtual detector).
    ''' </summary>
    Public Property ShowOptions() As Boolean
        Get
            ' This reads the panel's Visible property, which is False while the whole control is
            ' not shown. OptionsToolStripButton_Click toggles from this value.
            Return MinMaxOptionsPanel.Visible
        End Get
        Set(ByVal Value As Boolean)
            MinMaxOptionsPanel.Visible = Value
            VirtualDetectorPanel.Visible = Value AndAlso mVirtualDetectorShow
            OptionsToolStripButton.Checked = Value
        End Set
    End Property

    Public Property OptionsButtonDisplay() As Boolean
        Get
            Return mOptionsButtonDisplay
        End Get
        Set(ByVal Value As Boolean)
            mOptionsButtonDisplay = Value
            OptionsToolStripButton.Visible = Value
        End Set
    End Property

    Public Property PrintButtonDisplay() As Boolean
        Get
            ' Kept in a separate flag for the same reason as ToolbarDisplayed: the button's
            ' Visible property reads False whenever the toolbar is hidden.
            Return PrintToolStripButtonVisible
        End Get
        Set(ByVal Value As Boolean)
            PrintToolStripButtonVisible = Value
            tsCIEPrint.Visible = Value
        End Set
    End Property

    Public Property SaveButtonDisplay() As Boolean
        Get
            Return SaveToolStripButtonVisible
        End Get
        Set(ByVal Value As Boolean)
            SaveToolStripButtonVisible = Value
            SaveToolStripButton.Visible = Value
        End Set
    End Property

    Public Property HelpButtonDisplay() As Boolean
        Get
            Return HelpButtonVisible
        End Get
        Set(ByVal Value As Boolean)
            HelpButtonVisible = Value
            HelpToolStripButton.Visible = Value
        End Set
    End Property

    Public Property ShowCrossHairsButton() As Boolean
        Get
            Return mShowCrossHairsButton
        End Get
        Set(ByVal Value As Boolean)
            mShowCrossHairsButton = Value
            ' Hiding the check box does not change the crosshair display itself. CrossHairsDisplay
            ' still sets both ImageCtl and the hidden box.
            CrosshairsCheckbox.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Adds a button to the toolbar at Index. Clicking it raises CustomButtonClicked with the button
    ''' as sender; CheckOnClick makes it a toggle.
    ''' </summary>
    Public Sub AddCustomToolStripButton(ByVal Index As Integer, ByVal Name As String, ByVal Text As String, ByVal ToolTipText As String, ByVal Image As Image, ByVal CheckOnClick As Boolean)
        ' The button shows its image when one is given and its text otherwise. The click lambda
        ' raises CustomButtonClicked with the new button as sender, not Me, so handlers tell
        ' buttons apart by sender, for example by Name.
        Dim Button As New ToolStripButton(Text, Image)
        Button.Name = Name
        Button.ToolTipText = ToolTipText
        Button.CheckOnClick = CheckOnClick
        Button.DisplayStyle = If(Image Is Nothing, ToolStripItemDisplayStyle.Text, ToolStripItemDisplayStyle.Image)
        AddHandler Button.Click, Sub(sender As Object, e As EventArgs) RaiseEvent CustomButtonClicked(sender, e)
        ' The index is clamped into the valid range. For example, with 12 items, -3 inserts at 0
        ' and 50 inserts at 12, which appends to the end.
        ToolStrip1.Items.Insert(Math.Max(0, Math.Min(Index, ToolStrip1.Items.Count)), Button)
    End Sub

    ''' <summary>
    ''' The image as shown (with its legend), at the control's size or scaled to PrintSize.
    ''' </summary>
    Public Function PrintImage(ByVal UseControlSize As Boolean, ByVal PrintSize As Size) As Image
        ' DoEvents lets pending paints run so the capture shows the current view. The bitmap is at
        ' least 1 by 1 because a Bitmap cannot have a zero size, which would happen for a
        ' collapsed control.
        Application.DoEvents()
        Dim bm As New Bitmap(Math.Max(1, ImageCtl.Width), Math.Max(1, ImageCtl.Height))
        ImageCtl.DrawToBitmap(bm, New Rectangle(0, 0, bm.Width, bm.Height))
        ' The unscaled capture is returned when the control size is asked for or PrintSize is not
        ' positive in both dimensions. For example, the save button passes Size.Empty.
        If UseControlSize OrElse PrintSize.Width <= 0 OrElse PrintSize.Height <= 0 Then Return bm
        ' New Bitmap(Image, Size) stretches the capture to PrintSize without keeping the aspect
        ' ratio. The unscaled copy is disposed, and the caller owns whichever image is returned.
        Dim Scaled As New Bitmap(bm, PrintSize)
        bm.Dispose()
        Return Scaled
    End Function

    Private Sub tsZoomIn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsZoomIn.Click
        ' The view changes before the event is raised, so handlers see the zoomed view.
        ZoomIn(2.0F)
        RaiseEvent ZoomInButtonClicked(Me, e)
    End Sub

    Private Sub tsZoomOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsZoomOut.Click
        ZoomOut(2.0F)
        RaiseEvent ZoomOutButtonClicked(Me, e)
    End Sub

    Private Sub ts1To1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ts1To1.Click
        Press1To1Button()
        RaiseEvent OneToOneButtonClicked(Me, e)
    End Sub

    Private Sub tsSizeToFit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsSizeToFit.Click
        ' Goes through the property so both scale buttons get their checked state.
        BitmapImageScaleMode = ImageScaleMode.Fit
        RaiseEvent SizetoFit(Me, e)
    End Sub

    Private Sub FalseColorToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles FalseColorToolStripButton.Click
        ' Toggling through the property keeps ImageCtl, the bitmap and the button's checked state
        ' together.
        FalseColorDisplay = Not FalseColorDisplay
    End Sub

    Private Sub OptionsToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OptionsToolStripButton.Click
        ' ShowOptions reads the panel's visibility, so this toggle shows or hides both panels and
        ' updates the button.
        ShowOptions = Not ShowOptions
    End Sub

    Private Sub CopyToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CopyToolStripButton.Click
        ' The control copies nothing itself; the host does the copying when it handles the event.
        RaiseEvent CopyControlToClipBoard(Me, e)
    End Sub

    Private Sub tsCIEPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsCIEPrint.Click
        ' Printing is likewise left to the host.
        RaiseEvent PrintForm(Me, e)
    End Sub

    Private Sub SaveToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveToolStripButton.Click
        ' The file format is chosen from the extension of the name typed, not from the selected
        ' filter. For example, "plot.JPEG" lowercases to ".jpeg" and saves as JPEG, while an
        ' unknown or missing extension falls back to PNG. The Using blocks dispose both the dialog
        ' and the captured image.
        Using Dialog As New SaveFileDialog With {.Filter = "PNG picture (*.png)|*.png|JPEG picture (*.jpg)|*.jpg|Bitmap (*.bmp)|*.bmp"}
            If Dialog.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
            Dim Format As Imaging.ImageFormat = Imaging.ImageFormat.Png
            Select Case IO.Path.GetExtension(Dialog.FileName).ToLowerInvariant()
                Case ".jpg", ".jpeg" : Format = Imaging.ImageFormat.Jpeg
                Case ".bmp" : Format = Imaging.ImageFormat.Bmp
            End Select
            Using Picture As Image = PrintImage(True, Size.Empty)
                Picture.Save(Dialog.FileName, Format)
            End Using
        End Using
    End Sub

    Private Sub HelpToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles HelpToolStripButton.Click
        ' Opens the shared help file at the topic for this view; the topic name is built from a
        ' common prefix.
        Help.ShowHelp(Me, CommonFunctions.HelpPath(), HelpNavigator.Topic, CommonFunctions.HelpTopicPrefix() & "Image View.htm")
    End Sub

    ''' <summary>
    ''' Cursor value: the position and the value under the cursor are written in the image's corner.
    ''' </summary>
    Private Sub CursorValueToolStripButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CursorValueToolStripButton.CheckedChanged
        ' The cursor box is drawn over the image, so a repaint is enough and the bitmap is not
        ' rebuilt.
        ImageCtl.HideCursorBox = Not CursorValueToolStripButton.Checked
        ImageCtl.Invalidate()
    End Sub

    ''' <summary>
    ''' Detector size: a round virtual detector of that diameter in millimeters follows the cursor,
    ''' and the cursor value is its mean; 0 reads single pixels.
    ''' </summary>
    Private Sub VDSizeToolStripRiDouble_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles VDSizeToolStripRiDouble.ValueChanged
        Dim Diameter As Single = CSng(VDSizeToolStripRiDouble.Value)
        ' A diameter of 0 or less removes the detector. For example, 5 gives a circle 5 mm across,
        ' placed in pixel coordinates. Any region set earlier through VirtualDetectorRegion,
        ' including a rectangle, is replaced.
        VirtualDetectorRegion = If(Diameter > 0, New ROICircle(DistanceUnitType.Millimeters, Diameter) With {.LocationDistanceScale = DistanceScaleType.Pixels}, Nothing)
        RaiseEvent VDSizeChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Offers the quantities the measurement can be shown as: its photometric quantity and, with
    ''' colour, the true colour image, x, y, u', v' and the CCT. The quantity shown stays selected.
    ''' </summary>
    Private Sub LoadQuantityComboBox()
        ' The flag keeps QuantityToolStripComboBox_SelectedIndexChanged from clearing the user
        ' level set and reassigning the quantity while the items are rebuilt.
        mLoadingQuantityComboBox = True
        QuantityToolStripComboBox.Items.Clear()
        ' Entry 0 is always the photometric quantity, under the name the measurement gives it. The
        ' colour entries follow only for tristimulus content.
        QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.Luminance, mMeasurement.PhotometricTermName()))
        If mMeasurement.Content = MeasurementBase.MeasurementContentType.TriStimulus Then
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.TrueColor, mTrueColorString))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.Cx, "Cx"))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.Cy, "Cy"))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.u, "u'"))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.v, "v'"))
            QuantityToolStripComboBox.Items.Add(New Quantity(QuantityEnum.CCT, "CCT"))
        End If
        ' Entry 0 is the fallback. The loop then selects the entry whose ID matches
        ' ImageCtl.Quantity; if the quantity is not offered, for example CCT on a non-colour
        ' measurement, the box shows entry 0 while ImageCtl keeps its quantity.
        QuantityToolStripComboBox.SelectedIndex = 0
        For i As Integer = 0 To QuantityToolStripComboBox.Items.Count - 1
            If CType(QuantityToolStripComboBox.Items(i), Quantity).ID = ImageCtl.Quantity Then QuantityToolStripComboBox.SelectedIndex = i
        Next
        mLoadingQuantityComboBox = False
        ' Runs after the flag is cleared, so the scale menu matches the quantity now shown.
        LoadUserScales()
    End Sub

    Private Sub QuantityToolStripComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles QuantityToolStripComboBox.SelectedIndexChanged
        ' Skipped while the list is rebuilt or when nothing is selected.
        If mLoadingQuantityComboBox OrElse QuantityToolStripComboBox.SelectedItem Is Nothing Then Exit Sub
        ' User level sets belong to one quantity, so the one in use is dropped before the quantity
        ' changes. The menu is then reloaded with the standard scale checked.
        ImageCtl.UserLevelSet = Nothing
        QuantityDisplayed = CType(QuantityToolStripComboBox.SelectedItem, Quantity).ID
        LoadUserScales()
    End Sub

    ''' <summary>
    ''' Offers the standard false colour scale (first, checked) and the user level sets made for the
    ''' quantity shown.
    ''' </summary>
    Private Sub LoadUserScales()
        ' Fills LevelList for the quantity shown, with the standard scale at index 0. The menu
        ' items are added in the same order, so a menu position maps straight back to a LevelList
        ' index.
        UserLevelSet.GetUserLevelListForQuantityWithStandard(LevelList, ImageCtl.Quantity)
        UserScaleToolStripDropDownButton.DropDownItems.Clear()
        For Each Level As ListItem In LevelList
            UserScaleToolStripDropDownButton.DropDownItems.Add(Level.Description)
        Next
        DirectCast(UserScaleToolStripDropDownButton.DropDownItems(0), ToolStripMenuItem).Checked = True
    End Sub

    Private Sub UserScaleToolStripDropDownButton_DropDownItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles UserScaleToolStripDropDownButton.DropDownItemClicked
        ' Index 0, the standard scale, or -1 for an item not in the menu clears the user level
        ' set. Any other index loads the set with that entry's ID.
        Dim Index As Integer = UserScaleToolStripDropDownButton.DropDownItems.IndexOf(e.ClickedItem)
        For Each Item As ToolStripMenuItem In UserScaleToolStripDropDownButton.DropDownItems
            ' Only the clicked item stays checked, so the menu shows exactly one active scale.
            Item.Checked = Item Is e.ClickedItem
        Next
        ImageCtl.UserLevelSet = If(Index <= 0, Nothing, UserLevelSet.ReadUserLevelSet(LevelList(Index).ID))
        ImageCtl.RefreshBitmap()
    End Sub

    Private Sub CustomButtonToolStripButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CustomButtonToolStripButton.Click
        ' Raises the same event as buttons added by AddCustomToolStripButton, with the clicked
        ' button as sender.
        RaiseEvent CustomButtonClicked(sender, e)
    End Sub

    Private Sub CustomOptionCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CustomOptionCheckBox.CheckedChanged
        ' Passes the check box as sender, so handlers can read its state.
        RaiseEvent CustomOptionCheckChanged(sender, e)
    End Sub

    Private Sub DisplayOption_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LogScaleCheckBox.CheckedChanged, WhiteBackgroundCheckBox.CheckedChanged, GridDisplayCheckbox.CheckedChanged, CrosshairsCheckbox.CheckedChanged, ContourLinesCheckBox.CheckedChanged, RoadDisplayCheckBox.CheckedChanged, InterpolateImageCheckBox.CheckedChanged
        ' Any one box change copies all seven boxes into ImageCtl and redraws once. ImageCtl
        ' therefore always ends up matching the boxes as a whole.
        ImageCtl.LogScale = LogScaleCheckBox.Checked
        ImageCtl.WhiteBackground = WhiteBackgroundCheckBox.Checked
        ImageCtl.GridDisplay = GridDisplayCheckbox.Checked
        ImageCtl.CrossHairDisplay = CrosshairsCheckbox.Checked
        ImageCtl.ShowContourLines = ContourLinesCheckBox.Checked
        ImageCtl.RoadDisplay = RoadDisplayCheckBox.Checked
        ImageCtl.InterpolateImage = InterpolateImageCheckBox.Checked
        ImageCtl.RefreshBitmap()
    End Sub

    Private Sub FalseColorRange_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ZeroToMaxRadioButton.CheckedChanged, MinToMaxRadioButton.CheckedChanged, StdDeviationRadioButton.CheckedChanged, CustomRadioButton.CheckedChanged
        ' A change of selection raises this twice: once for the button being unchecked and once
        ' for the newly checked one. The unchecked call exits, so each selection causes one
        ' redraw.
        If Not CType(sender, RadioButton).Checked Then Exit Sub
        If ZeroToMaxRadioButton.Checked Then ImageCtl.FalseColorOption = MeasurementBase.FalseColorOptions.ZeroToMax
        If MinToMaxRadioButton.Checked Then ImageCtl.FalseColorOption = MeasurementBase.FalseColorOptions.MinToMax
        If StdDeviationRadioButton.Checked Then ImageCtl.FalseColorOption = MeasurementBase.FalseColorOptions.StdDeviation
        If CustomRadioButton.Checked Then ImageCtl.FalseColorOption = MeasurementBase.FalseColorOptions.Custom
        ImageCtl.RefreshBitmap()
    End Sub

    Private Sub CustomRange_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MinValueRiDouble.ValueChanged, MaxValueRiDouble.ValueChanged
        ' Both bounds are read on either change. They are stored even when Custom is not the
        ' selected option, and take effect once Custom is chosen.
        ImageCtl.FalseColorCustomMinValue = MinValueRiDouble.SingleValue
        ImageCtl.FalseColorCustomMaxValue = MaxValueRiDouble.SingleValue
        ImageCtl.RefreshBitmap()
    End Sub

    Private Sub VDReadout_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TristimulusCheckBox.CheckedChanged, CCTCheckBox.CheckedChanged, PixelLocCheckBox.CheckedChanged, LABCheckBox.CheckedChanged, SEMUCheckBox.CheckedChanged, ShowMinMaxCheckBox.CheckedChanged
        ' These flags only change the readout, so no bitmap refresh is made. All six are copied on
        ' any one change.
        ImageCtl.VDShowTristimulus = TristimulusCheckBox.Checked
        ImageCtl.VDShowCCT = CCTCheckBox.Checked
        ImageCtl.VDShowPixelLocation = PixelLocCheckBox.Checked
        ImageCtl.VDShowLAB = LABCheckBox.Checked
        ImageCtl.VDShowSEMU = SEMUCheckBox.Checked
        ImageCtl.ShowMinMax = ShowMinMaxCheckBox.Checked
    End Sub

#End Region

#Region "Mouse events of the image"

    Private Sub ImageCtl_RiMouseMove(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
        ' Forwards the same event args with this control as sender, so host code never deals with
        ' ImageCtl directly.
        RaiseEvent RiMouseMove(Me, e)
    End Sub

    Private Sub ImageCtl_RiMouseClick(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
        RaiseEvent RiMouseClick(Me, e)
    End Sub

    Private Sub ImageCtl_RiMouseDown(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
        RaiseEvent RiMouseDown(Me, e)
    End Sub

    Private Sub ImageCtl_RiMouseUp(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
        RaiseEvent RiMouseUp(Me, e)
    End Sub

    Private Sub ImageCtl_RegionDrawn(ByVal sender As Object, ByVal e As RegionDrawnEventArg)
        ' Passes the drawn region on unchanged, with this control as sender.
        RaiseEvent RegionDrawn(Me, e)
    End Sub

#End Region

End Class
