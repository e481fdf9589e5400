Friend Module MexAssert

    ''' <summary>
    ''' Checks a condition the caller relies on; a false condition stops a debug build.
    ''' </summary>
    Friend Sub mex_assert(ByVal Condition As Boolean)
        Debug.Assert(Condition)
    End Sub

End Module
