<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChooseCharacterForm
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
        Me.CharacterListBox = New System.Windows.Forms.ListBox()
        Me.SuspendLayout()
        '
        'CharacterListBox
        '
        Me.CharacterListBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CharacterListBox.FormattingEnabled = True
        Me.CharacterListBox.ItemHeight = 16
        Me.CharacterListBox.Location = New System.Drawing.Point(0, 0)
        Me.CharacterListBox.Margin = New System.Windows.Forms.Padding(4)
        Me.CharacterListBox.Name = "CharacterListBox"
        Me.CharacterListBox.Size = New System.Drawing.Size(231, 692)
        Me.CharacterListBox.TabIndex = 0
        '
        'ChooseCharacterForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(231, 693)
        Me.Controls.Add(Me.CharacterListBox)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "ChooseCharacterForm"
        Me.Opacity = 0.95R
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CharacterListBox As System.Windows.Forms.ListBox
End Class
