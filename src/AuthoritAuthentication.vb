Imports AuthorIT.API.Services

''' <summary>
''' Keeps the API session of a long run alive: past SESSION_MINUTES it logs in again.
''' </summary>
Public Class AuthoritAuthentication

    Public SESSION_MINUTES As Integer = 20
    Private dtLoggedIn As DateTime = DateTime.Now

    Public Sub ReAuthenitcateIfNessary(ByVal AuthenticationService As Authentication)
        If DateTime.Now.Subtract(dtLoggedIn).TotalMinutes < SESSION_MINUTES Then Exit Sub

        WriteLogDebug(2, "Renewing the API session...")
        AuthenticationService.Logout()
        AuthenticationService.Login(LIBRARY_ALIAS, strLoginUsername, strLoginPassword)
        dtLoggedIn = DateTime.Now
    End Sub

End Class
