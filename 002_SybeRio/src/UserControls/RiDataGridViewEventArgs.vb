' Carries the start and end points of a pasted cell region. RiDataGridView fills them from the Tag
' values of its first and last selected cells when it raises OnPasteComplete.
Namespace UserControls
Public Class RiDataGridViewEventArgs
    Inherits EventArgs


    Private _pasteStartPoint As Point
    Property pasteStartPoint() As Point
        Get
            Return _pasteStartPoint
        End Get
        Set(ByVal value As Point)
            _pasteStartPoint = value
        End Set
    End Property
    Private _pasteEndPoint As Point
    Property pasteEndPoint() As Point
        Get
            Return _pasteEndPoint
        End Get
        Set(ByVal value As Point)
            _pasteEndPoint = value
        End Set
    End Property

    ''' <summary>
    ''' Writes the backing fields directly; both properties stay writable afterwards.
    ''' </summary>
    Public Sub New(ByVal paste_start_point As Point, _
                   ByVal paste_end_point As Point)

        _pasteStartPoint = paste_start_point
        _pasteEndPoint = paste_end_point
    End Sub


End Class
End Namespace
