Imports AuthorIT.API
Imports LicenceService

''' <summary>
''' The plug-in's licence: the key from the settings and the folder it belongs to. IsTrial is set
''' by CheckLicence from the licence server's answer.
''' </summary>
Public Class Licence

    Public Key As String
    Public Folder As String
    Public IsTrial As Boolean = True

    Sub New(ByVal Key As String, ByVal Folder As String)
        Me.Key = Key
        Me.Folder = Folder
    End Sub

End Class

Module LicenceCheck

    ''' <summary>
    ''' The folder that holds the plug-in's licence for the user.
    ''' </summary>
    Public Function GetLicenceFolder(ByVal context As ApplicationContext) As String
        Return System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), APP_SHORT_NAME)
    End Function

    ''' <summary>
    ''' Asks the licence server about the key. An empty key is refused without asking.
    ''' </summary>
    Public Function CheckLicence(ByVal context As ApplicationContext, ByVal ApplicationLicence As Licence) As Boolean
        If String.IsNullOrEmpty(ApplicationLicence.Key) Then Return False
        Dim state As LicenceState = LicenceServer.Validate(APP_ID, ApplicationLicence.Key)
        ApplicationLicence.IsTrial = (state = LicenceState.Trial)
        Return state <> LicenceState.Refused
    End Function

End Module
