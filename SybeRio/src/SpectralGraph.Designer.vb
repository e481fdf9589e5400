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
        Me.SpectrometerGraph2 = New SybeRio.SpectrometerGraph()
        Me.SuspendLayout()
        '
        'SpectrometerGraph2
        '
        Me.SpectrometerGraph2.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.SpectrometerGraph2.DisplayNegative = False
        Me.SpectrometerGraph2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SpectrometerGraph2.Location = New System.Drawing.Point(0, 0)
        Me.SpectrometerGraph2.Measurement = Nothing
        Me.SpectrometerGraph2.Name = "SpectrometerGraph2"
        Me.SpectrometerGraph2.ShowIntensityAsDefault = True
        Me.SpectrometerGraph2.ShowLuminaceValue = True
        Me.SpectrometerGraph2.Size = New System.Drawing.Size(774, 392)
        Me.SpectrometerGraph2.TabIndex = 0
        '
        'SpectralGraph
        '
        Me.ClientSize = New System.Drawing.Size(774, 392)
        Me.Controls.Add(Me.SpectrometerGraph2)
        Me.Name = "SpectralGraph"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SpectrometerGraph2 As SybeRio.SpectrometerGraph
End Class
