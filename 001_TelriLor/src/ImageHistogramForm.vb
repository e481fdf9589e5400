Imports SybeRio

Public Class ImageHistogramForm

#Region "Member Variables "
    Dim mMeasurement As Measurement
#End Region

    ''' <summary>
    ''' The setter only stores the value; nothing in this class reacts to it.
    ''' </summary>
    Public Property Measurement() As Measurement
        Get
            Return mMeasurement
        End Get
        Set(ByVal value As Measurement)
            mMeasurement = value
        End Set
    End Property

End Class
