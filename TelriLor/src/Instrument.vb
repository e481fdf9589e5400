Imports SybeRio

''' <summary>
''' The measuring instrument the engine drives; here, the bad pixels of its camera.
''' </summary>
Friend NotInheritable Class Instrument

    Private Shared mBadPixels As New List(Of BadPixelInfo)

    Private Sub New()
    End Sub

    ''' <summary>
    ''' The pixels of the camera that are not to be trusted.
    ''' </summary>
    Public Shared Property BadPixels As List(Of BadPixelInfo)
        Get
            Return mBadPixels
        End Get
        Set(ByVal value As List(Of BadPixelInfo))
            mBadPixels = If(value, New List(Of BadPixelInfo))
        End Set
    End Property

End Class
