''' <summary>
''' Enters a new image scaling calibration: the size in microns of a known object and the pixels
''' it covers, at a camera distance. Save writes it to the system master database.
''' </summary>
Public Class ImageScalingCalibrationForm
    Inherits Form

    ''' <summary>
    ''' The text is stored as typed, with no length limit or required value, so an empty description
    ''' is saved as an empty string.
    ''' </summary>
    Private ReadOnly mDescription As New TextBox With {.Width = 180, .Name = "DescriptionTextBox"}
    ''' <summary>
    ''' NumericUpDown starts at its default minimum of 0, so a size of zero microns can be saved and
    ''' gives a scale factor of 0.
    ''' </summary>
    Private ReadOnly mMicrons As New NumericUpDown With {.Name = "MicronsNumericUpDown", .DecimalPlaces = 2, .Maximum = 1000000, .Width = 180}
    Private ReadOnly mPixels As New NumericUpDown With {.Name = "PixelsNumericUpDown", .DecimalPlaces = 1, .Maximum = 100000, .Width = 180}
    Private ReadOnly mDistance As New NumericUpDown With {.Name = "DistanceNumericUpDown", .DecimalPlaces = 1, .Maximum = 100000, .Width = 180, .Value = 100}
    Private WithEvents mSave As New Button With {.Text = "Save", .Name = "SaveButton"}

    Public Sub New()
        Text = My.Resources.ImageScalingCalString
        ClientSize = New Size(320, 175)
        Dim top As Integer = 10
        ' The pairs are laid out in the order listed, 30 pixels apart: boxes at tops 10, 40, 70
        ' and 100. Each label sits 3 pixels lower so its text lines up with the box beside it.
        For Each entry As KeyValuePair(Of String, Control) In New KeyValuePair(Of String, Control)() {
                New KeyValuePair(Of String, Control)("Description", mDescription),
                New KeyValuePair(Of String, Control)("Size (microns)", mMicrons),
                New KeyValuePair(Of String, Control)("Size (pixels)", mPixels),
                New KeyValuePair(Of String, Control)("Camera distance", mDistance)}
            Controls.Add(New Label With {.Text = entry.Key, .Location = New Point(10, top + 3), .AutoSize = True})
            entry.Value.Location = New Point(125, top)
            Controls.Add(entry.Value)
            top += 30
        Next
        mSave.Location = New Point(230, 140)
        Controls.Add(mSave)
    End Sub

    Private Sub mSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mSave.Click
        ' Pixels is the divisor of the scale factor, and Decimal division by zero throws; the form
        ' stays open so the value can be corrected.
        If mPixels.Value = 0 Then
            MessageBox.Show(My.Resources.ZeroDistanceMessage, Text)
            Return
        End If
        Dim table As New PMSystem_MasterDataSet.ImageScalingCalibrationDataTable
        Dim row As PMSystem_MasterDataSet.ImageScalingCalibrationRow = CType(table.NewRow, PMSystem_MasterDataSet.ImageScalingCalibrationRow)
        ' Microns per pixel: 500 microns over 250 pixels gives 2.0, stored as one factor for both
        ' columns and rows.
        Dim scale As Single = CSng(mMicrons.Value / mPixels.Value)
        row("Description") = mDescription.Text
        row("CalibratedDateTime") = Date.Now
        row("CameraDistance") = CSng(mDistance.Value)
        row("ImageSizeInMicrons") = CSng(mMicrons.Value)
        row("Pixels") = CSng(mPixels.Value)
        row("ScaleFactorCol") = scale
        row("ScaleFactorRow") = scale
        ' The table is new and holds only this added row, so Update writes this single record.
        table.Rows.Add(row)
        Using adapter As New PMSystem_MasterDataSetTableAdapters.ImageScalingCalibrationTableAdapter
            adapter.Update(table)
        End Using
        ReloadImageScalingCalibrations()
        ' The form closes only after a successful save.
        Close()
    End Sub

End Class
