''' <summary>
''' The multi-area color calibrations of the system master database: a ColorCalibrations row of
''' type MultiArea, named by its description, and its areas in MultiAreaColorCalPoints (the
''' area's centre X, Y and, as Value, the ID of the color calibration used there).
''' </summary>
Partial Public Class Calibrations

    ''' <summary>
    ''' One entry of a description list: the text shown and the calibration's ID.
    ''' </summary>
    Public Class DescriptionEntry
        Public Property Text As String
        Public Property Value As Integer
    End Class

    Private Shared Function MultiAreaCalibrations() As List(Of DataRow)
        Using adapter As New PMSystem_MasterDataSetTableAdapters.ColorCalibrationsTableAdapter
            Return adapter.GetData().Rows.Cast(Of DataRow).Where(Function(row) CInt(row("CalibrationType")) = ColorCalibrationType.MultiArea).ToList
        End Using
    End Function

    ''' <summary>
    ''' Lists the multi-area calibrations (IDs, descriptions, notes) and returns the ID of the
    ''' first one, or 0 when there is none.
    ''' </summary>
    Public Shared Function LoadDefaultColorCalibration(ByRef Ids() As Integer, ByRef Strings() As String, ByRef Names() As String) As Integer
        Dim rows As List(Of DataRow) = MultiAreaCalibrations()
        Ids = rows.Select(Function(row) CInt(row("ID"))).ToArray
        Strings = rows.Select(Function(row) CStr(If(IsDBNull(row("Description")), "", row("Description")))).ToArray
        Names = rows.Select(Function(row) CStr(If(IsDBNull(row("Notes")), "", row("Notes")))).ToArray
        Return If(Ids.Length > 0, Ids(0), 0)
    End Function

    ''' <summary>
    ''' The descriptions of the multi-area calibrations, the one with ColorCalID first.
    ''' </summary>
    Public Shared Function FillDescriptionComboBox(ByVal ColorCalID As Integer) As List(Of DescriptionEntry)
        Return MultiAreaCalibrations().Select(Function(row) New DescriptionEntry With {.Text = CStr(If(IsDBNull(row("Description")), "", row("Description"))), .Value = CInt(row("ID"))}) _
                                      .OrderBy(Function(entry) If(entry.Value = ColorCalID, 0, 1)).ToList
    End Function

    ''' <summary>
    ''' Saves the areas of the grid (columns LocationXColumn, LocationYColumn and ColorCalColumn)
    ''' as the multi-area calibration ColorCalID, or as a new one when ColorCalID is 0, under the
    ''' description; returns its ID.
    ''' </summary>
    Public Shared Function SaveIntensityCalibrations(ByVal ColorCalID As Integer, ByVal Description As String, ByVal Grid As DataGridView) As Integer
        Using calibrations As New PMSystem_MasterDataSetTableAdapters.ColorCalibrationsTableAdapter,
              points As New PMSystem_MasterDataSetTableAdapters.MultiAreaColorCalPointsTableAdapter
            Dim table As PMSystem_MasterDataSet.ColorCalibrationsDataTable = calibrations.GetData()
            Dim row As DataRow = table.Rows.Find(ColorCalID)
            If row Is Nothing Then
                row = table.NewRow
                row("CalibrationType") = ColorCalibrationType.MultiArea
                table.Rows.Add(row)
            End If
            row("Description") = Description
            row("CalibrationDate") = Now
            calibrations.Update(table)
            If ColorCalID = 0 Then ColorCalID = MultiAreaCalibrations().Where(Function(saved) CStr(saved("Description")) = Description).Max(Function(saved) CInt(saved("ID")))

            points.DeleteByColorCalibrationID(ColorCalID)
            Dim areas As New PMSystem_MasterDataSet.MultiAreaColorCalPointsDataTable
            For Each gridRow As DataGridViewRow In Grid.Rows
                If gridRow.IsNewRow Then Continue For
                Dim area As DataRow = areas.NewRow
                area("MultiAreaPointID") = gridRow.Index
                area("ColorCalibrationID") = ColorCalID
                area("X") = Val(gridRow.Cells("LocationXColumn").Value)
                area("Y") = Val(gridRow.Cells("LocationYColumn").Value)
                area("Value") = Val(gridRow.Cells("ColorCalColumn").Value)
                area("InsertDate") = Now
                areas.Rows.Add(area)
            Next
            points.Update(areas)
        End Using
        Return ColorCalID
    End Function

    ''' <summary>
    ''' Fills the grid with the areas of the multi-area calibration of that description; each area
    ''' is a rectangle (the text of GeometryColumn).
    ''' </summary>
    Public Shared Sub LoadColorCal(ByVal Description As String, ByVal Grid As DataGridView, ByVal GeometryColumn As DataGridViewColumn)
        Grid.Rows.Clear()
        Dim calibration As DataRow = MultiAreaCalibrations().FirstOrDefault(Function(row) CStr(If(IsDBNull(row("Description")), "", row("Description"))) = Description)
        If calibration Is Nothing Then Return
        Using points As New PMSystem_MasterDataSetTableAdapters.MultiAreaColorCalPointsTableAdapter
            For Each area As DataRow In points.GetDataByColorCalID(CInt(calibration("ID"))).Rows
                Dim index As Integer = Grid.Rows.Add()
                With Grid.Rows(index)
                    .Cells("DescriptionColumn").Value = "Area " & CStr(index + 1)
                    .Cells("LocationXColumn").Value = area("X")
                    .Cells("LocationYColumn").Value = area("Y")
                    .Cells(GeometryColumn.Index).Value = "Rectangle"
                    .Cells("ColorCalColumn").Value = CStr(area("Value"))
                End With
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Starts a new multi-area calibration: the description list shows a new, dated name.
    ''' </summary>
    Public Shared Sub MakeNewColorCal(ByVal DescriptionComboBox As ToolStripComboBox)
        DescriptionComboBox.ComboBox.DataSource = Nothing
        DescriptionComboBox.Text = "Multi-Area Color Calibration " & Format(Now, "yyyy.MM.dd.HH.mm.ss")
    End Sub

End Class
