''' <summary>
''' Holds one result record: a floating-point location, a flag for whether it was found, and a
''' CIEColor value. The values can be given all at once to the three-argument constructor, or set
''' one at a time through the read/write properties; neither path checks them.
''' </summary>
Public Class DotLocationInfo
    Private mLocation As Drawing.PointF
    Private mFound As Boolean

    Private mCIEColor As CIEColor

    Public Sub New()
    End Sub
    Sub New(ByVal Location As Drawing.PointF, ByVal Found As Boolean, ByVal CIEColor As CIEColor)
        Me.mLocation = Location
        Me.mFound = Found
        Me.mCIEColor = CIEColor
    End Sub

    Public Property Location() As Drawing.PointF
        Get
            Return Me.mLocation
        End Get
        Set(ByVal value As Drawing.PointF)
            Me.mLocation = value
        End Set
    End Property

    Public Property Found() As Boolean
        Get
            Return Me.mFound
        End Get
        Set(ByVal value As Boolean)
            Me.mFound = value
        End Set
    End Property

    Public Property CIEColor() As CIEColor
        Get
            Return Me.mCIEColor
        End Get
        Set(ByVal value As CIEColor)
            Me.mCIEColor = value
        End Set
    End Property

End Class
