' Stand-in for the host program's data objects (AuthorIT.API.Dto). The host cannot be had here;
' these are the members that the plug-in uses.
Namespace AuthorIT.API.Dto

    Public Enum LoginResult
        Success
        InvalidCredentials
        UnknownLibrary
    End Enum

    Public Class LoginResponse
        Public Property Result As LoginResult

        Public Overrides Function ToString() As String
            Return Result.ToString()
        End Function
    End Class

    Public Class PluginInformationDto
        Public Property LibraryName As String
        Public Property Version As String
    End Class

    Public Class ObjectBrief
        Public Property ObjectId As Integer
    End Class

    Public Enum VariableType
        Text = 0
        ListOfValues = 1
        LOV = 1
        File = 2
    End Enum

    Public Class Variable
        Public Property VariableId As Integer
        Public Property Name As String
        Public Property VariableType As VariableType
        Public Property IsMultiSelect As Boolean
        Public Property ListOfValues As New List(Of String)
        Public Property IsVariantCriteria As Boolean
    End Class

    Public Class VariableAssignment
        Public Property ObjectId As Integer
        Public Property VariableId As Integer
        Public Property Value As String
    End Class

    Public Enum Permission
        CheckOutCheckIn
    End Enum

End Namespace
