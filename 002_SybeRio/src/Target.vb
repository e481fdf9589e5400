''' <summary>
''' Adds two Single values, DeltaUVModule and DeltaUVPixel, to a CIEColor. The four- and
''' five-argument constructors hand Cx and Cy, with Lv first in the five-argument form, to the base
''' constructor with the same number of arguments, then store both delta values. The parameterless
''' constructor leaves both at 0.
''' </summary>
Public Class Target
    Inherits CIEColor

    Private mDeltaUVModule As Single
    Private mDeltaUVPixel As Single

    Public Sub New()
        MyBase.new
    End Sub

    Public Sub New(ByVal Cx As Single, ByVal Cy As Single, _
            ByVal DeltaUVModul As Single, ByVal DeltaUVPixel As Single)
        MyBase.new(Cx, Cy)
        Me.mDeltaUVModule = DeltaUVModul
        Me.mDeltaUVPixel = DeltaUVPixel

    End Sub

    Public Sub New(ByVal Lv As Single, ByVal Cx As Single, _
            ByVal Cy As Single, _
            ByVal DeltaUVModul As Single, ByVal DeltaUVPixel As Single)
        MyBase.New(Lv, Cx, Cy)
        Me.mDeltaUVModule = DeltaUVModul
        Me.mDeltaUVPixel = DeltaUVPixel

    End Sub

    Public Property DeltaUVModule() As Single
        Get
            Return Me.mDeltaUVModule
        End Get
        Set(Value As Single)
            Me.mDeltaUVModule = Value
        End Set
    End Property

    Public Property DeltaUVPixel() As Single
        Get
            Return Me.mDeltaUVPixel
        End Get
        Set(Value As Single)
            Me.mDeltaUVPixel = Value
        End Set
    End Property

End Class
