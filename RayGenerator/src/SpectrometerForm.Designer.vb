<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpectrometerForm
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SpectrometerGraph1 = New SybeRio.SpectrometerGraph()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(306, 356)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Spectrum"
        '
        'SpectrometerGraph1
        '
        Me.SpectrometerGraph1.ColorWheelDiameter = 128
        Me.SpectrometerGraph1.Location = New System.Drawing.Point(115, 8)
        Me.SpectrometerGraph1.Name = "SpectrometerGraph1"
        Me.SpectrometerGraph1.ShowBorder = False
        Me.SpectrometerGraph1.ShowGrid = False
        Me.SpectrometerGraph1.ShowGridAsFourQuadrants = False
        Me.SpectrometerGraph1.ShowMinutesAndSeconds = False
        Me.SpectrometerGraph1.ShowSpectralLines = False
        Me.SpectrometerGraph1.ShowSpectrum = True
        Me.SpectrometerGraph1.ShowWavelengthLabels = True
        Me.SpectrometerGraph1.Size = New System.Drawing.Size(812, 446)
        Me.SpectrometerGraph1.TabIndex = 2
        '
        'SpectrometerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(939, 468)
        Me.Controls.Add(Me.SpectrometerGraph1)
        Me.Controls.Add(Me.Label1)
        Me.Name = "SpectrometerForm"
        Me.Text = "Spectrometer Form"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SpectrometerGraph1 As SybeRio.SpectrometerGraph

End Class
