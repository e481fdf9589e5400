<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cwPushButton
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.StepPictureBox = New System.Windows.Forms.PictureBox()
        Me.StepRichTextBox = New System.Windows.Forms.RichTextBox()
        Me.RIPushButton = New System.Windows.Forms.Button()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.StepPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.StepPictureBox)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.StepRichTextBox)
        Me.SplitContainer1.Panel2.Controls.Add(Me.RIPushButton)
        Me.SplitContainer1.Size = New System.Drawing.Size(683, 446)
        Me.SplitContainer1.SplitterDistance = 28
        Me.SplitContainer1.TabIndex = 1
        '
        'StepPictureBox
        '
        Me.StepPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StepPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.StepPictureBox.Name = "StepPictureBox"
        Me.StepPictureBox.Size = New System.Drawing.Size(28, 446)
        Me.StepPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.StepPictureBox.TabIndex = 1
        Me.StepPictureBox.TabStop = False
        '
        'StepRichTextBox
        '
        Me.StepRichTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StepRichTextBox.BackColor = System.Drawing.Color.Wheat
        Me.StepRichTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.StepRichTextBox.DetectURLs = False
        Me.StepRichTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StepRichTextBox.Location = New System.Drawing.Point(14, 4)
        Me.StepRichTextBox.Name = "StepRichTextBox"
        Me.StepRichTextBox.ReadOnly = True
        Me.StepRichTextBox.Size = New System.Drawing.Size(636, 367)
        Me.StepRichTextBox.TabIndex = 7
        Me.StepRichTextBox.TabStop = False
        Me.StepRichTextBox.Text = "RichTextBox1"
        '
        'RIPushButton
        '
        Me.RIPushButton.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RIPushButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RIPushButton.Location = New System.Drawing.Point(14, 376)
        Me.RIPushButton.Name = "RIPushButton"
        Me.RIPushButton.Size = New System.Drawing.Size(636, 66)
        Me.RIPushButton.TabIndex = 0
        Me.RIPushButton.Text = "RIPushButton"
        Me.RIPushButton.UseVisualStyleBackColor = True
        '
        'cwPushButton
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "cwPushButton"
        Me.Size = New System.Drawing.Size(683, 446)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.StepPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents RIPushButton As System.Windows.Forms.Button
    Public WithEvents StepPictureBox As System.Windows.Forms.PictureBox
    Public WithEvents StepRichTextBox As System.Windows.Forms.RichTextBox

End Class
