''' <summary>
''' Shows the calibration records of the dataset's ImageScalingCalibration table in a grid that is
''' bound through a binding source and navigator. On load the form takes its saved location and
''' size, or otherwise opens maximized inside the main MDI form, fills the table, and then binds the
''' grid. If no calibrations exist, it opens a calibration entry form and sets the dialog result to
''' Cancel. Saving commits the current edit, writes changes through the table adapter, then reloads
''' and repaints.
''' </summary>
Friend Class ImageScalingCalibrationListForm
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ImageScalingCalibrationDataGridView.AutoGenerateColumns = False

    End Sub


    Private Sub ImageScalingCalibrationBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImageScalingCalibrationBindingNavigatorSaveItem.Click
        ' EndEdit must come before Update, or the row still being edited in the grid would not
        ' reach the table and would not be saved.
        ImageScalingCalibrationBindingSource.EndEdit()
        ImageScalingCalibrationTableAdapter.Update(Me.PMSystem_MasterDataSet.ImageScalingCalibration)
        ReloadImageScalingCalibrations()
        RefreshGrid()
    End Sub
    Private Sub CheckNumberofCalibrations()
        'Check to see if there exists at least one ImageScalingCalibrationData
        If PMSystem_MasterDataSet.ImageScalingCalibration.Count = 0 Then
            ' The entry form is shown modelessly, so the check below runs at once and still sees a
            ' count of zero.
            Dim thisform As New ImageScalingCalibrationForm
            thisform.MdiParent = MdiParent
            thisform.Show()
            thisform.WindowState = FormWindowState.Normal
        End If
        If PMSystem_MasterDataSet.ImageScalingCalibration.Count = 0 Then DialogResult = DialogResult.Cancel
    End Sub

    Private Sub ImageScalingCalibrationListForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not gImageScalingCalListFormSize.IsEmpty Then
            WindowState = FormWindowState.Normal
            Location = gImageScalingCalListFormLocation
            Size = gImageScalingCalListFormSize
        Else
            MdiParent = frmMDIMain
            WindowState = FormWindowState.Maximized
        End If

        ' The fill sits between reading the current priority and restoring it, so the priority in
        ' effect before loading is put back afterwards.
        GetCurrentProcessPriority()
        SetPriorityNormal()
        ImageScalingCalibrationTableAdapter.Fill(PMSystem_MasterDataSet.ImageScalingCalibration)
        SetPriorityToPrevious()
        ' The grid shows the calibrations once they are read.
        ImageScalingCalibrationDataGridView.DataSource = ImageScalingCalibrationBindingSource
        ' The check runs after the fill, so zero means no rows were read.
        CheckNumberofCalibrations()
    End Sub
    Private Sub RefreshGrid()
        ImageScalingCalibrationDataGridView.Refresh()
    End Sub

    Private Sub BindingNavigatorDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click
        ImageScalingCalibrationbindingsource.RemoveCurrent()
        BindingNavigatorMoveNextItem.PerformClick()
    End Sub

    Private Sub ImageScalingCalibrationListForm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.HelpButtonClicked
        ShowHelp(Me)
    End Sub

    ''' <summary>
    ''' F1 and the title-bar help button both lead to the same help call.
    ''' </summary>
    Private Sub ImageScalingCalibrationListForm_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ShowHelp(Me)
    End Sub
End Class
