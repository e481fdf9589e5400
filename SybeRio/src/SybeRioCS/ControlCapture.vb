Imports System.Windows.Forms

Namespace Global.SybeRioCS.Utility

    ''' <summary>Pictures of controls, for copying and printing them.</summary>
    Public Module ControlCapture

        ''' <summary>
        ''' Draws Control, with its child controls, into a new bitmap of Size filled with BackColor
        ''' first, so parts the control leaves unpainted show that colour.
        ''' </summary>
        Public Function DrawToBitmap(ByVal Control As Control, ByVal BackColor As Color, ByVal Size As Size) As Bitmap
            Dim Result As New Bitmap(Math.Max(1, Size.Width), Math.Max(1, Size.Height))
            Using g As Graphics = Graphics.FromImage(Result)
                g.Clear(BackColor)
            End Using
            Control.DrawToBitmap(Result, New Rectangle(0, 0, Result.Width, Result.Height))
            Return Result
        End Function

    End Module

End Namespace
