''' <summary>
''' Wraps an arbitrary object together with a Guid identifier. The constructor generates a fresh
''' random Guid for each wrapper, and both the object and the identifier can be replaced later
''' through their properties.
''' </summary>
Public Class IDandObject

    Private _Obj As Object
    Public Property Obj() As Object
        Get
            Return _Obj
        End Get
        Set(ByVal value As Object)
            _Obj = value
        End Set
    End Property

    Private _ID As Guid
    Public Property ID() As Guid
        Get
            Return _ID
        End Get
        Set(ByVal value As Guid)
            _ID = value
        End Set
    End Property

    Public Sub New(ByVal newObj As Object)
        _Obj = newObj
        _ID = Guid.NewGuid()
    End Sub

End Class
