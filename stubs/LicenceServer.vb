' Stand-in for the maker's licence server, which cannot be had here. It refuses every key.
Namespace LicenceService

    Public Enum LicenceState
        Refused
        Trial
        Full
    End Enum

    Public Class LicenceServer
        Public Shared Function Validate(ByVal appId As String, ByVal key As String) As LicenceState
            Return LicenceState.Refused
        End Function
    End Class

End Namespace
