''' <summary>
''' Maintains color gamut definitions and their chromaticity vertices, which are loaded into the
''' UserDefinitions dataset and edited through bound controls. The combo box selects a gamut and
''' filters the vertex grid to that gamut's rows. Edits, additions and deletions stay in the dataset
''' until Save writes them through the two table adapters in a fixed order. Save records its outcome
''' in saveFailed, which the close, add and delete handlers check before closing or reloading. Load
''' must reset the database connection before the first fill.
''' </summary>
Public Class ColorGamutMaintForm

    ''' <summary>
    ''' Set by each Save call and read right after it by the callers, which close or refill only
    ''' when it is False.
    ''' </summary>
    Private saveFailed As Boolean


    Private Sub RefreshData()
        ' Gamuts are filled before vertices, so parent rows exist when child rows arrive.
        ColorGamutTableAdapter.Fill(Me.UserDefinitions.ColorGamut)
        ColorGamutVertexTableAdapter.Fill(Me.UserDefinitions.ColorGamutVertex)
    End Sub

    Private Sub ColorGamutMaintForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Points the user definitions connection at the working copy before the adapters first
        ' connect.
        UserLevelSet.ResetUserDefinitionsDatabase()
        RefreshData()
        ' Called directly so the vertex filter is applied to the first selected gamut, since
        ' filling may not raise the event.
        ColorGamutComboBox_SelectedIndexChanged(sender, e)
    End Sub

    Private Sub ColorGamutVertexBindingNavigatorSaveItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorGamutVertexBindingNavigatorSaveItem.Click
        Save()
    End Sub

    Private Sub ColorGamutComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorGamutComboBox.SelectedIndexChanged
        ' There is no selection while the gamut table is empty or still binding.
        If ColorGamutComboBox.SelectedValue Is Nothing Then Return
        ' For example, a selected value of 5 gives the filter "ColorGamutID = 5", so the grid
        ' shows only that gamut's vertices.
        ColorGamutVertexBindingSource.Filter = "ColorGamutID = " & CInt(ColorGamutComboBox.SelectedValue)
    End Sub

    Private Sub Save()

        saveFailed = False
        ColorGamutComboBox.EndUpdate()
        ' Pending edits are committed to the rows first, or GetChanges below would miss them.
        ColorGamutBindingSource.EndEdit()
        ColorGamutVertexDataGridView.EndEdit()
        ColorGamutVertexBindingSource.EndEdit()

        'Save the changes in each table.  

        Dim deletedVertices As UserDefinitions.ColorGamutVertexDataTable = CType(Me.UserDefinitions.ColorGamutVertex.GetChanges(DataRowState.Deleted), UserDefinitions.ColorGamutVertexDataTable)
        Dim insertedVertices As UserDefinitions.ColorGamutVertexDataTable = CType(Me.UserDefinitions.ColorGamutVertex.GetChanges(DataRowState.Added), UserDefinitions.ColorGamutVertexDataTable)
        Dim updatedVertices As UserDefinitions.ColorGamutVertexDataTable = CType(Me.UserDefinitions.ColorGamutVertex.GetChanges(DataRowState.Modified), UserDefinitions.ColorGamutVertexDataTable)
        Try
            'Delete the vertices that were deleted....
            If Not deletedVertices Is Nothing Then
                ' Vertex deletions go first so a gamut deleted in the same save no longer has
                ' vertex rows in the database.
                ColorGamutVertexTableAdapter.Update(deletedVertices)
            End If

            ' Gamut inserts run before vertex inserts, so a new vertex's ColorGamutID already
            ' exists.
            ColorGamutTableAdapter.Update(UserDefinitions.ColorGamut)
            'insert into the other tables, those rows that were added....
            If Not insertedVertices Is Nothing Then
                ColorGamutVertexTableAdapter.Update(insertedVertices)
            End If

            'update changed vertices.....
            If Not updatedVertices Is Nothing Then
                ColorGamutVertexTableAdapter.Update(updatedVertices)
            End If

            ' Only reached when every update succeeded; on failure the row states stay pending so
            ' the user can retry.
            Me.UserDefinitions.AcceptChanges()
        Catch updateException As System.Exception
            saveFailed = True
            MessageBox.Show("The changes could not be saved: " & updateException.Message, "Save", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Lets the form repaint after the message box closes.
            Application.DoEvents()

        Finally
            ' Free up resources by disposing the changed
            ' tables.
            If Not deletedVertices Is Nothing Then deletedVertices.Dispose()
            If Not insertedVertices Is Nothing Then insertedVertices.Dispose()
            If Not updatedVertices Is Nothing Then updatedVertices.Dispose()
        End Try
    End Sub

    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaveButton.Click
        Save()
        ' A failed save keeps the form open with the unsaved edits.
        If Not saveFailed Then Close()
    End Sub

    Private Sub BindingNavigatorDeleteItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click
        If Me.ColorGamutBindingSource.Count <= 0 Then Exit Sub
        Dim promptResult As DialogResult = MessageBox.Show("Are you sure that you want to delete this Gamut definition? ", "Warning", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If promptResult = Windows.Forms.DialogResult.No Then Return

        Dim currentColorGamut As UserDefinitions.ColorGamutRow = CType(CType(Me.ColorGamutBindingSource.Current, System.Data.DataRowView).Row, UserDefinitions.ColorGamutRow)
        ' A gamut's vertices are deleted with it and saved in the same call.
        For Each vertex As UserDefinitions.ColorGamutVertexRow In currentColorGamut.GetColorGamutVertexRows
            vertex.Delete()
        Next
        currentColorGamut.Delete()
        Save()
        ' Skipped on failure so the deleted rows are not thrown away by a refill.
        If Not saveFailed Then RefreshData()
    End Sub

    Private Sub BindingNavigatorAddNewItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BindingNavigatorAddNewItem.Click
        Me.ColorGamutBindingSource.AddNew()
        Me.ColorGamutBindingSource.MoveLast()
        Dim newColorGamut As UserDefinitions.ColorGamutRow = CType(CType(Me.ColorGamutBindingSource.Current, System.Data.DataRowView).Row, UserDefinitions.ColorGamutRow)
        newColorGamut.ColorGamutDescription = "New Color Gamut"
        ' Saved at once so the new gamut is stored before vertices are added to it.
        Save()
        If Not saveFailed Then RefreshData()
        ' Selects the new gamut, which is last after the refill.
        Me.ColorGamutBindingSource.MoveLast()
    End Sub

    Private Sub AddNewVertexButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AddNewVertexButton.Click
        ColorGamutVertexBindingSource.AddNew()
        ColorGamutVertexBindingSource.MoveLast()
        Dim newVertex As UserDefinitions.ColorGamutVertexRow = CType(CType(Me.ColorGamutVertexBindingSource.Current, System.Data.DataRowView).Row, UserDefinitions.ColorGamutVertexRow)
        ' Ties the vertex to the selected gamut, so it matches the grid filter and stays visible.
        newVertex.ColorGamutID = CInt(ColorGamutComboBox.SelectedValue)
        newVertex.VertexCx = 0
        newVertex.VertexCy = 0
    End Sub

    Private Sub ColorGamutVertexDataGridView_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ColorGamutVertexDataGridView.CellContentClick
        If ColorGamutVertexDataGridView.Columns(e.ColumnIndex).Name = "DeleteColumn" Then
            Dim currentVertex As UserDefinitions.ColorGamutVertexRow = CType(CType(Me.ColorGamutVertexBindingSource.Current, System.Data.DataRowView).Row, UserDefinitions.ColorGamutVertexRow)
            ' Only marks the row deleted; the database change waits for Save.
            currentVertex.Delete()
        End If
    End Sub

    Private Sub ColorGamutComboBox_TextUpdate(ByVal sender As Object, ByVal e As System.EventArgs) Handles ColorGamutComboBox.TextUpdate
        If Me.ColorGamutBindingSource.Current Is Nothing Then Return
        Dim currentColorGamut As UserDefinitions.ColorGamutRow = CType(CType(Me.ColorGamutBindingSource.Current, System.Data.DataRowView).Row, UserDefinitions.ColorGamutRow)
        ' Typing in the combo box renames the current gamut; the change is written on the next
        ' Save.
        currentColorGamut.ColorGamutDescription = ColorGamutComboBox.Text
    End Sub


End Class
