''' <summary>
''' Window settings of the engine's forms kept in the current user's registry, one key per form.
''' </summary>
Friend NotInheritable Class RegistryAccess

    Private Const RootKey As String = "Software\TelriLor\Forms\"

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Puts a form back where the user last had it, and at that size. A form with no saved
    ''' settings is left as it is.
    ''' </summary>
    Public Shared Sub GetSettings(ByVal Form As Form)
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RootKey & Form.Name)
            If key Is Nothing Then Return
            Dim width As Integer = CInt(key.GetValue("Width", 0))
            Dim height As Integer = CInt(key.GetValue("Height", 0))
            If width <= 0 OrElse height <= 0 Then Return
            Form.StartPosition = FormStartPosition.Manual
            Form.Bounds = New Rectangle(CInt(key.GetValue("Left", Form.Left)), CInt(key.GetValue("Top", Form.Top)), width, height)
        End Using
    End Sub

End Class
