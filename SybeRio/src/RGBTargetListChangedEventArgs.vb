''' <summary>
''' Event data holding the RGBTargetList passed to the constructor and a MouseUpOccurred flag that
''' starts False, since the constructor never sets it; both values can be reassigned through their
''' properties after construction.
''' </summary>
Public Class RGBTargetListChangedEventArgs
    Inherits System.EventArgs

    Private mRGBTargetList As RGBTargetList
    Private mMouseUpOccurred As Boolean = False

    Public Property RGBTargetList() As RGBTargetList
        Get
            Return Me.mRGBTargetList
        End Get
        Set(ByVal Value As RGBTargetList)
            Me.mRGBTargetList = Value
        End Set
    End Property

    Public Property MouseUpOccurred() As Boolean
        Get
            Return Me.mMouseUpOccurred
        End Get
        Set(ByVal Value As Boolean)
            Me.mMouseUpOccurred = Value
        End Set
    End Property

    Public Sub New(ByVal RGBTargetList As RGBTargetList)
        Me.mRGBTargetList = RGBTargetList
    End Sub
End Class
