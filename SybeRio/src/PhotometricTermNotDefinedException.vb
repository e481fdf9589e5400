Option Strict On
Option Explicit On

''' <summary>
''' Raised when a photometric term has no units defined for it.
''' </summary>
Public Class PhotometricTermNotDefinedException
    Inherits Exception

    Public Sub New()
        MyBase.New("The photometric term has no units defined.")
    End Sub
End Class
