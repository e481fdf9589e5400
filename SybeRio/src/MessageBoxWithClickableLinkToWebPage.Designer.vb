<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MessageBoxWithClickableLinkToWebPage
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.OK_Button = New System.Windows.Forms.Button
        Me.ClickableLinkToWeb = New System.Windows.Forms.LinkLabel
        Me.MessageTextBox = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.OK_Button.Location = New System.Drawing.Point(233, 131)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'ClickableLinkToWeb
        '
        Me.ClickableLinkToWeb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ClickableLinkToWeb.Location = New System.Drawing.Point(10, 95)
        Me.ClickableLinkToWeb.Name = "ClickableLinkToWeb"
        Me.ClickableLinkToWeb.Size = New System.Drawing.Size(521, 23)
        Me.ClickableLinkToWeb.TabIndex = 1
        Me.ClickableLinkToWeb.TabStop = True
        Me.ClickableLinkToWeb.Text = "LinkLabel1"
        Me.ClickableLinkToWeb.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'MessageTextBox
        '
        Me.MessageTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageTextBox.Location = New System.Drawing.Point(13, 15)
        Me.MessageTextBox.Multiline = True
        Me.MessageTextBox.Name = "MessageTextBox"
        Me.MessageTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MessageTextBox.Size = New System.Drawing.Size(519, 66)
        Me.MessageTextBox.TabIndex = 2
        '
        'MessageBoxWithClickableLinkToWebPage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(545, 166)
        Me.Controls.Add(Me.MessageTextBox)
        Me.Controls.Add(Me.ClickableLinkToWeb)
        Me.Controls.Add(Me.OK_Button)
        Me.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.Name = "MessageBoxWithClickableLinkToWebPage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MessageBoxWithClickableLinkToWebPage"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents ClickableLinkToWeb As System.Windows.Forms.LinkLabel
    Friend WithEvents MessageTextBox As System.Windows.Forms.TextBox
End Class
