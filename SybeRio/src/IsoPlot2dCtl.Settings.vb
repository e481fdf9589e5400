' Adds settings persistence, clipboard data export, caller-defined toolbar buttons and road-line
' overlay handling to the 2D iso plot control. Assigning DBSettings loads stored values into the
' checkboxes, resolution boxes, false-colour radio buttons and the image control's road lines.
' From then on, the change handlers write each edit back under the "IsoPlot2D" or "RiBitmapCTL"
' section, but only while a DBSettings object is assigned. The data-list export reads the grid
' size and coordinates from mMeasurementLowRes, picks its column layout from mMeasurement, and
' takes colour values from mCIEColorArray. That array therefore has to cover the same columns and
' rows.
Imports SybeRio.MeasurementMath.Utils
Imports SybeRio.Math
Imports System.Text

Partial Public Class IsoPlot2dCtl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Of these delegate types, only CustomButtonClickedEventHandler backs an event declared in
    ''' this file.
    ''' </summary>
    Public Delegate Sub CopyControlToClipBoardEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub CopyFormToClipBoardEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub CustomButtonClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub PrintFormEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub RegionDrawnEventHandler(ByVal sender As Object, ByVal e As RegionDrawnEventArg)
    Public Delegate Sub RiMouseClickEventHandler(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    Public Delegate Sub RiMouseMoveEventHandler(ByVal sender As Object, ByVal e As RiMouseMoveEventArg)
    Public Delegate Sub SizetoFitEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub VDSizeChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised through ToolStripButtonEventHandler for any button added by AddCustomToolStripButton;
    ''' sender is the clicked ToolStripButton, so subscribers can tell buttons apart by its Name.
    ''' </summary>
    Public Event CustomButtonClicked As CustomButtonClickedEventHandler

    Public Enum ImageScaleMode
        Fixed
        Fit
        FullResolution
    End Enum

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ResolutionXToolStripRiNumericUpDown As ToolStripRiNumericUpDown
    Friend WithEvents ResolutionYToolStripRiNumericUpDown As ToolStripRiNumericUpDown
    Friend WithEvents ImageCtl As IsoPlot2dImage
    Friend WithEvents LogScaleCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents WhiteBackgroundCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ContourLinesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents tsGridDisplay As System.Windows.Forms.CheckBox
    Friend WithEvents tsCrosshairs As System.Windows.Forms.CheckBox
    Private WithEvents StdDeviationRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents ZeroToMaxRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents MinToMaxRadioButton As System.Windows.Forms.RadioButton
    Private WithEvents EditRoadButton As System.Windows.Forms.Button
    Private WithEvents RoadDisplayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents PerformIsometricAnalysisCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBoxCompleteListExport As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Indexed (column, row) like the tristimulus arrays; the export reads Lv, Cx, Cy, u, v, CCTemp
    ''' and DominantWavelength from each entry.
    ''' </summary>
    Private mCIEColorArray(,) As CIEColor

    ''' <summary>
    ''' Builds tab-separated text with one line per pixel, rows in the outer loop and columns in the
    ''' inner loop, then puts it on the clipboard; the complete-list checkbox chooses between a wide
    ''' colour table and a three-column list of position and Y value.
    ''' </summary>
    Private Sub DataListToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DataListToolStripMenuItem.Click

        Try
            If mMeasurementLowRes Is Nothing OrElse mMeasurementLowRes.NbrCols = 0 OrElse mMeasurementLowRes.NbrRows = 0 Then Exit Sub
            ' Only the short list reads this Y array; the complete list takes luminance from
            ' mCIEColorArray instead.
            Dim dblDataArray As Single(,) = mMeasurementLowRes.TristimulusArray(MeasurementBase.TristimlusType.TrisY)
            Dim maxVal As Single = 0
            ' Pixel area as the product of the two scale factors; for example, factors 0.5 and 0.2
            ' give 0.1, so a pixel with Lv 200 exports 20 in the area column.
            Dim measurementarea As Double = mMeasurementLowRes.ScaleFactorCol * mMeasurementLowRes.ScaleFactorRow
            Dim sPoint As New StringBuilder
            If CheckBoxCompleteListExport.Checked Then
                For j As Integer = 0 To mMeasurementLowRes.NbrRows - 1
                    For i As Integer = 0 To mMeasurementLowRes.NbrCols - 1
                        ' Finds the largest Lv over the grid so the relative column can be scaled
                        ' to it.
                        maxVal = System.Math.Max(mCIEColorArray(i, j).Lv, maxVal)
                    Next
                Next
                ' An all-zero grid would make every relative value 0/0, which is NaN for Single;
                ' dividing by 1 keeps that column at 0 instead. Otherwise, for example, Lv 50 with
                ' a maximum of 200 gives 0.25.
                If maxVal = 0 Then maxVal = 1
                ' Radiometric rows put the three empty X, Y, Z columns before Lv, area and
                ' relative values, then five empty columns; the other two layouts put Lv, area and
                ' relative directly after the position.
                If mMeasurement.SpectralResponse = SpectralResponseType.Radiometric Then
                    For j As Integer = 0 To mMeasurementLowRes.NbrRows - 1
                        For i As Integer = 0 To mMeasurementLowRes.NbrCols - 1
                            ' IIf evaluates both PixelToAngle and PixelToPhysical on every pixel
                            ' and then returns one of them: angles for a polar measurement,
                            ' physical positions otherwise.
                            Dim XYPoint As PointF = CType(IIf(mMeasurementLowRes.CoordinateSystem = MeasurementBase.CoordinateSystemType.Polar, _
                                                         mMeasurementLowRes.PixelToAngle(New Point(i, j)), mMeasurementLowRes.PixelToPhysical(New Point(i, j))), PointF)

                            sPoint.Append(XYPoint.X & Chr(9))
                            sPoint.Append(XYPoint.Y & Chr(9))
                            sPoint.Append(Chr(9)) 'X
                            sPoint.Append(Chr(9)) 'Y
                            sPoint.Append(Chr(9)) 'Z
                            sPoint.Append(mCIEColorArray(i, j).Lv & Chr(9))
                            sPoint.Append((mCIEColorArray(i, j).Lv * measurementarea) & Chr(9))
                            sPoint.Append((mCIEColorArray(i, j).Lv / maxVal) & Chr(9))
                            sPoint.Append(Chr(9)) 'x
                            sPoint.Append(Chr(9)) 'y
                            sPoint.Append(Chr(9)) 'u
                            sPoint.Append(Chr(9)) 'v
                            sPoint.Append(Chr(9)) 'CCT
                            sPoint.Append(vbCrLf)
                        Next
                    Next
                ElseIf mMeasurement.Content = MeasurementBase.MeasurementContentType.Monochromatic Then
                    ' Monochromatic rows carry position, Lv, area value and relative value, then
                    ' eight empty columns, so there are thirteen tab-ended fields, as in the
                    ' radiometric layout.
                    For j As Integer = 0 To mMeasurementLowRes.NbrRows - 1
                        For i As Integer = 0 To mMeasurementLowRes.NbrCols - 1
                            Dim XYPoint As PointF = CType(IIf(mMeasurementLowRes.CoordinateSystem = MeasurementBase.CoordinateSystemType.Polar, _
                                                         mMeasurementLowRes.PixelToAngle(New Point(i, j)), mMeasurementLowRes.PixelToPhysical(New Point(i, j))), PointF)

                            sPoint.Append(XYPoint.X & Chr(9))
                            sPoint.Append(XYPoint.Y & Chr(9))
                            sPoint.Append(mCIEColorArray(i, j).Lv & Chr(9))
                            sPoint.Append((mCIEColorArray(i, j).Lv * measurementarea) & Chr(9))
                            sPoint.Append((mCIEColorArray(i, j).Lv / maxVal) & Chr(9))
                            sPoint.Append(Chr(9)) 'X
                            sPoint.Append(Chr(9)) 'Y
                            sPoint.Append(Chr(9)) 'Z
                            sPoint.Append(Chr(9)) 'x
                            sPoint.Append(Chr(9)) 'y
                            sPoint.Append(Chr(9)) 'u
                            sPoint.Append(Chr(9)) 'v
                            sPoint.Append(Chr(9)) 'CCT
                            sPoint.Append(vbCrLf)

                        Next
                    Next
                Else
                    ' Colour rows fill the chromaticity, u, v and CCT columns from mCIEColorArray
                    ' and add dominant wavelength as a fourteenth field, ended by the line break
                    ' instead of a tab.
                    Dim dblXArray As Single(,) = mMeasurementLowRes.TristimulusArray(MeasurementBase.TristimlusType.TrisX)
                    Dim dblZArray As Single(,) = mMeasurementLowRes.TristimulusArray(MeasurementBase.TristimlusType.TrisZ)
                    For j As Integer = 0 To mMeasurementLowRes.NbrRows - 1
                        For i As Integer = 0 To mMeasurementLowRes.NbrCols - 1
                            Dim XYPoint As PointF = CType(IIf(mMeasurementLowRes.CoordinateSystem = MeasurementBase.CoordinateSystemType.Polar, _
                                                         mMeasurementLowRes.PixelToAngle(New Point(i, j)), mMeasurementLowRes.PixelToPhysical(New Point(i, j))), PointF)

                            sPoint.Append(XYPoint.X & Chr(9))
                            sPoint.Append(XYPoint.Y & Chr(9))
                            sPoint.Append(mCIEColorArray(i, j).Lv & Chr(9))
                            sPoint.Append((mCIEColorArray(i, j).Lv * measurementarea) & Chr(9))
                            sPoint.Append((mCIEColorArray(i, j).Lv / maxVal) & Chr(9))
                            sPoint.Append(Chr(9)) 'X
                            sPoint.Append(Chr(9)) 'Y
                            sPoint.Append(Chr(9)) 'Z
                            sPoint.Append(mCIEColorArray(i, j).Cx & Chr(9))
                            sPoint.Append(mCIEColorArray(i, j).Cy & Chr(9))
                            sPoint.Append(mCIEColorArray(i, j).u & Chr(9))
                            sPoint.Append(mCIEColorArray(i, j).v & Chr(9))
                            sPoint.Append(mCIEColorArray(i, j).CCTemp & Chr(9))
                            sPoint.Append(mCIEColorArray(i, j).DominantWavelength & vbCrLf)

                        Next
                    Next
                End If
            Else 'just list data
                ' Short list: position and the Y tristimulus value, three columns per line.
                For j As Integer = 0 To mMeasurementLowRes.NbrRows - 1
                    For i As Integer = 0 To mMeasurementLowRes.NbrCols - 1
                        Dim XYPoint As PointF = CType(IIf(mMeasurementLowRes.CoordinateSystem = MeasurementBase.CoordinateSystemType.Polar, _
                                                          mMeasurementLowRes.PixelToAngle(New Point(i, j)), mMeasurementLowRes.PixelToPhysical(New Point(i, j))), PointF)

                        sPoint.Append(XYPoint.X & Chr(9))
                        sPoint.Append(XYPoint.Y & Chr(9))
                        sPoint.Append(dblDataArray(i, j) & vbCrLf)
                    Next
                Next
            End If
            ' The text is written in one call after the whole grid is built, so an exception
            ' anywhere above leaves the clipboard as it was, and the empty Catch returns without
            ' any message.
            Clipboard.SetText(sPoint.ToString)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Full measurement; the export only reads its SpectralResponse and Content to choose a layout,
    ''' and ShowRoadOptionVisible reads its DUTDistance.
    ''' </summary>
    Private mMeasurement As MeasurementBase

    ''' <summary>
    ''' Low-resolution copy that supplies grid size, scale factors, coordinate mapping and
    ''' tristimulus arrays for the export.
    ''' </summary>
    Private mMeasurementLowRes As MeasurementF

    Private mDBSettings As DBSettings


    ''' <summary>
    ''' Assigning a non-Nothing object loads all stored settings at once; assigning Nothing leaves
    ''' the controls as they are and turns off the saving done by the change handlers.
    ''' </summary>
    Public Property DBSettings() As DBSettings
        Get
            Return mDBSettings
        End Get
        Set(value As DBSettings)
            mDBSettings = value
            If mDBSettings Is Nothing = False Then
                SetSettingsfromDBSettings()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored quantity read at load time, -1 when no value has been saved.
    ''' </summary>
    Private mInitialQuantity As Integer
    Private Sub SetSettingsfromDBSettings()
        mInitialQuantity = CInt(mDBSettings.GetSetting("IsoPlot2D", "Quantity", "-1"))
        ' Each default is the control's current state, so a missing key leaves that checkbox
        ' unchanged; stored text is turned back into a Boolean by CBool.
        ContourLinesCheckBox.Checked = CBool(mDBSettings.GetSetting("IsoPlot2D", "ShowContourLines", ContourLinesCheckBox.Checked))
        tsCrosshairs.Checked = CBool(mDBSettings.GetSetting("IsoPlot2D", "CrossHairDisplay", tsCrosshairs.Checked))
        tsGridDisplay.Checked = CBool(mDBSettings.GetSetting("IsoPlot2D", "GridDisplay", tsGridDisplay.Checked))
        LogScaleCheckBox.Checked = CBool(mDBSettings.GetSetting("IsoPlot2D", "LogScale", LogScaleCheckBox.Checked))
        WhiteBackgroundCheckBox.Checked = CBool(mDBSettings.GetSetting("IsoPlot2D", "WhiteBackground", WhiteBackgroundCheckBox.Checked))
        ' Assigning a different value raises PerformIsometricAnalysisCheckBox_CheckedChanged,
        ' which writes the value back and updates PerformIsometricAnalysis.
        PerformIsometricAnalysisCheckBox.Checked = CBool(mDBSettings.GetSetting("IsoPlot2D", "PerformIsometricAnalysis", PerformIsometricAnalysisCheckBox.Checked))
        ' Defaults are 300 by 200; each assignment that changes Value raises the matching
        ' ValueChanged handler, which saves the same value again.
        ResolutionXToolStripRiNumericUpDown.Value = CDec(mDBSettings.GetSingleSetting("IsoPlot2D", "XResolution", 300))
        ResolutionYToolStripRiNumericUpDown.Value = CDec(mDBSettings.GetSingleSetting("IsoPlot2D", "YResolution", 200))

        ' Stored as integer text with "0" as the default. None maps to the zero-to-max button as
        ' well, and a number matching no Case leaves the radio buttons unchanged.
        Dim FalseColorSetting As MeasurementBase.FalseColorOptions = CInt(mDBSettings.GetSetting("IsoPlot2D", "MinMaxSetting", (0).ToString))
        Select Case FalseColorSetting
            Case MeasurementBase.FalseColorOptions.MinToMax
                MinToMaxRadioButton.Checked = True
            Case MeasurementBase.FalseColorOptions.ZeroToMax
                ZeroToMaxRadioButton.Checked = True
            Case MeasurementBase.FalseColorOptions.StdDev
                StdDeviationRadioButton.Checked = True
            Case MeasurementBase.FalseColorOptions.None
                ZeroToMaxRadioButton.Checked = True
        End Select

        ' Road settings sit under the "RiBitmapCTL" section, not "IsoPlot2D"; the line positions
        ' default to -5, 0 and 5.
        RoadDisplayCheckBox.Checked = CBool(mDBSettings.GetSetting("RiBitmapCTL", "ShowRoad", RoadDisplayCheckBox.Checked))
        Dim mRoadLinesType As New RiBitmapCtl.RoadLinesType
        mRoadLinesType.LeftLine = mDBSettings.GetSingleSetting("RiBitmapCTL", "LeftRoadLine", -5)
        mRoadLinesType.CenterLine = mDBSettings.GetSingleSetting("RiBitmapCTL", "CenterRoadLine", 0)
        mRoadLinesType.RightLine = mDBSettings.GetSingleSetting("RiBitmapCTL", "RightRoadLine", 5)
        ImageCtl.RoadLines = mRoadLinesType
    End Sub

    ''' <summary>
    ''' Saves each change at once while settings are assigned; the Y handler below does the same for
    ''' the other axis.
    ''' </summary>
    Private Sub ResolutionXToolStripRiNumericUpDown_ValueChanged_1(sender As Object, e As System.EventArgs) Handles ResolutionXToolStripRiNumericUpDown.ValueChanged
        If mDBSettings Is Nothing = False Then
            mDBSettings.SaveSetting("IsoPlot2D", "XResolution", ResolutionXToolStripRiNumericUpDown.Value)
        End If
    End Sub

    Private Sub ResolutionYToolStripRiNumericUpDown_ValueChanged(sender As Object, e As System.EventArgs) Handles ResolutionYToolStripRiNumericUpDown.ValueChanged
        If mDBSettings Is Nothing = False Then
            mDBSettings.SaveSetting("IsoPlot2D", "YResolution", ResolutionYToolStripRiNumericUpDown.Value)
        End If
    End Sub

    Private Sub DrawArrayCirclesCheckBox_CheckedChanged(sender As Object, e As System.EventArgs) Handles DrawArrayCirclesCheckBox.CheckedChanged
        UpdateColorDifference()
    End Sub

    ''' <summary>
    ''' A negative Index appends the button right-aligned; an Index past the item count appends it;
    ''' otherwise it is inserted there. With five items, Index 2 makes it the third item, 7 appends
    ''' it, and -1 puts it at the right end.
    ''' </summary>
    Public Sub AddCustomToolStripButton(ByVal Index As Integer, ByVal Name As String, ByVal Text As String, ByVal ToolTipText As String, ByVal Image As Image, ByVal CheckOnClick As Boolean)
        ' Items.Item(Name) returns Nothing when no item has that name, and Contains(Nothing) is
        ' False, so only a repeated Name stops the call and the first button keeps its image and
        ' text.
        If ToolStrip1.Items.Contains(ToolStrip1.Items.Item(Name)) Then Exit Sub

        Dim mToolStripButton As New ToolStripButton
        mToolStripButton.Name = Name
        mToolStripButton.Image = Image
        mToolStripButton.Text = Text
        mToolStripButton.ToolTipText = ToolTipText
        mToolStripButton.CheckOnClick = CheckOnClick
        mToolStripButton.Enabled = True
        mToolStripButton.ImageTransparentColor = Color.Magenta
        If Index < 0 Then
            mToolStripButton.Alignment = ToolStripItemAlignment.Right
            ToolStrip1.Items.Add(mToolStripButton)
        Else
            If Index < 0 Or Index > ToolStrip1.Items.Count Then
                ToolStrip1.Items.Add(mToolStripButton)
            Else
                ToolStrip1.Items.Insert(Index, mToolStripButton)
            End If
        End If
        ' The handler is attached only when a button is created, so every added button raises
        ' CustomButtonClicked once per click.
        AddHandler mToolStripButton.Click, New EventHandler(AddressOf ToolStripButtonEventHandler)
    End Sub

    Private Sub ToolStripButtonEventHandler(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent CustomButtonClicked(sender, e)
    End Sub

    ''' <summary>
    ''' Starts the dialog from the stored line positions rather than from ImageCtl. OK applies the
    ''' new lines and saves them as text, while Cancel changes nothing. mDBSettings is read without
    ''' a Nothing check, so DBSettings has to be assigned before this button is used.
    ''' </summary>
    Private Sub EditRoadButton_Click(sender As Object, e As System.EventArgs) Handles EditRoadButton.Click
        Dim mLeftRoadLine As Single = mDBSettings.GetSingleSetting("RiBitmapCTL", "LeftRoadLine", -5)
        Dim mCenterRoadLine As Single = mDBSettings.GetSingleSetting("RiBitmapCTL", "CenterRoadLine", 0)
        Dim mRightRoadLine As Single = mDBSettings.GetSingleSetting("RiBitmapCTL", "RightRoadLine", 5)
        Using mRoadDialog As New RoadDialog(mLeftRoadLine, mCenterRoadLine, mRightRoadLine)
            If mRoadDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim mRoadLinesType As New RiBitmapCtl.RoadLinesType
                mRoadLinesType.LeftLine = mRoadDialog.LeftLine
                mRoadLinesType.CenterLine = mRoadDialog.CenterLine
                mRoadLinesType.RightLine = mRoadDialog.RightLine
                ImageCtl.RoadLines = mRoadLinesType
                mDBSettings.SaveSetting("RiBitmapCTL", "LeftRoadLine", mRoadLinesType.LeftLine.ToString)
                mDBSettings.SaveSetting("RiBitmapCTL", "CenterRoadLine", mRoadLinesType.CenterLine.ToString)
                mDBSettings.SaveSetting("RiBitmapCTL", "RightRoadLine", mRoadLinesType.RightLine.ToString)
            End If
        End Using
    End Sub

    Private Sub RoadDisplayCheckBox_CheckedChanged(sender As Object, e As System.EventArgs) Handles RoadDisplayCheckBox.CheckedChanged
        ' The overlay shows only when the box is both checked and visible; the checked state is
        ' still saved while the box is hidden.
        ImageCtl.RoadDisplay = RoadDisplayCheckBox.Checked And RoadDisplayCheckBox.Visible
        If mDBSettings Is Nothing = False Then
            mDBSettings.SaveSetting("RiBitmapCTL", "ShowRoad", RoadDisplayCheckBox.Checked.ToString)
        End If
    End Sub

    ''' <summary>
    ''' True only when DUTDistance equals -999, -998 or -997; a missing measurement gives False.
    ''' </summary>
    Public ReadOnly Property ShowRoadOptionVisible() As Boolean
        Get
            If mMeasurement Is Nothing Then
                Return False
            Else
                Return mMeasurement.DUTDistance = -999 Or mMeasurement.DUTDistance = -997 Or mMeasurement.DUTDistance = -998
            End If
        End Get
    End Property

    ''' <summary>
    ''' Hides both road controls when the measurement does not qualify, but keeps the checkbox's
    ''' Checked state, so the saved preference is shown again once a qualifying measurement arrives.
    ''' </summary>
    Private Sub SetShowRoadOption()
        Dim mVisible As Boolean = ShowRoadOptionVisible
        RoadDisplayCheckBox.Visible = mVisible
        EditRoadButton.Visible = mVisible
        ImageCtl.RoadDisplay = RoadDisplayCheckBox.Checked And mVisible
    End Sub


    ''' <summary>
    ''' Saves first, then hands the new state to PerformIsometricAnalysis; the saving step is
    ''' skipped while no settings object is assigned.
    ''' </summary>
    Private Sub PerformIsometricAnalysisCheckBox_CheckedChanged(sender As Object, e As System.EventArgs) Handles PerformIsometricAnalysisCheckBox.CheckedChanged
        If mDBSettings Is Nothing = False Then
            mDBSettings.SaveSetting("IsoPlot2D", "PerformIsometricAnalysis", PerformIsometricAnalysisCheckBox.Checked.ToString)
        End If
        PerformIsometricAnalysis = PerformIsometricAnalysisCheckBox.Checked

    End Sub

    ''' <summary>
    ''' Passes the two labels unchanged to ImageCtl.
    ''' </summary>
    Public Sub SetPositionLabels(LocX As String, LocY As String)
        ImageCtl.SetPositionLabels(LocX, LocY)
    End Sub


End Class
