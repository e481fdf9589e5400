''' <summary>
''' Helpers of the calibration list forms: reloading a list, confirming a delete and editing a
''' calibration's description and notes.
''' </summary>
Module ModGlobalCalibrations

    ''' <summary>
    ''' Reloads the flat field calibrations of the data set from the system master database and
    ''' returns the same data set.
    ''' </summary>
    Friend Function RefreshCalibrationFlatFieldList(ByVal DataSet As PMSystem_MasterDataSet) As PMSystem_MasterDataSet
        Using adapter As New PMSystem_MasterDataSetTableAdapters.FlatFieldCalibrationTableAdapter
            adapter.Fill(DataSet.FlatFieldCalibration)
        End Using
        Return DataSet
    End Function

    ''' <summary>
    ''' Asks the user to confirm deleting the calibration the binding source is on, showing the
    ''' fields named in Fields. Returns True to go ahead.
    ''' </summary>
    Friend Function CalibrationDeleteCheck(ByVal DataSet As PMSystem_MasterDataSet, ByVal Source As BindingSource, ByVal Fields As String,
                                           ByVal CalibrationType As String, ByVal TableName As String, ByVal Description As String) As Boolean
        Dim current As DataRowView = TryCast(Source.Current, DataRowView)
        If current Is Nothing Then Return False
        Dim text As New System.Text.StringBuilder(My.Resources.DeleteCalibrationMessage)
        text.AppendLine()
        If Description <> "" Then text.AppendLine(Description)
        For Each field As String In Fields.Split(","c)
            Dim column As DataColumn = current.Row.Table.Columns(field.Trim)
            If column IsNot Nothing Then text.AppendLine(column.ColumnName & ": " & current.Row(column).ToString)
        Next
        Return MessageBox.Show(text.ToString, CalibrationType, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes
    End Function

    ''' <summary>
    ''' Lets the user change the description and notes of a flat field calibration and writes them
    ''' to the system master database.
    ''' </summary>
    Friend Sub EditCalibration(ByVal MeasurementType As Object, ByVal CalibrationID As Integer)
        Using adapter As New PMSystem_MasterDataSetTableAdapters.FlatFieldCalibrationTableAdapter
            Dim table As PMSystem_MasterDataSet.FlatFieldCalibrationDataTable = adapter.GetDataByFlatFieldID(CalibrationID)
            If table.Count = 0 Then Return
            Dim row As PMSystem_MasterDataSet.FlatFieldCalibrationRow = table(0)
            Dim title As String = CStr(MeasurementType)
            Dim description As String = InputBox(My.Resources.EnterDescriptionMessage, title, row.CalibrationDesc)
            If description = "" Then Return
            Dim notes As String = InputBox(My.Resources.EnterCommentsMssage, title, row.CalibrationNotes)
            adapter.UpdateFFCalibrationEditableFields(description, notes, CalibrationID)
        End Using
    End Sub

End Module
