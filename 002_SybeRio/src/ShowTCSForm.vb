Public Class ShowTCSForm

    Public Sub FillForm(ByVal CRIs() As Single)
        Dim row As DataGridViewRow

        Me.ShowTCSFormGridView.Rows.Clear()

        For i As Integer = 0 To NUM_TCS - 1
            'Make and load the row.

            row = GetTCSRow(i, CRIs)
            Me.ShowTCSFormGridView.Rows.Add(row)
            ' Rows were cleared first and the grid has no new-row placeholder, so index i is the
            ' row just added.
            Me.ShowTCSFormGridView.Rows(i).Cells(0).ReadOnly = True
        Next
    End Sub

End Class
