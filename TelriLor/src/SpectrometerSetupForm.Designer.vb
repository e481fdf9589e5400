Imports RadiantImaging.Spectrometer

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SpectrometerSetupForm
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
        Me.SpectrometerSetupUserControl1 = New RadiantImaging.Spectrometer.SpectrometerSetupUserControl()
        Me.SpectrometersTableAdapter = New DeviceManagerDataSetTableAdapters.SpectrometersTableAdapter()
        Me.FiltersTableAdapter = New DeviceManagerDataSetTableAdapters.FiltersTableAdapter()
        Me.SpectralEfficiencyTableAdapter = New DeviceManagerDataSetTableAdapters.SpectralEfficiencyTableAdapter()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'SpectrometerSetupUserControl1
        '
        Me.SpectrometerSetupUserControl1.Location = New System.Drawing.Point(4, 15)
        Me.SpectrometerSetupUserControl1.Name = "SpectrometerSetupUserControl1"
        Me.SpectrometerSetupUserControl1.Size = New System.Drawing.Size(786, 596)
        Me.SpectrometerSetupUserControl1.TabIndex = 0
        '
        'ExitButton
        '
        Me.ExitButton.Location = New System.Drawing.Point(721, 614)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(75, 23)
        Me.ExitButton.TabIndex = 1
        Me.ExitButton.Text = "Cancel"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(621, 614)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 2
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'SpectrometerSetupForm
        '
        Me.ClientSize = New System.Drawing.Size(798, 641)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.SpectrometerSetupUserControl1)
        Me.Name = "SpectrometerSetupForm"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents SpectrometerSetupUserControl1 As SpectrometerSetupUserControl
    Friend WithEvents SpectrometersTableAdapter As DeviceManagerDataSetTableAdapters.SpectrometersTableAdapter
    Friend WithEvents FiltersTableAdapter As DeviceManagerDataSetTableAdapters.FiltersTableAdapter
    Friend WithEvents SpectralEfficiencyTableAdapter As DeviceManagerDataSetTableAdapters.SpectralEfficiencyTableAdapter
    Private WithEvents ExitButton As System.Windows.Forms.Button
    Private WithEvents OkButton As System.Windows.Forms.Button
End Class
