<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Xceed3dIsoControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Xceed3dIsoControl))
        Me.IsoPlotChartControl = New Xceed.Chart.ChartControl()
        Me.SuspendLayout()
        '
        'IsoPlotChartControl
        '
        Me.IsoPlotChartControl.BackColor = System.Drawing.SystemColors.Control
        Me.IsoPlotChartControl.Background = CType(resources.GetObject("IsoPlotChartControl.Background"), Xceed.Chart.Standard.Background)
        Me.IsoPlotChartControl.Charts = CType(resources.GetObject("IsoPlotChartControl.Charts"), Xceed.Chart.Core.ChartCollection)
        Me.IsoPlotChartControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.IsoPlotChartControl.InteractivityOperations = CType(resources.GetObject("IsoPlotChartControl.InteractivityOperations"), Xceed.Chart.Core.InteractivityOperationsCollection)
        Me.IsoPlotChartControl.Labels = CType(resources.GetObject("IsoPlotChartControl.Labels"), Xceed.Chart.Standard.ChartLabelCollection)
        Me.IsoPlotChartControl.Legends = CType(resources.GetObject("IsoPlotChartControl.Legends"), Xceed.Chart.Core.LegendCollection)
        Me.IsoPlotChartControl.Location = New System.Drawing.Point(0, 0)
        Me.IsoPlotChartControl.Name = "IsoPlotChartControl"
        Me.IsoPlotChartControl.Settings = CType(resources.GetObject("IsoPlotChartControl.Settings"), Xceed.Chart.Core.Settings)
        Me.IsoPlotChartControl.Size = New System.Drawing.Size(408, 356)
        Me.IsoPlotChartControl.TabIndex = 2
        Me.IsoPlotChartControl.Text = "ChartControl1"
        Me.IsoPlotChartControl.Watermarks = CType(resources.GetObject("IsoPlotChartControl.Watermarks"), Xceed.Chart.Standard.WatermarkCollection)
        '
        'Xceed3dIsoControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.IsoPlotChartControl)
        Me.Name = "Xceed3dIsoControl"
        Me.Size = New System.Drawing.Size(408, 356)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents IsoPlotChartControl As Xceed.Chart.ChartControl
End Class
