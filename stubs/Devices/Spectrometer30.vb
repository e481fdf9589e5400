' Stand-in for the Spectrometer30 SDK's PhotoResearch spectrometer classes, written for this
' project: the simulated spectrometer has no configuration of its own, so its configuration dialog
' only reports that.

Namespace Spectrometer30

    ''' <summary>
    ''' A PhotoResearch spectrometer device.
    ''' </summary>
    Public Class PhotoResearchSpectrometerDevice

        ''' <summary>
        ''' Whether the device may be simulated when none is connected.
        ''' </summary>
        Public Property AllowSimulation As Boolean

        ''' <summary>
        ''' Whether the device checks the measuring position before it measures.
        ''' </summary>
        Public Property CheckPosition As Boolean

        ''' <summary>
        ''' Opens the device's configuration: the simulated device has none to set.
        ''' </summary>
        Public Function ConfigureCharDevice() As System.Windows.Forms.DialogResult
            System.Windows.Forms.MessageBox.Show("The simulated spectrometer has no settings to configure.", "Spectrometer")
            Return System.Windows.Forms.DialogResult.OK
        End Function

    End Class

    ''' <summary>
    ''' The interface object a program uses to drive a PhotoResearch spectrometer.
    ''' </summary>
    Public Class PhotoResearchSpectrometerObject
        Inherits PhotoResearchSpectrometerDevice
    End Class

End Namespace
