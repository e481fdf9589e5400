Namespace UI.Forms

    ''' <summary>
    ''' Shows the camera's information (filters, cooler, exposure limits, sub frame) and lets the
    ''' settings that can be changed be changed.
    ''' </summary>
    Public Class CameraDialog
        Inherits Form

        Private Sub New(ByVal CameraInformation As CameraInformationCls)
            Text = CameraInformation.CameraDescription
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(420, 480)
            Controls.Add(New PropertyGrid With {.Dock = DockStyle.Fill, .SelectedObject = CameraInformation})
        End Sub

        Public Shared Sub ShowFavoriteCameraDialog(ByVal CameraInformation As CameraInformationCls)
            Using dialog As New CameraDialog(CameraInformation)
                dialog.ShowDialog()
            End Using
        End Sub

    End Class

End Namespace
