''' <summary>
''' Serves as one dialog for five jobs chosen at construction: logging in, changing a password,
''' editing a user, creating a user, and creating the first administrator. The constructor stores
''' the mode and an optional user ID. Load then builds the Simple3Des encrypter, loads that user's
''' name, decrypted password and permission level, and shows or hides panels to fit the mode.
''' OK_Click looks up the typed name with ReadUserID and validates it for the mode. On a failed
''' check it shows a message and leaves the dialog open; otherwise it saves through SaveUser or logs
''' in, then closes. Callers read Successful after the dialog closes.
''' </summary>
Friend Class LoginForm

    ''' <summary>
    ''' Stays False on cancel and on every failed check, because only a branch that runs to
    ''' completion sets it before Close.
    ''' </summary>
    Private mSuccessful As Boolean = False
    Private mUserMaintenanceObj As UserMaintenance
    Friend Enum LoginFormType
        LoginType
        ChangePasswordType
        EditUserType
        CreateUserType
        Create1stAdmin
    End Enum
    ''' <summary>
    ''' Set once in the constructor and never changed, it selects the layout in Load and the
    ''' branches taken in OK_Click and SaveUser.
    ''' </summary>
    Private CurrentFormType As LoginFormType
    ''' <summary>
    ''' Created in Load, so LoadUserInfo and SaveUser rely on Load having run first.
    ''' </summary>
    Private Encrypter As Simple3Des

    Private mUserID As Integer = -1 'holds the UserID passed to the form, or -1 if none was given

    'variables to store the loaded user's info
    Private mUser As String
    Private mPassword As String
    ''' <summary>
    ''' This default stays when no user is loaded, so in create-user mode it is the level passed to
    ''' the combo box selection.
    ''' </summary>
    Private mUserPermissionLevel As UserMaintenance.PermissionType = UserMaintenance.PermissionType.AdministratorType

    Private mLogoVisible As Boolean 'is a property to determine if the logo is displayed on the dialog box

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' Looks up the typed name once; -1 means no row has that name, and each mode below reads
        ' that result differently.
        Dim NewUserID As Integer = ReadUserID()

        Select Case CurrentFormType
            Case LoginFormType.LoginType
                ' The found user's stored password is decrypted into mPassword so it can be
                ' compared as plain text with what was typed.
                If NewUserID <> -1 Then
                    LoadUserInfo(NewUserID)
                Else
                    MessageBox.Show(My.Resources.UsernameIncorrectMsg, My.Resources.UserLoginMsgHead, MessageBoxButtons.OK)
                    Exit Sub
                End If

                If PasswordMaskedTextBox.Text = mPassword Then
                    ' Marks this ID as the current user on the UserMaintenance object shared with
                    ' the caller.
                    mUserMaintenanceObj.SetUser(NewUserID)
                    mSuccessful = True
                Else
                    MessageBox.Show(My.Resources.UsernameIncorrectMsg, My.Resources.UserLoginMsgHead, MessageBoxButtons.OK)
                    Exit Sub
                End If
            Case LoginFormType.Create1stAdmin, LoginFormType.CreateUserType
                If UsernameTextBox.Text = "" Then
                    MessageBox.Show(My.Resources.EnterUsernameMsg, My.Resources.CreateUserMsgHead, MessageBoxButtons.OK)
                    Exit Sub
                End If

                ' When creating, any existing row with the typed name is a conflict.
                If NewUserID <> -1 Then
                    MessageBox.Show(My.Resources.UsernameExistsMsg, My.Resources.CreateUserMsgHead, MessageBoxButtons.OK)
                    Exit Sub
                End If

                If PasswordMaskedTextBox.Text <> PasswordMaskedTextBox2.Text Then
                    MessageBox.Show(My.Resources.PasswordMatchMsg, My.Resources.CreateUserMsgHead, MessageBoxButtons.OK)
                    Exit Sub
                End If

                NewUserID = SaveUser()

                ' Only the first administrator is made the current user right after creation; an
                ' ordinary new user is only saved.
                If CurrentFormType = LoginFormType.Create1stAdmin Then
                    mUserMaintenanceObj.SetUser(NewUserID)
                End If

                mSuccessful = True

            Case LoginFormType.EditUserType
                If UsernameTextBox.Text = "" Then
                    MessageBox.Show(My.Resources.EnterUsernameMsg, My.Resources.CreateUserMsgHead, MessageBoxButtons.OK)
                    Exit Sub
                End If

                'changing the user name to one that already exists is not allowed
                If (mUserID <> NewUserID) And (NewUserID <> -1) Then
                    MessageBox.Show(My.Resources.UsernameExistsMsg, My.Resources.CreateUserMsgHead, MessageBoxButtons.OK)
                    Exit Sub
                End If

                If PasswordMaskedTextBox.Text <> PasswordMaskedTextBox2.Text Then
                    MessageBox.Show(My.Resources.PasswordMatchMsg, My.Resources.CreateUserMsgHead, MessageBoxButtons.OK)
                    Exit Sub
                End If

                NewUserID = SaveUser()
                mSuccessful = True
            ' The username panel is hidden in this mode, so no name check runs; SaveUser changes
            ' only the password of the row for mUserID.
            Case LoginFormType.ChangePasswordType
                If PasswordMaskedTextBox.Text <> PasswordMaskedTextBox2.Text Then
                    MessageBox.Show(My.Resources.PasswordMatchMsg, My.Resources.CreateUserMsgHead, MessageBoxButtons.OK)
                    Exit Sub
                End If

                SaveUser()
                mSuccessful = True
        End Select

        ' Reached only when a branch finishes without Exit Sub.
        Close()
    End Sub

    ''' <summary>
    ''' Create modes build a new row; the other modes reload the row for mUserID and read index 0,
    ''' so that row must exist. The password is encrypted before storing in every mode. Create modes
    ''' return the ID read back after Update, and the other modes return the existing row's UserID.
    ''' </summary>
    Private Function SaveUser() As Integer
        Dim usersDataSet As New UserMaintenanceDataSet
        Dim NewUserID As Integer = 0
        Dim UserRow As UserMaintenanceDataSet.UsersRow

        If (CurrentFormType = LoginFormType.CreateUserType) Or (CurrentFormType = LoginFormType.Create1stAdmin) Then
            UserRow = usersDataSet.Users.NewUsersRow
        Else
            mUserMaintenanceObj.UserMaintenanceTA.FillbyUserID(usersDataSet.Users, mUserID)
            UserRow = usersDataSet.Users(0)
            NewUserID = UserRow.UserID
        End If

        If CurrentFormType <> LoginFormType.ChangePasswordType Then 'on change password don't change username or permissions
            UserRow.UserName = UsernameTextBox.Text
            ' The permission level is taken from the ID of the selected combo box item.
            UserRow.UserPermissionLevel = CommonFunctions.GetListItemIDfromComboBox(UserPermissionsComboBox)
        End If
        UserRow.UserPassword = Encrypter.EncryptData(PasswordMaskedTextBox.Text)

        If (CurrentFormType = LoginFormType.CreateUserType) Or (CurrentFormType = LoginFormType.Create1stAdmin) Then
            usersDataSet.Users.AddUsersRow(UserRow)
        End If

        mUserMaintenanceObj.UserMaintenanceTA.Update(usersDataSet.Users)
        ' A new row's ID is not known before Update, so it is fetched from the table adapter
        ' afterwards.
        If (CurrentFormType = LoginFormType.CreateUserType) Or (CurrentFormType = LoginFormType.Create1stAdmin) Then NewUserID = CInt(mUserMaintenanceObj.UserMaintenanceTA.GetUserID())

        Return NewUserID
    End Function

    'Used to signify if the changes were saved or not.
    Public ReadOnly Property Successful() As Boolean
        Get
            Return mSuccessful
        End Get
    End Property

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Close()
    End Sub

    Private Sub LoginForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Encrypter = New Simple3Des("ENCRYPTION_KEY_PLACEHOLDER")

        ' Loading here lets login mode prefill the name, and edit mode prefill the name, password
        ' and level.
        If mUserID <> -1 Then LoadUserInfo(mUserID)

        Select Case CurrentFormType
            Case LoginFormType.LoginType
                ReenterPanel.Visible = False
                PermissionLevelPanel.Visible = False
                AdminWarningPanel.Visible = False

                Text = My.Resources.LoginFormString

                UsernameTextBox.Text = mUser
            Case LoginFormType.EditUserType

                AdminWarningPanel.Visible = False

                Text = My.Resources.EditUserString

                UsernameTextBox.Text = mUser
                ' The decrypted password goes into both boxes, so saving an edit without touching
                ' them still passes the match check in OK_Click.
                PasswordMaskedTextBox.Text = mPassword
                PasswordMaskedTextBox2.Text = mPassword
                CommonFunctions.LoadComboBoxNoSelect(UserPermissionsComboBox, mUserMaintenanceObj.AllowedPermissionLevels)
                CommonFunctions.SetComboBoxtoListItemID(UserPermissionsComboBox, mUserPermissionLevel)
            Case LoginFormType.ChangePasswordType

                AdminWarningPanel.Visible = False
                UsernamePanel.Visible = False
                PermissionLevelPanel.Visible = False

                Text = My.Resources.ChangePasswordString + ":  " + mUser
            Case LoginFormType.CreateUserType

                AdminWarningPanel.Visible = False

                CommonFunctions.LoadComboBoxNoSelect(UserPermissionsComboBox, mUserMaintenanceObj.AllowedPermissionLevels)
                CommonFunctions.SetComboBoxtoListItemID(UserPermissionsComboBox, mUserPermissionLevel)
                Text = My.Resources.CreateNewUserString
            Case LoginFormType.Create1stAdmin
                CommonFunctions.LoadComboBoxNoSelect(UserPermissionsComboBox, mUserMaintenanceObj.AllowedPermissionLevels)
                ' Selects the list item with ID 0 and disables the combo box, so the first account
                ' cannot be given another level.
                CommonFunctions.SetComboBoxtoListItemID(UserPermissionsComboBox, 0)
                UserPermissionsComboBox.Enabled = False
                Text = My.Resources.CreateNewAdministratorString
        End Select

        ' Turning AutoSize off and on again makes the form size itself again around the panels
        ' left visible.
        AutoSize = False
        AutoSize = True
    End Sub

    Sub New(ByVal UserMaintenanceObj As UserMaintenance, ByVal FType As LoginFormType, Optional ByVal UserID As Integer = -1)

        ' This call is required by the designer.
        InitializeComponent()

        mUserMaintenanceObj = UserMaintenanceObj
        CurrentFormType = FType
        mUserID = UserID
    End Sub

    ''' <summary>
    ''' Returns the first matching row's UserID, or -1 when no row matches; an empty name box is
    ''' looked up like any other text.
    ''' </summary>
    Private Function ReadUserID() As Integer
        Dim usersDataTable As UserMaintenanceDataSet.UsersDataTable

        usersDataTable = mUserMaintenanceObj.UserMaintenanceTA.GetDataByUserName(UsernameTextBox.Text)

        If usersDataTable.Count = 0 Then
            Return -1
        Else
            Return usersDataTable(0).UserID
        End If
    End Function

    Private Sub LoadUserInfo(ByVal UserID As Integer)
        Dim usersDataTable As UserMaintenanceDataSet.UsersDataTable

        usersDataTable = mUserMaintenanceObj.UserMaintenanceTA.GetDatabyUserID(UserID)

        ' The fields are left unchanged unless exactly one row matches.
        If usersDataTable IsNot Nothing And usersDataTable.Count = 1 Then
            mUser = usersDataTable(0).UserName
            ' Passwords are stored encrypted and decrypted here, so OK_Click and Load work with
            ' plain text.
            mPassword = Encrypter.DecryptData(usersDataTable(0).UserPassword)
            mUserPermissionLevel = usersDataTable(0).UserPermissionLevel
        End If
    End Sub

    Private Sub ClearUserInfo()
        mUser = ""
        mPassword = ""
        mUserPermissionLevel = UserMaintenance.PermissionType.AdministratorType
    End Sub

    Public Property LogoVisible() As Boolean
        Get
            Return mLogoVisible
        End Get
        Set(ByVal NewVal As Boolean)
            mLogoVisible = NewVal
            ' The setter also shows or hides Panel2 at once, keeping it in step with the stored
            ' value.
            Panel2.Visible = NewVal
        End Set
    End Property
End Class
