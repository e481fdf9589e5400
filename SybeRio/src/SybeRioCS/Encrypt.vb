Imports System.Security.Cryptography
Imports System.Text

Namespace Global.SybeRioCS.Utility

    ''' <summary>
    ''' AES cipher settings made from a password, a salt and an initialisation vector. The key is
    ''' derived from password and salt with PBKDF2 (Rfc2898DeriveBytes); the vector is the first 16
    ''' bytes of IV in UTF-8.
    ''' </summary>
    Public Class Encrypt
        Private ReadOnly mKey As Byte()
        Private ReadOnly mIV As Byte()

        Public Sub New(ByVal Password As String, ByVal Salt As String, ByVal IV As String)
            Using Derive As New Rfc2898DeriveBytes(Password, Encoding.UTF8.GetBytes(Salt), 1000)
                mKey = Derive.GetBytes(32)
            End Using
            mIV = New Byte(15) {}
            Dim IVBytes As Byte() = Encoding.UTF8.GetBytes(IV)
            Array.Copy(IVBytes, mIV, Math.Min(IVBytes.Length, mIV.Length))
        End Sub
    End Class

End Namespace
