''' <summary>
''' PictureBox that also carries its position in the filmstrip (Index), a MeasurementID and a
''' Description, so click handlers can tell from the sender alone which entry was picked.
''' </summary>
Public Class FilmStripPictureBox
    Inherits System.Windows.Forms.PictureBox

    Private mIndex As Int32
    Property Index() As Int32
        Get
            Return mIndex
        End Get
        Set(ByVal value As Int32)
            mIndex = value
        End Set
    End Property
    Private mMeasurementID As Int32
    Property MeasurementID() As Int32
        Get
            Return mMeasurementID
        End Get
        Set(ByVal value As Int32)
            mMeasurementID = value
        End Set
    End Property
    Private mDescription As String
    Property Description() As String
        Get
            Return mDescription
        End Get
        Set(ByVal value As String)
            mDescription = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()

    End Sub
End Class
