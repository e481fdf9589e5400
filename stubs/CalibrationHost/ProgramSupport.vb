' Stand-in for the host program's support routines its forms call (error codes, screen scaling,
' translation), written for this project: errors are shown with their code, forms keep the scale
' Windows Forms gives them and their own texts (the stand-in has one language).

Public Module ProgramSupport

    ''' <summary>
    ''' Tells the user that the step named by Code failed.
    ''' </summary>
    Public Sub ReportProgramErrorCode(ByVal Code As String)
        MessageBox.Show("The program could not complete this step (error " & Code & ").", "Program error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Fits the calling form to the screen's resolution; Windows Forms' automatic scaling already
    ''' does this, so nothing is left to do.
    ''' </summary>
    Public Sub DPIFix()
    End Sub

    ''' <summary>
    ''' Puts the form's texts into the user's language; the stand-in has only the forms' own.
    ''' </summary>
    Public Sub TranslateControls(ByVal Form As Form)
    End Sub

End Module
