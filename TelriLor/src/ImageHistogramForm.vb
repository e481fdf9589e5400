Imports SybeRio

Public Class ImageHistogramForm

#Region "Member Variables "
    Dim mMeasurement As Measurement
#End Region

    ''' <summary>
    ''' The measurement whose images the histogram control shows.
    ''' </summary>
    Public Property Measurement() As Measurement
        Get
            Return mMeasurement
        End Get
        Set(ByVal value As Measurement)
            mMeasurement = value
            ImageHistogramCtl1.Measurement = value
        End Set
    End Property

End Class
