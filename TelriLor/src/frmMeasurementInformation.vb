Imports SybeRio

''' <summary>
''' Shows a measurement's information (name, technician, model number, notes) and lets the user
''' change it. OK stores the edits in the measurement shown; with a write delegate it is also
''' written to the database.
''' </summary>
Public Class frmMeasurementInformation
    Inherits Form

    Friend WithEvents txtMeasurementName As New TextBox With {.Name = "txtMeasurementName"}
    Private WithEvents txtTechnician As New TextBox With {.Name = "txtTechnician"}
    Private WithEvents txtModelNumber As New TextBox With {.Name = "txtModelNumber"}
    Private WithEvents txtNotes As New TextBox With {.Name = "txtNotes"}
    Private WithEvents btnOK As New Button
    Private WithEvents btnCancel As New Button

    ''' <summary>
    ''' The form the dialog is shown over.
    ''' </summary>
    Public MyParent As Form
    ''' <summary>
    ''' The measurement the dialog was opened for.
    ''' </summary>
    Public mPMMeasIn As PMMeasurement
    Public IsNewMeasurement As Boolean
    Public mPMEngineObj As PMEngine
    ''' <summary>
    ''' True when the dialog was closed without OK.
    ''' </summary>
    Public Canceled As Boolean = True

    Private mShown As PMMeasurement
    Private mWriteDelegate As PMMeasurement.writeToDatabaseDelegate

    Public Sub New()
        Text = My.Resources.MeasurementInformationString
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False
        MaximizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 250)
        Dim top As Integer = 10
        For Each entry As KeyValuePair(Of String, TextBox) In New KeyValuePair(Of String, TextBox)() {
                New KeyValuePair(Of String, TextBox)("Name", txtMeasurementName),
                New KeyValuePair(Of String, TextBox)("Technician", txtTechnician),
                New KeyValuePair(Of String, TextBox)("Model number", txtModelNumber),
                New KeyValuePair(Of String, TextBox)("Notes", txtNotes)}
            Controls.Add(New Label With {.Text = entry.Key, .Location = New Point(10, top + 3), .AutoSize = True})
            entry.Value.Location = New Point(110, top)
            entry.Value.Width = 240
            Controls.Add(entry.Value)
            top += 30
        Next
        txtNotes.Multiline = True
        txtNotes.Height = 70
        btnOK.Text = "OK"
        btnOK.Location = New Point(190, 215)
        btnCancel.Text = "Cancel"
        btnCancel.Location = New Point(275, 215)
        Controls.Add(btnOK)
        Controls.Add(btnCancel)
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    ''' <summary>
    ''' Shows the information of Measurement and, on OK, stores the edits in Target (and writes it
    ''' through WriteDelegate when one is given). Settings is the engine's settings database; the
    ''' dialog keeps nothing there.
    ''' </summary>
    Public Function DoShowDialog(ByVal Measurement As PMMeasurement, ByVal Target As PMMeasurement, ByVal Settings As DBSettings,
                                 Optional ByVal WriteDelegate As PMMeasurement.writeToDatabaseDelegate = Nothing) As DialogResult
        mShown = Target
        mWriteDelegate = WriteDelegate
        txtMeasurementName.Text = Measurement.Name
        txtTechnician.Text = Measurement.Technician
        txtModelNumber.Text = Measurement.ModelNumber
        txtNotes.Text = Measurement.Notes
        Return ShowDialog(MyParent)
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        If mShown IsNot Nothing Then
            mShown.Name = txtMeasurementName.Text.Trim
            mShown.Technician = txtTechnician.Text
            mShown.ModelNumber = txtModelNumber.Text
            mShown.Notes = txtNotes.Text
            If mWriteDelegate IsNot Nothing Then mWriteDelegate(mShown)
        End If
        Canceled = False
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Canceled = True
        DialogResult = DialogResult.Cancel
    End Sub

End Class
