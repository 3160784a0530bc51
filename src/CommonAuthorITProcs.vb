Imports AuthorIT.API.Configuration
Imports AuthorIT.Extensibility

Module CommonAuthorITProcs

    ' The click's user and password, kept so that a long run can log in again
    ' (AuthoritAuthentication.ReAuthenitcateIfNessary).
    Friend strLoginUsername As String
    Friend strLoginPassword As String

    ''' <summary>
    ''' The configuration of the library that the host has open, under the given alias.
    ''' </summary>
    Public Function CreateLibraryConfig(ByVal LibraryAlias As String, ByVal e As AuthoritEventArgs) As LibraryConfiguration
        strLoginUsername = e.Username
        strLoginPassword = e.Password
        Return New LibraryConfiguration With {.LibraryAlias = LibraryAlias, .FileName = e.LibraryFile}
    End Function

End Module
