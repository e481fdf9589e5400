''' <summary>
''' State the calibration wizard's steps share: the wizard dialog and the camera family picked.
''' </summary>
Module cwGlobal

    ''' <summary>
    ''' The wizard dialog the steps are shown in.
    ''' </summary>
    Friend MainDialog As CalibrationWizardDialog

    ''' <summary>
    ''' The camera family picked for the calibration.
    ''' </summary>
    Friend g_SelectedCameraFamily As Integer

End Module

''' <summary>
''' The user's choices the calibration wizard remembers between steps.
''' </summary>
Module cwUserSettings

    ''' <summary>
    ''' Whether the wizard waits for the user between the exposures of two ND filters.
    ''' </summary>
    Friend PauseBetweenNDs As Boolean = True

End Module

''' <summary>
''' The window the calibration wizard's steps are shown in; its yes/no box takes the focus from a
''' step's check boxes so they are only changed on purpose.
''' </summary>
Friend Class CalibrationWizardDialog
    Inherits Form

    Friend ReadOnly txtYesNo As New TextBox With {.ReadOnly = True, .Dock = DockStyle.Bottom}

    Public Sub New()
        Text = My.Resources.CalibrationWizardTitle
        Controls.Add(txtYesNo)
    End Sub

End Class

''' <summary>
''' How a wizard step checks the text typed into one of its fields; the steps pass it on with the
''' text when they report an entry.
''' </summary>
Public Class EntryFieldValidator
End Class
