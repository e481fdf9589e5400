' Handles the user-interface events of a cross-section view that pairs an image control
' (XSectionRiBitmapCtl) with a chart (XSectionChartControl). Most handlers follow one pattern:
' update a shared field such as mMarker, mYScale or mVirtualDetector, call GenerateGraph to
' redraw, then save the choice under the "RIXSection" section of mDBSettings when a settings store
' is attached. SetSettingsfromDBSettings runs the other direction: it sets control states from
' stored values, and the resulting Changed events redraw and write those values back. Typing in
' the Y limits and finishing a chart zoom both defer their work to one-shot timers. PrintImage
' builds a single bitmap from several child controls for printing or the clipboard.
Option Infer Off

Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports Xceed.Chart.Core
Imports Xceed.Chart.GraphicsCore
Imports Xceed.Chart.Standard
Imports SybeRio.XSection
Imports CTL = Xceed.Chart.UIControls

Partial Public Class RIXSection
    Inherits UserControl


#Region "Declarations"


    ''' <summary>
    ''' Signature for VDSizeChanged, which is raised only when the virtual detector size is changed
    ''' through the toolbar and mVDExternalChange is not set.
    ''' </summary>
    Public Delegate Sub VDSizeChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)


    Public Delegate Sub PrintFormEventEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    Public Delegate Sub CopyControlToClipBoardEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' PercentOfCenter and PercentOfMax share the values of Center and Maximum (1 and 2), so a
    ''' stored setting of either alias is restored as Center or Maximum.
    ''' </summary>
    Public Enum MarkerOption
        Off
        Center
        Maximum
        PercentOfCenter = Center
        PercentOfMax = Maximum
    End Enum


    Public Enum LineAngleEnum
        Horizontal
        Vertical
        Other
    End Enum

    ''' <summary>
    ''' Holds one marker's mode and level; mMarker is indexed with 1 and 2 for the two marker groups
    ''' of radio buttons and level spinners.
    ''' </summary>
    Private Class MarkerInfo
        Public TypeOption As MarkerOption
        Public Level As Integer
    End Class


#End Region


#Region "Methods"

    ''' <summary>
    ''' Builds a red section line that passes through a point offset from the image centre at the
    ''' given angle and is clipped to the physical extent of the image; the end points are worked
    ''' out in physical units and converted back to pixels at the end.
    ''' </summary>
    Private Function CalculateCartesianLineEndPoints(ByVal HorizPosition As Integer, ByVal VertPosition As Integer, ByVal SectionAngle As Single) As XSectionLine
        'VertPosition and HorizPosition -- The number of pixels the line is from the center of the image 
        '- SectionAngle - rotation of the line in degrees- counter clockwise from horizontal
        Dim MyEndPoint1 As New PointF
        Dim MyEndPoint2 As New PointF
        Dim AtanRatio As Single
        Dim SectionLine As XSectionLine
        Dim TanAngle As Single   'Tangent of SectionAngle

        ' Angle of the image diagonal in degrees; lines shallower than this leave through the left
        ' and right edges, and steeper lines leave through the top and bottom. Example: a physical
        ' size of 20 by 10 gives atan(0.5), about 26.57 degrees.
        AtanRatio = Math.Atan(mMeasurement.PhysicalHeight / mMeasurement.PhysicalWidth) * 180 / Math.PI

        ' VertPosition is subtracted because pixel rows grow downward, while a positive
        ' VertPosition moves the line up.
        Dim CenterPoint As PointF = mMeasurement.PixelToPhysical(New Point(mMeasurement.CenterCol + HorizPosition, mMeasurement.CenterRow - VertPosition))
        ' BottomPoint supplies the smallest X and the lowest Y of the image, and RightPoint the
        ' largest X and the highest Y; the clipping below uses these four values as the bounds.
        Dim BottomPoint As PointF = mMeasurement.PixelToPhysical(New Point(0, mMeasurement.NbrRows - 1))
        Dim RightPoint As PointF = mMeasurement.PixelToPhysical(New Point(mMeasurement.NbrCols - 1, 0))
        Select Case SectionAngle
            Case 0
                MyEndPoint1.X = BottomPoint.X
                MyEndPoint1.Y = CenterPoint.Y
                MyEndPoint2.X = RightPoint.X
                MyEndPoint2.Y = CenterPoint.Y
            Case 90
                MyEndPoint1.Y = BottomPoint.Y
                MyEndPoint1.X = CenterPoint.X
                MyEndPoint2.Y = RightPoint.Y
                MyEndPoint2.X = CenterPoint.X
            Case -90
                MyEndPoint1.Y = RightPoint.Y
                MyEndPoint1.X = CenterPoint.X
                MyEndPoint2.Y = BottomPoint.Y
                MyEndPoint2.X = CenterPoint.X
            ' Shallow lines start at the full width and are pulled in where they cross the top or
            ' bottom. Example with centre (0,4), X bounds plus or minus 10, Y bounds plus or minus
            ' 5 and an angle of 10 degrees (tan about 0.176): EndPoint2.Y = 4 + 10 * 0.176 = 5.76,
            ' which is above 5, so it is clipped to Y = 5 and X = (5 - 4) / 0.176, about 5.67.
            Case -AtanRatio To -0.001F, 0.001F To AtanRatio
                'for rotaion betweem -AtanRatio ... -.001 and .001 to AtanRatio 
                'the line intersects at the top and bottom points.
                TanAngle = CSng(Math.Tan(SectionAngle * Math.PI / 180))
                MyEndPoint1.X = BottomPoint.X
                MyEndPoint2.X = RightPoint.X
                MyEndPoint2.Y = CenterPoint.Y + (MyEndPoint2.X - CenterPoint.X) * TanAngle
                MyEndPoint1.Y = CenterPoint.Y + (MyEndPoint1.X - CenterPoint.X) * TanAngle

                ' Each of the four checks moves an end point that has left the image back onto the
                ' crossed edge and recomputes the other coordinate along the same line.
                If MyEndPoint1.Y < BottomPoint.Y Then
                    MyEndPoint1.Y = BottomPoint.Y
                    MyEndPoint1.X = CenterPoint.X + (MyEndPoint1.Y - CenterPoint.Y) / TanAngle
                End If
                If MyEndPoint1.Y > RightPoint.Y Then
                    MyEndPoint1.Y = RightPoint.Y
                    MyEndPoint1.X = CenterPoint.X + (MyEndPoint1.Y - CenterPoint.Y) / TanAngle
                End If
                If MyEndPoint2.Y > RightPoint.Y Then
                    MyEndPoint2.Y = RightPoint.Y
                    MyEndPoint2.X = CenterPoint.X + (MyEndPoint2.Y - CenterPoint.Y) / TanAngle
                End If
                If MyEndPoint2.Y < BottomPoint.Y Then
                    MyEndPoint2.Y = BottomPoint.Y
                    MyEndPoint2.X = CenterPoint.X + (MyEndPoint2.Y - CenterPoint.Y) / TanAngle
                End If
            Case AtanRatio To 89.99F, -89.99F To -AtanRatio
                'for ration between AtanRatio...89.99 to -89.99 to -AtanRatio 
                'the line intersects at the left and right sides
                'reciprocal of TanAngle
                TanAngle = CSng(Math.Tan((90 - (SectionAngle)) * Math.PI / 180))
                ' Swapping the top and bottom Y for negative angles keeps EndPoint1 on the left.
                ' At -60 degrees the cotangent is about -0.577, so EndPoint1 at Y = 5 lands at X =
                ' -2.89.
                If SectionAngle > 0 Then
                    MyEndPoint1.Y = BottomPoint.Y
                    MyEndPoint2.Y = RightPoint.Y
                Else
                    MyEndPoint1.Y = RightPoint.Y
                    MyEndPoint2.Y = BottomPoint.Y
                End If

                MyEndPoint1.X = CenterPoint.X + (MyEndPoint1.Y - CenterPoint.Y) * TanAngle
                MyEndPoint2.X = CenterPoint.X + (MyEndPoint2.Y - CenterPoint.Y) * TanAngle


                If MyEndPoint1.X < BottomPoint.X Then
                    MyEndPoint1.X = BottomPoint.X
                    MyEndPoint1.Y = CenterPoint.Y + (MyEndPoint1.X - CenterPoint.X) / TanAngle
                End If
                If MyEndPoint1.X > RightPoint.X Then
                    MyEndPoint1.X = RightPoint.X
                    MyEndPoint1.Y = CenterPoint.Y + (MyEndPoint1.X - CenterPoint.X) / TanAngle
                End If
                If MyEndPoint2.X > RightPoint.X Then
                    MyEndPoint2.X = RightPoint.X
                    MyEndPoint2.Y = CenterPoint.Y + (MyEndPoint2.X - CenterPoint.X) / TanAngle
                End If
                If MyEndPoint2.X < BottomPoint.X Then
                    MyEndPoint2.X = BottomPoint.X
                    MyEndPoint2.Y = CenterPoint.Y + (MyEndPoint2.X - CenterPoint.X) / TanAngle
                End If
        End Select


        ' The physical end points are converted back to pixels, so the line is stored with a pixel
        ' distance scale.
        SectionLine = New XSectionLine(DistanceScaleType.Pixels, mMeasurement.PhysicalToPixel(MyEndPoint1), mMeasurement.PhysicalToPixel(MyEndPoint2))
        SectionLine.PenColor = Pens.Red

        Return SectionLine
    End Function

#End Region


#Region "Control Events"
    ''' <summary>
    ''' Turning the timer off and then on again restarts its interval, so each keystroke postpones
    ''' the redraw and the graph refreshes only once typing pauses.
    ''' </summary>
    Private Sub YMaxRiDouble_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles YMaxRiDouble.KeyPress
        RefreshGraphTimer.Enabled = False
        RefreshGraphTimer.Enabled = True
    End Sub

    Private Sub YMinRiDouble_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles YMinRiDouble.KeyPress
        RefreshGraphTimer.Enabled = False
        RefreshGraphTimer.Enabled = True
    End Sub

    ''' <summary>
    ''' The graph is redrawn first, and the ID of the selected Quantity is then saved so that
    ''' SetSettingsfromDBSettings can restore it as mInitialQuantity.
    ''' </summary>
    Private Sub QuantityToolStripComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles QuantityToolStripComboBox.SelectedIndexChanged
        GenerateGraph()
        Dim ToolItem As Quantity = CType(QuantityToolStripComboBox.SelectedItem, Quantity)
        If Not mDBSettings Is Nothing Then
            mDBSettings.SaveSetting("RIXSection", "Quantity", ToolItem.ID)
        End If
    End Sub


    ''' <summary>
    ''' The composite image is built at control size (the Size argument is ignored when
    ''' UseControlSize is True) and placed on the clipboard before the event is passed on to
    ''' listeners of this control with the original sender.
    ''' </summary>
    Private Sub XSectionRiBitmapCtl_CopyControlToClipBoard(ByVal sender As Object, ByVal e As System.EventArgs) Handles XSectionRiBitmapCtl.CopyControlToClipBoard
        'Repost the event as if it came from this control.
        Clipboard.SetImage(PrintImage(True, New Size(0, 0)))
        RaiseEvent CopyControlToClipBoard(sender, e)
    End Sub

    ''' <summary>
    ''' Draws the bitmap control's image on the left and the chart to its right and, when
    ''' CopyOptionsCheckBox is checked, adds the options panel further right and the lines grid and
    ''' the second options pane below. The caller owns the returned image and must dispose it.
    ''' </summary>
    Public Function PrintImage(ByVal UseControlSize As Boolean, ByVal PrintSize As Size) As Image
        ' Lets pending paint messages run so that the child controls are drawn in their current
        ' state before they are captured.
        Application.DoEvents()
        Dim Im1 As Image
        Im1 = Me.XSectionRiBitmapCtl.PrintImage(True, New Size(0, 0))
        ' The canvas height is the taller of the image and the chart. Example: an image of 400 by
        ' 300 and a chart of 500 by 350 give a 900 by 350 bitmap when options are not copied.
        Dim CtlImageHeight As Integer = Im1.Height
        If Me.XSectionChartControl.Height > CtlImageHeight Then
            CtlImageHeight = Me.XSectionChartControl.Height
        End If
        'create a bitmap to draw the controls to
        Dim Bmp As Bitmap
        Dim G As Graphics
        If CopyOptionsCheckBox.Checked Then
            Bmp = New Bitmap(Im1.Width + Me.XSectionChartControl.Width + Me.DisplayOptionsPanel.Width, CtlImageHeight + LinesDataGridView.Height)
        Else
            Bmp = New Bitmap(Im1.Width + Me.XSectionChartControl.Width, CtlImageHeight)
        End If
        'Create a graphics object to draw to
        G = Graphics.FromImage(Bmp)
        ' The background fill shows through wherever the shorter of the two panes, or the grid
        ' row, leaves space uncovered.
        G.FillRectangle(Brushes.LightSteelBlue, New Rectangle(0, 0, Bmp.Width, Bmp.Height))
        'draw the riBitmapCtl image to the left
        G.DrawImage(Im1, 0, 0)
        'draw the graph image to the right 
        Me.XSectionChartControl.DrawToBitmap(Bmp, New Rectangle(Im1.Width, 0, Me.XSectionChartControl.Width, Me.XSectionChartControl.Height))
        If CopyOptionsCheckBox.Checked Then
            'draw the options to the right of the graph control
            Me.DisplayOptionsPanel.DrawToBitmap(Bmp, New Rectangle(Im1.Width + Me.XSectionChartControl.Width, 0, Me.DisplayOptionsPanel.Width, Me.XSectionChartControl.Height))
            'draw the data grid view
            Me.LinesDataGridView.DrawToBitmap(Bmp, New Rectangle(0, CtlImageHeight, Me.LinesDataGridView.Width, CtlImageHeight + Me.LinesDataGridView.Height))
            Me.OptionsSplitContainer.Panel2.DrawToBitmap(Bmp, New Rectangle(Me.LinesDataGridView.Width, CtlImageHeight, Me.LinesDataGridView.Width + Me.OptionsSplitContainer.Panel2.Width, CtlImageHeight + Me.LinesDataGridView.Height))
        End If
        ' Only the drawing surface and the captured image are released here; Bmp is either
        ' returned or copied first.
        G.Dispose()
        Im1.Dispose()
        ' When a print size is requested, the bitmap is resampled to that size and the full-size
        ' copy is disposed.
        If UseControlSize = False Then
            Dim Bmp2 As Bitmap
            Bmp2 = New Bitmap(Bmp, PrintSize.Width, PrintSize.Height)
            Bmp.Dispose()
            Return Bmp2
        Else
            Return Bmp
        End If
    End Function
    ''' <summary>
    ''' Not bound with Handles, so it only runs where it is attached as a handler; it forwards the
    ''' call as this control's PrintFormEvent with the same sender and arguments.
    ''' </summary>
    Private Sub PrintFormRaiseEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent PrintFormEvent(sender, e)
    End Sub

    ''' <summary>
    ''' When mVDExternalChange is set, the value change came from code, and the existing
    ''' mVirtualDetector is kept without raising VDSizeChanged. Otherwise a new square region is
    ''' built whose sides equal the entered value in millimetres. In both cases the detector is
    ''' pushed to the image control and the graph is redrawn.
    ''' </summary>
    Private Sub VDSizeToolStripRiDouble_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VDSizeToolStripRiDouble.ValueChanged
        If Not mVDExternalChange Then
            mVirtualDetector = New ROIRectangle(DistanceUnitType.Millimeters, CSng(VDSizeToolStripRiDouble.Value), CSng(VDSizeToolStripRiDouble.Value))
            ' The region's size is in millimetres, but its location is given in pixels.
            mVirtualDetector.LocationDistanceScale = DistanceScaleType.Pixels
            RaiseEvent VDSizeChanged(sender, e)
        End If
        XSectionRiBitmapCtl.VirtualDetectorRegion = mVirtualDetector
        GenerateGraph()
    End Sub
    ''' <summary>
    ''' Showing the panel also turns off AutoSize on BottomPanel; hiding the panel leaves AutoSize
    ''' as it is.
    ''' </summary>
    Private Sub OptionsToolStripButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsToolStripButton.Click
        If OptionsToolStripButton.Checked = True Then
            Me.DisplayOptionsPanel.Visible = True
            Me.BottomPanel.AutoSize = False
        Else
            Me.DisplayOptionsPanel.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the button being cleared and the button being set, so the If
    ''' lets only the newly checked option act. The manual Y limits are editable only in Fixed mode,
    ''' and the enum is saved as its integer text.
    ''' </summary>
    Private Sub FixedRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FixedRadioButton.CheckedChanged
        If FixedRadioButton.Checked Then
            mYScale = YScaleOption.Fixed
            YMinRiDouble.Enabled = True
            YMaxRiDouble.Enabled = True
            GenerateGraph()
            If Not mDBSettings Is Nothing Then
                mDBSettings.SaveSetting("RIXSection", "YScaleSetting", CInt(YScaleOption.Fixed).ToString)
            End If
        End If
    End Sub

    Private Sub Auto0MaxRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Auto0MaxRadioButton.CheckedChanged
        If Auto0MaxRadioButton.Checked Then
            mYScale = YScaleOption.ZeroToMax
            YMinRiDouble.Enabled = False
            YMaxRiDouble.Enabled = False
            GenerateGraph()
            If Not mDBSettings Is Nothing Then
                mDBSettings.SaveSetting("RIXSection", "YScaleSetting", CInt(YScaleOption.ZeroToMax).ToString)
            End If
        End If
    End Sub

    Private Sub AutoMinMaxRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutoMinMaxRadioButton.CheckedChanged
        If AutoMinMaxRadioButton.Checked Then
            mYScale = YScaleOption.MinToMax
            YMinRiDouble.Enabled = False
            YMaxRiDouble.Enabled = False
            GenerateGraph()
            If Not mDBSettings Is Nothing Then
                mDBSettings.SaveSetting("RIXSection", "YScaleSetting", CInt(YScaleOption.MinToMax).ToString)
            End If
        End If
    End Sub


    ''' <summary>
    ''' One-shot refresh started by the Y-limit key presses: it applies a pending line move first,
    ''' so the graph uses the new line, and then turns itself off until the next restart.
    ''' </summary>
    Private Sub RefreshGraphTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshGraphTimer.Tick
        If mLinePositionChanged Then
            LinePositionChanged()
        End If
        GenerateGraph()
        RefreshGraphTimer.Enabled = False
    End Sub
    Private Sub Marker1CenterRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Marker1CenterRadioButton.CheckedChanged
        If Marker1CenterRadioButton.Checked Then
            mMarker(1).TypeOption = MarkerOption.Center
            GenerateGraph()
            If Not mDBSettings Is Nothing Then
                mDBSettings.SaveSetting("RIXSection", "Marker1Setting", CInt(MarkerOption.Center).ToString)
            End If
        End If
    End Sub

    Private Sub Marker1OffRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Marker1OffRadioButton.CheckedChanged
        If Marker1OffRadioButton.Checked Then
            mMarker(1).TypeOption = MarkerOption.Off
            GenerateGraph()
            If Not mDBSettings Is Nothing Then
                mDBSettings.SaveSetting("RIXSection", "Marker1Setting", CInt(MarkerOption.Off).ToString)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The Decimal spinner value is stored as an integer level, and the same integer is saved as
    ''' text.
    ''' </summary>
    Private Sub Marker1LevelNumericUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Marker1LevelNumericUpDown.ValueChanged
        mMarker(1).Level = Marker1LevelNumericUpDown.Value
        GenerateGraph()
        If Not mDBSettings Is Nothing Then
            mDBSettings.SaveSetting("RIXSection", "Marker1Level", CStr(CInt(Marker1LevelNumericUpDown.Value)))
        End If
    End Sub
    Private Sub Marker1MaxRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Marker1MaxRadioButton.CheckedChanged
        If Marker1MaxRadioButton.Checked Then
            mMarker(1).TypeOption = MarkerOption.Maximum
            GenerateGraph()
            If Not mDBSettings Is Nothing Then
                mDBSettings.SaveSetting("RIXSection", "Marker1Setting", CInt(MarkerOption.Maximum).ToString)
            End If
        End If
    End Sub

    Private Sub Marker2OffRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Marker2OffRadioButton.CheckedChanged
        If Marker2OffRadioButton.Checked Then
            mMarker(2).TypeOption = MarkerOption.Off
            GenerateGraph()
            If Not mDBSettings Is Nothing Then
                mDBSettings.SaveSetting("RIXSection", "Marker2Setting", CInt(MarkerOption.Off).ToString)
            End If
        End If
    End Sub
    Private Sub Marker2CenterRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Marker2CenterRadioButton.CheckedChanged
        If Marker2CenterRadioButton.Checked Then
            mMarker(2).TypeOption = MarkerOption.Center
            GenerateGraph()
            If Not mDBSettings Is Nothing Then
                mDBSettings.SaveSetting("RIXSection", "Marker2Setting", CInt(MarkerOption.Center).ToString)
            End If
        End If
    End Sub

    Private Sub Marker2MaxRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Marker2MaxRadioButton.CheckedChanged
        If Marker2MaxRadioButton.Checked Then
            mMarker(2).TypeOption = MarkerOption.Maximum
            GenerateGraph()
            If Not mDBSettings Is Nothing Then
                mDBSettings.SaveSetting("RIXSection", "Marker2Setting", CInt(MarkerOption.Maximum).ToString)
            End If
        End If
    End Sub

    Private Sub Marker2LevelNumericUpDown_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Marker2LevelNumericUpDown.ValueChanged
        mMarker(2).Level = Marker2LevelNumericUpDown.Value
        GenerateGraph()
        If Not mDBSettings Is Nothing Then
            mDBSettings.SaveSetting("RIXSection", "Marker2Level", CStr(CInt(Marker2LevelNumericUpDown.Value)))
        End If
    End Sub

    ''' <summary>
    ''' A click recomputes the lines from the grid before redrawing, so the graph follows the
    ''' current row.
    ''' </summary>
    Private Sub LinesDataGridView_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LinesDataGridView.CellClick
        LinePositionChanged()
        GenerateGraph()
    End Sub
    Private Sub LinesDataGridView_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles LinesDataGridView.CellValueChanged
        ' The location columns are written by LinePositionChanged itself (Mono reports every such
        ' write, changed or not).
        If e.ColumnIndex = LocationHoriz.Index OrElse e.ColumnIndex = LocationVert.Index Then Exit Sub
        ' Called directly so that edits to the Show or Type cells update the image control's drag
        ' mode at once, not only when the selection moves.
        LinesDataGridView_SelectionChanged(sender, e)
        LinePositionChanged()
        GenerateGraph()
    End Sub
    ''' <summary>
    ''' Sets the image control's drag mode from the current row. Line drawing is enabled only when
    ''' the row is shown and its type differs from the standard-line resource string; every other
    ''' case uses normal dragging. An empty grid, or no current row, changes nothing.
    ''' </summary>
    Private Sub LinesDataGridView_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinesDataGridView.SelectionChanged
        If LinesDataGridView.RowCount = 0 Then
            Exit Sub
        End If
        If LinesDataGridView.CurrentRow Is Nothing Then
            Exit Sub
        End If
        mSelectedLineRowIndex = LinesDataGridView.CurrentRow.Index
        Dim ShowLine As Boolean
        Dim Type As String
        ShowLine = LinesDataGridView.Rows(mSelectedLineRowIndex).Cells(ShowColumn.Index).Value
        Type = LinesDataGridView.Rows(mSelectedLineRowIndex).Cells(TypeColumn.Index).Value
        If ShowLine Then
            If Type = My.Resources.StandardString Then
                XSectionRiBitmapCtl.DragMode = RiBitmapDragModeType.Normal
            Else
                XSectionRiBitmapCtl.DragMode = RiBitmapDragModeType.LineDraw
            End If
        Else
            XSectionRiBitmapCtl.DragMode = RiBitmapDragModeType.Normal
        End If
    End Sub

    ''' <summary>
    ''' Commits Show and Type edits as soon as the cell becomes dirty, so CellValueChanged fires
    ''' without waiting for the cell to lose focus. The Show cell of row 0 is cancelled instead, so
    ''' that row cannot be hidden.
    ''' </summary>
    Private Sub LinesDataGridView_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LinesDataGridView.CurrentCellDirtyStateChanged
        If LinesDataGridView.CurrentCell.ColumnIndex = ShowColumn.Index Or LinesDataGridView.CurrentCell.ColumnIndex = TypeColumn.Index Then
            If LinesDataGridView.CurrentRow.Index = 0 And LinesDataGridView.CurrentCell.ColumnIndex = ShowColumn.Index Then
                LinesDataGridView.CancelEdit()
            Else
                LinesDataGridView.EndEdit()
            End If
        ElseIf LinesDataGridView.CurrentCell.ColumnIndex = PositionVertColumn.Index Or _
            LinesDataGridView.CurrentCell.ColumnIndex = PositionHorzColumn.Index Or _
            LinesDataGridView.CurrentCell.ColumnIndex = PositionRotColumn.Index _
             Then
            ' Committing and then reopening the editor without selecting its text pushes each
            ' keystroke in a position cell through CellValueChanged while the user keeps typing.
            LinesDataGridView.EndEdit()
            LinesDataGridView.BeginEdit(False)
        End If
    End Sub
    ''' <summary>
    ''' Fills the title dialog from the current titles. Only OK stores the four edited titles and
    ''' sets mEditTitleClicked before the redraw; Cancel leaves every title unchanged.
    ''' </summary>
    Private Sub btnTitleEditor_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnTitleEditor.Click
        Dim ChartTitle As New TitleForm
        ChartTitle.txtLeftTitle.Text = mYTitle
        ChartTitle.txtBottomTitle.Text = mXTitle
        ChartTitle.txtTopTitle.Text = mTopTitle
        ChartTitle.txtRightTitle.Text = mRightTitle
        If ChartTitle.ShowDialog() = DialogResult.OK Then
            mEditTitleClicked = True
            mTopTitle = ChartTitle.txtTopTitle.Text
            mLeftTitle = ChartTitle.txtLeftTitle.Text
            mRightTitle = ChartTitle.txtRightTitle.Text
            mBottomTitle = ChartTitle.txtBottomTitle.Text
            GenerateGraph()
        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Returns the list held by mAnalysisBase itself, so callers share that list with the analysis
    ''' rather than getting a separate copy.
    ''' </summary>
    Public ReadOnly Property ChartDataSeries() As List(Of XSectionDataSeries)

        Get
            Return mAnalysisBase.ChartDataSeries
        End Get
    End Property

    ''' <summary>
    ''' The Excel export is given a fixed file name, the text export uses the path from the save
    ''' dialog, and the clipboard export uses an empty path.
    ''' </summary>
    Private Sub MicrosoftExcelFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExcelFileToolStripMenuItem.Click
        ExportData(DataExport.ExportType.Excel, "\XsectionExport.xls")
    End Sub

    Private Sub TextFileToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextFileToolStripMenuItem.Click
        ' Cancelling the dialog skips the export entirely.
        If (SaveFileDialog1.ShowDialog() = DialogResult.Cancel) Then
            Exit Sub
        End If
        ExportData(DataExport.ExportType.Text, SaveFileDialog1.FileName)
    End Sub

    Private Sub ClipboardToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ClipboardToolStripMenuItem.Click
        ExportData(DataExport.ExportType.Clipboard, "")
    End Sub

    Private Sub tsCrosshairs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsCrosshairs.CheckedChanged
        GenerateGraph()
        If Not mDBSettings Is Nothing Then
            mDBSettings.SaveSetting("RIXSection", "ShowCrosshairs", tsCrosshairs.Checked.ToString)
        End If
    End Sub


    ''' <summary>
    ''' Mirrors the zoom state in the size-to-fit button: it is checked only when the bottom axis
    ''' ruler fits the whole axis. The tick-count adjustment is left to EndDragTimer, so it runs on
    ''' a later tick instead of inside the drag event.
    ''' </summary>
    Private Sub dataZoomTool_EndDrag(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mDataZoomTool.EndDrag
        Dim ZoomChart As Chart = XSectionChartControl.Charts(0)
        If ZoomChart.Axis(StandardAxis.Bottom).Ruler.PagingMode = RulerPagingMode.FitAxis Then
            tsSizeToFit.Checked = True
        Else
            tsSizeToFit.Checked = False
        End If
        EndDragTimer.Enabled = True
    End Sub
    ''' <summary>
    ''' Forces the fit state on; GenerateGraph then redraws the chart with this state.
    ''' </summary>
    Private Sub tsSizeToFit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsSizeToFit.Click
        tsSizeToFit.Checked = True
        GenerateGraph()

    End Sub

    ''' <summary>
    ''' Clears the references to the shared measurement from both the image control and this control
    ''' once the control is disposed.
    ''' </summary>
    Private Sub RIXSection_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        XSectionRiBitmapCtl.Measurement = Nothing
        mMeasurement = Nothing
    End Sub

    ''' <summary>
    ''' The options panel starts hidden unless mShowOptionsPanel is set. Help button visibility and
    ''' the F1 help provider both follow HelpButtonVisible as it stands at load time, and both point
    ''' to the same topic as HelpToolStripButton.
    ''' </summary>
    Private Sub RIXSection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DisplayOptionsPanel.Visible = False
        HelpToolStripButton.Visible = HelpButtonVisible
        ToolStripSeparator5.Visible = HelpButtonVisible
        HelpProvider1.SetShowHelp(Me, HelpButtonVisible)
        HelpProvider1.HelpNamespace = CommonFunctions.HelpPath()
        HelpProvider1.SetHelpKeyword(Me, CommonFunctions.HelpTopicPrefix & "Cross-Section Tool.htm")
        If mShowOptionsPanel Then
            Me.DisplayOptionsPanel.Visible = True
            Me.BottomPanel.AutoSize = False
        End If

    End Sub

    Public Sub Close()
        mExportObj = Nothing
    End Sub

    Private Sub CosineCurveCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CosineCurveCheckBox.CheckedChanged
        GenerateGraph()
        If Not mDBSettings Is Nothing Then
            mDBSettings.SaveSetting("RIXSection", "ShowCosineCurve", CosineCurveCheckBox.Checked.ToString)
        End If
    End Sub

    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        Help.ShowHelp(Me, CommonFunctions.HelpPath(), HelpNavigator.Topic, CommonFunctions.HelpTopicPrefix & "Cross-Section Tool.htm")
    End Sub

    ''' <summary>
    ''' The setter only stores the flag; the help button, its separator and the help provider read
    ''' it in RIXSection_Load.
    ''' </summary>
    Public Property HelpButtonDisplay() As Boolean
        Get
            Return HelpButtonVisible
        End Get
        Set(ByVal value As Boolean)
            HelpButtonVisible = value
        End Set
    End Property

    ''' <summary>
    ''' One-shot handler started after a zoom drag. In fit mode it records the axis size as the
    ''' reference and uses 10 ticks per axis. When zoomed, the tick limit grows with the ratio of
    ''' the current size to the reference. Example: a reference X of 200 and a current X of 400 give
    ''' 10 * 400 / 200 = 20 ticks on the bottom axis.
    ''' </summary>
    Private Sub EndDragTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EndDragTimer.Tick
        EndDragTimer.Enabled = False

        If tsSizeToFit.Checked Then
            mAxisSizeInChartCoordinates = ComputeAxisSize()
            mChart.Axis(StandardAxis.Bottom).NumericScale.MaxTickCount = 10
            mChart.Axis(StandardAxis.Left).NumericScale.MaxTickCount = 10
        Else
            Dim ChartSize As PointF = ComputeAxisSize()
            ' A reference of zero, which occurs before any size has been recorded in fit mode,
            ' leaves the tick count as it is and avoids dividing by zero.
            If mAxisSizeInChartCoordinates.X > 0 Then
                mChart.Axis(StandardAxis.Bottom).NumericScale.MaxTickCount = 10 * ChartSize.X / mAxisSizeInChartCoordinates.X
            End If
            If mAxisSizeInChartCoordinates.Y > 0 Then
                mChart.Axis(StandardAxis.Left).NumericScale.MaxTickCount = 10 * ChartSize.Y / mAxisSizeInChartCoordinates.Y
            End If
        End If
        XSectionChartControl.Refresh()
    End Sub

    ''' <summary>
    ''' Assigning a settings store loads the stored values into the controls at once; assigning
    ''' Nothing only stops later saves.
    ''' </summary>
    Public Property DBSettings() As DBSettings
        Get
            Return mDBSettings
        End Get
        Set(ByVal value As DBSettings)
            mDBSettings = value
            If Not mDBSettings Is Nothing Then
                SetSettingsfromDBSettings()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting Checked and Value here raises the same Changed handlers a user would, so each
    ''' restored value is redrawn and saved back. A radio button that is already checked raises no
    ''' event, so nothing is redrawn or saved for it.
    ''' </summary>
    Private Sub SetSettingsfromDBSettings()
        XSectionRiBitmapCtl.DBSettings = mDBSettings
        ' A stored quantity of -1, the default, means no quantity has been saved yet.
        mInitialQuantity = CInt(mDBSettings.GetSetting("RIXSection", "Quantity", "-1"))
        Dim Marker1Type As MarkerOption
        Dim Marker2Type As MarkerOption
        Dim YScale As YScaleOption
        ' Cartesian measurements always start with the polar chart off, whatever was stored; any
        ' other measurement, or no measurement, uses the stored choice.
        If Not mMeasurement Is Nothing AndAlso mMeasurement.CoordinateSystem = MeasurementBase.CoordinateSystemType.Cartesian Then
            PolarChartToolStripButton.Checked = False
        Else
            PolarChartToolStripButton.Checked = CBool(mDBSettings.GetSetting("RIXSection", "PolarChart", "False"))
        End If
        tsCrosshairs.Checked = CBool(mDBSettings.GetSetting("RIXSection", "ShowCrosshairs", "False"))
        CosineCurveCheckBox.Checked = CBool(mDBSettings.GetSetting("RIXSection", "ShowCosineCurve", "False"))

        Marker1LevelNumericUpDown.Value = CInt(mDBSettings.GetSetting("RIXSection", "Marker1Level", "50"))
        ' Markers are stored as enum integers; any value other than Center or Maximum, including
        ' the aliases' own numbers being equal, falls to the Off button, and Off is also the
        ' default.
        Marker1Type = CType(CInt(mDBSettings.GetSetting("RIXSection", "Marker1Setting", CStr(MarkerOption.Off))), MarkerOption)
        If Marker1Type = MarkerOption.Center Then
            Marker1CenterRadioButton.Checked = True
        ElseIf Marker1Type = MarkerOption.Maximum Then
            Marker1MaxRadioButton.Checked = True
        Else
            Marker1OffRadioButton.Checked = True
        End If

        Marker2LevelNumericUpDown.Value = CInt(mDBSettings.GetSetting("RIXSection", "Marker2Level", "50"))
        Marker2Type = CType(CInt(mDBSettings.GetSetting("RIXSection", "Marker2Setting", CStr(MarkerOption.Off))), MarkerOption)
        If Marker2Type = MarkerOption.Center Then
            Marker2CenterRadioButton.Checked = True
        ElseIf Marker2Type = MarkerOption.Maximum Then
            Marker2MaxRadioButton.Checked = True
        Else
            Marker2OffRadioButton.Checked = True
        End If

        YScale = CType(CInt(mDBSettings.GetSetting("RIXSection", "YScaleSetting", CStr(YScaleOption.ZeroToMax))), YScaleOption)
        If YScale = YScaleOption.Fixed Then
            FixedRadioButton.Checked = True
            ' The Y limits are loaded only in Fixed mode, after the radio button is checked; their
            ' ValueChanged handlers then save them straight back.
            YMaxRiDouble.Value = mDBSettings.GetDoubleSetting("RIXSection", "MaxValue", 100)
            YMinRiDouble.Value = mDBSettings.GetDoubleSetting("RIXSection", "MinValue", 0)
        ElseIf YScale = YScaleOption.MinToMax Then
            AutoMinMaxRadioButton.Checked = True
        Else
            Auto0MaxRadioButton.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Saves each change to the upper limit, whether it was typed or restored from settings; the
    ''' redraw is left to RefreshGraphTimer.
    ''' </summary>
    Private Sub YMaxRiDouble_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YMaxRiDouble.ValueChanged
        If Not mDBSettings Is Nothing Then
            mDBSettings.SaveSetting("RIXSection", "MaxValue", CStr(YMaxRiDouble.Value))
        End If
    End Sub

    Private Sub YMinRiDouble_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles YMinRiDouble.ValueChanged
        If Not mDBSettings Is Nothing Then
            mDBSettings.SaveSetting("RIXSection", "MinValue", CStr(YMinRiDouble.Value))
        End If
    End Sub


    ''' <summary>
    ''' Polar charts have no marker or crosshair options, so those controls are disabled, and the
    ''' axis label boxes are cleared in both directions.
    ''' </summary>
    Private Sub SetForPolar(ByVal Polar As Boolean)
        Marker1GroupBox.Enabled = Not Polar
        Marker2GroupBox.Enabled = Not Polar
        tsCrosshairs.Enabled = Not Polar
        'Chart section X-label, Y-label so they are blank
        XAxisTextBox.Text = ""
        YAxisTextBox.Text = ""
    End Sub

    ''' <summary>
    ''' Adjusts the option controls before the redraw so that the graph and the options match, then
    ''' saves the choice.
    ''' </summary>
    Private Sub PolarChartToolStripButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PolarChartToolStripButton.CheckedChanged
        SetForPolar(PolarChartToolStripButton.Checked)
        GenerateGraph()
        If Not mDBSettings Is Nothing Then
            mDBSettings.SaveSetting("RIXSection", "PolarChart", PolarChartToolStripButton.Checked.ToString)
        End If
    End Sub

    Public Sub SetPositionLabels(ByVal LocX As String, ByVal LocY As String)
        XSectionRiBitmapCtl.SetPositionLabels(LocX, LocY)
    End Sub


    ''' <summary>
    ''' Passes straight through to the image control; nothing here redraws the graph.
    ''' </summary>
    Public Property WhiteBackgroundDisplay() As Boolean
        Get
            Return XSectionRiBitmapCtl.WhiteBackgroundDisplay
        End Get
        Set(ByVal Value As Boolean)
            XSectionRiBitmapCtl.WhiteBackgroundDisplay = Value
        End Set
    End Property
    Public Property GridDisplay() As Boolean
        Get
            Return XSectionRiBitmapCtl.GridDisplay
        End Get
        Set(ByVal Value As Boolean)
            XSectionRiBitmapCtl.GridDisplay() = Value
        End Set
    End Property
    ''' <summary>
    ''' Only indexes 1 and 2 are accepted, and any other index is ignored. The radio buttons and
    ''' spinners are not updated, and nothing is redrawn.
    ''' </summary>
    Public Sub SetMarkerInfo(ByVal Index As Integer, ByVal MarkerType As MarkerOption, ByVal Level As Integer)
        If Index = 1 Or Index = 2 Then
            mMarker(Index).TypeOption = MarkerType
            mMarker(Index).Level = Level
        End If
    End Sub
    ''' <summary>
    ''' Only rows 0 to 3 are written. Setting a cell's value goes through the grid's
    ''' CellValueChanged handler, and because these are not the location columns, each write
    ''' recomputes the lines and redraws.
    ''' </summary>
    Public Sub SetLineInfo(ByVal Index As Integer, ByVal VertPosition As Single, ByVal HorzPosition As Single, ByVal Rotation As Single)
        If Index >= 0 And Index < 4 Then
            LinesDataGridView.Rows(Index).Cells(PositionVertColumn.Index).Value = VertPosition.ToString
            LinesDataGridView.Rows(Index).Cells(PositionHorzColumn.Index).Value = HorzPosition.ToString
            LinesDataGridView.Rows(Index).Cells(PositionRotColumn.Index).Value = Rotation.ToString
        End If
    End Sub
    ''' <summary>
    ''' Setting the button's Checked state raises its CheckedChanged handler, which redraws the
    ''' graph and saves the value.
    ''' </summary>
    Public Sub ShowCrossHairs(ByVal value As Boolean)
        tsCrosshairs.Checked = value
    End Sub
    ''' <summary>
    ''' The setting applies to both this toolbar's combo box and the one in the image control.
    ''' </summary>
    Public Sub ShowQuantityComboBox(ByVal value As Boolean)
        QuantityToolStripComboBox.Visible = value
        XSectionRiBitmapCtl.ShowQuantityComboBox(value)
    End Sub
#End Region


End Class
