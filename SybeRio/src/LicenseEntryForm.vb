''' <summary>
''' Shows the camera serial number and the product ID of the licensed application, and takes one or
''' two license codes from the user. The constructor keeps the STYClass and DBSettings it is given.
''' Load reads the serial number and uses the application settings when present, else the engine
''' settings. OK checks the engine code, and also the application code when application settings
''' exist, against SecureCalc, and stores each code it accepts through UpdateLicenseCd before
''' closing. The Cancel button, or closing without accepted codes, raises UserCanceled.
''' </summary>
Friend Class LicenseEntryForm
#Region "Constructors and Default Properties"
    Public Sub New(ByRef Security As STYClass, ByVal DBSettings As DBSettings)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        MySTY = Security
        mDBSettings = DBSettings
    End Sub
#End Region
#Region "Public Declarations"
    Public Event UserCanceled()
#End Region

#Region "My Declarations"
    Private MySTY As STYClass
#End Region

#Region "My Variables"
    Private mSerialNbr As Integer
    Private mProductCode As Integer
    Private mDBSettings As DBSettings
    ''' <summary>
    ''' Set only after every required code passes, so FormClosing can tell an accepted close from a
    ''' cancel.
    ''' </summary>
    Private mAccepted As Boolean
#End Region

#Region "Private Methods"
    Private Sub LicenseEntryForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Retrieve camera serial number and application properties
        mSerialNbr = MySTY.CameraDBSerialNbr
        If MySTY.AppSTYSetting Is Nothing Then
            ' Without application settings the product ID comes from the engine settings, and the
            ' application code box is not made visible.
            mProductCode = MySTY.EngineSTYSetting.ProductCode + MySTY.EngineSTYSetting.Version
            AppNameTextBox.Text = MySTY.EngineSTYSetting.ApplicationTitle
        Else
            mProductCode = MySTY.AppSTYSetting.ProductCode + MySTY.AppSTYSetting.Version
            AppNameTextBox.Text = MySTY.AppSTYSetting.ApplicationTitle
            AppLicenseCodeTextBox.Visible = True
        End If

        ' One serial number has the DemoString resource added to its display; mSerialNbr itself is
        ' unchanged.
        If MySTY.CameraDBSerialNbr = 81601 Then
            SerialNumberTextBox.Text = CStr(MySTY.CameraDBSerialNbr) & " " & My.Resources.DemoString
        Else
            SerialNumberTextBox.Text = CStr(MySTY.CameraDBSerialNbr)
        End If
        ProductIDTextBox.Text = CStr(mProductCode)
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Dim varlong As Long
        'Check if the entered license codes matches the calculated license code
        If EngineLicenseCodeTextBox.Text.Length = 0 Or Val(EngineLicenseCodeTextBox.Text) = 0 Then
            MsgBox(My.Resources.EnterLicenseMsg, MsgBoxStyle.Exclamation, My.Resources.InvalidLicenseTitle)
            EngineLicenseCodeTextBox.Focus()
            Exit Sub
        End If
        varlong = MySTY.SecureCalc(mSerialNbr, MySTY.EngineSTYSetting)
        If CLng(EngineLicenseCodeTextBox.Text) <> varlong Then
            ' A code that differs from the calculated one by exactly one still passes: an entry of
            ' 1000 accepts a calculated 999, 1000 or 1001.
            If Not (varlong >= CLng((EngineLicenseCodeTextBox.Text)) - 1 And varlong <= CLng(EngineLicenseCodeTextBox.Text) + 1) Then
                MsgBox(My.Resources.LicenseMsg, MsgBoxStyle.Exclamation, My.Resources.InvalidLicenseTitle)
                EngineLicenseCodeTextBox.Focus()
                Exit Sub
            End If
        End If
        ' The calculated value is stored, not the typed text. The engine code is saved before the
        ' application code is checked, so a rejected application code leaves the engine code
        ' already saved.
        MySTY.UpdateLicenseCd(mDBSettings, CStr(varlong), MySTY.EngineSTYSetting)

        If Not MySTY.AppSTYSetting Is Nothing Then
            'Check if the entered license codes matches the calculated license code
            If AppLicenseCodeTextBox.Text.Length = 0 Or Val(AppLicenseCodeTextBox.Text) = 0 Then
                MsgBox(My.Resources.EnterLicenseMsg, MsgBoxStyle.Exclamation, My.Resources.InvalidLicenseTitle)
                AppLicenseCodeTextBox.Focus()
                Exit Sub
            End If
            varlong = MySTY.SecureCalc(mSerialNbr, MySTY.AppSTYSetting)
            If CLng(AppLicenseCodeTextBox.Text) <> varlong Then
                If Not (varlong >= CLng((AppLicenseCodeTextBox.Text)) - 1 And varlong <= CLng(AppLicenseCodeTextBox.Text) + 1) Then
                    MsgBox(My.Resources.LicenseMsg, MsgBoxStyle.Exclamation, My.Resources.InvalidLicenseTitle)
                    AppLicenseCodeTextBox.Focus()
                    Exit Sub
                End If
            End If

            MySTY.UpdateLicenseCd(mDBSettings, CStr(varlong), MySTY.AppSTYSetting)
        End If

        mAccepted = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' A window closed without its codes accepted (close box, Alt+F4) counts as cancelled, as the Cancel button does.
    ''' </summary>
    Private Sub LicenseEntryForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If Not mAccepted Then RaiseEvent UserCanceled()
    End Sub

    Private Sub CancelLicenseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelLicenseButton.Click
        RaiseEvent UserCanceled()
        Me.Close()
    End Sub

#End Region


End Class
