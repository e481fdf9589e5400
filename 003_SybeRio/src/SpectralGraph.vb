''' <summary>
''' Window holding only a SpectrometerGraph docked to fill it, with no measurement set.
''' </summary>
Public Class SpectralGraph
#Region "Private Events"
    Private Sub SpectralGraph_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

#End Region

End Class
