''' <summary>
''' Window holding only a SpectrometerGraph docked to fill it, showing the spectrum it is given.
''' </summary>
Public Class SpectralGraph
#Region "Private Events"
    Private Sub SpectralGraph_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

#End Region

    ''' <summary>
    ''' The spectrum shown: the graph charts it with its colour values.
    ''' </summary>
    Public Property Measurement() As SpectrometerMeasurement
        Get
            Return SpectrometerGraph2.Measurement
        End Get
        Set(ByVal value As SpectrometerMeasurement)
            SpectrometerGraph2.Measurement = value
            SpectrometerGraph2.GenerateGraph()
        End Set
    End Property

End Class
