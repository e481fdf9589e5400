Imports System.Data.SqlServerCe

''' <summary>
''' The list of the calibrations of one kind in the system master database (lens distortion, color
''' shift, multi-point, stray light, luminance scaling), one row per calibration; when a detail is
''' given, double-clicking a row shows it for the row's calibration (its first column, the ID).
''' </summary>
Friend Class CalibrationListForm
    Inherits Form

    Private ReadOnly mGrid As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .Name = "CalibrationDataGridView",
                                                     .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells}
    Private ReadOnly mDetail As Action(Of Integer)

    Private Sub New(ByVal Title As String, ByVal Table As DataTable, ByVal Detail As Action(Of Integer))
        Text = Title
        ClientSize = New Size(760, 400)
        mDetail = Detail
        mGrid.DataSource = Table
        Controls.Add(mGrid)
        AddHandler mGrid.CellDoubleClick, AddressOf Grid_CellDoubleClick
    End Sub

    ''' <summary>
    ''' Shows the rows the query gives.
    ''' </summary>
    Friend Shared Sub ShowTable(ByVal Title As String, ByVal Sql As String, ByVal Detail As Action(Of Integer))
        Dim table As New DataTable
        Using connection As New SqlCeConnection(My.MySettings.Default.PMSystem_MasterConnectionString),
              adapter As New SqlCeDataAdapter With {.SelectCommand = New SqlCeCommand With {.CommandText = Sql, .Connection = connection}}
            adapter.Fill(table)
        End Using
        Using form As New CalibrationListForm(Title, table, Detail)
            form.ShowDialog()
        End Using
    End Sub

    Private Sub Grid_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        If mDetail Is Nothing OrElse e.RowIndex < 0 Then Return
        mDetail(CInt(mGrid.Rows(e.RowIndex).Cells(0).Value))
    End Sub

End Class
