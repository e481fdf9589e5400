''' <summary>
''' A spectrum graph and its caption (designer part), showing the spectrum it is given.
''' </summary>
Public Class SpectrometerForm

    ''' <summary>
    ''' The spectrum shown: the graph charts it with its colour values.
    ''' </summary>
    Public Property Measurement() As SybeRio.SpectrometerMeasurement
        Get
            Return SpectrometerGraph1.Measurement
        End Get
        Set(ByVal value As SybeRio.SpectrometerMeasurement)
            SpectrometerGraph1.Measurement = value
            SpectrometerGraph1.GenerateGraph()
        End Set
    End Property

End Class
