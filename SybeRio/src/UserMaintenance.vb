Option Strict Off
Option Explicit On
Imports System.IO

Public Class UserMaintenance
    Inherits Object

    Friend UserMaintenanceTA As New UserMaintenanceDataSetTableAdapters.UsersTableAdapter()
 
    Private mAllowedPermissionLevels() As ListItem 'Index 1, 2, or 3
    Private Shared mInitialized As Boolean = UserMaintenance.ResetUserMaintenanceDatabase()

    '---------------------------------------------------------
    ' Name:     ShowLoginForm
    ' Purpose:  If the user closes the UserMaintenanceForm and the login form
    '           needs to be displayed for user login, this function can be called.
    ' RevHist:  7/15/2010 Created
    '---------------------------------------------------------
    Function ShowLoginForm(Optional ByVal UserID As Integer = -1) As Boolean
        Dim LoginFrm As LoginForm

        If NbrAdminUsers < 1 Then
            ShowLoginForm = CreateAdminUser()
        Else
            LoginFrm = New LoginForm(Me, LoginForm.LoginFormType.LoginType, UserID)
            LoginFrm.LogoVisible = Me.mLogoVisible
            LoginFrm.ShowDialog()
            ShowLoginForm = LoginFrm.Successful
        End If

    End Function

    '---------------------------------------------------------
    ' Name:     ShowChangePasswordForm
    ' Purpose:  Allows the current user to change his password
    '           without having to go via UserMaintenanceForm
    ' RevHist:  7/15/2010 Created
    '---------------------------------------------------------
    Public Sub ShowChangePasswordForm()
        Dim LoginFrm As LoginForm

        If mCurrentUserID = -1 Then
            MessageBox.Show("No one is currently logged in.  Password can't be changed.", "Change Password", MessageBoxButtons.OK)
        Else 'Launch form only if there's a user to edit
            LoginFrm = New LoginForm(Me, LoginForm.LoginFormType.ChangePasswordType, mCurrentUserID)
            LoginFrm.ShowDialog()
        End If
    End Sub

    '---------------------------------------------------------
    ' Name:     ShowEditUserForm
    ' RevHist:  7/15/2010 Created
    '---------------------------------------------------------
    Friend Sub ShowEditUserForm(ByVal UserID As Integer)
        Dim LoginFrm As LoginForm

        LoginFrm = New LoginForm(Me, LoginForm.LoginFormType.EditUserType, UserID)
        LoginFrm.ShowDialog()

    End Sub

    '---------------------------------------------------------
    ' Name:     ShowCreateUserForm
    ' RevHist:  7/15/2010 Created
    '---------------------------------------------------------
    Friend Function ShowCreateUserForm() As Boolean
        Dim LoginFrm As LoginForm

        LoginFrm = New LoginForm(Me, LoginForm.LoginFormType.CreateUserType)
        LoginFrm.ShowDialog()

        ShowCreateUserForm = LoginFrm.Successful

    End Function

    '---------------------------------------------------------
    ' Name:     ShowUserMaintenanceForm
    ' Purpose:  Allow to process set changes.
    ' RevHist:  7/15/2010 Created
    '           8/30/10 Added start-up logic to create 1st admin user
    '---------------------------------------------------------
    Public Sub ShowUserMaintenanceForm()
        Dim UserForm As UserMaintenanceForm

        If NbrAdminUsers < 1 Then
            'no admin level users.  Exit if 1st admin user creation fails
            If Not CreateAdminUser() Then Exit Sub
        End If

        'Verify current user is an administrator
        If mCurrentUserPermissionLevel = PermissionType.AdministratorType Then
            'valid user logged in, so show user maintenance form
            UserForm = New UserMaintenanceForm(Me)
            UserForm.ShowDialog()
        Else
            'Not logged in with required admin privelages
            MessageBox.Show("You must be logged in as an administrator.", "Edit User", MessageBoxButtons.OK)
        End If
    End Sub

    Public ReadOnly Property AllowedPermissionLevels() As ListItem()
        Get
            Return mAllowedPermissionLevels
        End Get
    End Property

    Friend ReadOnly Property AllPermissionLevels() As ListItem()
        Get
            Dim PLevels() As ListItem

            ReDim PLevels(2)
            PLevels(0) = New ListItem(PermissionType.AdministratorType, "Administrator")
            PLevels(1) = New ListItem(PermissionType.EngineerType, "Engineer")
            PLevels(2) = New ListItem(PermissionType.OperatorType, "Operator")

            Return PLevels
        End Get
    End Property

    '---------------------------------------------------------
    ' Name:     CreateAdminUser
    ' Purpose:  If no users exist, then create an admin user
    ' RevHist:  8/30/10 Created
    '---------------------------------------------------------
    Private Function CreateAdminUser() As Boolean
        Dim LoginFrm As LoginForm

        LoginFrm = New LoginForm(Me, LoginForm.LoginFormType.Create1stAdmin)

        LoginFrm.ShowDialog()

        CreateAdminUser = LoginFrm.Successful

    End Function
  
    '---------------------------------------------------------
    ' Name:     SetNbrPermissionLevels
    '---------------------------------------------------------
    Public Sub SetNbrPermissionLevels(ByVal NbrLevels As NbrPermissionLevels)

        If NbrLevels = UserMaintenance.NbrPermissionLevels.ThreeLevels Then

            ReDim mAllowedPermissionLevels(2)
            mAllowedPermissionLevels(0) = New ListItem(PermissionType.AdministratorType, "Administrator")
            mAllowedPermissionLevels(1) = New ListItem(PermissionType.EngineerType, "Engineer")
            mAllowedPermissionLevels(2) = New ListItem(PermissionType.OperatorType, "Operator")

        ElseIf NbrLevels = UserMaintenance.NbrPermissionLevels.TwoLevels Then

            ReDim mAllowedPermissionLevels(1)
            mAllowedPermissionLevels(0) = New ListItem(PermissionType.AdministratorType, "Administrator")
            mAllowedPermissionLevels(1) = New ListItem(PermissionType.OperatorType, "Operator")

        Else

            ReDim mAllowedPermissionLevels(0)
            mAllowedPermissionLevels(0) = New ListItem(PermissionType.AdministratorType, "Administrator")

        End If


    End Sub


    '---------------------------------------------------------
    ' Name:     New
    ' Purpose:  Constructor for UserMaintenance class.
    ' RevHist:  7/16/2010 Created
    '---------------------------------------------------------
    Public Sub New(Optional ByVal NbrLevels As NbrPermissionLevels = UserMaintenance.NbrPermissionLevels.TwoLevels)

        SetNbrPermissionLevels(NbrLevels)
        Initialize()
    End Sub

    '---------------------------------------------------------
    ' Name:     ResetUserMaintenanceDatabase
    ' Purpose:  Called from the shared initializer to set-up the user-maintenance
    '           databaase pathing.
    ' RevHist: 8/27/2010 Modified to check if the Microsoft Access update was
    '          installed.  If so, then the MDB file must be convered to a SQL CE
    '          database
    '          8/30/2010 .  Removed code to add admin and operator users
    '----------------------------------------------------------
    Private Shared Function ResetUserMaintenanceDatabase() As Boolean
        Dim AppDataPath As String, DBpath As String, EmptyDBPath As String
        Dim NewPath As String, ConnectStr As String

        AppDataPath = SybeRio.CommonFunctions.AppDataFolder(SybeRio.CommonFunctions.CurrentApplicationName.ToString())
        DBpath = AppDataPath & "\UserMaintenance.sdf"

        If Not My.Computer.FileSystem.DirectoryExists(AppDataPath) Then
            My.Computer.FileSystem.CreateDirectory(AppDataPath)
        End If

        If Not My.Computer.FileSystem.FileExists(DBpath) Then
            'no user maintenance database file (.sdf) exists, so copy
            EmptyDBPath = SybeRio.CommonFunctions.DLLPath() & "\UserMaintenance\UserMaintenance.mdb"

            If Not My.Computer.FileSystem.FileExists(EmptyDBPath) Then
                EmptyDBPath = SybeRio.CommonFunctions.DLLPath() & "\UserMaintenance\UserMaintenance_Master.sdf"
                If Not My.Computer.FileSystem.FileExists(EmptyDBPath) Then
                    MsgBox("Cannot find: " & EmptyDBPath)
                    Return False
                Else
                    My.Computer.FileSystem.CopyFile(EmptyDBPath, DBpath)
                End If
            Else
                'Microsoft Access version exists for some reason, so we'll copy
                'the .mdb file to the user's app folder and convert it to SQL CE.
                NewPath = AppDataPath & "\" & Path.GetFileName(EmptyDBPath)
                My.Computer.FileSystem.CopyFile(EmptyDBPath, NewPath, True)
                ConnectStr = My.Settings.CEUserMaintenanceConnectionString
                SybeRio.CommonFunctions.ConvertDatabaseToSqlCE(NewPath, ConnectStr)
            End If

        End If

        'DB directory and file exist.  Let's save it to the application setting
        'for database access via the TableAdapters.
        My.Settings.NewUserMaintenanceConnectionString = "Max Database Size=4090;Data Source=" & DBpath
        My.Settings.ConfigureUserMaintenanceConnection()

        Return True

    End Function

    '-------------------------------------------------------------------------------
    Private Sub Initialize()

        mCurrentUserName = ""
        mCurrentUserPermissionLevel = PermissionType.NoOne
        mCurrentUserID = -1

    End Sub

    Private mCurrentUserName As String
    Public ReadOnly Property CurrentUserName() As String
        Get
            CurrentUserName = mCurrentUserName
        End Get
    End Property

    Private mCurrentUserPermissionLevel As PermissionType
    Public ReadOnly Property CurrentUserPermissionLevel() As PermissionType
        Get
            CurrentUserPermissionLevel = mCurrentUserPermissionLevel
        End Get
    End Property


    Private mCurrentUserID As Integer
    Public ReadOnly Property CurrentUserID() As Integer
        Get
            CurrentUserID = mCurrentUserID
        End Get
    End Property


    Private mLogoVisible As Boolean = True
    Public Property LogoVisible() As Boolean
        Set(ByVal Value As Boolean)
            mLogoVisible = Value
        End Set
        Get
            LogoVisible = mLogoVisible
        End Get
    End Property

   

    '---------------------------------------------------------
    ' Name:     NbrUsers
    ' Purpose:  Returns number of users.
    '---------------------------------------------------------
    Public ReadOnly Property NbrUsers() As Integer
        Get
            NbrUsers = UserMaintenanceTA.CountUsers()
        End Get
    End Property

    '---------------------------------------------------------
    ' Name:     NbrAdminUsers
    ' Purpose:  Returns number of Admin users.
    '---------------------------------------------------------
    Public ReadOnly Property NbrAdminUsers() As Integer
        Get
            Dim ResultCount As Integer = UserMaintenanceTA.CountParticularTypeofUser(PermissionType.AdministratorType)
            NbrAdminUsers = ResultCount
        End Get
    End Property

    '---------------------------------------------------------
    ' Name:     SetUser
    ' Purpose:  Sets class to a particular user
    '---------------------------------------------------------
    Friend Sub SetUser(ByVal UserID As Integer)
        Dim DataTable As UserMaintenanceDataSet.UsersDataTable

        DataTable = UserMaintenanceTA.GetDatabyUserID(UserID)

        mCurrentUserID = UserID
        mCurrentUserName = DataTable(0).UserName
        mCurrentUserPermissionLevel = CType(DataTable(0).UserPermissionLevel, PermissionType)

    End Sub

    '---------------------------------------------------------
    ' Name:     LogoutCurrentUser
    ' Purpose:  Forces login for current user to end
    ' RevHist:  7/15/10 Created
    '---------------------------------------------------------
    Public Sub LogoutCurrentUser()

        Initialize() 'Effectively logs out user

    End Sub

    '---------------------------------------------------------
    ' ENUMERATIONS
    '---------------------------------------------------------
    Public Enum NbrPermissionLevels
        OneLevel = 1
        TwoLevels = 2
        ThreeLevels = 3
    End Enum

    Public Enum PermissionType
        NoOne = -1
        AdministratorType = 0
        OperatorType = 1
        EngineerType = 2
    End Enum

End Class

'------------------------------------------------------------------------------
NotInheritable Class Simple3Des
    Private TripleDes As New System.Security.Cryptography.TripleDESCryptoServiceProvider

    Private Function TruncateHash( _
        ByVal key As String,
        ByVal length As Integer) _
        As Byte()

        Dim sha1 As New System.Security.Cryptography.SHA1CryptoServiceProvider

        ' Hash the key.
        Dim keyBytes() As Byte = _
            System.Text.Encoding.Unicode.GetBytes(key)
        Dim hash() As Byte = sha1.ComputeHash(keyBytes)

        ' Truncate or pad the hash.
        ReDim Preserve hash(length - 1)
        Return hash
    End Function
    Sub New(ByVal key As String)
        ' Initialize the crypto provider.
        TripleDes.Key = TruncateHash(key, TripleDes.KeySize \ 8)
        TripleDes.IV = TruncateHash("", TripleDes.BlockSize \ 8)
    End Sub

    Public Function EncryptData( _
            ByVal plaintext As String) As String

        ' Convert the plaintext string to a byte array. 
        Dim plaintextBytes() As Byte = _
            System.Text.Encoding.Unicode.GetBytes(plaintext)

        ' Create the stream.
        Dim ms As New System.IO.MemoryStream
        ' Create the encoder to write to the stream.
        Dim encStream As New System.Security.Cryptography. _
            CryptoStream(ms, _
            TripleDes.CreateEncryptor(), _
            System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte array to the stream.
        encStream.Write(plaintextBytes, 0, plaintextBytes.Length)
        encStream.FlushFinalBlock()

        ' Convert the encrypted stream to a printable string.
        Return Convert.ToBase64String(ms.ToArray)
    End Function

    Public Function DecryptData( _
            ByVal encryptedtext As String) As String

        ' Convert the encrypted text string to a byte array.
        Dim encryptedBytes() As Byte = Convert.FromBase64String(encryptedtext)

        ' Create the stream.
        Dim ms As New System.IO.MemoryStream
        ' Create the decoder to write to the stream.
        Dim decStream As New System.Security.Cryptography. _
            CryptoStream(ms, _
            TripleDes.CreateDecryptor(), _
            System.Security.Cryptography.CryptoStreamMode.Write)

        ' Use the crypto stream to write the byte array to the stream.
        decStream.Write(encryptedBytes, 0, encryptedBytes.Length)
        decStream.FlushFinalBlock()

        ' Convert the plaintext stream to a string.
        Return System.Text.Encoding.Unicode.GetString(ms.ToArray)
    End Function
End Class
