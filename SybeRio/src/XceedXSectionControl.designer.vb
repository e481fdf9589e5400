Option Explicit On
Option Strict On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XceedXSectionControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XceedXSectionControl))
        Me.XSectionChartControl = New Xceed.Chart.ChartControl()
        Me.SuspendLayout()
        '
        'XSectionChartControl
        '
        Me.XSectionChartControl.BackColor = System.Drawing.SystemColors.Control
        Me.XSectionChartControl.Background = CType(resources.GetObject("XSectionChartControl.Background"), Xceed.Chart.Standard.Background)
        Me.XSectionChartControl.Charts = CType(resources.GetObject("XSectionChartControl.Charts"), Xceed.Chart.Core.ChartCollection)
        Me.XSectionChartControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XSectionChartControl.InteractivityOperations = CType(resources.GetObject("XSectionChartControl.InteractivityOperations"), Xceed.Chart.Core.InteractivityOperationsCollection)
        Me.XSectionChartControl.Labels = CType(resources.GetObject("XSectionChartControl.Labels"), Xceed.Chart.Standard.ChartLabelCollection)
        Me.XSectionChartControl.Legends = CType(resources.GetObject("XSectionChartControl.Legends"), Xceed.Chart.Core.LegendCollection)
        Me.XSectionChartControl.Location = New System.Drawing.Point(0, 0)
        Me.XSectionChartControl.Name = "XSectionChartControl"
        Me.XSectionChartControl.Settings = CType(resources.GetObject("XSectionChartControl.Settings"), Xceed.Chart.Core.Settings)
        Me.XSectionChartControl.Size = New System.Drawing.Size(294, 258)
        Me.XSectionChartControl.TabIndex = 2
        Me.XSectionChartControl.TabStop = False
        Me.XSectionChartControl.Text = "ChartControl1"
        Me.XSectionChartControl.Watermarks = CType(resources.GetObject("XSectionChartControl.Watermarks"), Xceed.Chart.Standard.WatermarkCollection)
        '
        'XceedXSectionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.XSectionChartControl)
        Me.Name = "XceedXSectionControl"
        Me.Size = New System.Drawing.Size(294, 258)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents XSectionChartControl As Xceed.Chart.ChartControl

End Class
