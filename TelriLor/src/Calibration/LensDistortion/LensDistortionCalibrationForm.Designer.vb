Namespace Calibration.LensDistortion

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LensDistortionCalibrationForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso (components IsNot Nothing) Then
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LensDistortionCalibrationForm))
        Me.RiBitmapCtl1 = New SybeRio.RiBitmapCtl()
        Me.Panel1 = New System.Windows.Forms.FlowLayoutPanel()
        Me.DisplayGroupBox = New System.Windows.Forms.GroupBox()
        Me.DisplayCorrectedButton = New System.Windows.Forms.Button()
        Me.DisplayUncorrectedButton = New System.Windows.Forms.Button()
        Me.DotParamsGroupBox = New System.Windows.Forms.GroupBox()
        Me.ScaleDistanceLabel = New System.Windows.Forms.Label()
        Me.AspectRatioRiDouble = New SybeRio.RiDouble()
        Me.SaveGroupBox = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.SavetoDatabaseButton = New System.Windows.Forms.Button()
        Me.FitToWindowCheckBox = New System.Windows.Forms.CheckBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.MinSizeRiInt = New System.Windows.Forms.NumericUpDown()
        Me.ClusterRiInt = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.WhiteDotsCheckBox = New System.Windows.Forms.CheckBox()
        Me.DotsAnalyzeButton = New System.Windows.Forms.Button()
        Me.ThresholdNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.FindDotsGroupBox = New System.Windows.Forms.GroupBox()
        Me.ExtrapolatedCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.FocusModeButton = New System.Windows.Forms.Button()
        Me.RefreshColorButton = New System.Windows.Forms.Button()
        Me.AdjustExposureButton = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.DisplayGroupBox.SuspendLayout()
        Me.DotParamsGroupBox.SuspendLayout()
        Me.SaveGroupBox.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.MinSizeRiInt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ClusterRiInt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ThresholdNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FindDotsGroupBox.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'RiBitmapCtl1
        '
        Me.RiBitmapCtl1.ActiveTool = SybeRio.RiBitmapCtl.ActiveToolConstants.riSelect
        resources.ApplyResources(Me.RiBitmapCtl1, "RiBitmapCtl1")
        Me.RiBitmapCtl1.Name = "RiBitmapCtl1"
        Me.RiBitmapCtl1.SemiTransparentSelections = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DisplayGroupBox)
        Me.Panel1.Controls.Add(Me.DotParamsGroupBox)
        Me.Panel1.Controls.Add(Me.SaveGroupBox)
        Me.Panel1.Controls.Add(Me.FindDotsGroupBox)
        Me.Panel1.Controls.Add(Me.GroupBox7)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.FlowDirection = System.Windows.Forms.FlowDirection.TopDown
        Me.Panel1.Name = "Panel1"
        '
        'DisplayGroupBox
        '
        Me.DisplayGroupBox.Controls.Add(Me.DisplayCorrectedButton)
        Me.DisplayGroupBox.Controls.Add(Me.DisplayUncorrectedButton)
        resources.ApplyResources(Me.DisplayGroupBox, "DisplayGroupBox")
        Me.DisplayGroupBox.Name = "DisplayGroupBox"
        Me.DisplayGroupBox.TabStop = False
        '
        'DisplayCorrectedButton
        '
        resources.ApplyResources(Me.DisplayCorrectedButton, "DisplayCorrectedButton")
        Me.DisplayCorrectedButton.Name = "DisplayCorrectedButton"
        Me.DisplayCorrectedButton.UseVisualStyleBackColor = True
        '
        'DisplayUncorrectedButton
        '
        resources.ApplyResources(Me.DisplayUncorrectedButton, "DisplayUncorrectedButton")
        Me.DisplayUncorrectedButton.Name = "DisplayUncorrectedButton"
        Me.DisplayUncorrectedButton.UseVisualStyleBackColor = True
        '
        'DotParamsGroupBox
        '
        Me.DotParamsGroupBox.Controls.Add(Me.ScaleDistanceLabel)
        Me.DotParamsGroupBox.Controls.Add(Me.AspectRatioRiDouble)
        '
        'AspectRatioRiDouble
        '
        Me.AspectRatioRiDouble.Location = New System.Drawing.Point(80, 14)
        Me.AspectRatioRiDouble.Name = "AspectRatioRiDouble"
        Me.AspectRatioRiDouble.Size = New System.Drawing.Size(44, 20)
        Me.AspectRatioRiDouble.Value = 1.0
        resources.ApplyResources(Me.DotParamsGroupBox, "DotParamsGroupBox")
        Me.DotParamsGroupBox.Name = "DotParamsGroupBox"
        Me.DotParamsGroupBox.TabStop = False
        '
        'ScaleDistanceLabel
        '
        resources.ApplyResources(Me.ScaleDistanceLabel, "ScaleDistanceLabel")
        Me.ScaleDistanceLabel.Name = "ScaleDistanceLabel"
        '
        'SaveGroupBox
        '
        Me.SaveGroupBox.Controls.Add(Me.GroupBox4)
        Me.SaveGroupBox.Controls.Add(Me.SavetoDatabaseButton)
        Me.SaveGroupBox.Controls.Add(Me.FitToWindowCheckBox)
        resources.ApplyResources(Me.SaveGroupBox, "SaveGroupBox")
        Me.SaveGroupBox.Name = "SaveGroupBox"
        Me.SaveGroupBox.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.DescriptionTextBox)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'DescriptionTextBox
        '
        resources.ApplyResources(Me.DescriptionTextBox, "DescriptionTextBox")
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        '
        'SavetoDatabaseButton
        '
        resources.ApplyResources(Me.SavetoDatabaseButton, "SavetoDatabaseButton")
        Me.SavetoDatabaseButton.Name = "SavetoDatabaseButton"
        Me.SavetoDatabaseButton.UseVisualStyleBackColor = True
        '
        'FitToWindowCheckBox
        '
        resources.ApplyResources(Me.FitToWindowCheckBox, "FitToWindowCheckBox")
        Me.FitToWindowCheckBox.Name = "FitToWindowCheckBox"
        Me.FitToWindowCheckBox.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.MinSizeRiInt)
        Me.Panel2.Controls.Add(Me.ClusterRiInt)
        Me.Panel2.Controls.Add(Me.Label10)
        Me.Panel2.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'MinSizeRiInt
        '
        resources.ApplyResources(Me.MinSizeRiInt, "MinSizeRiInt")
        Me.MinSizeRiInt.Maximum = New Decimal(New Integer() {7, 0, 0, 0})
        Me.MinSizeRiInt.Name = "MinSizeRiInt"
        Me.MinSizeRiInt.Value = New Decimal(New Integer() {2, 0, 0, 0})
        '
        'ClusterRiInt
        '
        resources.ApplyResources(Me.ClusterRiInt, "ClusterRiInt")
        Me.ClusterRiInt.Maximum = New Decimal(New Integer() {3, 0, 0, 0})
        Me.ClusterRiInt.Name = "ClusterRiInt"
        Me.ClusterRiInt.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'WhiteDotsCheckBox
        '
        resources.ApplyResources(Me.WhiteDotsCheckBox, "WhiteDotsCheckBox")
        Me.WhiteDotsCheckBox.Name = "WhiteDotsCheckBox"
        Me.WhiteDotsCheckBox.UseVisualStyleBackColor = True
        '
        'DotsAnalyzeButton
        '
        resources.ApplyResources(Me.DotsAnalyzeButton, "DotsAnalyzeButton")
        Me.DotsAnalyzeButton.Name = "DotsAnalyzeButton"
        Me.DotsAnalyzeButton.UseVisualStyleBackColor = True
        '
        'ThresholdNumericUpDown
        '
        resources.ApplyResources(Me.ThresholdNumericUpDown, "ThresholdNumericUpDown")
        Me.ThresholdNumericUpDown.Maximum = New Decimal(New Integer() {254, 0, 0, 0})
        Me.ThresholdNumericUpDown.Name = "ThresholdNumericUpDown"
        Me.ThresholdNumericUpDown.Value = New Decimal(New Integer() {128, 0, 0, 0})
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'FindDotsGroupBox
        '
        Me.FindDotsGroupBox.Controls.Add(Me.ExtrapolatedCheckBox)
        Me.FindDotsGroupBox.Controls.Add(Me.WhiteDotsCheckBox)
        Me.FindDotsGroupBox.Controls.Add(Me.Panel2)
        Me.FindDotsGroupBox.Controls.Add(Me.DotsAnalyzeButton)
        Me.FindDotsGroupBox.Controls.Add(Me.Label7)
        Me.FindDotsGroupBox.Controls.Add(Me.ThresholdNumericUpDown)
        Me.FindDotsGroupBox.Controls.Add(Me.Label8)
        resources.ApplyResources(Me.FindDotsGroupBox, "FindDotsGroupBox")
        Me.FindDotsGroupBox.Name = "FindDotsGroupBox"
        Me.FindDotsGroupBox.TabStop = False
        '
        'ExtrapolatedCheckBox
        '
        resources.ApplyResources(Me.ExtrapolatedCheckBox, "ExtrapolatedCheckBox")
        Me.ExtrapolatedCheckBox.Name = "ExtrapolatedCheckBox"
        Me.ExtrapolatedCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.FocusModeButton)
        Me.GroupBox7.Controls.Add(Me.RefreshColorButton)
        Me.GroupBox7.Controls.Add(Me.AdjustExposureButton)
        resources.ApplyResources(Me.GroupBox7, "GroupBox7")
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.TabStop = False
        '
        'FocusModeButton
        '
        resources.ApplyResources(Me.FocusModeButton, "FocusModeButton")
        Me.FocusModeButton.Name = "FocusModeButton"
        Me.FocusModeButton.UseVisualStyleBackColor = True
        '
        'RefreshColorButton
        '
        resources.ApplyResources(Me.RefreshColorButton, "RefreshColorButton")
        Me.RefreshColorButton.Name = "RefreshColorButton"
        '
        'AdjustExposureButton
        '
        resources.ApplyResources(Me.AdjustExposureButton, "AdjustExposureButton")
        Me.AdjustExposureButton.Name = "AdjustExposureButton"
        Me.AdjustExposureButton.UseVisualStyleBackColor = True
        '
        'LensDistortionCalibrationForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.RiBitmapCtl1)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Name = "LensDistortionCalibrationForm"
        Me.Panel1.ResumeLayout(False)
        Me.DisplayGroupBox.ResumeLayout(False)
        Me.DotParamsGroupBox.ResumeLayout(False)
        Me.SaveGroupBox.ResumeLayout(False)
        Me.SaveGroupBox.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.MinSizeRiInt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ClusterRiInt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ThresholdNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FindDotsGroupBox.ResumeLayout(False)
        Me.FindDotsGroupBox.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RiBitmapCtl1 As SybeRio.RiBitmapCtl
    Friend WithEvents Panel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents DisplayGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DisplayCorrectedButton As System.Windows.Forms.Button
    Friend WithEvents DotParamsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents ScaleDistanceLabel As System.Windows.Forms.Label
    Friend WithEvents SaveGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents DescriptionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SavetoDatabaseButton As System.Windows.Forms.Button
    Friend WithEvents FitToWindowCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents AspectRatioRiDouble As SybeRio.RiDouble
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents MinSizeRiInt As System.Windows.Forms.NumericUpDown
    Private WithEvents ClusterRiInt As System.Windows.Forms.NumericUpDown
    Private WithEvents Label10 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents DotsAnalyzeButton As System.Windows.Forms.Button
    Private WithEvents ThresholdNumericUpDown As System.Windows.Forms.NumericUpDown
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Private WithEvents FocusModeButton As System.Windows.Forms.Button
    Private WithEvents RefreshColorButton As System.Windows.Forms.Button
    Private WithEvents AdjustExposureButton As System.Windows.Forms.Button
    Friend WithEvents DisplayUncorrectedButton As System.Windows.Forms.Button
    Friend WithEvents WhiteDotsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ExtrapolatedCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FindDotsGroupBox As System.Windows.Forms.GroupBox

End Class

End Namespace
