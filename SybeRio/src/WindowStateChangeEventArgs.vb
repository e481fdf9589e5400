''' <summary>
''' Carries whether a form became maximized, set once through the constructor and exposed read-only.
''' </summary>
Public Class WindowStateChangeEventArgs
    Inherits System.EventArgs

    Private mMaximized As Boolean
    Public ReadOnly Property Maximized() As Boolean
        Get
            Return mMaximized
        End Get
    End Property

    Public Sub New (byval FormMaximized As Boolean)
        MyBase.New ()
        mMaximized = FormMaximized
    End Sub

End Class
