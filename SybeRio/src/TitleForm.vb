' Dialog form whose OK and Cancel buttons set DialogResult, which closes the form when it is shown
' modally and hands that result back to the caller.
Option Explicit On
Option Strict On
Public Class TitleForm
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
