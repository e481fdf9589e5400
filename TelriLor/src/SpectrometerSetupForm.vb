Imports RadiantImaging.Spectrometer

Public Class SpectrometerSetupForm

    Public Sub New(ByVal name As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SpectrometerSetupUserControl1.SetSpectrometerName(name)

    End Sub

    ''' <summary>
    ''' These steps run in order: save, mark the default, then delete spectral efficiency for the
    ''' name read back from the control. If any step throws, Close is never reached and the form
    ''' stays open.
    ''' </summary>
    Private Sub OkButton_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles OkButton.Click
        '
        ' Save the data displayed in the SpectrometerSetupUserControl.
        '
        SpectrometerSetupUserControl1.SaveData()

        '
        ' Also need to let DeviceManager know which spectrometer is the default.
        '
        SpectrometerSetupUserControl1.SetIsDefault()

        '
        ' Need to delete all the SpectralEfficiency data for the associated SpectrometerID.
        '
        DeleteSpectralEfficiency(SpectrometersTableAdapter, FiltersTableAdapter, SpectralEfficiencyTableAdapter, SpectrometerSetupUserControl1.GetSpectrometerName())

        '
        ' Close down this form since we don't need to display it anymore.
        '
        Me.Close()

    End Sub

End Class
