Imports MelbeviaImaging.Camera

''' <summary>
''' Focus mode: shows the camera's frames one after the other, taken with the first filter a
''' measurement setup captures (its exposure, ND filter, and the binning asked for), so the lens can
''' be focused while watching. The tool strip shows the cross-section through the centre row, the
''' focus gradient (the mean difference between neighbouring pixels, largest when sharp) and, when
''' asked for, the points of interest of the last frame. Closing the form stops the exposures.
''' </summary>
Public Class FocusModeForm
    Inherits Form

    Private ReadOnly mSetup As MeasurementSetup
    Private ReadOnly mCamera As CameraBase
    Private WithEvents mTimer As New Timer With {.Interval = 200}
    Private ReadOnly mPicture As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom}
    Private ReadOnly mSection As New PictureBox With {.Dock = DockStyle.Bottom, .Height = 120, .BackColor = Color.White}
    Private ReadOnly mTools As New ToolStrip
    Private WithEvents mSectionButton As New ToolStripButton("Cross-section") With {.CheckOnClick = True}
    Private WithEvents mGradientButton As New ToolStripButton("Gradient") With {.CheckOnClick = True}
    Private WithEvents mPOIButton As New ToolStripButton("Points of interest...")
    Private ReadOnly mStatus As New ToolStripLabel
    Private ReadOnly mBinning As Size
    Private mFrame(,) As UShort

    Public Sub New(ByVal MeasurementSetup As MeasurementSetup)
        Me.New(MeasurementSetup, False, False, False, New Size(MeasurementSetup.BinningX, MeasurementSetup.BinningY))
    End Sub

    Public Sub New(ByVal MeasurementSetup As MeasurementSetup, ByVal StartWithXSection As Boolean, ByVal ShowPOIToolStrip As Boolean, ByVal ShowGradientButton As Boolean, ByVal BinningLevel As Size)
        mSetup = MeasurementSetup
        mCamera = EngineCamera()
        mBinning = New Size(Math.Max(1, BinningLevel.Width), Math.Max(1, BinningLevel.Height))
        Text = My.Resources.FocusModeString
        ClientSize = New Size(660, 500)
        mSectionButton.Checked = StartWithXSection
        mSection.Visible = StartWithXSection
        mGradientButton.Visible = ShowGradientButton
        mPOIButton.Visible = ShowPOIToolStrip
        mTools.Items.AddRange(New ToolStripItem() {mSectionButton, mGradientButton, mPOIButton, mStatus})
        Controls.Add(mPicture)
        Controls.Add(mSection)
        Controls.Add(mTools)
    End Sub

    Private Sub mSectionButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mSectionButton.CheckedChanged
        mSection.Visible = mSectionButton.Checked
    End Sub

    ''' <summary>
    ''' Opens the point of interest definition on the last frame, as a measurement.
    ''' </summary>
    Private Sub mPOIButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mPOIButton.Click
        If mFrame Is Nothing Then Return
        Dim measurement As New PMMeasurement
        measurement.CreateMeasurement(New SybeRio.RiImage(New SybeRio.RiImageF(CountsToSingles(mFrame))))
        Globals.PMEngine.ShowDefinePointsofInterestDialog(measurement)
    End Sub

    ''' <summary>
    ''' The focus gradient of a frame: the mean absolute difference between horizontally
    ''' neighbouring pixels.
    ''' </summary>
    Friend Shared Function FocusGradient(ByVal Frame(,) As UShort) As Double
        Dim sum As Double
        For c As Integer = 1 To Frame.GetUpperBound(0)
            For r As Integer = 0 To Frame.GetUpperBound(1)
                sum += Math.Abs(CInt(Frame(c, r)) - CInt(Frame(c - 1, r)))
            Next
        Next
        Return sum / Math.Max(1, Frame.GetUpperBound(0) * (Frame.GetUpperBound(1) + 1))
    End Function

    ''' <summary>
    ''' Draws the centre row of the frame, the saturation level at the top.
    ''' </summary>
    Private Sub DrawSection(ByVal Frame(,) As UShort)
        Dim bitmap As New Bitmap(Math.Max(1, mSection.Width), mSection.Height)
        Dim row As Integer = Frame.GetUpperBound(1) \ 2
        Using g As Graphics = Graphics.FromImage(bitmap)
            g.Clear(Color.White)
            Dim points(Frame.GetUpperBound(0)) As PointF
            For c As Integer = 0 To Frame.GetUpperBound(0)
                points(c) = New PointF(CSng(c * (bitmap.Width - 1) / Math.Max(1, Frame.GetUpperBound(0))), CSng((bitmap.Height - 1) * (1 - Frame(c, row) / Math.Max(1, mCamera.SaturationLevel))))
            Next
            If points.Length > 1 Then g.DrawLines(Pens.Blue, points)
        End Using
        Dim previous As Image = mSection.Image
        mSection.Image = bitmap
        If previous IsNot Nothing Then previous.Dispose()
    End Sub

    Private Sub FocusModeForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        mTimer.Start()
    End Sub

    Private Sub FocusModeForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        mTimer.Stop()
        If mPicture.Image IsNot Nothing Then mPicture.Image.Dispose()
    End Sub

    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        Dim filter As Integer = 0
        For i As Integer = 0 To MelbeviaImaging.Spectrometer.SpectrometerMeasurementSetup.MaxNbrCaptureFilters - 1
            If mSetup(i) Then
                filter = i
                Exit For
            End If
        Next
        Dim capture As New CaptureProperty With {.BinningX = mBinning.Width, .BinningY = mBinning.Height, .SubFrame = mSetup.SubFrameRegion}
        Dim exposure As New CaptureFilterProperty With {.ColorFilterPosition = filter, .NDFilterPosition = mSetup.NDFilterPosition(filter), .ExposureTime = mSetup.ExposureTime(filter)}
        Dim overExposed As Boolean
        mFrame = mCamera.TakeExposure(capture, exposure, overExposed)
        ShowFrame(mFrame)
        If mSection.Visible Then DrawSection(mFrame)
        Dim maximum As Integer = 0
        For Each value As UShort In mFrame
            maximum = Math.Max(maximum, value)
        Next
        mStatus.Text = "Maximum " & CStr(maximum) & If(overExposed, " (saturated)", "") & If(mGradientButton.Checked, ", gradient " & FocusGradient(mFrame).ToString("F2"), "")
    End Sub

    ''' <summary>
    ''' Shows a frame as gray levels, the saturation level white.
    ''' </summary>
    Private Sub ShowFrame(ByVal frame(,) As UShort)
        Dim cols As Integer = frame.GetLength(0)
        Dim rows As Integer = frame.GetLength(1)
        Dim bitmap As New Bitmap(cols, rows)
        Dim scale As Double = 255.0 / Math.Max(1, mCamera.SaturationLevel)
        For c As Integer = 0 To cols - 1
            For r As Integer = 0 To rows - 1
                Dim level As Integer = CInt(Math.Min(255.0, frame(c, r) * scale))
                bitmap.SetPixel(c, r, Color.FromArgb(level, level, level))
            Next
        Next
        Dim previous As Image = mPicture.Image
        mPicture.Image = bitmap
        If previous IsNot Nothing Then previous.Dispose()
    End Sub

End Class
