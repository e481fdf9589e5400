' Stand-in for the spectrometer SDK (namespaces MelbeviaImaging.Spectrometer and
' RadiantImaging.Spectrometer), written for this project: a simulated spectrometer that reports its
' name and connection and reads the spectrum of a lamp, the spectrometer part of a measurement setup,
' and the SDK's setup control.

Namespace MelbeviaImaging.Spectrometer

    ''' <summary>
    ''' The simulated spectrometer: it looks at a tungsten lamp (a black body at 2856 K, CIE
    ''' illuminant A) and reads, from 380 to 780 nm in 1 nm steps, counts that grow with the
    ''' exposure time over a dark offset, clipped at its saturation level.
    ''' </summary>
    Public Class SpectrometerBase
        Public Property Name As String = "Simulated spectrometer"
        Public Property InstallationType As RadiantImaging.Spectrometer.SpectrometerBase.SpectrometerInstallationTypes =
            RadiantImaging.Spectrometer.SpectrometerBase.SpectrometerInstallationTypes.USB

        Public ReadOnly Property WavelengthBegin As Single = 380.0F
        Public ReadOnly Property WavelengthEnd As Single = 780.0F
        Public ReadOnly Property NbrWavelengths As Integer = 401
        Public ReadOnly Property SaturationLevel As Integer = 60000
        ''' <summary>Longest exposure, in milliseconds.</summary>
        Public ReadOnly Property MaximumExposure As Single = 10000.0F
        ''' <summary>Counts every wavelength reads with no light.</summary>
        Public Const DarkOffset As Integer = 100
        ''' <summary>Colour temperature (K) of the lamp, and its counts per millisecond at 780 nm.</summary>
        Public Const LampTemperature As Double = 2856.0
        Public Const PeakRate As Double = 50.0

        ''' <summary>
        ''' One reading: the counts at each wavelength for an exposure of ExposureTime milliseconds;
        ''' Saturated tells whether any reached the saturation level.
        ''' </summary>
        Public Function Measure(ByVal ExposureTime As Single, ByRef Saturated As Boolean) As Single()
            Dim counts(NbrWavelengths - 1) As Single
            Dim stepNm As Double = (WavelengthEnd - WavelengthBegin) / (NbrWavelengths - 1)
            Saturated = False
            For i As Integer = 0 To NbrWavelengths - 1
                Dim value As Double = DarkOffset + PeakRate * ExposureTime * Planck(WavelengthBegin + i * stepNm) / Planck(WavelengthEnd)
                If value >= SaturationLevel Then
                    value = SaturationLevel
                    Saturated = True
                End If
                counts(i) = CSng(value)
            Next
            Return counts
        End Function

        Private Shared Function Planck(ByVal WavelengthNm As Double) As Double
            Return WavelengthNm ^ -5 / (Math.Exp(14388000.0 / (WavelengthNm * LampTemperature)) - 1)
        End Function
    End Class

    ''' <summary>
    ''' The spectrometer settings of a measurement and how many filters its capture uses.
    ''' </summary>
    Public Class SpectrometerMeasurementSetup
        ''' <summary>The most filters one capture can use.</summary>
        Public Const MaxNbrCaptureFilters As Integer = 7

        Private mNbrCaptureFilters As Integer = MaxNbrCaptureFilters

        ''' <summary>The spectrometer's exposure time, in milliseconds (0 until one is set or adjusted).</summary>
        Public Property ExposureTime As Single

        Public Property NbrCaptureFilters As Integer
            Get
                Return mNbrCaptureFilters
            End Get
            Set(ByVal value As Integer)
                If value < 0 OrElse value > MaxNbrCaptureFilters Then Throw New ArgumentOutOfRangeException("value")
                mNbrCaptureFilters = value
            End Set
        End Property
    End Class

End Namespace

Namespace RadiantImaging.Spectrometer

    Public Class SpectrometerBase
        ''' <summary>How the spectrometer is connected to the computer.</summary>
        Public Enum SpectrometerInstallationTypes
            ComPort
            USB
            GPIB
        End Enum
    End Class

    ''' <summary>
    ''' The SDK's control for a spectrometer's settings: here it shows and keeps the spectrometer's
    ''' name and whether it is the default one.
    ''' </summary>
    Public Class SpectrometerSetupUserControl
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly mNameBox As New System.Windows.Forms.TextBox
        Private ReadOnly mDefaultBox As New System.Windows.Forms.CheckBox

        Public Sub New()
            mNameBox.Dock = System.Windows.Forms.DockStyle.Top
            mDefaultBox.Dock = System.Windows.Forms.DockStyle.Top
            mDefaultBox.Text = "Default spectrometer"
            Controls.Add(mDefaultBox)
            Controls.Add(mNameBox)
        End Sub

        ''' <summary>The saved name, and whether this spectrometer was made the default.</summary>
        Public ReadOnly Property SavedName As String
        Public ReadOnly Property IsDefault As Boolean

        Public Sub SetSpectrometerName(ByVal name As String)
            mNameBox.Text = name
        End Sub

        Public Function GetSpectrometerName() As String
            Return mNameBox.Text
        End Function

        Public Sub SaveData()
            _SavedName = mNameBox.Text
        End Sub

        Public Sub SetIsDefault()
            _IsDefault = mDefaultBox.Checked
        End Sub
    End Class

End Namespace
