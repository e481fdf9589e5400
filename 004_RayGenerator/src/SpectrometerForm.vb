''' <summary>
''' All behavior comes from the designer part: a spectrum graph and its caption.
''' </summary>
Public Class SpectrometerForm

End Class
