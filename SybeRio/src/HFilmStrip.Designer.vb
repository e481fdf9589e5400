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
    Me.SplitContainer1.Panel1.SuspendLayout()
    Me.SplitContainer1.SuspendLayout()
    Me.SuspendLayout()
    '
    'SplitContainer1
    '
    Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
    Me.SplitContainer1.Name = "SplitContainer1"
    Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
    '
    'SplitContainer1.Panel1
    '
    Me.SplitContainer1.Panel1.Controls.Add(Me.BoxBottom)
    Me.SplitContainer1.Panel1.Controls.Add(Me.BoxRight)
    Me.SplitContainer1.Panel1.Controls.Add(Me.BoxTop)
    Me.SplitContainer1.Panel1.Controls.Add(Me.BoxLeft)
    Me.SplitContainer1.Size = New System.Drawing.Size(573, 129)
    Me.SplitContainer1.SplitterDistance = 99
    Me.SplitContainer1.TabIndex = 12
    '
    'BoxBottom
    '
    Me.BoxBottom.BackColor = System.Drawing.Color.Magenta
    Me.BoxBottom.ForeColor = System.Drawing.Color.Black
    Me.BoxBottom.Location = New System.Drawing.Point(100, 97)
    Me.BoxBottom.Name = "BoxBottom"
    Me.BoxBottom.Size = New System.Drawing.Size(100, 3)
    Me.BoxBottom.TabIndex = 4
    Me.BoxBottom.Visible = False
    '
    'BoxRight
    '
    Me.BoxRight.BackColor = System.Drawing.Color.Magenta
    Me.BoxRight.ForeColor = System.Drawing.Color.Black
    Me.BoxRight.Location = New System.Drawing.Point(200, 0)
    Me.BoxRight.Name = "BoxRight"
    Me.BoxRight.Size = New System.Drawing.Size(3, 100)
    Me.BoxRight.TabIndex = 3
    Me.BoxRight.Visible = False
    '
    'BoxTop
    '
    Me.BoxTop.BackColor = System.Drawing.Color.Magenta
    Me.BoxTop.ForeColor = System.Drawing.Color.Black
    Me.BoxTop.Location = New System.Drawing.Point(100, 0)
    Me.BoxTop.Name = "BoxTop"
    Me.BoxTop.Size = New System.Drawing.Size(100, 3)
    Me.BoxTop.TabIndex = 2
    Me.BoxTop.Visible = False
    '
    'BoxLeft
    '
    Me.BoxLeft.BackColor = System.Drawing.Color.Magenta
    Me.BoxLeft.Cursor = System.Windows.Forms.Cursors.Default
    Me.BoxLeft.ForeColor = System.Drawing.Color.Black
    Me.BoxLeft.Location = New System.Drawing.Point(100, 0)
    Me.BoxLeft.Name = "BoxLeft"
    Me.BoxLeft.Size = New System.Drawing.Size(3, 100)
    Me.BoxLeft.TabIndex = 1
    Me.BoxLeft.Visible = False
    '
    'HScrollBar1
    '
    Me.HScrollBar1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.HScrollBar1.LargeChange = 1
    Me.HScrollBar1.Location = New System.Drawing.Point(0, 129)
    Me.HScrollBar1.Maximum = 0
    Me.HScrollBar1.Name = "HScrollBar1"
    Me.HScrollBar1.Size = New System.Drawing.Size(573, 21)
    Me.HScrollBar1.TabIndex = 11
    '
    'FilmStrip
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me.SplitContainer1)
    Me.Controls.Add(Me.HScrollBar1)
    Me.Name = "FilmStrip"
    Me.Size = New System.Drawing.Size(573, 150)
    Me.SplitContainer1.Panel1.ResumeLayout(False)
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
