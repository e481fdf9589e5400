Partial Public Class TabButton

    ''' <summary>
    ''' Works out the shapes painted and hit-tested, in the item's own coordinates (0, 0 at its top
    ''' left): the tab outline (mTabArea; an inactive tab, mInactiveTabArea, stands 2 pixels lower),
    ''' both narrowing by 3 pixels towards the top; the close button, a 10-pixel square 5 pixels in
    ''' from the right edge and centred vertically (mCloseButtonArea, mCloseButtonRect), inside the
    ''' 20 pixels the text leaves free; and the outline of the X drawn on it, arms 2 pixels wide
    ''' (mCloseButtonXArea). Example: a 100 x 24 tab gets the button square (85, 7) to (95, 17).
    ''' </summary>
    Private Sub CalcAreas()
        Dim W As Integer = Me.Bounds.Width
        Dim H As Integer = Me.Bounds.Height
        Const Size As Integer = 10

        mTabArea = New Point() {New Point(0, H), New Point(3, 0), New Point(W - 4, 0), New Point(W - 1, H)}
        mInactiveTabArea = New Point() {New Point(0, H), New Point(3, 2), New Point(W - 4, 2), New Point(W - 1, H)}

        Dim Left As Integer = W - 5 - Size
        Dim Top As Integer = (H - Size) \ 2
        mCloseButtonRect = New Rectangle(Left, Top, Size, Size)
        mCloseButtonArea = New Point() {New Point(Left, Top), New Point(Left + Size, Top), New Point(Left + Size, Top + Size), New Point(Left, Top + Size), New Point(Left, Top)}

        ' The X, 2 pixels in from the square: its outline runs round the four arms, which meet at
        ' the centre (c, c), each arm 2 pixels wide at its end.
        Dim a As Integer = Left + 2
        Dim b As Integer = Left + Size - 2
        Dim t As Integer = Top + 2
        Dim u As Integer = Top + Size - 2
        Dim cx As Integer = Left + Size \ 2
        Dim cy As Integer = Top + Size \ 2
        mCloseButtonXArea = New Point() {
            New Point(a, t), New Point(a + 1, t), New Point(cx, cy - 1), New Point(b - 1, t), New Point(b, t),
            New Point(b, t + 1), New Point(cx + 1, cy), New Point(b, u - 1), New Point(b, u),
            New Point(b - 1, u), New Point(cx, cy + 1), New Point(a + 1, u), New Point(a, u),
            New Point(a, u - 1), New Point(cx - 1, cy), New Point(a, t + 1), New Point(a, t)}
    End Sub

End Class
