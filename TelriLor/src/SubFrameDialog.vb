''' <summary>
''' The engine's sub frame dialog: the region of the sensor (in unbinned pixels) the camera reads
''' out, within the sensor's size.
''' </summary>
Public Class SubFrameDialog
    Inherits Form

    ''' <summary>
    ''' Edits a sensor sub frame as four number boxes (X, Y, Width, Height, at indexes 0 to 3 in
    ''' mBoxes), each bounded by the sensor size kept in mSensor. The constructor fills the boxes
    ''' from the given rectangle. The Full frame button resets them to the whole sensor, and
    ''' SubFrame reads them back clipped to the sensor.
    ''' </summary>
    Private ReadOnly mBoxes() As NumericUpDown
    Private ReadOnly mSensor As Size
    Private WithEvents mFullFrame As New Button With {.Text = "Full frame", .Location = New Point(10, 140), .Width = 90}

    Public Sub New(ByVal SubFrame As Rectangle, ByVal SensorSize As Size)
        Text = "Sub frame"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False
        MaximizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(280, 180)
        mSensor = SensorSize
        Dim names() As String = {"X", "Y", "Width", "Height"}
        Dim values() As Integer = {SubFrame.X, SubFrame.Y, SubFrame.Width, SubFrame.Height}
        ' X and Y stop one pixel short of the sensor edge, so at least one column and one row
        ' remain; Width and Height may reach the full sensor size.
        Dim limits() As Integer = {SensorSize.Width - 1, SensorSize.Height - 1, SensorSize.Width, SensorSize.Height}
        ReDim mBoxes(3)
        For i As Integer = 0 To 3
            Controls.Add(New Label With {.Text = names(i), .Location = New Point(10, 13 + 30 * i), .AutoSize = True})
            mBoxes(i) = New NumericUpDown With {.Name = "SubFrame" & names(i), .Minimum = If(i < 2, 0, 1), .Maximum = limits(i), .Location = New Point(100, 10 + 30 * i), .Width = 90}
            ' NumericUpDown throws if Value is set outside Minimum to Maximum, so the incoming
            ' value is clamped first; e.g. a width of 5000 on a 4096-wide sensor shows as 4096.
            mBoxes(i).Value = Math.Max(mBoxes(i).Minimum, Math.Min(mBoxes(i).Maximum, values(i)))
            Controls.Add(mBoxes(i))
        Next
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(110, 140), .Width = 75}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(195, 140), .Width = 75}
        Controls.AddRange(New Control() {mFullFrame, ok, cancel})
        AcceptButton = ok
        CancelButton = cancel
    End Sub

    ''' <summary>
    ''' The region entered, kept within the sensor.
    ''' </summary>
    Public ReadOnly Property SubFrame As Rectangle
        Get
            Dim region As New Rectangle(CInt(mBoxes(0).Value), CInt(mBoxes(1).Value), CInt(mBoxes(2).Value), CInt(mBoxes(3).Value))
            ' Each box is bounded on its own, so X plus Width can pass the sensor edge; the
            ' intersection trims it, e.g. sensor 1000 wide, X 900, Width 300 gives X 900, Width
            ' 100.
            Return Rectangle.Intersect(region, New Rectangle(Point.Empty, mSensor))
        End Get
    End Property

    Private Sub mFullFrame_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mFullFrame.Click
        ' These values equal the boxes' own limits from the constructor, so every assignment stays
        ' in range.
        mBoxes(0).Value = 0
        mBoxes(1).Value = 0
        mBoxes(2).Value = mSensor.Width
        mBoxes(3).Value = mSensor.Height
    End Sub

End Class
