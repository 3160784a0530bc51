' Stand-in for the host program's API (AuthorIT.API and AuthorIT.API.Configuration). The host
' cannot be had here; its library is one small XML file, read and written back on every call.
Imports AuthorIT.API.Configuration

Namespace AuthorIT.API.Configuration

    ''' <summary>
    ''' A library that a context may log in to: its alias and the XML file that holds it.
    ''' </summary>
    Public Class LibraryConfiguration
        Public Property LibraryAlias As String
        Public Property FileName As String
    End Class

    Public Class LibraryConfigurationList
        Inherits List(Of LibraryConfiguration)

        Public Sub New(ByVal ParamArray configurations() As LibraryConfiguration)
            MyBase.New(configurations)
        End Sub
    End Class

End Namespace

Namespace AuthorIT.API

    ''' <summary>
    ''' Hands out the services. Login opens a session on one library; Logout ends it.
    ''' </summary>
    Public Class ApplicationContext
        Friend ReadOnly Configurations As LibraryConfigurationList
        Friend SessionFile As String
        Friend SessionUser As String

        Public Sub New(ByVal configurations As LibraryConfigurationList)
            Me.Configurations = configurations
        End Sub

        Public Function GetServiceInstance(Of T)() As T
            Return CType(Activator.CreateInstance(GetType(T), Me), T)
        End Function

        ''' <summary>
        ''' The library of the session, read afresh from its file.
        ''' </summary>
        Friend Function OpenLibrary() As LibraryStore
            If SessionFile Is Nothing Then Throw New InvalidOperationException("Not logged in.")
            Return New LibraryStore(SessionFile)
        End Function
    End Class

    ''' <summary>
    ''' The library file: users, objects, variables and assignments.
    ''' </summary>
    Friend Class LibraryStore
        Private ReadOnly FileName As String
        Public ReadOnly Root As XElement

        Public Sub New(ByVal fileName As String)
            Me.FileName = fileName
            Root = XDocument.Load(fileName).Root
        End Sub

        Public Sub Save()
            Root.Document.Save(FileName)
        End Sub

        Public Function FindObject(ByVal objectId As Integer) As XElement
            Return Root.<objects>.<object>.FirstOrDefault(Function(o) CInt(o.@id) = objectId)
        End Function

        Public Function FindVariable(ByVal variableId As Integer) As XElement
            Return Root.<variables>.<variable>.FirstOrDefault(Function(v) CInt(v.@id) = variableId)
        End Function

        Public Function FindAssignment(ByVal objectId As Integer, ByVal variableId As Integer) As XElement
            Return Root.<assignments>.<assignment>.FirstOrDefault(Function(a) CInt(a.@object) = objectId AndAlso CInt(a.@variable) = variableId)
        End Function

        ''' <summary>
        ''' The object, or an error where the library has none with that id.
        ''' </summary>
        Public Function GetObject(ByVal objectId As Integer) As XElement
            Dim found As XElement = FindObject(objectId)
            If found Is Nothing Then Throw New ArgumentException("No object " & objectId & " in the library.")
            Return found
        End Function
    End Class

End Namespace
