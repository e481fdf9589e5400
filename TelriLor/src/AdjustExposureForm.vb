''' <summary>
''' The engine's exposure dialog: one row a filter with its exposure time (ms) and ND filter, and,
''' for a measurement setup, whether the setup captures the filter and a button that has the
''' engine adjust the exposures. OK keeps the values.
''' </summary>
Public Class AdjustExposureForm
    Inherits Form

    Private ReadOnly mGrid As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
    Private WithEvents mOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Private WithEvents mAuto As New Button With {.Text = "Auto exposure", .Width = 110}
    Private ReadOnly mEngine As PMEngine
    Private ReadOnly mSetup As MeasurementSetup
    Private ReadOnly mExposureTimes() As Single

    ''' <summary>
    ''' Edits exposure times; the ND filter of each is shown.
    ''' </summary>
    Public Sub New(ByVal ExposureTimes() As Single, ByVal NDFilters() As Integer)
        Build(False)
        mExposureTimes = CType(ExposureTimes.Clone, Single())
        For i As Integer = 0 To ExposureTimes.Length - 1
            mGrid.Rows.Add(CStr(i + 1), True, ExposureTimes(i), If(NDFilters IsNot Nothing AndAlso i < NDFilters.Length, NDFilters(i), 0))
        Next
    End Sub

    ''' <summary>
    ''' Edits the filters a measurement setup captures, with their exposure times and ND filters.
    ''' </summary>
    Public Sub New(ByVal Engine As PMEngine, ByVal MeasurementSetup As MeasurementSetup)
        Build(True)
        mEngine = Engine
        mSetup = MeasurementSetup
        ShowSetup()
    End Sub

    Private Sub Build(ByVal ForSetup As Boolean)
        Text = "Exposure"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(420, 260)
        mGrid.Columns.Add("Filter", "Filter")
        mGrid.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "Capture", .HeaderText = "Capture", .Visible = ForSetup})
        mGrid.Columns.Add("Exposure", "Exposure (ms)")
        mGrid.Columns.Add("ND", "ND filter")
        mGrid.Columns("Filter").ReadOnly = True
        mGrid.Columns("ND").ReadOnly = Not ForSetup
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 35, .FlowDirection = FlowDirection.RightToLeft}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        buttons.Controls.AddRange(New Control() {cancel, mOK})
        If ForSetup Then buttons.Controls.Add(mAuto)
        Controls.Add(mGrid)
        Controls.Add(buttons)
        AcceptButton = mOK
        CancelButton = cancel
    End Sub

    Private Sub ShowSetup()
        mGrid.Rows.Clear()
        For i As Integer = 0 To MelbeviaImaging.Spectrometer.SpectrometerMeasurementSetup.MaxNbrCaptureFilters - 1
            mGrid.Rows.Add(CStr(i + 1), mSetup(i), mSetup.ExposureTime(i), mSetup.NDFilterPosition(i))
        Next
    End Sub

    Private Sub KeepSetup()
        mGrid.EndEdit()
        For i As Integer = 0 To mGrid.Rows.Count - 1
            mSetup(i) = CBool(mGrid("Capture", i).Value)
            mSetup.ExposureTime(i) = CSng(mGrid("Exposure", i).Value)
            mSetup.NDFilterPosition(i) = CInt(mGrid("ND", i).Value)
        Next
    End Sub

    ''' <summary>
    ''' The exposure times as edited (for the exposure times the form was opened with).
    ''' </summary>
    Public ReadOnly Property ExposureTimes As Single()
        Get
            Return mExposureTimes
        End Get
    End Property

    Private Sub mAuto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mAuto.Click
        KeepSetup()
        Dim results() As CameraInformationCls.AdjustExposureResult = Nothing
        Try
            mEngine.AutoAdjustExposure(mSetup, results)
        Catch ex As InvalidOperationException
            MessageBox.Show(Me, ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ShowSetup()
    End Sub

    Private Sub mOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mOK.Click
        If mSetup IsNot Nothing Then
            KeepSetup()
        Else
            mGrid.EndEdit()
            For i As Integer = 0 To mExposureTimes.Length - 1
                mExposureTimes(i) = CSng(mGrid("Exposure", i).Value)
            Next
        End If
    End Sub

End Class
