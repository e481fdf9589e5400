''' <summary>
''' The host application's part: one menu entry a job, each creating the libraries' real class and setting it going.
''' </summary>
Public Class MainForm
    Inherits Form

    Public Sub New()
        Text = "Imaging photometer"
        Size = New Size(900, 600)
        IsMdiContainer = True
        Dim menu As New MenuStrip()
        menu.Items.Add(SybeRioMenu())
        menu.Items.Add(TelriLorMenu())
        menu.Items.Add(RayGeneratorMenu())
        MainMenuStrip = menu
        Controls.Add(menu)
    End Sub

    Private Shared Function Entry(ByVal text As String, ByVal job As Action) As ToolStripMenuItem
        Return New ToolStripMenuItem(text, Nothing, Sub(s, e) job())
    End Function

    Private Function SybeRioMenu() As ToolStripMenuItem
        Dim m As New ToolStripMenuItem("SybeRio")
        m.DropDownItems.Add(Entry("Choose a character...", Sub()
                                                               Using f As New SybeRio.ChooseCharacterForm()
                                                                   f.CharacterList = New List(Of String)({"°", "µ", "Ω", "±"})
                                                                   f.ShowDialog(Me)
                                                               End Using
                                                           End Sub))
        m.DropDownItems.Add(Entry("Define points of interest...", Sub()
                                                                      ' A 160 x 120 image: a dim background with two bright round spots.
                                                                      Dim x(159, 119) As Short, y(159, 119) As Short, z(159, 119) As Short
                                                                      For c As Integer = 0 To 159
                                                                          For r As Integer = 0 To 119
                                                                              Dim level As Short = 100
                                                                              If (c - 50) ^ 2 + (r - 60) ^ 2 <= 225 OrElse (c - 110) ^ 2 + (r - 60) ^ 2 <= 225 Then level = 2000
                                                                              x(c, r) = level : y(c, r) = level : z(c, r) = level
                                                                          Next
                                                                      Next
                                                                      Dim image As New SybeRio.Measurement(x, y, z, 1)
                                                                      Dim sets As New SybeRio.POISets()
                                                                      sets.ShowDefinePOIForm(image)
                                                                  End Sub))
        Return m
    End Function

    Private Function TelriLorMenu() As ToolStripMenuItem
        Dim m As New ToolStripMenuItem("TelriLor")
        Return m
    End Function

    Private Function RayGeneratorMenu() As ToolStripMenuItem
        Dim m As New ToolStripMenuItem("RayGenerator")
        Return m
    End Function
End Class
