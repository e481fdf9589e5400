' Stand-in for the RIHWSty30 library's form helper onetouchutils_ctl (namespace RIHWSty30.WinForm),
' written for this project: it writes distances into the labels of a form.

Namespace RIHWSty30.WinForm

    ''' <summary>
    ''' Fills labels of a form.
    ''' </summary>
    Public Class onetouchutils_ctl

        ''' <summary>
        ''' Shows Distance in Label, when the form has the label and shows it.
        ''' </summary>
        Public Sub SetDistanceLabel(ByVal Label As Label, ByVal Distance As Single)
            If Label Is Nothing OrElse Not Label.Visible Then Return
            Label.Text = Format(Distance, "0.###")
        End Sub

    End Class

End Namespace
