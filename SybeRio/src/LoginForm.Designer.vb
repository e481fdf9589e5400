<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LoginForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents UsernameLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordLabel As System.Windows.Forms.Label
    Friend WithEvents UsernameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LoginForm))
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox()
        Me.UsernameLabel = New System.Windows.Forms.Label()
        Me.PasswordLabel = New System.Windows.Forms.Label()
        Me.UsernameTextBox = New System.Windows.Forms.TextBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.PasswordMaskedTextBox = New System.Windows.Forms.MaskedTextBox()
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.AdminWarningPanel = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.UsernamePanel = New System.Windows.Forms.Panel()
        Me.PasswordPanel = New System.Windows.Forms.Panel()
        Me.ReenterPanel = New System.Windows.Forms.Panel()
        Me.PasswordMaskedTextBox2 = New System.Windows.Forms.MaskedTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PermissionLevelPanel = New System.Windows.Forms.Panel()
        Me.UserPermissionsComboBox = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FlowLayoutPanel1.SuspendLayout()
        Me.AdminWarningPanel.SuspendLayout()
        Me.UsernamePanel.SuspendLayout()
        Me.PasswordPanel.SuspendLayout()
        Me.ReenterPanel.SuspendLayout()
        Me.PermissionLevelPanel.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'LogoPictureBox
        '
        resources.ApplyResources(Me.LogoPictureBox, "LogoPictureBox")
        Me.LogoPictureBox.Name = "LogoPictureBox"
        Me.LogoPictureBox.TabStop = False
        '
        'UsernameLabel
        '
        resources.ApplyResources(Me.UsernameLabel, "UsernameLabel")
        Me.UsernameLabel.Name = "UsernameLabel"
        '
        'PasswordLabel
        '
        resources.ApplyResources(Me.PasswordLabel, "PasswordLabel")
        Me.PasswordLabel.Name = "PasswordLabel"
        '
        'UsernameTextBox
        '
        resources.ApplyResources(Me.UsernameTextBox, "UsernameTextBox")
        Me.UsernameTextBox.Name = "UsernameTextBox"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'PasswordMaskedTextBox
        '
        resources.ApplyResources(Me.PasswordMaskedTextBox, "PasswordMaskedTextBox")
        Me.PasswordMaskedTextBox.Name = "PasswordMaskedTextBox"
        Me.PasswordMaskedTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'FlowLayoutPanel1
        '
        resources.ApplyResources(Me.FlowLayoutPanel1, "FlowLayoutPanel1")
        Me.FlowLayoutPanel1.Controls.Add(Me.AdminWarningPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.UsernamePanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.PasswordPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.ReenterPanel)
        Me.FlowLayoutPanel1.Controls.Add(Me.PermissionLevelPanel)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        '
        'AdminWarningPanel
        '
        Me.AdminWarningPanel.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.AdminWarningPanel, "AdminWarningPanel")
        Me.AdminWarningPanel.Name = "AdminWarningPanel"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'UsernamePanel
        '
        Me.UsernamePanel.Controls.Add(Me.UsernameTextBox)
        Me.UsernamePanel.Controls.Add(Me.UsernameLabel)
        resources.ApplyResources(Me.UsernamePanel, "UsernamePanel")
        Me.UsernamePanel.Name = "UsernamePanel"
        '
        'PasswordPanel
        '
        Me.PasswordPanel.Controls.Add(Me.PasswordMaskedTextBox)
        Me.PasswordPanel.Controls.Add(Me.PasswordLabel)
        resources.ApplyResources(Me.PasswordPanel, "PasswordPanel")
        Me.PasswordPanel.Name = "PasswordPanel"
        '
        'ReenterPanel
        '
        Me.ReenterPanel.Controls.Add(Me.PasswordMaskedTextBox2)
        Me.ReenterPanel.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.ReenterPanel, "ReenterPanel")
        Me.ReenterPanel.Name = "ReenterPanel"
        '
        'PasswordMaskedTextBox2
        '
        resources.ApplyResources(Me.PasswordMaskedTextBox2, "PasswordMaskedTextBox2")
        Me.PasswordMaskedTextBox2.Name = "PasswordMaskedTextBox2"
        Me.PasswordMaskedTextBox2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'PermissionLevelPanel
        '
        Me.PermissionLevelPanel.Controls.Add(Me.UserPermissionsComboBox)
        Me.PermissionLevelPanel.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.PermissionLevelPanel, "PermissionLevelPanel")
        Me.PermissionLevelPanel.Name = "PermissionLevelPanel"
        '
        'UserPermissionsComboBox
        '
        Me.UserPermissionsComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UserPermissionsComboBox.FormattingEnabled = True
        resources.ApplyResources(Me.UserPermissionsComboBox, "UserPermissionsComboBox")
        Me.UserPermissionsComboBox.Name = "UserPermissionsComboBox"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Cancel_Button)
        Me.Panel1.Controls.Add(Me.OK_Button)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.LogoPictureBox)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'LoginForm
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.FlowLayoutPanel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LoginForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.TopMost = True
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FlowLayoutPanel1.ResumeLayout(False)
        Me.AdminWarningPanel.ResumeLayout(False)
        Me.UsernamePanel.ResumeLayout(False)
        Me.UsernamePanel.PerformLayout()
        Me.PasswordPanel.ResumeLayout(False)
        Me.PasswordPanel.PerformLayout()
        Me.ReenterPanel.ResumeLayout(False)
        Me.ReenterPanel.PerformLayout()
        Me.PermissionLevelPanel.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PasswordMaskedTextBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents UsernamePanel As System.Windows.Forms.Panel
    Friend WithEvents PasswordPanel As System.Windows.Forms.Panel
    Friend WithEvents ReenterPanel As System.Windows.Forms.Panel
    Friend WithEvents PasswordMaskedTextBox2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PermissionLevelPanel As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UserPermissionsComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents AdminWarningPanel As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
