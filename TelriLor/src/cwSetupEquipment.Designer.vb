<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class cwSetupEquipment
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.fraIlluminanceSetup = New System.Windows.Forms.GroupBox()
        Me.chkCalLamp = New System.Windows.Forms.CheckBox()
        Me.chkDUT = New System.Windows.Forms.CheckBox()
        Me.fraIlluminanceSetupNS = New System.Windows.Forms.GroupBox()
        Me.chkCameraIllumNS = New System.Windows.Forms.CheckBox()
        Me.chkDUTNS = New System.Windows.Forms.CheckBox()
        Me.fraLuminanceSetup = New System.Windows.Forms.GroupBox()
        Me.chkCameraLum = New System.Windows.Forms.CheckBox()
        Me.chkULS = New System.Windows.Forms.CheckBox()
        Me.butCameraVideo = New System.Windows.Forms.Button()
        Me.chkCameraIllum = New System.Windows.Forms.CheckBox()
        Me.StepPictureBox = New System.Windows.Forms.PictureBox()
        Me.StepRichTextBox = New System.Windows.Forms.RichTextBox()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.fraIlluminanceSetup.SuspendLayout()
        Me.fraIlluminanceSetupNS.SuspendLayout()
        Me.fraLuminanceSetup.SuspendLayout()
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(569, 411)
        Me.SplitContainer1.SplitterDistance = 28
        Me.SplitContainer1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.fraIlluminanceSetup)
        Me.Panel1.Controls.Add(Me.fraIlluminanceSetupNS)
        Me.Panel1.Controls.Add(Me.fraLuminanceSetup)
        Me.Panel1.Controls.Add(Me.butCameraVideo)
        Me.Panel1.Controls.Add(Me.chkCameraIllum)
        Me.Panel1.Location = New System.Drawing.Point(3, 179)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(495, 97)
        Me.Panel1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(89, -3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 34)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Tip: Turn on all devices in the Setup group with a single click."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fraIlluminanceSetup
        '
        Me.fraIlluminanceSetup.Controls.Add(Me.chkCalLamp)
        Me.fraIlluminanceSetup.Controls.Add(Me.chkDUT)
        Me.fraIlluminanceSetup.Location = New System.Drawing.Point(135, 30)
        Me.fraIlluminanceSetup.Name = "fraIlluminanceSetup"
        Me.fraIlluminanceSetup.Size = New System.Drawing.Size(108, 61)
        Me.fraIlluminanceSetup.TabIndex = 6
        Me.fraIlluminanceSetup.TabStop = False
        Me.fraIlluminanceSetup.Text = "Illuminance Setup"
        '
        'chkCalLamp
        '
        Me.chkCalLamp.BackColor = System.Drawing.Color.Transparent
        Me.chkCalLamp.Location = New System.Drawing.Point(26, 40)
        Me.chkCalLamp.Name = "chkCalLamp"
        Me.chkCalLamp.Size = New System.Drawing.Size(78, 15)
        Me.chkCalLamp.TabIndex = 3
        Me.chkCalLamp.Text = "Cal Lamp"
        Me.chkCalLamp.UseVisualStyleBackColor = False
        '
        'chkDUT
        '
        Me.chkDUT.BackColor = System.Drawing.Color.Transparent
        Me.chkDUT.Location = New System.Drawing.Point(26, 18)
        Me.chkDUT.Name = "chkDUT"
        Me.chkDUT.Size = New System.Drawing.Size(78, 15)
        Me.chkDUT.TabIndex = 2
        Me.chkDUT.Text = "DUT"
        Me.chkDUT.UseVisualStyleBackColor = False
        '
        'fraIlluminanceSetupNS
        '
        Me.fraIlluminanceSetupNS.Controls.Add(Me.chkCameraIllumNS)
        Me.fraIlluminanceSetupNS.Controls.Add(Me.chkDUTNS)
        Me.fraIlluminanceSetupNS.Location = New System.Drawing.Point(0, 31)
        Me.fraIlluminanceSetupNS.Name = "fraIlluminanceSetupNS"
        Me.fraIlluminanceSetupNS.Size = New System.Drawing.Size(135, 60)
        Me.fraIlluminanceSetupNS.TabIndex = 5
        Me.fraIlluminanceSetupNS.TabStop = False
        Me.fraIlluminanceSetupNS.Text = "Illuminance Setup No Sync"
        '
        'chkCameraIllumNS
        '
        Me.chkCameraIllumNS.BackColor = System.Drawing.Color.Transparent
        Me.chkCameraIllumNS.Location = New System.Drawing.Point(6, 42)
        Me.chkCameraIllumNS.Name = "chkCameraIllumNS"
        Me.chkCameraIllumNS.Size = New System.Drawing.Size(125, 14)
        Me.chkCameraIllumNS.TabIndex = 1
        Me.chkCameraIllumNS.Text = "cs2000"
        Me.chkCameraIllumNS.UseVisualStyleBackColor = False
        '
        'chkDUTNS
        '
        Me.chkDUTNS.BackColor = System.Drawing.Color.Transparent
        Me.chkDUTNS.Location = New System.Drawing.Point(6, 19)
        Me.chkDUTNS.Name = "chkDUTNS"
        Me.chkDUTNS.Size = New System.Drawing.Size(125, 15)
        Me.chkDUTNS.TabIndex = 0
        Me.chkDUTNS.Text = "DUT"
        Me.chkDUTNS.UseVisualStyleBackColor = False
        '
        'fraLuminanceSetup
        '
        Me.fraLuminanceSetup.BackColor = System.Drawing.Color.Transparent
        Me.fraLuminanceSetup.Controls.Add(Me.chkCameraLum)
        Me.fraLuminanceSetup.Controls.Add(Me.chkULS)
        Me.fraLuminanceSetup.Location = New System.Drawing.Point(251, 30)
        Me.fraLuminanceSetup.Name = "fraLuminanceSetup"
        Me.fraLuminanceSetup.Size = New System.Drawing.Size(102, 61)
        Me.fraLuminanceSetup.TabIndex = 4
        Me.fraLuminanceSetup.TabStop = False
        Me.fraLuminanceSetup.Text = "Luminance Setup"
        '
        'chkCameraLum
        '
        Me.chkCameraLum.BackColor = System.Drawing.Color.Transparent
        Me.chkCameraLum.Location = New System.Drawing.Point(19, 40)
        Me.chkCameraLum.Name = "chkCameraLum"
        Me.chkCameraLum.Size = New System.Drawing.Size(71, 14)
        Me.chkCameraLum.TabIndex = 1
        Me.chkCameraLum.Text = "cs1000"
        Me.chkCameraLum.UseVisualStyleBackColor = False
        '
        'chkULS
        '
        Me.chkULS.BackColor = System.Drawing.Color.Transparent
        Me.chkULS.Location = New System.Drawing.Point(19, 19)
        Me.chkULS.Name = "chkULS"
        Me.chkULS.Size = New System.Drawing.Size(71, 15)
        Me.chkULS.TabIndex = 0
        Me.chkULS.Text = "ULS"
        Me.chkULS.UseVisualStyleBackColor = False
        '
        'butCameraVideo
        '
        Me.butCameraVideo.Location = New System.Drawing.Point(362, 3)
        Me.butCameraVideo.Name = "butCameraVideo"
        Me.butCameraVideo.Size = New System.Drawing.Size(120, 88)
        Me.butCameraVideo.TabIndex = 9
        Me.butCameraVideo.Text = "butCameraVideo"
        Me.butCameraVideo.UseVisualStyleBackColor = True
        '
        'chkCameraIllum
        '
        Me.chkCameraIllum.BackColor = System.Drawing.Color.Transparent
        Me.chkCameraIllum.Location = New System.Drawing.Point(89, 29)
        Me.chkCameraIllum.Name = "chkCameraIllum"
        Me.chkCameraIllum.Size = New System.Drawing.Size(25, 15)
        Me.chkCameraIllum.TabIndex = 0
        Me.chkCameraIllum.Text = "cs200…"
        Me.chkCameraIllum.UseVisualStyleBackColor = False
        '
        'StepPictureBox
        '
        Me.StepPictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StepPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.StepPictureBox.Name = "StepPictureBox"
        Me.StepPictureBox.Size = New System.Drawing.Size(28, 411)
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
        Me.StepRichTextBox.Location = New System.Drawing.Point(14, 0)
        Me.StepRichTextBox.Name = "StepRichTextBox"
        Me.StepRichTextBox.ReadOnly = True
        Me.StepRichTextBox.Size = New System.Drawing.Size(509, 179)
        Me.StepRichTextBox.TabIndex = 7
        Me.StepRichTextBox.TabStop = False
        Me.StepRichTextBox.Text = "Enter unit numbers and check the equipment to be used in this procedure."
        '
        'cwSetupEquipment
        '
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "cwSetupEquipment"
        Me.Size = New System.Drawing.Size(569, 411)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.fraIlluminanceSetup.ResumeLayout(False)
        Me.fraIlluminanceSetupNS.ResumeLayout(False)
        Me.fraLuminanceSetup.ResumeLayout(False)
        CType(Me.StepPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents fraIlluminanceSetup As System.Windows.Forms.GroupBox
    Friend WithEvents chkCalLamp As System.Windows.Forms.CheckBox
    Friend WithEvents chkDUT As System.Windows.Forms.CheckBox
    Friend WithEvents fraIlluminanceSetupNS As System.Windows.Forms.GroupBox
    Friend WithEvents chkCameraIllumNS As System.Windows.Forms.CheckBox
    Friend WithEvents chkDUTNS As System.Windows.Forms.CheckBox
    Friend WithEvents fraLuminanceSetup As System.Windows.Forms.GroupBox
    Friend WithEvents chkCameraLum As System.Windows.Forms.CheckBox
    Friend WithEvents chkULS As System.Windows.Forms.CheckBox
    Friend WithEvents butCameraVideo As System.Windows.Forms.Button
    Friend WithEvents chkCameraIllum As System.Windows.Forms.CheckBox
    Public WithEvents StepPictureBox As System.Windows.Forms.PictureBox
    Public WithEvents StepRichTextBox As System.Windows.Forms.RichTextBox
End Class
