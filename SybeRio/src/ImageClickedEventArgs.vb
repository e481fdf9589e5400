''' <summary>
''' Carries the image and Tag of the picture box whose selection HFilmStrip reports through
''' ImageClicked, exposed as read-only properties.
''' </summary>
Public Class ImageClickedEventArgs
  Inherits EventArgs

  Private mImage As System.Drawing.Image
  Private mTag As Object

  Public Sub New(ByVal image As System.Drawing.Image, ByVal tag As Object)
    mImage = image
    mTag = tag
  End Sub

  ' read-only property 'image'
  Public ReadOnly Property Image() As System.Drawing.Image
    Get
      Return mImage
    End Get
  End Property

  ' read-only property 'tag'
  Public ReadOnly Property Tag() As Object
    Get
      Return mTag
    End Get
  End Property

End Class
