''' <summary>
''' Handles its base class's Load event with an empty handler, so loading adds no behaviour.
''' </summary>
Public Class SpectralGraph

    Private Sub SpectralGraph_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
