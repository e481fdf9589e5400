Imports System.Globalization
Imports System.Reflection

''' <summary>
''' A measurement setup as a record of the MeasurementSetup table: each column holds the setup
''' property of its name; the sub frame takes four columns and the per-filter values one column
''' each, as a list separated by semicolons.
''' </summary>
Partial Public Class MeasurementSetup

    Private Const ListSeparator As Char = ";"c

    ''' <summary>
    ''' The property of a column, or Nothing for the columns kept otherwise.
    ''' </summary>
    Private Shared Function ColumnProperty(ByVal Column As DataColumn) As PropertyInfo
        Dim found As PropertyInfo = GetType(MeasurementSetup).GetProperty(Column.ColumnName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        If found Is Nothing OrElse found.GetIndexParameters.Length > 0 OrElse Not found.CanWrite Then Return Nothing
        Return found
    End Function

    ''' <summary>
    ''' Takes the setup's values from a record; a column left empty keeps the value of a new setup.
    ''' </summary>
    Private Sub ReadFrom(ByVal Row As DataRow)
        For Each column As DataColumn In Row.Table.Columns
            Dim target As PropertyInfo = ColumnProperty(column)
            If target Is Nothing OrElse IsDBNull(Row(column)) Then Continue For
            Dim type As Type = target.PropertyType
            target.SetValue(Me, If(type.IsEnum, [Enum].ToObject(type, Row(column)), Convert.ChangeType(Row(column), type, CultureInfo.InvariantCulture)), Nothing)
        Next
        SubFrameRegion = New Rectangle(Number(Row, "SubFrameX"), Number(Row, "SubFrameY"), Number(Row, "SubFrameWidth"), Number(Row, "SubFrameHeight"))
        ReadList(Row, "CaptureFilters", mCaptureFilter)
        ReadList(Row, "ExposureTimes", mExposureTime)
        ReadList(Row, "FixedExposureTimes", mFixedExposureTime)
        ReadList(Row, "NDFilterPositions", mNDFilterPosition)
        ReadList(Row, "ThresholdFilters", mThresholdFilter)
    End Sub

    ''' <summary>
    ''' Writes the setup's values into a record (the ID column only for a setup that has one).
    ''' </summary>
    Friend Sub WriteTo(ByVal Row As DataRow)
        For Each column As DataColumn In Row.Table.Columns
            Dim source As PropertyInfo = ColumnProperty(column)
            If source Is Nothing OrElse (column.ColumnName = "MeasurementSetupID" AndAlso mMeasurementSetupID <= 0) Then Continue For
            Dim value As Object = source.GetValue(Me, Nothing)
            Row(column) = If(value Is Nothing, DBNull.Value, Convert.ChangeType(value, column.DataType, CultureInfo.InvariantCulture))
        Next
        Row("SubFrameX") = mSubFrameRegionX
        Row("SubFrameY") = mSubFrameRegionY
        Row("SubFrameWidth") = mSubFrameRegionWidth
        Row("SubFrameHeight") = mSubFrameRegionHeight
        Row("CaptureFilters") = WriteList(mCaptureFilter)
        Row("ExposureTimes") = WriteList(mExposureTime)
        Row("FixedExposureTimes") = WriteList(mFixedExposureTime)
        Row("NDFilterPositions") = WriteList(mNDFilterPosition)
        Row("ThresholdFilters") = WriteList(mThresholdFilter)
    End Sub

    Private Shared Function Number(ByVal Row As DataRow, ByVal Column As String) As Integer
        Return If(IsDBNull(Row(Column)), 0, CInt(Row(Column)))
    End Function

    Private Shared Function WriteList(Of T)(ByVal Values() As T) As String
        Return String.Join(ListSeparator, Values.Select(Function(v) Convert.ToString(v, CultureInfo.InvariantCulture)))
    End Function

    Private Shared Sub ReadList(Of T)(ByVal Row As DataRow, ByVal Column As String, ByVal Values() As T)
        If IsDBNull(Row(Column)) Then Return
        Dim items() As String = CStr(Row(Column)).Split(ListSeparator)
        For i As Integer = 0 To Math.Min(items.Length, Values.Length) - 1
            Values(i) = CType(Convert.ChangeType(items(i), GetType(T), CultureInfo.InvariantCulture), T)
        Next
    End Sub

End Class
