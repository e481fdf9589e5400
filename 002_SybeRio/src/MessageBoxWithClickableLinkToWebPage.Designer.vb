<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MessageBoxWithClickableLinkToWebPage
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
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.ClickableLinkToWeb = New System.Windows.Forms.LinkLabel()
        Me.MessageTextBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(97, 190)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 26)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'ClickableLinkToWeb
        '
        Me.ClickableLinkToWeb.AutoSize = True
        Me.ClickableLinkToWeb.Location = New System.Drawing.Point(153, 158)
        Me.ClickableLinkToWeb.Name = "ClickableLinkToWeb"
        Me.ClickableLinkToWeb.Size = New System.Drawing.Size(74, 13)
        Me.ClickableLinkToWeb.TabIndex = 4
        Me.ClickableLinkToWeb.TabStop = True
        Me.ClickableLinkToWeb.Text = "The URL link"
        '
        'MessageTextBox
        '
        Me.MessageTextBox.Enabled = False
        Me.MessageTextBox.Location = New System.Drawing.Point(12, 20)
        Me.MessageTextBox.Multiline = True
        Me.MessageTextBox.Name = "MessageTextBox"
        Me.MessageTextBox.ReadOnly = True
        Me.MessageTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MessageTextBox.Size = New System.Drawing.Size(360, 126)
        Me.MessageTextBox.TabIndex = 6
        '
        'MessageBoxWithClickableLinkToWebPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(387, 228)
        Me.Controls.Add(Me.MessageTextBox)
        Me.Controls.Add(Me.ClickableLinkToWeb)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MessageBoxWithClickableLinkToWebPage"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "A Message Box with a clickable link to web page."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents ClickableLinkToWeb As System.Windows.Forms.LinkLabel
    Friend WithEvents MessageTextBox As System.Windows.Forms.TextBox
End Class
