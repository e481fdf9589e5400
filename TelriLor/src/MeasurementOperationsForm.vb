Imports SybeRio

''' <summary>
''' The engine's measurement operations: crop a measurement to a region, or keep what lies above a
''' threshold in that region; with road illumination, the road lines too (kept in the settings
''' database). OK keeps the result of the last operation applied.
''' </summary>
Public Class MeasurementOperationsForm
    Inherits Form

    ''' <summary>
    ''' The fixed source of every operation: each Apply works on this measurement, not on the
    ''' previous Result, so applying a crop and then a threshold does not combine them.
    ''' </summary>
    Private ReadOnly mMeasurement As PMMeasurement
    Private ReadOnly mSettings As DBSettings
    Private ReadOnly mOperation As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(110, 10), .Width = 200}
    ''' <summary>
    ''' X, Y, Width and Height in that order; mApply_Click reads indexes 0 to 3 as the rectangle's
    ''' arguments.
    ''' </summary>
    Private ReadOnly mRegion() As NumericUpDown
    Private ReadOnly mThreshold As New NumericUpDown With {.Name = "Threshold", .DecimalPlaces = 2, .Maximum = 1000000000, .Location = New Point(110, 160), .Width = 120}
    Private ReadOnly mStatus As New Label With {.Location = New Point(10, 195), .AutoSize = True}
    Private WithEvents mApply As New Button With {.Text = "Apply", .Location = New Point(10, 225)}
    Private WithEvents mRoad As New Button With {.Text = "Road lines...", .Location = New Point(90, 225), .Width = 90}

    ''' <summary>
    ''' The settings category that keeps the three road line positions.
    ''' </summary>
    Private Const RoadCategory As String = "Road"

    Public Sub New(ByVal Measurement As PMMeasurement, ByVal IncludeRoadIllumination As Boolean, ByVal DBSettings As DBSettings)
        mMeasurement = Measurement
        mSettings = DBSettings
        Text = "Measurement operations"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 260)
        Controls.Add(New Label With {.Text = "Operation", .Location = New Point(10, 13), .AutoSize = True})
        mOperation.Items.AddRange(New Object() {"Crop out", "Threshold"})
        mOperation.SelectedIndex = 0
        Controls.Add(mOperation)
        Dim names() As String = {"X", "Y", "Width", "Height"}
        ' The region starts as the whole measurement: for 640 columns by 480 rows it is 0, 0, 640,
        ' 480.
        Dim values() As Integer = {0, 0, Measurement.NbrCols, Measurement.NbrRows}
        ReDim mRegion(3)
        For i As Integer = 0 To 3
            Controls.Add(New Label With {.Text = names(i), .Location = New Point(10, 43 + 30 * i), .AutoSize = True})
            ' Maximum is set before Value in the initializer because a Value above the default
            ' maximum of 100 would throw. All four boxes share the larger dimension as their
            ' limit, so 640 for 640 x 480.
            mRegion(i) = New NumericUpDown With {.Name = "Region" & names(i), .Maximum = Math.Max(Measurement.NbrCols, Measurement.NbrRows), .Value = values(i), .Location = New Point(110, 40 + 30 * i), .Width = 90}
            Controls.Add(mRegion(i))
        Next
        Controls.Add(New Label With {.Text = "Threshold", .Location = New Point(10, 163), .AutoSize = True})
        Controls.AddRange(New Control() {mThreshold, mStatus, mApply})
        mRoad.Visible = IncludeRoadIllumination
        Controls.Add(mRoad)
        ' OK runs no operation: Result keeps what the last successful Apply left, or Nothing when
        ' none was applied.
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(195, 225), .Width = 75}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(275, 225), .Width = 75}
        Controls.AddRange(New Control() {ok, cancel})
        AcceptButton = ok
        CancelButton = cancel
    End Sub

    ''' <summary>
    ''' The result of the last operation applied, or Nothing.
    ''' </summary>
    Public Property Result As PMMeasurement

    Private Sub mApply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mApply.Click
        Dim region As New Rectangle(CInt(mRegion(0).Value), CInt(mRegion(1).Value), CInt(mRegion(2).Value), CInt(mRegion(3).Value))
        Try
            ' Index 0 is "Crop out" and index 1 is "Threshold", in the order of the items added to
            ' mOperation.
            If mOperation.SelectedIndex = 0 Then
                Result = mMeasurement.CropOut(region)
            Else
                Result = mMeasurement.Threshold(CSng(mThreshold.Value), ImageProcess.ThresholdMethod.AbsoluteValue, region)
            End If
            ' Reports the size of the new measurement, for example "Crop out: 100 x 50".
            mStatus.Text = mOperation.Text & ": " & CStr(Result.NbrCols) & " x " & CStr(Result.NbrRows)
        Catch ex As Exception
            ' Result is assigned only after the operation returns, so an operation that throws
            ' leaves the earlier Result in place.
            mStatus.Text = mOperation.Text & " failed: " & ex.Message
        End Try
    End Sub

    Private Sub mRoad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mRoad.Click
        ' Unset lines default to -3.5, 0 and 3.5. Val always reads a period as the decimal point
        ' and gives 0 for text it cannot parse.
        Using dialog As New RoadDialog(CSng(Val(mSettings.GetSetting(RoadCategory, "LeftLine", "-3.5"))), CSng(Val(mSettings.GetSetting(RoadCategory, "CenterLine", "0"))), CSng(Val(mSettings.GetSetting(RoadCategory, "RightLine", "3.5"))))
            dialog.DistanceUnit = mMeasurement.DistanceUnit
            ' Cancel leaves the stored road lines unchanged.
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return
            ' Str writes a period decimal point, so Val reads it back the same way. It puts a
            ' leading space before non-negative numbers, which Trim removes.
            mSettings.SaveSetting(RoadCategory, "LeftLine", Str(dialog.LeftLine).Trim)
            mSettings.SaveSetting(RoadCategory, "CenterLine", Str(dialog.CenterLine).Trim)
            mSettings.SaveSetting(RoadCategory, "RightLine", Str(dialog.RightLine).Trim)
            mStatus.Text = "Road lines " & CStr(dialog.LeftLine) & ", " & CStr(dialog.CenterLine) & ", " & CStr(dialog.RightLine)
        End Using
    End Sub

End Class
