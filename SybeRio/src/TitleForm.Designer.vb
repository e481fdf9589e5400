Option Explicit On
Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TitleForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TitleForm))
        Me.txtTopTitle = New System.Windows.Forms.TextBox
        Me.txtLeftTitle = New System.Windows.Forms.TextBox
        Me.txtRightTitle = New System.Windows.Forms.TextBox
        Me.txtBottomTitle = New System.Windows.Forms.TextBox
        Me.lblTopTitle = New System.Windows.Forms.Label
        Me.lblLeftTitle = New System.Windows.Forms.Label
        Me.lblRightTitle = New System.Windows.Forms.Label
        Me.lblBottomTitle = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtTopTitle
        '
        resources.ApplyResources(Me.txtTopTitle, "txtTopTitle")
        Me.txtTopTitle.Name = "txtTopTitle"
        '
        'txtLeftTitle
        '
        resources.ApplyResources(Me.txtLeftTitle, "txtLeftTitle")
        Me.txtLeftTitle.Name = "txtLeftTitle"
        '
        'txtRightTitle
        '
        resources.ApplyResources(Me.txtRightTitle, "txtRightTitle")
        Me.txtRightTitle.Name = "txtRightTitle"
        '
        'txtBottomTitle
        '
        resources.ApplyResources(Me.txtBottomTitle, "txtBottomTitle")
        Me.txtBottomTitle.Name = "txtBottomTitle"
        '
        'lblTopTitle
        '
        resources.ApplyResources(Me.lblTopTitle, "lblTopTitle")
        Me.lblTopTitle.Name = "lblTopTitle"
        '
        'lblLeftTitle
        '
        resources.ApplyResources(Me.lblLeftTitle, "lblLeftTitle")
        Me.lblLeftTitle.Name = "lblLeftTitle"
        '
        'lblRightTitle
        '
        resources.ApplyResources(Me.lblRightTitle, "lblRightTitle")
        Me.lblRightTitle.Name = "lblRightTitle"
        '
        'lblBottomTitle
        '
        resources.ApplyResources(Me.lblBottomTitle, "lblBottomTitle")
        Me.lblBottomTitle.Name = "lblBottomTitle"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'TitleForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblBottomTitle)
        Me.Controls.Add(Me.lblRightTitle)
        Me.Controls.Add(Me.lblLeftTitle)
        Me.Controls.Add(Me.lblTopTitle)
        Me.Controls.Add(Me.txtBottomTitle)
        Me.Controls.Add(Me.txtRightTitle)
        Me.Controls.Add(Me.txtLeftTitle)
        Me.Controls.Add(Me.txtTopTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TitleForm"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtTopTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtLeftTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtRightTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtBottomTitle As System.Windows.Forms.TextBox
    Friend WithEvents lblTopTitle As System.Windows.Forms.Label
    Friend WithEvents lblLeftTitle As System.Windows.Forms.Label
    Friend WithEvents lblRightTitle As System.Windows.Forms.Label
    Friend WithEvents lblBottomTitle As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

End Class
