Imports System.IO
Imports AuthorIT.API
Imports AuthorIT.API.Configuration
Imports AuthorIT.API.Services
Imports AuthorIT.Extensibility
Imports aitextraspi_variables

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A fresh copy of the sample library, the plug-in loaded with a proxy, and a session logged in as a
''' click does it; the tests begin behind the licence check.
''' </summary>
Public MustInherit Class LibraryTest
    ''' <summary>
    ''' Path.GetTempFileName already creates an empty file, so the copy in the constructor must
    ''' overwrite it. Each test instance gets its own copy.
    ''' </summary>
    Protected ReadOnly LibraryFile As String = Path.GetTempFileName()
    Protected ReadOnly Proxy As New AitApplicationProxy
    Protected ReadOnly Plugin As aitextrap_variables
    Protected ReadOnly Context As ApplicationContext
    Protected ReadOnly Objects As ObjectCommon
    Protected ReadOnly Variables As AuthorIT.API.Services.Variable
    ''' <summary>
    ''' The four dictionaries are filled only by GetLibraryVariables in the constructor; the tests
    ''' hand them on unchanged to dialogs and to Update.
    ''' </summary>
    Protected ReadOnly LibraryVariables As New Dictionary(Of Integer, AuthorIT.API.Dto.Variable)
    Protected ReadOnly VariablesList As New Dictionary(Of Integer, String)
    Protected ReadOnly VariablesByName As New Dictionary(Of String, Integer)
    Protected ReadOnly VariablesExlFile As New Dictionary(Of Integer, String)

    Sub New()
        ' The sample library is expected beside the test binaries.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample-library.xml"), LibraryFile, True)
        Plugin = New aitextrap_variables(Proxy)
        Dim e As New AuthoritEventArgs With {.Username = "author", .Password = "secret", .LibraryFile = LibraryFile}
        ' CreateLibraryConfig also stores the user and password in strLoginUsername and
        ' strLoginPassword, which ReAuthenitcateIfNessary reuses. The configuration points at the
        ' copy, not at the sample.
        Context = New ApplicationContext(New LibraryConfigurationList(CreateLibraryConfig(LIBRARY_ALIAS, e)))
        ' The login's result is not checked. If it fails, the session file stays Nothing, and the
        ' next service call fails with "Not logged in." rather than here.
        Context.GetServiceInstance(Of Authentication)().Login(LIBRARY_ALIAS, e.Username, e.Password)
        Objects = Context.GetServiceInstance(Of ObjectCommon)()
        Variables = Context.GetServiceInstance(Of AuthorIT.API.Services.Variable)()
        ' This needs the session opened by Login, so it must come after it.
        Plugin.GetLibraryVariables(Variables, LibraryVariables, VariablesList, VariablesByName, VariablesExlFile)
    End Sub

    ''' <summary>
    ''' The object's value for the variable in the library file, or Nothing.
    ''' </summary>
    Protected Function Assigned(ByVal objectId As Integer, ByVal variableId As Integer) As String
        ' GetVariableAssignments may give Nothing, which is passed on as Nothing instead of a
        ' value.
        Dim assignment = Plugin.GetVariableAssignments(Variables, objectId, variableId)
        Return If(assignment Is Nothing, Nothing, assignment.Value)
    End Function

    Protected Function Update(ByVal objectId As Integer, ByVal name As String, ByVal value As String, Optional ByVal doUpdate As Boolean = True, Optional ByVal append As Boolean = False) As Boolean
        ' The argument 2 is passed as it stands. With the defaults, a plain call has doUpdate True
        ' and append False.
        Return Plugin.UpdateObjectVariable(Objects, Variables, 2, doUpdate, LibraryVariables, VariablesByName, objectId, name, value, append)
    End Function
End Class
