<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MoireTestCtl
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
        Me.components = New System.ComponentModel.Container()
        Me.TopLeftPanel = New System.Windows.Forms.Panel()
        Me.InverseFFTButton = New System.Windows.Forms.Button()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.RemoveMoireByParamsButton = New System.Windows.Forms.Button()
        Me.RiBitmapCtl2 = New SybeRio.RiBitmapCtl()
        Me.RiBitmapCtl3 = New SybeRio.RiBitmapCtl()
        Me.LeftHalfPanel = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.BottomLeftPanel = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.PropertyGrid2 = New System.Windows.Forms.PropertyGrid()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.StatusText = New System.Windows.Forms.Label()
        Me.RefreshFreqButton = New System.Windows.Forms.Button()
        Me.ApplyLPFButton = New System.Windows.Forms.Button()
        Me.RegisterButton = New System.Windows.Forms.Button()
        Me.RemoveMoirePolyButton = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TopLeftPanel.SuspendLayout()
        Me.LeftHalfPanel.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.BottomLeftPanel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopLeftPanel
        '
        Me.TopLeftPanel.Controls.Add(Me.InverseFFTButton)
        Me.TopLeftPanel.Controls.Add(Me.PropertyGrid1)
        Me.TopLeftPanel.Controls.Add(Me.RefreshButton)
        Me.TopLeftPanel.Controls.Add(Me.RemoveMoireByParamsButton)
        Me.TopLeftPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TopLeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftPanel.Name = "TopLeftPanel"
        Me.TopLeftPanel.Size = New System.Drawing.Size(258, 309)
        Me.TopLeftPanel.TabIndex = 6
        '
        'InverseFFTButton
        '
        Me.InverseFFTButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.InverseFFTButton.AutoSize = True
        Me.InverseFFTButton.Enabled = False
        Me.InverseFFTButton.Location = New System.Drawing.Point(56, 186)
        Me.InverseFFTButton.Name = "InverseFFTButton"
        Me.InverseFFTButton.Size = New System.Drawing.Size(108, 23)
        Me.InverseFFTButton.TabIndex = 11
        Me.InverseFFTButton.Text = "Go To Spatial Image"
        Me.InverseFFTButton.UseVisualStyleBackColor = True
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.PropertySort = System.Windows.Forms.PropertySort.Alphabetical
        Me.PropertyGrid1.Size = New System.Drawing.Size(258, 309)
        Me.PropertyGrid1.TabIndex = 10
        Me.PropertyGrid1.ToolbarVisible = False
        '
        'RefreshButton
        '
        Me.RefreshButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RefreshButton.AutoSize = True
        Me.RefreshButton.Location = New System.Drawing.Point(77, 154)
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Size = New System.Drawing.Size(87, 23)
        Me.RefreshButton.TabIndex = 8
        Me.RefreshButton.Text = "Refresh Images"
        Me.RefreshButton.UseVisualStyleBackColor = True
        '
        'RemoveMoireByParamsButton
        '
        Me.RemoveMoireByParamsButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RemoveMoireByParamsButton.AutoSize = True
        Me.RemoveMoireByParamsButton.Enabled = False
        Me.RemoveMoireByParamsButton.Location = New System.Drawing.Point(75, 120)
        Me.RemoveMoireByParamsButton.Name = "RemoveMoireByParamsButton"
        Me.RemoveMoireByParamsButton.Size = New System.Drawing.Size(91, 23)
        Me.RemoveMoireByParamsButton.TabIndex = 9
        Me.RemoveMoireByParamsButton.Text = "Remove Moire"
        Me.RemoveMoireByParamsButton.UseVisualStyleBackColor = True
        '
        'RiBitmapCtl2
        '
        Me.RiBitmapCtl2.BackColor = System.Drawing.SystemColors.Control
        Me.RiBitmapCtl2.ContextMenuIndex = -1
        Me.RiBitmapCtl2.CustomButtonVisible = True
        Me.RiBitmapCtl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RiBitmapCtl2.Location = New System.Drawing.Point(0, 0)
        Me.RiBitmapCtl2.Name = "RiBitmapCtl2"
        Me.RiBitmapCtl2.Orientation = 0
        Me.RiBitmapCtl2.PointCircleVisible = True
        Me.RiBitmapCtl2.RectVisible = True
        Me.RiBitmapCtl2.RiBitmap = Nothing
        Me.RiBitmapCtl2.Size = New System.Drawing.Size(464, 308)
        Me.RiBitmapCtl2.TabIndex = 3
        '
        'RiBitmapCtl3
        '
        Me.RiBitmapCtl3.BackColor = System.Drawing.SystemColors.Control
        Me.RiBitmapCtl3.ContextMenuIndex = -1
        Me.RiBitmapCtl3.CustomButtonVisible = True
        Me.RiBitmapCtl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RiBitmapCtl3.Location = New System.Drawing.Point(0, 0)
        Me.RiBitmapCtl3.Name = "RiBitmapCtl3"
        Me.RiBitmapCtl3.Orientation = 0
        Me.RiBitmapCtl3.PointCircleVisible = True
        Me.RiBitmapCtl3.RectVisible = True
        Me.RiBitmapCtl3.RiBitmap = Nothing
        Me.RiBitmapCtl3.Size = New System.Drawing.Size(464, 342)
        Me.RiBitmapCtl3.TabIndex = 5
        '
        'LeftHalfPanel
        '
        Me.LeftHalfPanel.Controls.Add(Me.SplitContainer1)
        Me.LeftHalfPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftHalfPanel.MinimumSize = New System.Drawing.Size(258, 0)
        Me.LeftHalfPanel.Name = "LeftHalfPanel"
        Me.LeftHalfPanel.Size = New System.Drawing.Size(258, 654)
        Me.LeftHalfPanel.TabIndex = 8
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
        Me.SplitContainer1.Panel1.Controls.Add(Me.TopLeftPanel)
        Me.SplitContainer1.Panel1MinSize = 200
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.BottomLeftPanel)
        Me.SplitContainer1.Panel2MinSize = 200
        Me.SplitContainer1.Size = New System.Drawing.Size(258, 654)
        Me.SplitContainer1.SplitterDistance = 309
        Me.SplitContainer1.TabIndex = 12
        '
        'BottomLeftPanel
        '
        Me.BottomLeftPanel.Controls.Add(Me.GroupBox1)
        Me.BottomLeftPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BottomLeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomLeftPanel.Name = "BottomLeftPanel"
        Me.BottomLeftPanel.Size = New System.Drawing.Size(258, 341)
        Me.BottomLeftPanel.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SplitContainer2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(258, 341)
        Me.GroupBox1.TabIndex = 66
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Frequency Mask Parameters"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.PropertyGrid2)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer2.Size = New System.Drawing.Size(252, 322)
        Me.SplitContainer2.SplitterDistance = 214
        Me.SplitContainer2.TabIndex = 0
        '
        'PropertyGrid2
        '
        Me.PropertyGrid2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid2.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid2.Name = "PropertyGrid2"
        Me.PropertyGrid2.PropertySort = System.Windows.Forms.PropertySort.Alphabetical
        Me.PropertyGrid2.Size = New System.Drawing.Size(252, 214)
        Me.PropertyGrid2.TabIndex = 0
        Me.PropertyGrid2.ToolbarVisible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.StatusLabel)
        Me.GroupBox2.Controls.Add(Me.StatusText)
        Me.GroupBox2.Controls.Add(Me.RefreshFreqButton)
        Me.GroupBox2.Controls.Add(Me.ApplyLPFButton)
        Me.GroupBox2.Controls.Add(Me.RegisterButton)
        Me.GroupBox2.Controls.Add(Me.RemoveMoirePolyButton)
        Me.GroupBox2.Controls.Add(Me.Button3)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(252, 104)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Frequency Commands"
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(6, 83)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(42, 13)
        Me.StatusLabel.TabIndex = 66
        Me.StatusLabel.Text = "Status:"
        '
        'StatusText
        '
        Me.StatusText.AutoSize = True
        Me.StatusText.Location = New System.Drawing.Point(47, 83)
        Me.StatusText.Name = "StatusText"
        Me.StatusText.Size = New System.Drawing.Size(47, 13)
        Me.StatusText.TabIndex = 65
        Me.StatusText.Text = "Registered"
        '
        'RefreshFreqButton
        '
        Me.RefreshFreqButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.RefreshFreqButton.AutoSize = True
        Me.RefreshFreqButton.Location = New System.Drawing.Point(14, 54)
        Me.RefreshFreqButton.Name = "RefreshFreqButton"
        Me.RefreshFreqButton.Size = New System.Drawing.Size(91, 23)
        Me.RefreshFreqButton.TabIndex = 31
        Me.RefreshFreqButton.Text = "Refresh Image"
        Me.RefreshFreqButton.UseVisualStyleBackColor = True
        '
        'ApplyLPFButton
        '
        Me.ApplyLPFButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.ApplyLPFButton.AutoSize = True
        Me.ApplyLPFButton.Location = New System.Drawing.Point(110, 25)
        Me.ApplyLPFButton.Name = "ApplyLPFButton"
        Me.ApplyLPFButton.Size = New System.Drawing.Size(91, 23)
        Me.ApplyLPFButton.TabIndex = 29
        Me.ApplyLPFButton.Text = "Apply LPF"
        Me.ApplyLPFButton.UseVisualStyleBackColor = True
        '
        'RegisterButton
        '
        Me.RegisterButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.RegisterButton.AutoSize = True
        Me.RegisterButton.Location = New System.Drawing.Point(143, 54)
        Me.RegisterButton.Name = "RegisterButton"
        Me.RegisterButton.Size = New System.Drawing.Size(91, 23)
        Me.RegisterButton.TabIndex = 30
        Me.RegisterButton.Text = "Register"
        Me.RegisterButton.UseVisualStyleBackColor = True
        '
        'RemoveMoirePolyButton
        '
        Me.RemoveMoirePolyButton.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.RemoveMoirePolyButton.AutoSize = True
        Me.RemoveMoirePolyButton.Enabled = False
        Me.RemoveMoirePolyButton.Location = New System.Drawing.Point(14, 25)
        Me.RemoveMoirePolyButton.Name = "RemoveMoirePolyButton"
        Me.RemoveMoirePolyButton.Size = New System.Drawing.Size(91, 23)
        Me.RemoveMoirePolyButton.TabIndex = 28
        Me.RemoveMoirePolyButton.Text = "Remove Moire"
        Me.RemoveMoirePolyButton.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button3.AutoSize = True
        Me.Button3.Location = New System.Drawing.Point(143, 125)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(91, 23)
        Me.Button3.TabIndex = 34
        Me.Button3.Text = "Button3"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button2.AutoSize = True
        Me.Button2.Location = New System.Drawing.Point(110, 54)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(91, 23)
        Me.Button2.TabIndex = 33
        Me.Button2.Text = "Button2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Button1.AutoSize = True
        Me.Button1.Location = New System.Drawing.Point(14, 125)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(91, 23)
        Me.Button1.TabIndex = 32
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'MoireTestCtl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LeftHalfPanel)
        Me.MinimumSize = New System.Drawing.Size(419, 245)
        Me.Name = "MoireTestCtl"
        Me.Size = New System.Drawing.Size(825, 654)
        Me.TopLeftPanel.ResumeLayout(False)
        Me.TopLeftPanel.PerformLayout()
        Me.LeftHalfPanel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.BottomLeftPanel.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TopLeftPanel As System.Windows.Forms.Panel
    Friend WithEvents InverseFFTButton As System.Windows.Forms.Button
    Friend WithEvents PropertyGrid1 As System.Windows.Forms.PropertyGrid
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Friend WithEvents RemoveMoireByParamsButton As System.Windows.Forms.Button
    Friend WithEvents RiBitmapCtl2 As SybeRio.RiBitmapCtl
    Friend WithEvents RiBitmapCtl3 As SybeRio.RiBitmapCtl
    Friend WithEvents LeftHalfPanel As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents BottomLeftPanel As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents PropertyGrid2 As System.Windows.Forms.PropertyGrid
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents StatusLabel As System.Windows.Forms.Label
    Friend WithEvents StatusText As System.Windows.Forms.Label
    Friend WithEvents RefreshFreqButton As System.Windows.Forms.Button
    Friend WithEvents ApplyLPFButton As System.Windows.Forms.Button
    Friend WithEvents RegisterButton As System.Windows.Forms.Button
    Friend WithEvents RemoveMoirePolyButton As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button

End Class
