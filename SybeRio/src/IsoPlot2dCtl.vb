' Drives a 2D false-colour plot. Option toggles are pushed onto ImageCtl and saved under
' "IsoPlot2D" when mDBSettings exists, and the min/max range is kept in step across radio buttons,
' two numeric fields and two 0–100 percent track bars. Costly redraws are deferred through the
' one-shot RefreshTimer, and the mRefreshCIEArray flag tells its tick whether the low-resolution
' measurement must be rebuilt or only the bitmap redrawn. UpdateColorDifference rebuilds the plot
' after a reference-colour change and can overlay a grid of luminance-sized circles. The plot can
' be exported as a composited image to the clipboard or a file, or as a tab-separated luminance
' table; several methods do nothing until mInitialized is true.
Imports System.Drawing.Bitmap
Imports System.ComponentModel
Imports System.Windows.Forms.Form
Imports System.Drawing.Drawing2D

Imports SybeRio.RiCommon
Partial Public Class IsoPlot2dCtl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Rebuilds the displayed measurement after the reference colour or method changes.
    ''' mRefreshCIEArray is raised only for colour/luminance difference in local mode, and it is
    ''' held true just across BuildLowResMeasurement. The range controls and legend are then
    ''' refreshed before ImageCtl receives the result.
    ''' </summary>
    Private Sub UpdateColorDifference()
        If mInitialized = False Then
            Exit Sub
        End If
        If mSelectedQuantity.ID = QuantityEnum.ColorLuminanceDiff And LocalRadioButton.Checked Then
            mRefreshCIEArray = True
        End If
        BuildLowResMeasurement()
        mRefreshCIEArray = False
        UpdateMinMaxSettings()
        SetUpLegend()
        Me.ImageCtl.Initialized = False
        Me.ImageCtl.Measurement = mMeasurementLowRes
        ' The circle overlay is built only when the low-resolution measurement is the very same
        ' object as the full measurement, by reference, not merely equal in size; otherwise any
        ' earlier circles are removed.
        If (DrawArrayCirclesCheckBox.Checked = True And mMeasurementLowRes Is mMeasurement) Then
            Dim NbrCols As Integer = Convert.ToInt32(Me.NbrCLDColsNumericUpDown.Value)
            Dim NbrRows As Integer = Convert.ToInt32(Me.NbrCLDRowsNumericUpDown.Value)
            Dim NbrCircles As Integer = NbrCols * NbrRows
            ' Each circle sits in its own cell of an NbrCols by NbrRows grid laid over the image.
            ' For example, a 400x300 image with a 4x3 grid gives 100x100 pixel cells.
            Dim PixWidth As Single = mMeasurementLowRes.NbrCols / NbrCols
            Dim PixHeight As Single = mMeasurementLowRes.NbrRows / NbrRows
            ' MaxDiameter is half the smaller cell side, so 100x100 cells give 50, and a 100x60
            ' cell gives 30.
            Dim MaxDiameter As Single = PixWidth / 2
            If MaxDiameter > PixHeight / 2 Then
                MaxDiameter = PixHeight / 2
            End If
            Dim CircleArray() As ROICircle = New ROICircle(NbrCircles - 1) {}
            Dim CIEArray(NbrCols - 1, NbrRows - 1) As Single
            ' LvMax starts at 0 and only grows, so after the first pass it holds the largest
            ' positive sampled Lv, or stays 0 if no sample is positive.
            Dim LvMax As Single
            For col As Int32 = 0 To NbrCols - 1
                For row As Int32 = 0 To NbrRows - 1
                    ' Samples are taken at cell centres. With 100-pixel cells, column 2 samples x
                    ' = 2*100 + 50 = 250.
                    Dim x As Single = col * PixWidth + PixWidth / 2
                    Dim y As Single = row * PixHeight + PixHeight / 2
                    Dim CIEColor As CIEColor = mMeasurementLowRes.GetColor(x, y)
                    CIEArray(col, row) = CIEColor.Lv
                    If CIEColor.Lv > LvMax Then
                        LvMax = CIEColor.Lv
                    End If
                Next
            Next
            ' CircleCount walks the flat array in the same column-then-row order as the loops, so
            ' exactly NbrCols*NbrRows slots are filled.
            Dim CircleCount As Int32 = 0
            For col As Int32 = 0 To NbrCols - 1
                For row As Int32 = 0 To NbrRows - 1
                    Dim x As Single = col * PixWidth + PixWidth / 2
                    Dim y As Single = row * PixHeight + PixHeight / 2
                    ' Size scales linearly with Lv, so the brightest cell reaches MaxDiameter. For
                    ' example, Lv 40 with LvMax 80 and MaxDiameter 50 gives 25.
                    Dim diameter As Single = CIEArray(col, row) * MaxDiameter / LvMax
                    Dim Circle As New ROICircle(DistanceScaleType.Pixels, diameter * 2)
                    Circle.LocationDistanceScale = DistanceScaleType.Pixels
                    ' The centre is given in pixels of mMeasurementLowRes, matching the Pixels
                    ' scale set on the line above.
                    Circle.Center(mMeasurementLowRes) = New PointF(x, y)
                    CircleArray(CircleCount) = Circle
                    CircleCount += 1
                Next
            Next
            Me.ImageCtl.ROIArray = CircleArray
        Else
            Me.ImageCtl.ROIArray = Nothing
        End If

    End Sub

    Private Sub FalseColorToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' The legend is rebuilt before ImageCtl switches scale and redraws, so both show the new
    ''' log/linear choice.
    ''' </summary>
    Private Sub LogScaleToolStripButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogScaleCheckBox.CheckedChanged
        SetUpLegend()
        ImageCtl.LogScale = LogScaleCheckBox.Checked
        ImageCtl.RefreshBitmap()
        If Not mDBSettings Is Nothing Then
            mDBSettings.SaveSetting("IsoPlot2D", "LogScale", LogScaleCheckBox.Checked.ToString)
        End If
    End Sub

    Private Sub WhiteBackgroundToolStripButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WhiteBackgroundCheckBox.CheckedChanged
        ImageCtl.WhiteBackground = WhiteBackgroundCheckBox.Checked
        ImageCtl.RefreshBitmap()
        If Not mDBSettings Is Nothing Then
            mDBSettings.SaveSetting("IsoPlot2D", "WhiteBackground", WhiteBackgroundCheckBox.Checked.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Crosshair and grid overlays only need a repaint through Invalidate; the bitmap itself is not
    ''' rebuilt.
    ''' </summary>
    Private Sub tsCrosshairs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCrosshairs.CheckedChanged
        ImageCtl.CrossHairDisplay = tsCrosshairs.Checked
        ImageCtl.Invalidate()
        If Not mDBSettings Is Nothing Then
            mDBSettings.SaveSetting("IsoPlot2D", "CrossHairDisplay", tsCrosshairs.Checked.ToString)
        End If
    End Sub

    Private Sub tsGridDisplay_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsGridDisplay.CheckedChanged
        ImageCtl.GridDisplay = tsGridDisplay.Checked
        ImageCtl.Invalidate()
        If Not mDBSettings Is Nothing Then
            mDBSettings.SaveSetting("IsoPlot2D", "GridDisplay", tsGridDisplay.Checked.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the user-scale dropdown for the quantity now selected, and clears any level set
    ''' currently applied to ImageCtl. The dropdown items are added in LevelList order, so a
    ''' dropdown index later doubles as a LevelList index.
    ''' </summary>
    Private Sub LoadCustomLevels()
        LevelList = New ListItem() {}
        Me.ImageCtl.UserLevelSet = Nothing
        Dim Quantity As Quantity = QuantityToolStripComboBox.SelectedItem
        UserLevelSet.GetUserLevelListForQuantityWithStandard(LevelList, Quantity.ID)  'Load List of Levels for the given quantity and standard
        ' An upper bound above 0 means at least two entries. An empty list (upper bound -1) or a
        ' single entry hides the dropdown.
        If LevelList.GetUpperBound(0) > 0 Then
            UserScaleToolStripDropDownButton.DropDownItems.Clear()
            For i As Int32 = 0 To LevelList.GetUpperBound(0)
                UserScaleToolStripDropDownButton.DropDownItems.Add(LevelList(i).Description)
            Next
            UserScaleToolStripDropDownButton.Visible = True
            Dim Item As ToolStripMenuItem = DirectCast(UserScaleToolStripDropDownButton.DropDownItems(0), ToolStripMenuItem)
            ' Checking entry 0 selects the blank entry, which RefreshesImageControlBitmap treats
            ' as no user levels.
            Item.Checked = True
        Else
            UserScaleToolStripDropDownButton.Visible = False
            UserScaleToolStripDropDownButton.DropDownItems.Clear()
        End If

    End Sub

    ''' <summary>
    ''' This only sets the contour property; no RefreshBitmap is called here, unlike the log-scale
    ''' handler.
    ''' </summary>
    Private Sub ContourToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContourLinesCheckBox.CheckedChanged
        ImageCtl.ShowContourLines = ContourLinesCheckBox.Checked
        If Not mDBSettings Is Nothing Then
            mDBSettings.SaveSetting("IsoPlot2D", "ShowContourLines", ContourLinesCheckBox.Checked.ToString)
        End If
    End Sub

    ''' <summary>
    ''' One-shot debounced refresh. The timer disables itself first, so each restart by a handler
    ''' yields a single tick. If ImageCtl is not yet initialised, the tick simply exits.
    ''' </summary>
    Private Sub RefreshTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshTimer.Tick
        RefreshTimer.Enabled = False
        If mInitialized = False Then
            Exit Sub
        End If
        SetUpLegend()
        ' A rebuild happens only when mRefreshCIEArray was raised, which here means a resolution
        ' field changed. ImageCtl stays uninitialised until the new measurement is assigned below.
        If mRefreshCIEArray = True Then 'If resolution has changed then reprocess measurement and set new Bitmap
            BuildLowResMeasurement()
            Me.ImageCtl.Initialized = False
        End If
        If mFalseColorOption = MeasurementBase.FalseColorOptions.Custom Then 'If custom then set new max/min values
            ImageCtl.FalseColorCustomMaxValue = MaxValueRiDouble.Value
            ImageCtl.FalseColorCustomMinValue = MinValueRiDouble.Value
            ImageCtl.FalseColorOption = MeasurementBase.FalseColorOptions.Custom
            If ImageCtl.FalseColorFullMaxValue > 0.0! Then
                If ImageCtl.FalseColorFullMaxValue - ImageCtl.FalseColorFullMinValue > 0.0! Then
                    ' Track bars show percent of ImageCtl's full range. With a full range of 0–200
                    ' and a minimum of 50, (50 - 0) * 100 / 200 = 25; results are clamped to
                    ' 0..100, and the maximum is kept at least 1.
                    Dim MinValue As Int32 = Math.Min(CInt((MinValueRiDouble.Value - ImageCtl.FalseColorFullMinValue) * 100 / (ImageCtl.FalseColorFullMaxValue - ImageCtl.FalseColorFullMinValue)), 100)
                    MinValue = Math.Max(MinValue, 0)
                    MinTrackBar.Value = MinValue
                    Dim MaxValue As Int32 = Math.Min(CInt((MaxValueRiDouble.Value - ImageCtl.FalseColorFullMinValue) * 100 / (ImageCtl.FalseColorFullMaxValue - ImageCtl.FalseColorFullMinValue)), 100)
                    MaxValue = Math.Max(MaxValue, 1)
                    MaxTrackBar.Value = MaxValue
                Else
                    MinTrackBar.Value = 0
                    MaxTrackBar.Value = 100
                End If

            End If
        End If
        ' After a rebuild, the new measurement is handed over and ImageCtl is re-enabled.
        ' Otherwise the existing bitmap is just redrawn. The flag is then cleared so later ticks
        ' do not rebuild again.
        If mRefreshCIEArray = True Then
            Me.ImageCtl.Measurement = mMeasurementLowRes
            Me.ImageCtl.Initialized = True
        Else
            ImageCtl.RefreshBitmap()
        End If
        mRefreshCIEArray = False
    End Sub

    ''' <summary>
    ''' Converts track-bar percent back into values: value = percent * (fullMax - fullMin) / 100 +
    ''' fullMin. For example, 25 on a 0–200 range gives 50. Checking CustomRadioButton copies the
    ''' old field values into ImageCtl at once, but the tick 250 ms later reads the updated fields.
    ''' </summary>
    Private Sub ScrollBarsAdjusted()
        CustomRadioButton.Checked = True
        RefreshTimer.Interval = 250
        RefreshTimer.Enabled = False
        ' Disabling and then re-enabling restarts the countdown, so a burst of scroll events
        ' collapses into one tick.
        RefreshTimer.Enabled = True
        MaxValueRiDouble.Value() = (Me.MaxTrackBar.Value * (ImageCtl.FalseColorFullMaxValue - ImageCtl.FalseColorFullMinValue) / 100) + ImageCtl.FalseColorFullMinValue
        MinValueRiDouble.Value() = (Me.MinTrackBar.Value * (ImageCtl.FalseColorFullMaxValue - ImageCtl.FalseColorFullMinValue) / 100) + ImageCtl.FalseColorFullMinValue
    End Sub

    Private Sub MinTrackBar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MinTrackBar.Scroll
        ' Keeps Min at most 99 and Max strictly above Min, so the range never collapses. Dragging
        ' Min to 100 leaves Min 99 and pushes Max to 100.
        If MinTrackBar.Value >= 100 Then
            MinTrackBar.Value = 99
        End If
        If MaxTrackBar.Value <= MinTrackBar.Value Then
            MaxTrackBar.Value = MinTrackBar.Value + 1
        End If
        ScrollBarsAdjusted()
    End Sub

    Private Sub MaxTrackBar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaxTrackBar.Scroll
        ' Dragging Max down to or below Min pushes Min to one below Max.
        If MinTrackBar.Value >= MaxTrackBar.Value Then
            MinTrackBar.Value = MaxTrackBar.Value - 1
        End If
        ScrollBarsAdjusted()
    End Sub

    ''' <summary>
    ''' A resolution change restarts a longer 1000 ms wait and raises mRefreshCIEArray, so the tick
    ''' rebuilds the low-resolution measurement rather than only redrawing.
    ''' </summary>
    Private Sub ResolutionXToolStripRiNumericUpDown_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResolutionXToolStripRiNumericUpDown.TextChanged
        RefreshTimer.Interval = 1000
        RefreshTimer.Enabled = False
        RefreshTimer.Enabled = True
        mRefreshCIEArray = True
    End Sub

    Private Sub ResolutionYToolStripRiNumericUpDown_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResolutionYToolStripRiNumericUpDown.TextChanged
        ' This sets Enabled and Interval in the opposite order to the X handler, but both end with
        ' a restarted 1000 ms countdown.
        RefreshTimer.Enabled = False
        RefreshTimer.Interval = 1000
        RefreshTimer.Enabled = True
        mRefreshCIEArray = True
    End Sub

    Private Sub ApplyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ApplyButton.Click
        UpdateColorDifference()
    End Sub

    Private Sub CopyToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImageToolStripMenuItem.Click
        ' The cursor is hidden only while the image is captured, so it does not appear in the
        ' copy.
        ImageCtl.ShowCursor = False
        Clipboard.SetImage(Me.PrintImage(True, New Size(0, 0)))
        ImageCtl.ShowCursor = True
    End Sub

    Public Event PrintForm As PrintFormEventHandler

    Private Sub PrintToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrintToolStripButton1.Click
        ' Printing is left to whoever handles PrintForm; the clicked toolbar item is passed on as
        ' the sender.
        RaiseEvent PrintForm(sender, e)
    End Sub

    ''' <summary>
    ''' Composites ImageCtl and the legend side by side into a new bitmap, widened by Panel4's width
    ''' and filled LightSteelBlue behind both. With UseControlSize True, PrintSize is ignored;
    ''' otherwise the result is rescaled to PrintSize. The caller owns the returned image.
    ''' </summary>
    Public Function PrintImage(ByVal UseControlSize As Boolean, ByVal PrintSize As Size) As Image
        Dim MyGraphics As Graphics
        ' Pending window messages are processed first, so controls have repainted before
        ' DrawToBitmap captures them.
        Application.DoEvents()
        Dim bm As New Bitmap(ImageCtl.Width + Panel4.Width, ImageCtl.Height)
        MyGraphics = Graphics.FromImage(bm)
        MyGraphics.FillRectangle(System.Drawing.Brushes.LightSteelBlue, New Rectangle(0, 0, ImageCtl.Width + Panel4.Width, ImageCtl.Height))
        ImageCtl.DrawToBitmap(bm, New Rectangle(0, 0, ImageCtl.Width, ImageCtl.Height))
        ' The legend is placed at ImageCtl's width plus its own location.
        Legend.DrawToBitmap(bm, New Rectangle(ImageCtl.Width + Legend.Location.X, Legend.Location.Y, Legend.Width, Legend.Height))
        MyGraphics.Dispose()
        If UseControlSize = False Then
            Dim bm_out As New Bitmap(bm, PrintSize.Width, PrintSize.Height)
            Return (bm_out)
        Else
            Return (bm)
        End If
    End Function

    Private Sub OptionsToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsToolStripButton.Click
        OptionsPanel.Visible = OptionsToolStripButton.Checked
    End Sub

    Private Sub SaveToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveToolStripButton.Click
        Dim SaveFileDialog1 As New SaveFileDialog()
        Dim ImageFormat As System.Drawing.Imaging.ImageFormat

        SaveFileDialog1.Filter = "Bitmap (*.bmp)|*.bmp|JPEG (*.jpg;*.jpeg)|*.jpg;*.jpeg|GIF (*.gif)|*.gif|PNG (*.png)|*.png"
        SaveFileDialog1.Title = My.Resources.SaveBitmaptoFileString

        If SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Application.DoEvents()

            Dim PrintImage As Image = Me.PrintImage(True, New Size(0, 0))

            ' FilterIndex is 1-based in filter order. Index 1 and any unexpected index both fall
            ' to Bmp.
            Select Case SaveFileDialog1.FilterIndex
                Case 2
                    ImageFormat = Drawing.Imaging.ImageFormat.Jpeg
                Case 3
                    ImageFormat = Drawing.Imaging.ImageFormat.Gif
                Case 4
                    ImageFormat = Drawing.Imaging.ImageFormat.Png
                Case Else
                    ImageFormat = Drawing.Imaging.ImageFormat.Bmp
            End Select

            PrintImage.Save(SaveFileDialog1.FileName, ImageFormat)
            PrintImage.Dispose()

        End If
    End Sub

    Private Sub ImageCtl_ScaleModeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Any scale-mode change from the image clears the size-to-fit toggle.
        tsSizeToFit.Checked = False
    End Sub

    ''' <summary>
    ''' After the modal editor closes, LoadCustomLevels re-checks the blank entry 0, so the refresh
    ''' that follows applies no user level set until one is picked again.
    ''' </summary>
    Private Sub UserLevelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UserLevelButton.Click
        Dim UserLevelForm As New UserLevelsForm(mMeasurement)
        UserLevelForm.ShowDialog()
        UserLevelForm.Dispose()
        LoadCustomLevels()  'reload list of custom levels just in case new levels have been set
        RefreshesImageControlBitmap()
    End Sub

    Private Sub UserScaleToolStripDropDownButton_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles UserScaleToolStripDropDownButton.DropDownItemClicked
        ' The dropdown items behave like a radio group: only the clicked item stays checked.
        Dim NewItem As ToolStripMenuItem = DirectCast(e.ClickedItem, ToolStripMenuItem)
        For Each Item As ToolStripMenuItem In UserScaleToolStripDropDownButton.DropDownItems
            If NewItem Is Item Then
                Item.Checked = True
            Else
                Item.Checked = False
            End If
        Next
        RefreshesImageControlBitmap()
    End Sub

    ''' <summary>
    ''' The last checked item wins. CheckedIndex defaults to 0, so no checked item, or an empty
    ''' dropdown, is treated like the blank entry. A chosen set hides Panel2 and lets Panel5 fill
    ''' the space; no set restores Panel5 to the top and shows Panel2.
    ''' </summary>
    Private Sub RefreshesImageControlBitmap()
        'Determine which if any levels have been checked
        Dim i As Integer = 0
        Dim CheckedIndex As Integer
        For Each Item As ToolStripMenuItem In UserScaleToolStripDropDownButton.DropDownItems
            If Item.Checked Then
                CheckedIndex = i
            End If
            i += 1
        Next
        If CheckedIndex <> 0 Then       'because the first item is blank
            ' LevelList lines up index-for-index with the dropdown items, as both are filled in
            ' the same order by LoadCustomLevels.
            Me.ImageCtl.UserLevelSet = UserLevelSet.ReadUserLevelSet(LevelList(CheckedIndex).ID)
            Panel2.Visible = False
            Panel5.Dock = DockStyle.Fill
        Else
            Me.ImageCtl.UserLevelSet = Nothing
            Panel5.Dock = DockStyle.Top
            Panel2.Visible = True
        End If
        ImageCtl.RefreshBitmap()
        SetUpLegend()
    End Sub

    Private Sub SetToMaxValueToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetToMaxValueToolStripMenuItem1.Click
        ResolutionYToolStripRiNumericUpDown.Value = ResolutionYToolStripRiNumericUpDown.Maximum
    End Sub

    Private Sub SetToMaxValueToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetToMaxValueToolStripMenuItem.Click
        ResolutionXToolStripRiNumericUpDown.Value = ResolutionXToolStripRiNumericUpDown.Maximum
    End Sub

    Private Sub AverageColorRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AverageColorRadioButton.CheckedChanged
        If mInitialized = False Then
            Exit Sub
        End If
        If AverageColorRadioButton.Checked = True Then
            ' The reference is the average colour of the full-resolution mMeasurement, not of the
            ' low-resolution copy.
            Dim WorkingColor As CIEColor = mMeasurement.GetAverageColor
            RefLvRiDouble.Value = WorkingColor.Lv
            RefuRiDouble.Value = WorkingColor.u
            RefvRiDouble.Value = WorkingColor.v
            UpdateColorDifference()
        End If
    End Sub

    Private Sub SpecifiedColorRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpecifiedColorRadioButton.CheckedChanged
        If mInitialized = False Then
            Exit Sub
        End If
        If SpecifiedColorRadioButton.Checked = True Then
            ' The reference is read from mCIEColorArray at the stored reference pixel, indexed (X,
            ' Y).
            RefLvRiDouble.Value = mCIEColorArray(mReferencePixelLocation.X, mReferencePixelLocation.Y).Lv
            RefuRiDouble.Value = mCIEColorArray(mReferencePixelLocation.X, mReferencePixelLocation.Y).u
            RefvRiDouble.Value = mCIEColorArray(mReferencePixelLocation.X, mReferencePixelLocation.Y).v
            UpdateColorDifference()
        End If
    End Sub

    Private Sub IsoPlot2dCtl_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The separator's visibility follows the help button's.
        HelpToolStripButton.Visible = HelpButtonVisible
        ToolStripSeparator4.Visible = HelpButtonVisible
        PerformIsometricAnalysisCheckBox.Visible = EnableIsometricAnalysis
    End Sub

    Private Sub HelpToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        Help.ShowHelp(Me, CommonFunctions.HelpPath, HelpNavigator.Topic, CommonFunctions.HelpTopicPrefix() & "2D Iso-Plot.htm")

    End Sub

    ''' <summary>
    ''' This only acts on becoming checked, because a radio group raises CheckedChanged on both the
    ''' old and new button. It copies the current field values into ImageCtl and saves the option as
    ''' its integer value, but starts no timer; the callers that check it do that.
    ''' </summary>
    Private Sub CustomRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CustomRadioButton.CheckedChanged
        If CustomRadioButton.Checked = True Then
            ImageCtl.FalseColorCustomMaxValue = MaxValueRiDouble.Value
            ImageCtl.FalseColorCustomMinValue = MinValueRiDouble.Value
            mFalseColorOption = MeasurementBase.FalseColorOptions.Custom
            If mDBSettings IsNot Nothing Then
                mDBSettings.SaveSetting("IsoPlot2D", "MinMaxSetting", CInt(MeasurementBase.FalseColorOptions.Custom).ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The option is stored before UpdateMinMaxSettings so the fields take the new range, and the
    ''' redraw is then left to a 100 ms tick.
    ''' </summary>
    Private Sub ZeroToMaxRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZeroToMaxRadioButton.CheckedChanged
        If ZeroToMaxRadioButton.Checked = True Then
            mFalseColorOption = MeasurementBase.FalseColorOptions.ZeroToMax
            UpdateMinMaxSettings()
            RefreshTimer.Enabled = False
            RefreshTimer.Interval = 100
            RefreshTimer.Enabled = True
            If mDBSettings IsNot Nothing Then
                mDBSettings.SaveSetting("IsoPlot2D", "MinMaxSetting", CInt(MeasurementBase.FalseColorOptions.ZeroToMax).ToString)
            End If
        End If
    End Sub

    Private Sub MinToMaxRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinToMaxRadioButton.CheckedChanged
        If MinToMaxRadioButton.Checked = True Then
            mFalseColorOption = MeasurementBase.FalseColorOptions.MinToMax
            UpdateMinMaxSettings()
            RefreshTimer.Enabled = False
            RefreshTimer.Interval = 100
            RefreshTimer.Enabled = True
            If mDBSettings IsNot Nothing Then
                mDBSettings.SaveSetting("IsoPlot2D", "MinMaxSetting", CInt(MeasurementBase.FalseColorOptions.MinToMax).ToString)
            End If
        End If
    End Sub

    Private Sub StdDeviationRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StdDeviationRadioButton.CheckedChanged
        If StdDeviationRadioButton.Checked = True Then
            mFalseColorOption = MeasurementBase.FalseColorOptions.StdDeviation
            UpdateMinMaxSettings()
            RefreshTimer.Enabled = False
            RefreshTimer.Interval = 100
            RefreshTimer.Enabled = True
            If mDBSettings IsNot Nothing Then
                mDBSettings.SaveSetting("IsoPlot2D", "MinMaxSetting", CInt(MeasurementBase.FalseColorOptions.StdDeviation).ToString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fits the numeric fields' precision to the magnitude of mMaxValue, fills them for the current
    ''' option, and maps them onto the track bars. Boundary values land on the first matching
    ''' branch: 1000 and 100 get 2 places, 10 gets 3, 1 gets 4, and 0.1 gets 5. Anything below 0.1,
    ''' including negatives, gets 6.
    ''' </summary>
    Private Sub UpdateMinMaxSettings()
        If mInitialized = False Then
            Exit Sub
        End If
        Dim FalseColorMax As Single = mMaxValue
        If FalseColorMax > 1000 Then
            MaxValueRiDouble.DecimalPlaces = 1
            MinValueRiDouble.DecimalPlaces = 1
        ElseIf FalseColorMax >= 100 And FalseColorMax <= 1000 Then
            MaxValueRiDouble.DecimalPlaces = 2
            MinValueRiDouble.DecimalPlaces = 2
        ElseIf FalseColorMax >= 10 And FalseColorMax <= 100 Then
            MaxValueRiDouble.DecimalPlaces = 3
            MinValueRiDouble.DecimalPlaces = 3
        ElseIf FalseColorMax >= 1 And FalseColorMax <= 10 Then
            MaxValueRiDouble.DecimalPlaces = 4
            MinValueRiDouble.DecimalPlaces = 4
        ElseIf FalseColorMax >= 0.1! And FalseColorMax <= 1 Then
            MaxValueRiDouble.DecimalPlaces = 5
            MinValueRiDouble.DecimalPlaces = 5
        ElseIf FalseColorMax < 0.1! Then
            MaxValueRiDouble.DecimalPlaces = 6
            MinValueRiDouble.DecimalPlaces = 6
        End If
        ' Only ZeroToMax differs: it pins the minimum to 0. Every other option shows mMinValue to
        ' mMaxValue.
        Select Case mFalseColorOption
            Case MeasurementBase.FalseColorOptions.Custom
                MinValueRiDouble.Value = mMinValue
                MaxValueRiDouble.Value = mMaxValue
            Case MeasurementBase.FalseColorOptions.MinToMax
                MinValueRiDouble.Value = mMinValue
                MaxValueRiDouble.Value = mMaxValue
            Case MeasurementBase.FalseColorOptions.StdDeviation
                MinValueRiDouble.Value = mMinValue
                MaxValueRiDouble.Value = mMaxValue
            Case MeasurementBase.FalseColorOptions.ZeroToMax
                MinValueRiDouble.Value = 0
                MaxValueRiDouble.Value = mMaxValue
        End Select
        ' Here the track bars are scaled against mMinValue..mMaxValue rather than ImageCtl's full
        ' range. Under ZeroToMax with mMinValue 20 and mMaxValue 120, Min gives (0 - 20) * 100 /
        ' 100 = -20, which is clamped to 0. Min is capped at 99 and Max is kept at least 1. When
        ' mMaxValue is not positive, the bars are left as they are.
        If mMaxValue > 0.0! Then
            If mMaxValue - mMinValue > 0.0! Then
                Dim MinValue As Int32 = Math.Min(CInt((MinValueRiDouble.Value - mMinValue) * 100 / (mMaxValue - mMinValue)), 100)
                MinValue = Math.Max(MinValue, 0)
                MinTrackBar.Value = Math.Min(MinValue, 99)
                Dim MaxValue As Int32 = Math.Min(CInt((MaxValueRiDouble.Value - mMinValue) * 100 / (mMaxValue - mMinValue)), 100)
                MaxValue = Math.Max(MaxValue, 1)
                MaxTrackBar.Value = MaxValue
            Else
                MinTrackBar.Value = 0
                MaxTrackBar.Value = 100
            End If
        End If
        ' ImageCtl only receives the range and option here; the redraw is left to the callers, by
        ' the timer or UpdateColorDifference.
        ImageCtl.FalseColorCustomMaxValue = MaxValueRiDouble.Value
        ImageCtl.FalseColorCustomMinValue = MinValueRiDouble.Value
        ImageCtl.FalseColorOption = mFalseColorOption
    End Sub

    ''' <summary>
    ''' The setter works only through the radio buttons, so their CheckedChanged handlers update
    ''' state, persist the choice and schedule redraws. Setting the option that is already checked
    ''' raises no CheckedChanged, so nothing is redone.
    ''' </summary>
    Public Property FalseColorOption() As MeasurementBase.FalseColorOptions
        Get
            Return mFalseColorOption
        End Get
        Set(ByVal value As MeasurementBase.FalseColorOptions)
            Select Case value
                Case MeasurementBase.FalseColorOptions.ZeroToMax
                    ZeroToMaxRadioButton.Checked = True
                Case MeasurementBase.FalseColorOptions.MinToMax
                    MinToMaxRadioButton.Checked = True
                Case MeasurementBase.FalseColorOptions.StdDeviation
                    StdDeviationRadioButton.Checked = True
                Case MeasurementBase.FalseColorOptions.Custom
                    CustomRadioButton.Checked = True
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Any key press, even one that leaves the value unchanged, switches to Custom and restarts a
    ''' 1000 ms wait. The tick then reads the typed values.
    ''' </summary>
    Private Sub MaxValueRiDouble_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MaxValueRiDouble.KeyPress
        CustomRadioButton.Checked = True
        RefreshTimer.Interval = 1000
        RefreshTimer.Enabled = False
        RefreshTimer.Enabled = True
    End Sub

    Private Sub MinValueRiDouble_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MinValueRiDouble.KeyPress
        CustomRadioButton.Checked = True
        RefreshTimer.Interval = 1000
        RefreshTimer.Enabled = False
        RefreshTimer.Enabled = True
    End Sub

    Private Sub IsoPlot2dCtl_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, CommonFunctions.HelpPath, HelpNavigator.Topic, CommonFunctions.HelpTopicPrefix() & "2D Iso-Plot.htm")
    End Sub

    Private Sub GlobalRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GlobalRadioButton.CheckedChanged
        ' The frame layout is adjusted only once a quantity is selected, but the difference is
        ' always recomputed.
        If Not mSelectedQuantity Is Nothing Then
            SetCLDFrame()
        End If
        UpdateColorDifference()
    End Sub

    ''' <summary>
    ''' Shows the group boxes for colour/luminance difference, or for the quantity that follows it
    ''' in QuantityEnum. Each shown box is moved into the place of a hidden one. Any other quantity
    ''' leaves the layout unchanged.
    ''' </summary>
    Private Sub SetCLDFrame()
        Select Case mSelectedQuantity.ID
            Case QuantityEnum.ColorLuminanceDiff 'CLD
                ColorErrorGroupBox.Visible = False
                ColorErrorRefMethodGroupBox.Visible = False
                CLDRefMethodGroupBox.Visible = True
                CLDGroupBox.Visible = True
                If GlobalRadioButton.Checked Then
                    ReferencePointGroupBox.Visible = True
                    LocalCLDGroupBox.Visible = False
                Else
                    ReferencePointGroupBox.Visible = False
                    LocalCLDGroupBox.Location = ReferencePointGroupBox.Location
                    LocalCLDGroupBox.Visible = True
                End If
            Case QuantityEnum.ColorLuminanceDiff + 1 'A
                ColorErrorGroupBox.Location = CLDGroupBox.Location
                CLDGroupBox.Visible = False
                ColorErrorGroupBox.Visible = True
                ColorErrorRefMethodGroupBox.Visible = True
                CLDRefMethodGroupBox.Visible = False
                ColorErrorRefMethodGroupBox.Location = CLDRefMethodGroupBox.Location
        End Select
    End Sub

    Private Sub DataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataToolStripMenuItem.Click
        Try
            ' With no low-resolution measurement, or one with no rows or columns, nothing is
            ' copied.
            If mMeasurementLowRes Is Nothing OrElse mMeasurementLowRes.NbrCols = 0 OrElse _
                 mMeasurementLowRes.NbrRows = 0 Then Exit Sub
            ' The table holds the Y tristimulus plane, indexed (col, row).
            Dim YArray(,) As Single = mMeasurementLowRes(MeasurementBase.TristimlusType.TrisY)
            Dim ClipboardText As New Text.StringBuilder
            ' The leading tab leaves the top-left cell empty. The first row then lists each
            ' column's physical X, and each later row begins with that row's physical Y. Every row
            ' ends with a trailing tab before the line break.
            ClipboardText.Append(vbTab)
            For col As Integer = 0 To mMeasurementLowRes.NbrCols - 1
                Dim PhysicalX As System.Drawing.PointF = mMeasurementLowRes.PixelToPhysical(New Point(col, 0))
                ClipboardText.Append(PhysicalX.X & vbTab)
            Next
            ClipboardText.Append(vbCrLf)
            For row As Integer = 0 To mMeasurementLowRes.NbrRows - 1
                For col As Integer = 0 To mMeasurementLowRes.NbrCols - 1
                    If col = 0 Then
                        Dim PhysicalY As System.Drawing.PointF = mMeasurementLowRes.PixelToPhysical(New Point(0, row))
                        ClipboardText.Append(PhysicalY.Y & vbTab)
                    End If
                    ClipboardText.Append(YArray(col, row) & vbTab)
                Next
                ClipboardText.Append(vbCrLf)
            Next
            Clipboard.SetText(ClipboardText.ToString)

        Catch ex As Exception
            ' Any failure while building or copying is shown to the user in a message box instead
            ' of being rethrown.
            MessageBox.Show(ex.Message)
        End Try


    End Sub
End Class
