Imports System.Collections.Specialized

''' <summary>
''' The filter shift adjustment tool: for the kind of filter chosen (color filters, ND filters, or
''' the XB filter of the measurement setup's color calibration), the shift in pixels across and
''' down of each filter's image. OK keeps the shifts in the camera information.
''' </summary>
Public Class FilterShiftAdjustForm
    Inherits Form

    Private ReadOnly mCamera As CameraInformationCls
    Private ReadOnly mXBPosition As Integer
    Private ReadOnly mKinds As StringDictionary
    Private WithEvents mKind As New ComboBox With {.Name = "Kind", .DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Top}
    Private ReadOnly mGrid As New DataGridView With {.Name = "Shifts", .Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False}
    Private WithEvents mOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Private ReadOnly mShown As New List(Of Integer)
    Private mShownKind As String = ""
    ''' <summary>
    ''' The shifts as edited, by kind ("C" color, "N" ND) and position.
    ''' </summary>
    Private ReadOnly mShifts As New Dictionary(Of String, PointF)

    ''' <summary>
    ''' Kinds maps each kind's label to its code (C color, N ND, X XB); Order lists the labels in
    ''' the order they are offered.
    ''' </summary>
    Public Sub New(ByVal CameraInformation As CameraInformationCls, ByVal Kinds As StringDictionary, ByVal Order As Collection, ByVal XBPosition As Integer)
        mCamera = CameraInformation
        mKinds = Kinds
        mXBPosition = XBPosition
        Text = "Filter shift adjustment"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(360, 240)
        For i As Integer = 0 To CameraInformation.NbrColorFilters - 1
            mShifts("C" & CStr(i)) = CameraInformation.ColorFilterShift(i)
        Next
        For i As Integer = 0 To CameraInformation.NbrNDFilters - 1
            mShifts("N" & CStr(i)) = CameraInformation.NDFilterShift(i)
        Next
        mGrid.Columns.Add("Filter", "Filter")
        mGrid.Columns.Add("XShift", "X shift")
        mGrid.Columns.Add("YShift", "Y shift")
        mGrid.Columns("Filter").ReadOnly = True
        Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 35, .FlowDirection = FlowDirection.RightToLeft}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
        buttons.Controls.AddRange(New Control() {cancel, mOK})
        Controls.Add(mGrid)
        Controls.Add(mKind)
        Controls.Add(buttons)
        AcceptButton = mOK
        CancelButton = cancel
        For Each label As String In Order
            mKind.Items.Add(label)
        Next
        mKind.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Keeps the shifts of the rows shown.
    ''' </summary>
    Private Sub KeepRows()
        mGrid.EndEdit()
        For i As Integer = 0 To mShown.Count - 1
            mShifts(mShownKind & CStr(mShown(i))) = New PointF(CSng(mGrid("XShift", i).Value), CSng(mGrid("YShift", i).Value))
        Next
    End Sub

    Private Sub mKind_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles mKind.SelectedIndexChanged
        KeepRows()
        mGrid.Rows.Clear()
        mShown.Clear()
        Dim code As String = mKinds(CStr(mKind.SelectedItem))
        mShownKind = If(code = "N", "N", "C")
        If code = "C" Then
            For i As Integer = 0 To mCamera.NbrColorFilters - 1
                If mCamera.ColorFilterInstalled(i) Then mShown.Add(i)
            Next
        ElseIf code = "N" Then
            For i As Integer = 0 To mCamera.NbrNDFilters - 1
                mShown.Add(i)
            Next
        ElseIf mXBPosition >= 0 AndAlso mXBPosition < mCamera.NbrColorFilters Then
            mShown.Add(mXBPosition)
        End If
        For Each position As Integer In mShown
            Dim shift As PointF = mShifts(mShownKind & CStr(position))
            mGrid.Rows.Add(If(mShownKind = "N", mCamera.NDFilterDescription(position), mCamera.ColorFilterDescription(position)), shift.X, shift.Y)
        Next
    End Sub

    Private Sub mOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mOK.Click
        KeepRows()
        For i As Integer = 0 To mCamera.NbrColorFilters - 1
            mCamera.ColorFilterShift(i) = mShifts("C" & CStr(i))
        Next
        For i As Integer = 0 To mCamera.NbrNDFilters - 1
            mCamera.NDFilterShift(i) = mShifts("N" & CStr(i))
        Next
    End Sub

End Class
