' Stand-in for the host program's list of keys held down, written for this project: the stand-in
' tracks no keyboard, so no key is ever down.

Public Class KeysDown

    ''' <summary>
    ''' The position of the key in the list of keys held down, or -1 when it is not down.
    ''' </summary>
    Public Shared Function find(ByVal Key As Keys) As Integer
        Return -1
    End Function

End Class
