Imports SybeRioCS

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MoireTestCtl))
        Dim RoiCircle1 As SybeRio.ROICircle = New SybeRio.ROICircle()
        Dim RoiCircle2 As SybeRio.ROICircle = New SybeRio.ROICircle()
        Me.TopLeftPanel = New System.Windows.Forms.Panel()
        Me.ApplyLPFButton = New System.Windows.Forms.Button()
        Me.RegisterButton = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.StatusText = New System.Windows.Forms.Label()
        Me.StatusLabel = New System.Windows.Forms.Label()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.RemoveMoireByParamsButton = New System.Windows.Forms.Button()
        Me.InverseFFTButton = New System.Windows.Forms.Button()
        Me.PropertyGrid1 = New System.Windows.Forms.PropertyGrid()
        Me.LeftHalfPanel = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.PropertyGrid2 = New System.Windows.Forms.PropertyGrid()
        Me.BottomLeftPanel = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.RemoveMoirePolyButton = New System.Windows.Forms.Button()
        Me.RefreshFreqButton = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.RiBitmapCtl2 = New SybeRio.RiBitmapCtl()
        Me.RiBitmapCtl3 = New SybeRio.RiBitmapCtl()
        Me.TopLeftPanel.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.LeftHalfPanel.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.BottomLeftPanel.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TopLeftPanel
        '
        Me.TopLeftPanel.Controls.Add(Me.ApplyLPFButton)
        Me.TopLeftPanel.Controls.Add(Me.RegisterButton)
        Me.TopLeftPanel.Controls.Add(Me.GroupBox2)
        Me.TopLeftPanel.Controls.Add(Me.StatusLabel)
        Me.TopLeftPanel.Controls.Add(Me.RefreshButton)
        Me.TopLeftPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopLeftPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopLeftPanel.Name = "TopLeftPanel"
        Me.TopLeftPanel.Size = New System.Drawing.Size(250, 115)
        Me.TopLeftPanel.TabIndex = 4
        '
        'ApplyLPFButton
        '
        Me.ApplyLPFButton.Location = New System.Drawing.Point(113, 42)
        Me.ApplyLPFButton.Name = "ApplyLPFButton"
        Me.ApplyLPFButton.Size = New System.Drawing.Size(131, 24)
        Me.ApplyLPFButton.TabIndex = 10
        Me.ApplyLPFButton.Text = "Apply Lowpass Filter"
        Me.ApplyLPFButton.UseVisualStyleBackColor = True
        '
        'RegisterButton
        '
        Me.RegisterButton.Location = New System.Drawing.Point(113, 12)
        Me.RegisterButton.Name = "RegisterButton"
        Me.RegisterButton.Size = New System.Drawing.Size(131, 24)
        Me.RegisterButton.TabIndex = 9
        Me.RegisterButton.Text = "Register Corners"
        Me.RegisterButton.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.StatusText)
        Me.GroupBox2.Location = New System.Drawing.Point(59, 72)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(188, 39)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        '
        'StatusText
        '
        Me.StatusText.AutoSize = True
        Me.StatusText.Location = New System.Drawing.Point(6, 15)
        Me.StatusText.Name = "StatusText"
        Me.StatusText.Size = New System.Drawing.Size(0, 13)
        Me.StatusText.TabIndex = 8
        '
        'StatusLabel
        '
        Me.StatusLabel.AutoSize = True
        Me.StatusLabel.Location = New System.Drawing.Point(10, 87)
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.Size = New System.Drawing.Size(40, 13)
        Me.StatusLabel.TabIndex = 7
        Me.StatusLabel.Text = "Status:"
        '
        'RefreshButton
        '
        Me.RefreshButton.Location = New System.Drawing.Point(13, 22)
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Size = New System.Drawing.Size(94, 34)
        Me.RefreshButton.TabIndex = 5
        Me.RefreshButton.Text = "Refresh All"
        Me.RefreshButton.UseVisualStyleBackColor = True
        '
        'RemoveMoireByParamsButton
        '
        Me.RemoveMoireByParamsButton.Location = New System.Drawing.Point(13, 14)
        Me.RemoveMoireByParamsButton.Name = "RemoveMoireByParamsButton"
        Me.RemoveMoireByParamsButton.Size = New System.Drawing.Size(94, 34)
        Me.RemoveMoireByParamsButton.TabIndex = 4
        Me.RemoveMoireByParamsButton.Text = "Remove Moire Automatically"
        Me.RemoveMoireByParamsButton.UseVisualStyleBackColor = True
        '
        'InverseFFTButton
        '
        Me.InverseFFTButton.Location = New System.Drawing.Point(141, 54)
        Me.InverseFFTButton.Name = "InverseFFTButton"
        Me.InverseFFTButton.Size = New System.Drawing.Size(94, 34)
        Me.InverseFFTButton.TabIndex = 6
        Me.InverseFFTButton.Text = "Inverse Fourier Transform"
        Me.InverseFFTButton.UseVisualStyleBackColor = True
        '
        'PropertyGrid1
        '
        Me.PropertyGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid1.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid1.Name = "PropertyGrid1"
        Me.PropertyGrid1.Size = New System.Drawing.Size(244, 170)
        Me.PropertyGrid1.TabIndex = 5
        '
        'LeftHalfPanel
        '
        Me.LeftHalfPanel.Controls.Add(Me.GroupBox1)
        Me.LeftHalfPanel.Controls.Add(Me.BottomLeftPanel)
        Me.LeftHalfPanel.Controls.Add(Me.TopLeftPanel)
        Me.LeftHalfPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.LeftHalfPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftHalfPanel.MaximumSize = New System.Drawing.Size(250, 0)
        Me.LeftHalfPanel.MinimumSize = New System.Drawing.Size(250, 0)
        Me.LeftHalfPanel.Name = "LeftHalfPanel"
        Me.LeftHalfPanel.Size = New System.Drawing.Size(250, 614)
        Me.LeftHalfPanel.TabIndex = 5
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SplitContainer2)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 115)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(250, 362)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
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
        Me.SplitContainer2.Panel2.Controls.Add(Me.PropertyGrid1)
        Me.SplitContainer2.Size = New System.Drawing.Size(244, 343)
        Me.SplitContainer2.SplitterDistance = 169
        Me.SplitContainer2.TabIndex = 7
        '
        'PropertyGrid2
        '
        Me.PropertyGrid2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PropertyGrid2.Location = New System.Drawing.Point(0, 0)
        Me.PropertyGrid2.Name = "PropertyGrid2"
        Me.PropertyGrid2.Size = New System.Drawing.Size(244, 169)
        Me.PropertyGrid2.TabIndex = 6
        '
        'BottomLeftPanel
        '
        Me.BottomLeftPanel.Controls.Add(Me.Button3)
        Me.BottomLeftPanel.Controls.Add(Me.Button2)
        Me.BottomLeftPanel.Controls.Add(Me.Button1)
        Me.BottomLeftPanel.Controls.Add(Me.RemoveMoirePolyButton)
        Me.BottomLeftPanel.Controls.Add(Me.RefreshFreqButton)
        Me.BottomLeftPanel.Controls.Add(Me.InverseFFTButton)
        Me.BottomLeftPanel.Controls.Add(Me.RemoveMoireByParamsButton)
        Me.BottomLeftPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomLeftPanel.Location = New System.Drawing.Point(0, 477)
        Me.BottomLeftPanel.Name = "BottomLeftPanel"
        Me.BottomLeftPanel.Size = New System.Drawing.Size(250, 137)
        Me.BottomLeftPanel.TabIndex = 6
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(89, 94)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(60, 32)
        Me.Button3.TabIndex = 11
        Me.Button3.Text = "Apply Fit"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(13, 94)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(70, 32)
        Me.Button2.TabIndex = 10
        Me.Button2.Text = "Apply Mask"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(155, 94)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 32)
        Me.Button1.TabIndex = 9
        Me.Button1.Text = "Show Poly Fit"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'RemoveMoirePolyButton
        '
        Me.RemoveMoirePolyButton.Location = New System.Drawing.Point(13, 54)
        Me.RemoveMoirePolyButton.Name = "RemoveMoirePolyButton"
        Me.RemoveMoirePolyButton.Size = New System.Drawing.Size(94, 34)
        Me.RemoveMoirePolyButton.TabIndex = 8
        Me.RemoveMoirePolyButton.Text = "Remove Moire Polynomial"
        Me.RemoveMoirePolyButton.UseVisualStyleBackColor = True
        '
        'RefreshFreqButton
        '
        Me.RefreshFreqButton.Location = New System.Drawing.Point(141, 14)
        Me.RefreshFreqButton.Name = "RefreshFreqButton"
        Me.RefreshFreqButton.Size = New System.Drawing.Size(94, 34)
        Me.RefreshFreqButton.TabIndex = 7
        Me.RefreshFreqButton.Text = "Refresh Frequencies"
        Me.RefreshFreqButton.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(250, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.RiBitmapCtl2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.RiBitmapCtl3)
        Me.SplitContainer1.Size = New System.Drawing.Size(772, 614)
        Me.SplitContainer1.SplitterDistance = 305
        Me.SplitContainer1.TabIndex = 6
        '
        'RiBitmapCtl2
        '
        Me.RiBitmapCtl2.BitmapImageScaleMode = SybeRio.RiBitmapCtl.ImageScaleMode.Fit
        Me.RiBitmapCtl2.BlobDrawShape = SybeRio.RiBitmapCtl.BlobDrawShapeEnum.Contours
        Me.RiBitmapCtl2.ContourLevelList = CType(resources.GetObject("RiBitmapCtl2.ContourLevelList"), System.Collections.Generic.List(Of Byte))
        Me.RiBitmapCtl2.CrossHairsDisplay = False
        Me.RiBitmapCtl2.DBSettings = Nothing
        Me.RiBitmapCtl2.DefectsSelectable = True
        Me.RiBitmapCtl2.DisplayLegend = True
        Me.RiBitmapCtl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RiBitmapCtl2.DoubleBuffering = True
        Me.RiBitmapCtl2.DragMode = SybeRio.RiBitmapDragModeType.Normal
        Me.RiBitmapCtl2.EnhanceColorLevel = CType(0, Short)
        Me.RiBitmapCtl2.FalseColorDisplay = True
        Me.RiBitmapCtl2.FalseColorOption = MeasurementBase.FalseColorOptions.ZeroToMax
        Me.RiBitmapCtl2.GammaLevel = 0.7!
        Me.RiBitmapCtl2.GridDisplay = False
        Me.RiBitmapCtl2.HelpButtonDisplay = False
        Me.RiBitmapCtl2.HideCursorBox = False
        Me.RiBitmapCtl2.ImageInitialized = False
        Me.RiBitmapCtl2.InterpolateImage = False
        Me.RiBitmapCtl2.Location = New System.Drawing.Point(0, 0)
        Me.RiBitmapCtl2.LocationDigits = -1
        Me.RiBitmapCtl2.LogScaleDisplay = False
        Me.RiBitmapCtl2.Measurement = Nothing
        Me.RiBitmapCtl2.Name = "RiBitmapCtl2"
        Me.RiBitmapCtl2.OptionsButtonDisplay = True
        Me.RiBitmapCtl2.Pen = Nothing
        Me.RiBitmapCtl2.PrintButtonDisplay = False
        Me.RiBitmapCtl2.QuantityDisplayed = QuantityEnum.Luminance
        Me.RiBitmapCtl2.RegionOfInterest = Nothing
        Me.RiBitmapCtl2.RoadDisplay = False
        Me.RiBitmapCtl2.ROIArray = New RegionOfInterest(-1) {}
        Me.RiBitmapCtl2.ROISelectedIndex = -1
        Me.RiBitmapCtl2.ROISelectionEnabled = False
        Me.RiBitmapCtl2.SaveButtonDisplay = False
        Me.RiBitmapCtl2.ShowBlobInfo = True
        Me.RiBitmapCtl2.ShowContourLines = False
        Me.RiBitmapCtl2.ShowCrossHairsButton = True
        Me.RiBitmapCtl2.ShowCursor = True
        Me.RiBitmapCtl2.ShowOptions = False
        Me.RiBitmapCtl2.Size = New System.Drawing.Size(772, 305)
        Me.RiBitmapCtl2.TabIndex = 1
        Me.RiBitmapCtl2.ToolbarDisplayed = True
        Me.RiBitmapCtl2.ToolbarEnabled = True
        Me.RiBitmapCtl2.TrueColorString = "True Color"
        Me.RiBitmapCtl2.ViewRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        RoiCircle1.BackgroundBrush = Nothing
        RoiCircle1.Diameter = 0.0!
        RoiCircle1.DistanceScale = DistanceScaleType.Physical
        RoiCircle1.DistanceUnit = DistanceUnitType.Millimeters
        RoiCircle1.DrawCircleCrosshairs = False
        RoiCircle1.Eval = Nothing
        RoiCircle1.LabelList = Nothing
        RoiCircle1.Location = CType(resources.GetObject("RoiCircle1.Location"), System.Drawing.PointF)
        RoiCircle1.LocationDistanceScale = DistanceScaleType.Pixels
        RoiCircle1.LocationDistanceUnit = DistanceUnitType.Millimeters
        RoiCircle1.Radius = 0.0!
        RoiCircle1.Transformation = Nothing
        Me.RiBitmapCtl2.VirtualDetectorRegion = RoiCircle1
        Me.RiBitmapCtl2.VirtualDetectorShow = True
        Me.RiBitmapCtl2.WhiteBackgroundDisplay = False
        '
        'RiBitmapCtl3
        '
        Me.RiBitmapCtl3.BitmapImageScaleMode = SybeRio.RiBitmapCtl.ImageScaleMode.Fit
        Me.RiBitmapCtl3.BlobDrawShape = SybeRio.RiBitmapCtl.BlobDrawShapeEnum.Contours
        Me.RiBitmapCtl3.ContourLevelList = CType(resources.GetObject("RiBitmapCtl3.ContourLevelList"), System.Collections.Generic.List(Of Byte))
        Me.RiBitmapCtl3.CrossHairsDisplay = False
        Me.RiBitmapCtl3.DBSettings = Nothing
        Me.RiBitmapCtl3.DefectsSelectable = True
        Me.RiBitmapCtl3.DisplayLegend = True
        Me.RiBitmapCtl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RiBitmapCtl3.DoubleBuffering = True
        Me.RiBitmapCtl3.DragMode = SybeRio.RiBitmapDragModeType.RectangleDraw
        Me.RiBitmapCtl3.EnhanceColorLevel = CType(0, Short)
        Me.RiBitmapCtl3.FalseColorDisplay = True
        Me.RiBitmapCtl3.FalseColorOption = MeasurementBase.FalseColorOptions.ZeroToMax
        Me.RiBitmapCtl3.GammaLevel = 0.7!
        Me.RiBitmapCtl3.GridDisplay = False
        Me.RiBitmapCtl3.HelpButtonDisplay = False
        Me.RiBitmapCtl3.HideCursorBox = False
        Me.RiBitmapCtl3.ImageInitialized = False
        Me.RiBitmapCtl3.InterpolateImage = False
        Me.RiBitmapCtl3.Location = New System.Drawing.Point(0, 0)
        Me.RiBitmapCtl3.LocationDigits = -1
        Me.RiBitmapCtl3.LogScaleDisplay = False
        Me.RiBitmapCtl3.Measurement = Nothing
        Me.RiBitmapCtl3.Name = "RiBitmapCtl3"
        Me.RiBitmapCtl3.OptionsButtonDisplay = True
        Me.RiBitmapCtl3.Pen = Nothing
        Me.RiBitmapCtl3.PrintButtonDisplay = False
        Me.RiBitmapCtl3.QuantityDisplayed = QuantityEnum.Luminance
        Me.RiBitmapCtl3.RegionOfInterest = Nothing
        Me.RiBitmapCtl3.RoadDisplay = False
        Me.RiBitmapCtl3.ROIArray = New RegionOfInterest(-1) {}
        Me.RiBitmapCtl3.ROISelectedIndex = -1
        Me.RiBitmapCtl3.ROISelectionEnabled = False
        Me.RiBitmapCtl3.SaveButtonDisplay = False
        Me.RiBitmapCtl3.ShowBlobInfo = True
        Me.RiBitmapCtl3.ShowContourLines = False
        Me.RiBitmapCtl3.ShowCrossHairsButton = True
        Me.RiBitmapCtl3.ShowCursor = True
        Me.RiBitmapCtl3.ShowOptions = False
        Me.RiBitmapCtl3.Size = New System.Drawing.Size(772, 305)
        Me.RiBitmapCtl3.TabIndex = 0
        Me.RiBitmapCtl3.ToolbarDisplayed = True
        Me.RiBitmapCtl3.ToolbarEnabled = True
        Me.RiBitmapCtl3.TrueColorString = "True Color"
        Me.RiBitmapCtl3.ViewRect = New System.Drawing.Rectangle(0, 0, 0, 0)
        RoiCircle2.BackgroundBrush = Nothing
        RoiCircle2.Diameter = 0.0!
        RoiCircle2.DistanceScale = DistanceScaleType.Physical
        RoiCircle2.DistanceUnit = DistanceUnitType.Millimeters
        RoiCircle2.DrawCircleCrosshairs = False
        RoiCircle2.Eval = Nothing
        RoiCircle2.LabelList = Nothing
        RoiCircle2.Location = CType(resources.GetObject("RoiCircle2.Location"), System.Drawing.PointF)
        RoiCircle2.LocationDistanceScale = DistanceScaleType.Pixels
        RoiCircle2.LocationDistanceUnit = DistanceUnitType.Millimeters
        RoiCircle2.Radius = 0.0!
        RoiCircle2.Transformation = Nothing
        Me.RiBitmapCtl3.VirtualDetectorRegion = RoiCircle2
        Me.RiBitmapCtl3.VirtualDetectorShow = True
        Me.RiBitmapCtl3.WhiteBackgroundDisplay = False
        '
        'MoireTestCtl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.LeftHalfPanel)
        Me.Name = "MoireTestCtl"
        Me.Size = New System.Drawing.Size(1022, 614)
        Me.TopLeftPanel.ResumeLayout(False)
        Me.TopLeftPanel.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.LeftHalfPanel.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.BottomLeftPanel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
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
