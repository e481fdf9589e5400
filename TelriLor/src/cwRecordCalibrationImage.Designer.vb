<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cwRecordCalibrationImage
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.butRecordImage = New System.Windows.Forms.Button()
        Me.RiBitmapCtl1 = New SybeRio.RiBitmapCtl()
        Me.StepPictureBox = New System.Windows.Forms.PictureBox()
        Me.PauseCheckBox = New System.Windows.Forms.CheckBox()
        Me.StepRichTextBox = New System.Windows.Forms.RichTextBox()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.PauseCheckBox)
        Me.SplitContainer1.Panel2.Controls.Add(Me.StepRichTextBox)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(732, 279)
        Me.SplitContainer1.SplitterDistance = 28
        Me.SplitContainer1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.butRecordImage)
        Me.Panel1.Controls.Add(Me.RiBitmapCtl1)
        Me.Panel1.Location = New System.Drawing.Point(14, 191)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(685, 74)
        Me.Panel1.TabIndex = 2
        Me.Panel1.Visible = False
        '
        'butRecordImage
        '
        Me.butRecordImage.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butRecordImage.Location = New System.Drawing.Point(464, 10)
        Me.butRecordImage.Name = "butRecordImage"
        Me.butRecordImage.Size = New System.Drawing.Size(212, 53)
        Me.butRecordImage.TabIndex = 5
        Me.butRecordImage.Text = "butRecordImage"
        Me.butRecordImage.UseVisualStyleBackColor = True
        '
        'RiBitmapCtl1
        '
        Me.RiBitmapCtl1.Location = New System.Drawing.Point(3, 3)
        Me.RiBitmapCtl1.Name = "RiBitmapCtl1"
        Me.RiBitmapCtl1.ShowCoordinates = True
        Me.RiBitmapCtl1.ShowPlotData = False
        Me.RiBitmapCtl1.ShowRegions = True
        Me.RiBitmapCtl1.Size = New System.Drawing.Size(372, 64)
        Me.RiBitmapCtl1.TabIndex = 0
        '
        'StepPictureBox
        '
        Me.StepPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StepPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.StepPictureBox.Name = "StepPictureBox"
        Me.StepPictureBox.Size = New System.Drawing.Size(28, 279)
        Me.StepPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.StepPictureBox.TabIndex = 1
        Me.StepPictureBox.TabStop = False
        '
        'PauseCheckBox
        '
        Me.PauseCheckBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.PauseCheckBox.AutoSize = True
        Me.PauseCheckBox.Checked = True
        Me.PauseCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PauseCheckBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.2!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PauseCheckBox.Location = New System.Drawing.Point(14, 222)
        Me.PauseCheckBox.Name = "PauseCheckBox"
        Me.PauseCheckBox.Size = New System.Drawing.Size(143, 21)
        Me.PauseCheckBox.TabIndex = 5
        Me.PauseCheckBox.Text = "PauseCheckBox"
        Me.PauseCheckBox.UseVisualStyleBackColor = True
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
        Me.StepRichTextBox.Location = New System.Drawing.Point(15, 8)
        Me.StepRichTextBox.Name = "StepRichTextBox"
        Me.StepRichTextBox.ReadOnly = True
        Me.StepRichTextBox.Size = New System.Drawing.Size(685, 176)
        Me.StepRichTextBox.TabIndex = 6
        Me.StepRichTextBox.TabStop = False
        Me.StepRichTextBox.Text = "RichTextBox1"
        '
        'cwRecordCalibrationImage
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "cwRecordCalibrationImage"
        Me.Size = New System.Drawing.Size(732, 279)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.StepPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents butRecordImage As System.Windows.Forms.Button
    Friend WithEvents RiBitmapCtl1 As SybeRio.RiBitmapCtl
    Public WithEvents StepRichTextBox As System.Windows.Forms.RichTextBox
    Public WithEvents StepPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents PauseCheckBox As System.Windows.Forms.CheckBox

End Class
