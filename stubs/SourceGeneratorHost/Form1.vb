' Stand-in for the host program's main window (Form1), written for this project: only the folder
' and message that IllumOnAPlaneGenerator asks it for.

''' <summary>
''' The host's main window, as far as IllumOnAPlaneGenerator uses it.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Shown when the host has no source to hand on: here, no source model is open.
    ''' </summary>
    Public Const NO_STL_MODEL_MESSAGE As String = "No source is loaded: open a source model first."

    ''' <summary>
    ''' The folder for log and temporary files, ending with a path separator: the system's
    ''' temporary folder.
    ''' </summary>
    Public Shared Function LogDir() As String
        Return IO.Path.GetTempPath()
    End Function

End Class
