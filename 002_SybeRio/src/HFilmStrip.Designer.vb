<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HFilmStrip
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.BoxBottom = New System.Windows.Forms.Label()
        Me.BoxRight = New System.Windows.Forms.Label()
        Me.BoxTop = New System.Windows.Forms.Label()
        Me.BoxLeft = New System.Windows.Forms.Label()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.SplitContainer1.Panel2.Controls.Add(Me.BoxBottom)
        Me.SplitContainer1.Panel2.Controls.Add(Me.BoxRight)
        Me.SplitContainer1.Panel2.Controls.Add(Me.BoxTop)
        Me.SplitContainer1.Panel2.Controls.Add(Me.BoxLeft)
        Me.SplitContainer1.Panel2.Controls.Add(Me.HScrollBar1)
        Me.SplitContainer1.Size = New System.Drawing.Size(265, 157)
        Me.SplitContainer1.SplitterDistance = 221
        Me.SplitContainer1.TabIndex = 0
        '
        'BoxBottom
        '
        Me.BoxBottom.Location = New System.Drawing.Point(199, 4)
        Me.BoxBottom.Name = "BoxBottom"
        Me.BoxBottom.Size = New System.Drawing.Size(16, 2)
        Me.BoxBottom.TabIndex = 2
        '
        'BoxRight
        '
        Me.BoxRight.Location = New System.Drawing.Point(21, 38)
        Me.BoxRight.Name = "BoxRight"
        Me.BoxRight.Size = New System.Drawing.Size(161, 2)
        Me.BoxRight.TabIndex = 0
        '
        'BoxTop
        '
        Me.BoxTop.Location = New System.Drawing.Point(21, 6)
        Me.BoxTop.Name = "BoxTop"
        Me.BoxTop.Size = New System.Drawing.Size(161, 2)
        Me.BoxTop.TabIndex = 1
        '
        'BoxLeft
        '
        Me.BoxLeft.Location = New System.Drawing.Point(19, 4)
        Me.BoxLeft.Name = "BoxLeft"
        Me.BoxLeft.Size = New System.Drawing.Size(16, 2)
        Me.BoxLeft.TabIndex = 3
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.HScrollBar1.Location = New System.Drawing.Point(0, 125)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(40, 17)
        Me.HScrollBar1.TabIndex = 0
        '
        'HFilmStrip
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "HFilmStrip"
        Me.Size = New System.Drawing.Size(265, 157)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents BoxBottom As System.Windows.Forms.Label
    Friend WithEvents BoxRight As System.Windows.Forms.Label
    Friend WithEvents BoxTop As System.Windows.Forms.Label
    Friend WithEvents BoxLeft As System.Windows.Forms.Label
    Private WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar

End Class
