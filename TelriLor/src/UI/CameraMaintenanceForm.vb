Namespace UI.SiteSetup

    ''' <summary>
    ''' The camera's own settings (type, sensor centre, cooler target, exposure and saturation
    ''' limits), for maintenance. There is one form; closing it hides it.
    ''' </summary>
    Public Class CameraMaintenanceForm
        Inherits Form

        Private Shared mSingleton As CameraMaintenanceForm

        Private Sub New()
            Text = "Camera maintenance"
            ClientSize = New Size(420, 480)
            Controls.Add(New PropertyGrid With {.Dock = DockStyle.Fill, .SelectedObject = RadiantImaging.Camera.CameraBase.GetDefaultCamera})
        End Sub

        Public Shared Function GetInstance() As CameraMaintenanceForm
            If mSingleton Is Nothing OrElse mSingleton.IsDisposed Then mSingleton = New CameraMaintenanceForm
            Return mSingleton
        End Function

        Private Sub CameraMaintenanceForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
                Hide()
            End If
        End Sub

    End Class

End Namespace
