' Stand-in for the host program's services (AuthorIT.API.Services). The host cannot be had here;
' each service answers from the library file of the context's session and writes changes back.
Imports AuthorIT.API.Dto

Namespace AuthorIT.API.Services

    Public Class Authentication
        Private ReadOnly Context As ApplicationContext

        Public Sub New(ByVal context As ApplicationContext)
            Me.Context = context
        End Sub

        Public Function Login(ByVal libraryAlias As String, ByVal username As String, ByVal password As String) As LoginResponse
            Dim config = Context.Configurations.FirstOrDefault(Function(c) c.LibraryAlias = libraryAlias)
            If config Is Nothing Then Return New LoginResponse With {.Result = LoginResult.UnknownLibrary}
            Dim library As New LibraryStore(config.FileName)
            If Not library.Root.<users>.<user>.Any(Function(u) u.@name = username AndAlso u.@password = password) Then
                Return New LoginResponse With {.Result = LoginResult.InvalidCredentials}
            End If
            Context.SessionFile = config.FileName
            Context.SessionUser = username
            Return New LoginResponse With {.Result = LoginResult.Success}
        End Function

        Public Sub Logout()
            Context.SessionFile = Nothing
            Context.SessionUser = Nothing
        End Sub
    End Class

    Public Class Library
        Private ReadOnly Context As ApplicationContext

        Public Sub New(ByVal context As ApplicationContext)
            Me.Context = context
        End Sub

        Public Function GetInformation() As PluginInformationDto
            Dim library = Context.OpenLibrary()
            Return New PluginInformationDto With {.LibraryName = library.Root.@name, .Version = library.Root.@version}
        End Function
    End Class

    Public Class ObjectCommon
        Private ReadOnly Context As ApplicationContext

        Public Sub New(ByVal context As ApplicationContext)
            Me.Context = context
        End Sub

        ''' <summary>
        ''' The briefs of the ids that stand in the library, in the order given.
        ''' </summary>
        Public Function GetObjectBriefs(ByVal objectIds As IEnumerable(Of Integer)) As IList(Of ObjectBrief)
            Dim library = Context.OpenLibrary()
            Return objectIds.Where(Function(id) library.FindObject(id) IsNot Nothing).Select(Function(id) New ObjectBrief With {.ObjectId = id}).ToList()
        End Function

        Public Function GetObjectBrief(ByVal objectId As Integer) As ObjectBrief
            Context.OpenLibrary().GetObject(objectId)
            Return New ObjectBrief With {.ObjectId = objectId}
        End Function

        ''' <summary>
        ''' Saves the object, which marks it as modified by the session's user.
        ''' </summary>
        Public Sub UpdateObjectBrief(ByVal brief As ObjectBrief)
            Dim library = Context.OpenLibrary()
            library.GetObject(brief.ObjectId).@modifiedBy = Context.SessionUser
            library.Save()
        End Sub

        Public Sub Unlock(ByVal objectId As Integer)
            Dim library = Context.OpenLibrary()
            library.GetObject(objectId).@lockedBy = Nothing
            library.Save()
        End Sub

        Public Function CheckExists(ByVal objectId As Integer) As Boolean
            Return Context.OpenLibrary().FindObject(objectId) IsNot Nothing
        End Function
    End Class

    Public Class Variable
        Private ReadOnly Context As ApplicationContext

        Public Sub New(ByVal context As ApplicationContext)
            Me.Context = context
        End Sub

        Public Function GetAll() As List(Of Dto.Variable)
            Return Context.OpenLibrary().Root.<variables>.<variable>.Select(Function(v) New Dto.Variable With {
                .VariableId = CInt(v.@id),
                .Name = v.@name,
                .VariableType = [Enum].Parse(GetType(VariableType), v.@type),
                .IsMultiSelect = v.@multiselect = "true",
                .IsVariantCriteria = v.@variantcriteria = "true",
                .ListOfValues = v.<value>.Select(Function(x) x.Value).ToList()}).ToList()
        End Function

        Public Function CheckAssignmentExists(ByVal assignment As VariableAssignment) As Boolean
            Return Context.OpenLibrary().FindAssignment(assignment.ObjectId, assignment.VariableId) IsNot Nothing
        End Function

        ''' <summary>
        ''' The object's value for the variable; an error where it has none.
        ''' </summary>
        Public Function GetAssignment(ByVal objectId As Integer, ByVal variableId As Integer) As VariableAssignment
            Dim found = Context.OpenLibrary().FindAssignment(objectId, variableId)
            If found Is Nothing Then Throw New InvalidOperationException("Variable " & variableId & " is not assigned to object " & objectId & ".")
            Return New VariableAssignment With {.ObjectId = objectId, .VariableId = variableId, .Value = found.@value}
        End Function

        ''' <summary>
        ''' Sets the object's value for the variable, replacing any value it had.
        ''' </summary>
        Public Sub Assign(ByVal assignment As VariableAssignment)
            Dim library = Context.OpenLibrary()
            library.GetObject(assignment.ObjectId)
            If library.FindVariable(assignment.VariableId) Is Nothing Then Throw New ArgumentException("No variable " & assignment.VariableId & " in the library.")
            Dim found = library.FindAssignment(assignment.ObjectId, assignment.VariableId)
            If found Is Nothing Then
                found = <assignment object=<%= assignment.ObjectId %> variable=<%= assignment.VariableId %>/>
                library.Root.<assignments>.Single().Add(found)
            End If
            found.@value = assignment.Value
            library.Save()
        End Sub

        Public Sub RemoveAssignment(ByVal variableId As Integer, ByVal objectId As Integer)
            Dim library = Context.OpenLibrary()
            Dim found = library.FindAssignment(objectId, variableId)
            If found Is Nothing Then Throw New InvalidOperationException("Variable " & variableId & " is not assigned to object " & objectId & ".")
            found.Remove()
            library.Save()
        End Sub
    End Class

    Public Class Permissions
        Private ReadOnly Context As ApplicationContext

        Public Sub New(ByVal context As ApplicationContext)
            Me.Context = context
        End Sub

        ''' <summary>
        ''' Whether the session's user may check the object out; False for an unknown object.
        ''' </summary>
        Public Function CheckPermissionsForObject(ByVal objectId As Integer, ByVal permission As Permission) As Boolean
            Dim found = Context.OpenLibrary().FindObject(objectId)
            Return found IsNot Nothing AndAlso found.@checkout = "true"
        End Function
    End Class

End Namespace
