''' <summary>
''' PictureBox that carries three extra stored values: an index, a measurement ID and a description.
''' They are plain fields with no validation, and setting them has no effect on how the image is
''' drawn.
''' </summary>
Public Class FilmStripPictureBox
    Inherits PictureBox
    Private mIndex As Integer
    Private mMeasurementID As Integer
    Private mDescription As String

    Public Property Index() As Integer
        Get
            Return mIndex
        End Get
        Set(ByVal Value As Integer)
            mIndex = Value
        End Set
    End Property

    Public Property MeasurementID() As Integer
        Get
            Return mMeasurementID
        End Get
        Set(ByVal Value As Integer)
            mMeasurementID = Value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal Value As String)
            mDescription = Value
        End Set
    End Property

End Class
