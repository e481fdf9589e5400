''' <summary>
''' Lists the users from the Users table in a grid and lets the operator add, edit or delete them,
''' with the create and edit dialogs delegated to the UserMaintenance object given to the
''' constructor. That object must be set before Load runs, because loading, deletion and the label
''' pass all read it. After every change the grid is refilled, and UserLevelsLabels writes each
''' row's permission description beside its numeric level. Deletion refuses to remove the only
''' administrator.
''' </summary>
Friend Class UserMaintenanceForm
    Private mUserMaintenanceObj As UserMaintenance

    Private Sub UserMaintenanceForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.UsersTableAdapter.Fill(Me.UserMaintenanceDataSet.Users)
        UserLevelsLabels()
        ' With no rows there is no current record for GetCurrentRowUserID to read, so delete and
        ' edit start disabled.
        If Not (UsersBindingSource.Count > 0) Then
            BindingNavigatorDeleteItem.Enabled = False
            EditToolStripButton.Enabled = False
        End If
    End Sub

    Private Sub BindingNavigatorDeleteItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorDeleteItem.Click
        Dim UserPermission As UserMaintenance.PermissionType
        Dim UserID As Integer = GetCurrentRowUserID(UserPermission)
        ' Deletion is blocked only when the admin count is exactly 1 and the selected row is an
        ' administrator; with a count of 2, either admin can be deleted.
        If (mUserMaintenanceObj.NbrAdminUsers = 1 And UserPermission = UserMaintenance.PermissionType.AdministratorType) Then
            MessageBox.Show(My.Resources.LastAdministratorMsg)
            Exit Sub
        End If
        ' Button2 makes No the default answer, and No returns before the database is touched.
        If MessageBox.Show(My.Resources.DeleteUserMsg, My.Resources.DeleteUserMsgHead, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
        ' The row is deleted in the database by ID, so the grid must be refilled afterwards to
        ' drop it.
        Me.UsersTableAdapter.DeletebyUserID(UserID)
        RefreshGrid()
    End Sub

    ''' <summary>
    ''' The ID is returned and the permission comes back through the ByRef argument. Current must
    ''' hold a row, since it is cast to DataRowView unchecked.
    ''' </summary>
    Private Function GetCurrentRowUserID(ByRef UserPermission As UserMaintenance.PermissionType) As Integer
        Dim currentRecord As DataRowView = CType(Me.UsersBindingSource.Current, DataRowView)
        Dim userRow As UserMaintenanceDataSet.UsersRow = CType(currentRecord.Row, UserMaintenanceDataSet.UsersRow)
        UserPermission = CType(userRow.UserPermissionLevel, UserMaintenance.PermissionType)
        Return userRow.UserID
    End Function

    Private Sub RefreshGrid()
        ' Clearing before the fill replaces the table's rows instead of merging, so rows deleted
        ' in the database vanish from the grid.
        Me.UsersTableAdapter.ClearBeforeFill = True
        Me.UsersTableAdapter.Fill(Me.UserMaintenanceDataSet.Users)
        UserLevelsLabels()
    End Sub

    Private Sub UserLevelsLabels()
        ' Note, this is not very elegant, but since the individual UserLevels are saved in 
        ' another class instance, and we decided this needed to be DB-driven, not enumeration-driven,
        ' I'm using this brute force approach, looping through all the rows and nested loop through the Levels
        Dim NbrRows As Integer = UsersDataGridView.RowCount
        Dim PermissionLevels() As ListItem = mUserMaintenanceObj.AllPermissionLevels
        Dim CurrentLevel As Integer
        For Index As Integer = 0 To NbrRows - 1
            ' The numeric level is read from the UserPermissionLevelVal column.
            CurrentLevel = CType(Me.UsersDataGridView.Rows(Index).Cells(UserPermissionLevelValColumn.Index).Value, Integer)
            ' This is a linear search by ID; for level 2 against IDs 1, 2, 3 it stops at the
            ' second entry, and a level with no match leaves the description cell unchanged.
            For SubIndex As Integer = 0 To PermissionLevels.GetUpperBound(0)
                If CurrentLevel = PermissionLevels(SubIndex).ID Then
                    Me.UsersDataGridView.Rows(Index).Cells(UserPermissionLevelColumn.Index).Value = PermissionLevels(SubIndex).Description
                    Exit For
                End If
            Next

        Next
    End Sub

    Public Sub New(ByVal UserMaintenanceObj As UserMaintenance)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        mUserMaintenanceObj = UserMaintenanceObj
    End Sub

    ''' <summary>
    ''' Edited rows need their descriptions rewritten, so the label pass runs again after
    ''' validation.
    ''' </summary>
    Private Sub UsersDataGridView_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles UsersDataGridView.Validated
        UserLevelsLabels()
    End Sub

    ''' <summary>
    ''' Added rows arrive without a description, so all rows are relabelled.
    ''' </summary>
    Private Sub UsersDataGridView_RowsAdded(ByVal sender As Object, ByVal e As DataGridViewRowsAddedEventArgs) Handles UsersDataGridView.RowsAdded
        UserLevelsLabels()
    End Sub

    Private Sub UsersDataGridView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles UsersDataGridView.DoubleClick, EditToolStripButton.Click
        Dim UserPermission As UserMaintenance.PermissionType
        ' With no current row there is no user to edit.
        If Me.UsersBindingSource.Current Is Nothing Then Exit Sub
        mUserMaintenanceObj.ShowEditUserForm(GetCurrentRowUserID(UserPermission))
        RefreshGrid()
    End Sub

    Private Sub BindingNavigatorAddNewItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BindingNavigatorAddNewItem.Click
        mUserMaintenanceObj.ShowCreateUserForm()
        RefreshGrid()
    End Sub

    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        ' The toolbar button and the form's help request open the same topic.
        Help.ShowHelp(Me, CommonFunctions.HelpPath(), HelpNavigator.Topic, CommonFunctions.HelpTopicPrefix() & "User Maintenance.htm")
    End Sub

    Private Sub UserMaintenanceForm_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Help.ShowHelp(Me, CommonFunctions.HelpPath(), HelpNavigator.Topic, CommonFunctions.HelpTopicPrefix() & "User Maintenance.htm")
    End Sub


End Class
