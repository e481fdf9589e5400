' Stand-in for the host program's user preferences, written for this project: the defaults only.

Public Class Preferences

    ''' <summary>
    ''' Whether the view lookup table may take as much memory as it can; off by default.
    ''' </summary>
    Public Shared maximizeMemoryLoadingViewLUT As Boolean = False

End Class
