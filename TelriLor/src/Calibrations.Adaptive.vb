Imports System.Data.SqlServerCe

Partial Public Class Calibrations

    ''' <summary>
    ''' Writes an adaptive color calibration to the calibration database: a ColorCalibrations row of
    ''' type AdaptiveSelect (its description, date, and the camera's serial number in the notes) and
    ''' one AdaptiveColorCalibration row per color it chooses from (the color's index and the
    ''' description of its color calibration). Returns the new calibration's ID.
    ''' </summary>
    Public Shared Function WriteAdaptiveColorCalibration(ByVal Calibration As SybeRio.AdaptiveColorCalibration, ByVal CameraSerialNumber As String) As Integer
        Using adapter As New PMSystem_MasterDataSetTableAdapters.ColorCalibrationsTableAdapter
            Dim table As PMSystem_MasterDataSet.ColorCalibrationsDataTable = adapter.GetData()
            Dim descriptions As Dictionary(Of Integer, String) = table.Rows.Cast(Of DataRow).ToDictionary(Function(row) CInt(row("ID")), Function(row) If(IsDBNull(row("Description")), "", CStr(row("Description"))))
            Dim parent As DataRow = table.NewRow
            parent("Description") = Calibration.Description
            parent("CalibrationType") = ColorCalibrationType.AdaptiveSelect
            parent("CalibrationDate") = Calibration.CalibrationDate
            parent("Notes") = "Camera " & CameraSerialNumber
            table.Rows.Add(parent)
            adapter.Update(table)
            Dim id As Integer = adapter.GetData().Rows.Cast(Of DataRow).Max(Function(row) CInt(row("ID")))

            Dim connection As SqlCeConnection = adapter.Connection
            Dim wasClosed As Boolean = connection.State = ConnectionState.Closed
            If wasClosed Then connection.Open()
            Try
                Dim colorIDs() As Integer = If(Calibration.ColorCalibrationIDs, New Integer() {})
                For index As Integer = 0 To colorIDs.Length - 1
                    If colorIDs(index) = 0 Then Continue For
                    Using command As New SqlCeCommand With {.Connection = connection, .CommandText = "INSERT INTO [AdaptiveColorCalibration] ([ColorCalibrationID], [ColorIndex], [ColorName]) VALUES (@ColorCalibrationID, @ColorIndex, @ColorName)"}
                        command.Parameters.AddWithValue("@ColorCalibrationID", id)
                        command.Parameters.AddWithValue("@ColorIndex", index)
                        command.Parameters.AddWithValue("@ColorName", If(descriptions.ContainsKey(colorIDs(index)), descriptions(colorIDs(index)), CStr(colorIDs(index))))
                        command.ExecuteNonQuery()
                    End Using
                Next
            Finally
                If wasClosed Then connection.Close()
            End Try
            Return id
        End Using
    End Function

End Class
