Imports MelbeviaImaging.Camera

''' <summary>
''' Focus mode: shows the camera's frames one after the other, taken with the first filter a
''' measurement setup captures (its exposure, ND filter and binning), so the lens can be focused
''' while watching. Closing the form stops the exposures.
''' </summary>
Public Class FocusModeForm
    Inherits Form

    Private ReadOnly mSetup As MeasurementSetup
    Private ReadOnly mCamera As CameraBase
    Private WithEvents mTimer As New Timer With {.Interval = 200}
    Private ReadOnly mPicture As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom}

    Public Sub New(ByVal MeasurementSetup As MeasurementSetup)
        mSetup = MeasurementSetup
        mCamera = RadiantImaging.Camera.CameraBase.GetDefaultCamera
        Text = My.Resources.FocusModeString
        ClientSize = New Size(660, 500)
        Controls.Add(mPicture)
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
        Dim capture As New CaptureProperty With {.BinningX = Math.Max(1, mSetup.BinningX), .BinningY = Math.Max(1, mSetup.BinningY), .SubFrame = mSetup.SubFrameRegion}
        Dim exposure As New CaptureFilterProperty With {.ColorFilterPosition = filter, .NDFilterPosition = mSetup.NDFilterPosition(filter), .ExposureTime = mSetup.ExposureTime(filter)}
        Dim overExposed As Boolean
        ShowFrame(mCamera.TakeExposure(capture, exposure, overExposed))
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
