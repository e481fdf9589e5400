' Stand-in for the spectrometer SDK (namespaces MelbeviaImaging.Spectrometer and
' RadiantImaging.Spectrometer), written for this project: a spectrometer that reports its name and
' connection, the spectrometer part of a measurement setup, and the SDK's setup control.

Namespace MelbeviaImaging.Spectrometer

    Public Class SpectrometerBase
        Public Property Name As String = "Simulated spectrometer"
        Public Property InstallationType As RadiantImaging.Spectrometer.SpectrometerBase.SpectrometerInstallationTypes =
            RadiantImaging.Spectrometer.SpectrometerBase.SpectrometerInstallationTypes.USB
    End Class

    ''' <summary>
    ''' The spectrometer settings of a measurement and how many filters its capture uses.
    ''' </summary>
    Public Class SpectrometerMeasurementSetup
        ''' <summary>The most filters one capture can use.</summary>
        Public Const MaxNbrCaptureFilters As Integer = 7

        Private mNbrCaptureFilters As Integer = MaxNbrCaptureFilters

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
