' Stand-in for RIHWSty.RZUserAuthentication (the licence / hardware-key check), written for this
' project: there is no key here, so every check refuses.

Namespace RIHWSty

    ''' <summary>
    ''' User authentication against the licence key. The stand-in has no key to read, so it never
    ''' authenticates anyone.
    ''' </summary>
    Public Class RZUserAuthentication

        ''' <summary>
        ''' NotAuthenticated is 0, so an unset result is a refusal.
        ''' </summary>
        Public Enum UserAuthenticationResult
            NotAuthenticated = 0
            Authenticated = 1
        End Enum

        ''' <summary>
        ''' Always NotAuthenticated: no licence key is present.
        ''' </summary>
        Public Shared Function AuthenticateUser() As UserAuthenticationResult
            Return UserAuthenticationResult.NotAuthenticated
        End Function

    End Class

End Namespace
