Module CommonSysVars

    ''' <summary>
    ''' The alias under which each click's context holds the library that the host has open.
    ''' </summary>
    Public LIBRARY_ALIAS As String = "HostLibrary"

    ''' <summary>
    ''' Base address of the help pages; each dialog adds the name of its page.
    ''' </summary>
    Public HELP_URL As String = "https://help.example.com/"

End Module
