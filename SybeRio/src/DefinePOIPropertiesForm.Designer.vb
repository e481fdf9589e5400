<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DefinePOIPropertiesForm
    Inherits System.Windows.Forms.Form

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
        Me.POIDescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DistanceUnitTermComboBox = New System.Windows.Forms.ComboBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.PassColorComboBox = New System.Windows.Forms.ComboBox()
        Me.FailColorComboBox = New System.Windows.Forms.ComboBox()
        Me.NotesTextBox = New System.Windows.Forms.TextBox()
        Me.chkUsePixelSum = New System.Windows.Forms.CheckBox()
        Me.DistanceUnitLabel = New System.Windows.Forms.Label()
        Me.PassColorLabel = New System.Windows.Forms.Label()
        Me.FailColorLabel = New System.Windows.Forms.Label()
        Me.NotesLabel = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Description:"
        '
        'POIDescriptionTextBox
        '
        Me.POIDescriptionTextBox.Location = New System.Drawing.Point(110, 12)
        Me.POIDescriptionTextBox.MaxLength = 255
        Me.POIDescriptionTextBox.Name = "POIDescriptionTextBox"
        Me.POIDescriptionTextBox.Size = New System.Drawing.Size(250, 20)
        Me.POIDescriptionTextBox.TabIndex = 0
        '
        'DistanceUnitLabel
        '
        Me.DistanceUnitLabel.AutoSize = True
        Me.DistanceUnitLabel.Location = New System.Drawing.Point(12, 44)
        Me.DistanceUnitLabel.Name = "DistanceUnitLabel"
        Me.DistanceUnitLabel.Text = "Distance unit:"
        '
        'DistanceUnitTermComboBox
        '
        Me.DistanceUnitTermComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.DistanceUnitTermComboBox.Location = New System.Drawing.Point(110, 41)
        Me.DistanceUnitTermComboBox.Name = "DistanceUnitTermComboBox"
        Me.DistanceUnitTermComboBox.Size = New System.Drawing.Size(150, 21)
        Me.DistanceUnitTermComboBox.TabIndex = 1
        '
        'PassColorLabel
        '
        Me.PassColorLabel.AutoSize = True
        Me.PassColorLabel.Location = New System.Drawing.Point(12, 73)
        Me.PassColorLabel.Name = "PassColorLabel"
        Me.PassColorLabel.Text = "Pass color:"
        '
        'PassColorComboBox
        '
        Me.PassColorComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PassColorComboBox.Location = New System.Drawing.Point(110, 70)
        Me.PassColorComboBox.Name = "PassColorComboBox"
        Me.PassColorComboBox.Size = New System.Drawing.Size(150, 21)
        Me.PassColorComboBox.TabIndex = 2
        '
        'FailColorLabel
        '
        Me.FailColorLabel.AutoSize = True
        Me.FailColorLabel.Location = New System.Drawing.Point(12, 102)
        Me.FailColorLabel.Name = "FailColorLabel"
        Me.FailColorLabel.Text = "Fail color:"
        '
        'FailColorComboBox
        '
        Me.FailColorComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.FailColorComboBox.Location = New System.Drawing.Point(110, 99)
        Me.FailColorComboBox.Name = "FailColorComboBox"
        Me.FailColorComboBox.Size = New System.Drawing.Size(150, 21)
        Me.FailColorComboBox.TabIndex = 3
        '
        'chkUsePixelSum
        '
        Me.chkUsePixelSum.AutoSize = True
        Me.chkUsePixelSum.Location = New System.Drawing.Point(110, 128)
        Me.chkUsePixelSum.Name = "chkUsePixelSum"
        Me.chkUsePixelSum.TabIndex = 4
        Me.chkUsePixelSum.Text = "Use pixel sum"
        '
        'NotesLabel
        '
        Me.NotesLabel.AutoSize = True
        Me.NotesLabel.Location = New System.Drawing.Point(12, 157)
        Me.NotesLabel.Name = "NotesLabel"
        Me.NotesLabel.Text = "Notes:"
        '
        'NotesTextBox
        '
        Me.NotesTextBox.Location = New System.Drawing.Point(110, 154)
        Me.NotesTextBox.Multiline = True
        Me.NotesTextBox.Name = "NotesTextBox"
        Me.NotesTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.NotesTextBox.Size = New System.Drawing.Size(250, 60)
        Me.NotesTextBox.TabIndex = 5
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(214, 226)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 6
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'DefinePOIPropertiesForm
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(372, 267)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.POIDescriptionTextBox)
        Me.Controls.Add(Me.DistanceUnitLabel)
        Me.Controls.Add(Me.DistanceUnitTermComboBox)
        Me.Controls.Add(Me.PassColorLabel)
        Me.Controls.Add(Me.PassColorComboBox)
        Me.Controls.Add(Me.FailColorLabel)
        Me.Controls.Add(Me.FailColorComboBox)
        Me.Controls.Add(Me.chkUsePixelSum)
        Me.Controls.Add(Me.NotesLabel)
        Me.Controls.Add(Me.NotesTextBox)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DefinePOIPropertiesForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Points of Interest Set Properties"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents POIDescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DistanceUnitTermComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents PassColorComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FailColorComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents NotesTextBox As System.Windows.Forms.TextBox
    Friend WithEvents chkUsePixelSum As System.Windows.Forms.CheckBox
    Friend WithEvents DistanceUnitLabel As System.Windows.Forms.Label
    Friend WithEvents PassColorLabel As System.Windows.Forms.Label
    Friend WithEvents FailColorLabel As System.Windows.Forms.Label
    Friend WithEvents NotesLabel As System.Windows.Forms.Label

End Class
