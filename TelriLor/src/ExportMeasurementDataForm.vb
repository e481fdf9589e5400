Imports SybeRio
Imports SybeRio.DataExport

''' <summary>
''' The engine's measurement data export: the checked measurements of the measurement database,
''' one line each (ID, name, description, date, technician, model number and the average
''' luminance and chromaticity), to a text file.
''' </summary>
Public Class ExportMeasurementDataForm
    Inherits Form

    Private ReadOnly mEngine As PMEngine
    Private ReadOnly mIDs As List(Of Integer)
    Private ReadOnly mList As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
    Private ReadOnly mFile As New TextBox With {.Name = "FileName", .Text = "Measurements.txt", .Location = New Point(50, 8), .Width = 300}
    Private ReadOnly mStatus As New Label With {.AutoSize = True, .Location = New Point(10, 40)}
    ''' <summary>
    ''' WithEvents lets mExport_Click handle this button's Click through its Handles clause.
    ''' </summary>
    Private WithEvents mExport As New Button With {.Text = "Export", .Location = New Point(360, 6)}

    Public Sub New(ByVal Engine As PMEngine, ByVal MeasurementIDList As List(Of Integer))
        mEngine = Engine
        mIDs = MeasurementIDList
        Text = "Export measurement data"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(450, 300)
        ' Items are added in list order and never removed, so item i always stands for mIDs(i),
        ' which the export loop relies on.
        For Each id As Integer In MeasurementIDList
            Dim info As PMMeasurement = Engine.ReadMeasurementInfofromDatabase(id)
            ' An ID for which the engine returns no info is shown with its ID alone and starts
            ' unchecked, so it is exported only if checked by hand.
            mList.Items.Add(CStr(id) & " " & If(info Is Nothing, "", info.Name), info IsNot Nothing)
        Next
        Dim bottom As New Panel With {.Dock = DockStyle.Bottom, .Height = 65}
        bottom.Controls.AddRange(New Control() {New Label With {.Text = "File", .Location = New Point(10, 11), .AutoSize = True}, mFile, mExport, mStatus})
        Controls.Add(mList)
        Controls.Add(bottom)
    End Sub

    Private Sub mExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mExport.Click
        Dim count As Integer = 0
        ' Using disposes the export object even if a read or write throws; in that case the status
        ' line is not updated.
        Using target As IDataExport = DataExportManager.CreateExportObj(ExportType.Text)
            target.Open(mFile.Text)
            ' Header of nine tab-separated columns, in the same order as each data line.
            target.AddLine("ID" & vbTab & "Name" & vbTab & "Description" & vbTab & "Date" & vbTab & "Technician" & vbTab & "Model number" & vbTab & "Lv" & vbTab & "x" & vbTab & "y")
            For i As Integer = 0 To mIDs.Count - 1
                If Not mList.GetItemChecked(i) Then Continue For
                Dim m As PMMeasurement = mEngine.ReadMeasurementfromDatabase(mIDs(i))
                Dim color As CIEColor = m.GetAverageColor
                ' "s" gives the sortable yyyy-MM-ddTHH:mm:ss form; Lv keeps five significant
                ' digits (1234.567 becomes 1234.6) and x, y keep four decimals (0.31271 becomes
                ' 0.3127), with the current culture's decimal separator.
                target.AddLine(CStr(m.DatabaseID) & vbTab & m.Name & vbTab & m.Description & vbTab & m.MeasurementDateTime.ToString("s") & vbTab & m.Technician & vbTab & m.ModelNumber &
                               vbTab & color.Lv.ToString("G5") & vbTab & color.Cx.ToString("F4") & vbTab & color.Cy.ToString("F4"))
                count += 1
            Next
            target.Close()
        End Using
        ' GetFullPath resolves a relative file name against the current directory, so the status
        ' shows where the file was written.
        mStatus.Text = CStr(count) & " measurements exported to " & IO.Path.GetFullPath(mFile.Text)
    End Sub

End Class
