' Two event-argument classes carry an image and an arbitrary tag object from a click or
' double-click to subscribers. Each constructor stores the two references as given, and read-only
' properties hand them back unchanged, so the arguments cannot be altered after they are raised.
Imports System.Drawing


Public Class ImageClickedEventArgs
    Inherits EventArgs

    ' Data members.

    Private mImage As Image
    ''' <summary>
    ''' Any object the raiser pairs with the image; no check is made, so it may be Nothing.
    ''' </summary>
    Private mTag As Object

    ' Constructor.

    Public Sub New(ByVal image As Image, ByVal tag As Object)
        MyBase.New()
        mImage = image
        mTag = tag
    End Sub

    ' Properties.

    Public ReadOnly Property Image() As Image
        Get
            Return mImage
        End Get
    End Property

    Public ReadOnly Property Tag() As Object
        Get
            Return mTag
        End Get
    End Property

End Class


''' <summary>
''' Same shape as ImageClickedEventArgs, kept as a separate type so single-click and double-click
''' handlers have distinct signatures.
''' </summary>
Public Class ImageDoubleClickedEventArgs
    Inherits EventArgs

    ' Data members.

    Private mImage As Image
    Private mTag As Object

    ' Constructor.

    Public Sub New(ByVal image As Image, ByVal tag As Object)
        MyBase.New()
        mImage = image
        mTag = tag
    End Sub

    ' Properties.

    Public ReadOnly Property Image() As Image
        Get
            Return mImage
        End Get
    End Property

    Public ReadOnly Property Tag() As Object
        Get
            Return mTag
        End Get
    End Property

End Class
