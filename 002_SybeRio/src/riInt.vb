' Integer view of RiDouble. DecimalPlaces is shadowed to report 0 and ignore assignments, though
' the base field it hides keeps its own value. Value is shadowed to pass integers into the base
' property and convert its Double result back.
Imports System.ComponentModel

Public Class RiInt
    Inherits RiDouble

#Region " Attributes"

#End Region


#Region " Initialization/Finalization "

    Public Sub New()
        components = New System.ComponentModel.Container
    End Sub

    <EditorBrowsable(ComponentModel.EditorBrowsableState.Never), Browsable(False)> _
    Public Shadows Property DecimalPlaces() As Integer
        Get
            Return 0
        End Get
        Set(ByVal Value As Integer)
            'do nothing
        End Set
    End Property
#End Region

#Region " Properties "

    ''' <summary>
    ''' Integer Value
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shadows Property Value() As Integer
        Get
            ' CInt rounds ties to even, so 2.5 gives 2; a NaN result raises OverflowException.
            Return CInt(MyBase.Value)
        End Get
        Set(ByVal Value As Integer)
            MyBase.Value = Value
        End Set
    End Property
#End Region

End Class
