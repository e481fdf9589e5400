Namespace UserControls

    ''' <summary>
    ''' This interface declares the callback for
    ''' files dropped on a window.
    ''' </summary>
    ''' <remarks></remarks>
    Public Interface IDropFileTarget

        ''' <summary>
        ''' Elements arrive as Object in an untyped Array and need casting before use.
        ''' </summary>
        Sub HandleFilesDropped(ByVal files As Array)

    End Interface

End Namespace
