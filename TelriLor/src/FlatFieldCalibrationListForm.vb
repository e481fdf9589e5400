''' <summary>
''' Lists flat-field calibrations in a grid bound through a binding source to the shared master data
''' set, sorted by measurement type, bin levels, camera distance and f-number, and showing only rows
''' whose WillDeleteSw is 'n'. Load and delete both reload the data set via
''' ModGlobalCalibrations.RefreshCalibrationFlatFieldList and rebind, after which the delete button
''' is re-enabled only while more than one row shows. Double-click opens details and the edit button
''' passes the current row's id, while F1 picks a help topic from the row's type text.
''' </summary>
Friend Class FlatFieldCalibrationListForm

    ''' <summary>
    ''' GetSettings runs after InitializeComponent so the form's controls already exist when saved
    ''' settings are applied to them.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        RegistryAccess.GetSettings(Me)
    End Sub

    Private Sub FlatFieldCalibrationBindingNavigatorSaveItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Validate()
        Me.FlatFieldCalibrationBindingSource.EndEdit()

    End Sub

    ''' <summary>
    ''' Disables delete when the grid shows one row or none, so a listed calibration cannot be
    ''' deleted when it is the only one shown.
    ''' </summary>
    Private Sub CheckNumberofCalibrations()
        BindingNavigatorDeleteItem.Enabled = True
        If FlatFieldCalibrationDataGridView.Rows.Count <= 1 Then
            BindingNavigatorDeleteItem.Enabled = False
        End If
    End Sub
    Private Sub FlatFieldCalibrationListForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        RefreshGrid()

        BindingNavigatorDeleteItem.Enabled = True

        If FlatFieldCalibrationDataGridView.Rows.Count <= 1 Then
            BindingNavigatorDeleteItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The grid is unbound before the data set is replaced, then the binding source is reattached
    ''' with the same sort and filter, so rows marked for deletion stay hidden.
    ''' </summary>
    Private Sub RefreshGrid()
        CheckNumberofCalibrations()

        Me.FlatFieldCalibrationDataGridView.DataSource = Nothing

        PMSystem_MasterDataSet = ModGlobalCalibrations.RefreshCalibrationFlatFieldList(PMSystem_MasterDataSet)

        With FlatFieldCalibrationDataGridView
            Me.FlatFieldCalibrationBindingSource.DataSource = PMSystem_MasterDataSet
            Me.FlatFieldCalibrationBindingSource.DataMember = "FlatFieldCalibration"
            Me.FlatFieldCalibrationBindingSource.Sort = "MeasurementType, HorzBinLevel, VertBinLevel, CameraDistance, fNumber"

            Me.FlatFieldCalibrationBindingSource.Filter = "WillDeleteSw = 'n'"

            Me.FlatFieldCalibrationDataGridView.DataSource = FlatFieldCalibrationBindingSource
        End With

    End Sub

    ''' <summary>
    ''' The delete goes ahead only if CalibrationDeleteCheck returns True for this flat-field row
    ''' and its key column names. The row at the binding source's current position is removed with
    ''' constraints off, then the list is reloaded and rebound exactly as in RefreshGrid.
    ''' </summary>
    Private Sub BindingNavigatorDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click

        If CalibrationDeleteCheck(PMSystem_MasterDataSet, FlatFieldCalibrationBindingSource, "MEASUREMENTTYPE, HORIZONTALBINLEVEL, VERTICALBINLEVEL, CAMERATODISTANCE, FNUMBER", "FLATFIELD", "FLATFIELDCALIBRATION", "") = True Then

            Me.PMSystem_MasterDataSet.EnforceConstraints = False
            Me.FlatFieldCalibrationDataGridView.DataSource = Nothing

            FlatFieldCalibrationBindingSource.RemoveAt(FlatFieldCalibrationBindingSource.Position)

            PMSystem_MasterDataSet = ModGlobalCalibrations.RefreshCalibrationFlatFieldList(PMSystem_MasterDataSet)

            With FlatFieldCalibrationDataGridView
                Me.FlatFieldCalibrationBindingSource.DataSource = PMSystem_MasterDataSet
                Me.FlatFieldCalibrationBindingSource.DataMember = "FlatFieldCalibration"
                Me.FlatFieldCalibrationBindingSource.Sort = "MeasurementType, HorzBinLevel, VertBinLevel, CameraDistance, fNumber"
                Me.FlatFieldCalibrationBindingSource.Filter = "WillDeleteSw = 'n'"
                Me.FlatFieldCalibrationDataGridView.DataSource = FlatFieldCalibrationBindingSource
            End With
        End If

        CheckNumberofCalibrations()
    End Sub

    ''' <summary>
    ''' Cancelling stops the title-bar help button from entering its usual help mode, leaving help
    ''' to the HelpRequested handler.
    ''' </summary>
    Private Sub FlatFieldCalibrationListForm_HelpButtonClicked(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.HelpButtonClicked
        e.Cancel = True
    End Sub

    Private Sub FlatFieldCalibrationListForm_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Dim CurrentRow As DataGridViewRow
        Dim HelpContextID As Integer

        CurrentRow = Me.FlatFieldCalibrationDataGridView.CurrentRow
        If CurrentRow Is Nothing Then Exit Sub

        With PMSystem_MasterDataSet.FlatFieldCalibration

            ' The third cell selects the topic: "X-Ray Flat Field" opens topic 3004, "Open Flat
            ' Field" opens 3005, and any other text shows no help.
            Select Case CStr(CurrentRow.Cells.Item(2).Value)

                Case "X-Ray Flat Field"
                    HelpContextID = 3004
                    Help.ShowHelp(Me, SybeRioCS30.CurrentSettings.HelpFilePath, HelpNavigator.TopicId, HelpContextID)

                Case "Open Flat Field"
                    HelpContextID = 3005
                    Help.ShowHelp(Me, SybeRioCS30.CurrentSettings.HelpFilePath, HelpNavigator.TopicId, HelpContextID)

                Case Else

            End Select


        End With


    End Sub

    ''' <summary>
    ''' Double-clicking a calibration shows its details.
    ''' </summary>
    Private Sub FlatFieldCalibrationDataGridView_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles FlatFieldCalibrationDataGridView.CellDoubleClick
        ' A negative row index means the header was double-clicked, so no dialog opens.
        If e.RowIndex < 0 Then Exit Sub
        Using info As New FFInfoForm(New TelriLor.Calibration.FlatFieldCalibrationClass(CInt(FlatFieldCalibrationDataGridView.Rows(e.RowIndex).Cells(0).Value)))
            info.ShowDialog(Me)
        End Using
    End Sub

    Private Sub BindingNavigatorEditItem_Click(sender As Object, e As EventArgs) Handles BindingNavigatorEditItem.Click
        Dim CurrentRow As DataGridViewRow
        CurrentRow = Me.FlatFieldCalibrationDataGridView.CurrentRow
        If CurrentRow Is Nothing Then Exit Sub

        With CurrentRow
            ' DirectCast needs the first cell to hold an Integer already, unlike the CInt
            ' conversion used on double-click.
            EditCalibration(.Cells.Item(2).Value, DirectCast(.Cells.Item(0).Value, Integer))
        End With


    End Sub

End Class
