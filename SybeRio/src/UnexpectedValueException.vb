Option Strict On
Option Explicit On

''' <summary>
''' Raised when a value, typically an enum member, falls outside the cases the code handles; the
''' message names the value.
''' </summary>
Public Class UnexpectedValueException
    Inherits Exception

    Public Sub New(ByVal Value As Object)
        MyBase.New("Unexpected value: " & If(Value Is Nothing, "Nothing", Value.ToString()) & ".")
    End Sub
End Class
