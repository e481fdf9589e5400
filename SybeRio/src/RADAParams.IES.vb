''' <summary>
''' Where IES files of luminous intensity are written, and the angle between their columns and rows.
''' </summary>
Partial Public Class RADAParams

    ''' <summary>
    ''' The folder the IES files go to, ending with a path separator; empty for the current folder.
    ''' </summary>
    Public Property IESSavePath As String = ""

    ''' <summary>
    ''' Degrees between two horizontal, and two vertical, angles of an IES file.
    ''' </summary>
    Public Property StepSize As Single = 15.0F

End Class
