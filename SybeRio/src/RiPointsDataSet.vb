' Adds a handler to the dataset's POI points table that runs before any column value in a row
' changes.
Partial Class RiPointsDataSet
    Partial Public Class POIPointsTableDataTable

        ''' <summary>
        ''' ColumnChanging fires before the new value is stored, so e.ProposedValue can still be
        ''' checked or replaced here.
        ''' </summary>
        Private Sub POIPointsTableDataTable_ColumnChanging(ByVal sender As System.Object, ByVal e As System.Data.DataColumnChangeEventArgs) Handles Me.ColumnChanging
            If e.Column.ColumnName = POISetIDColumn.ColumnName Then
            End If

        End Sub

    End Class

End Class
