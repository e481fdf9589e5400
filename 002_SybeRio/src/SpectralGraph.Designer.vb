<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpectralGraph
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.SpectrometerGraph2 = New SybeRio.SpectrometerGraph
        Me.SuspendLayout()
        '
        'SpectrometerGraph2
        '
        Me.SpectrometerGraph2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpectrometerGraph2.Location = New System.Drawing.Point(0, 0)
        Me.SpectrometerGraph2.Name = "SpectrometerGraph2"
        Me.SpectrometerGraph2.Size = New System.Drawing.Size(728, 548)
        Me.SpectrometerGraph2.TabIndex = 0
        '
        'SpectralGraph
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(728, 548)
        Me.Controls.Add(Me.SpectrometerGraph2)
        Me.Icon = Global.SybeRio.My.Resources.Resources.MelroLia
        Me.Name = "SpectralGraph"
        Me.Text = "SpectralGraph"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SpectrometerGraph2 As SpectrometerGraph

End Class
