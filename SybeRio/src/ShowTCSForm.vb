Public Class ShowTCSForm

    Public Sub FillForm(ByVal CRIs() As Single)
        Dim row As DataGridViewRow

        Me.ShowTCSFormGridView.Rows.Clear()

        For i As Integer = 0 To New CRI_TestColorSample().Count - 1
            'Make and load the row.

            row = GetTCSRow(i, CRIs)
            Me.ShowTCSFormGridView.Rows.Add(row)
            ' Rows were cleared first and the grid has no new-row placeholder, so index i is the
            ' row just added.
            Me.ShowTCSFormGridView.Rows(i).Cells(0).ReadOnly = True
        Next
    End Sub

    ''' <summary>
    ''' A row of the grid for test colour sample Index (0 is TCS01): its name and its special colour
    ''' rendering index CRIs(Index).
    ''' </summary>
    Private Function GetTCSRow(ByVal Index As Integer, ByVal CRIs() As Single) As DataGridViewRow
        Dim row As New DataGridViewRow
        row.CreateCells(Me.ShowTCSFormGridView)
        row.Cells(0).Value = "TCS" & (Index + 1).ToString("00")
        row.Cells(1).Value = CRIs(Index)
        Return row
    End Function

End Class
