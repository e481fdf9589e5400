' Stand-in for the host program's main window (Form1), written for this project: only the folder
' and message that IllumOnAPlaneGenerator asks it for.

''' <summary>
''' The host's main window, as far as IllumOnAPlaneGenerator uses it.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Shown when no STL model is loaded; the stand-in never loads one.
    ''' </summary>
    Public Const NO_STL_MODEL_MESSAGE As String = "No STL model is loaded."

    ''' <summary>
    ''' The folder for log and temporary files, ending with a path separator: the system's
    ''' temporary folder.
    ''' </summary>
    Public Shared Function LogDir() As String
        Return IO.Path.GetTempPath()
    End Function

End Class
