Imports System.ComponentModel

''' <summary>
''' A background worker that also reports whether it was asked to stop and what it last reported,
''' for the engine's image processing and database writing.
''' </summary>
Public Class ExtendedBackgroundWorker
    Inherits BackgroundWorker

    Public Sub New()
        WorkerReportsProgress = True
        WorkerSupportsCancellation = True
    End Sub

End Class
