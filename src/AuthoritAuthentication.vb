''' <summary>
''' Renews the login of a long run before the session runs out.
''' </summary>
Public Class AuthoritAuthentication

    Private Const REAUTHENTICATE_MINUTES As Integer = 20
    Private LastAuthenticated As Date = Now

    Public Sub ReAuthenitcateIfNessary(ByVal authenticationService As AuthorIT.API.Services.Authentication)
        If Now.Subtract(LastAuthenticated).TotalMinutes >= REAUTHENTICATE_MINUTES Then
            authenticationService.ReAuthenticate()
            LastAuthenticated = Now
        End If
    End Sub

End Class
