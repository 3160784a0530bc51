Imports AuthorIT.API
Imports AuthorIT.API.Configuration
Imports AuthorIT.API.Services
Imports AuthorIT.API.Dto
Imports AuthorIT.Extensibility

Imports System.Windows.Forms
Imports System.IO.File
Imports Microsoft.VisualBasic.FileIO

''' <summary>
''' Registers two entry points: a context menu item for the selected objects and a toolbar button
''' for CSV files. Each click logs in, works, and logs out in Finally.
''' </summary>
Public Class aitextrap_variables
    Implements IPlugin

    'Store the Authentication Service as a global variable
    Public _GLOBAL_AutenticationService As Authentication
    ''' <summary>
    ''' Loaded again and checked on each click before any object is touched.
    ''' </summary>
    Public ApplicationLicence As Licence
    ''' <summary>
    ''' Maximum number of selected objects, or counted CSV rows, processed per run for a trial
    ''' licence.
    ''' </summary>
    Public TRIAL_LIMIT = 5

    Private _proxy As AitApplicationProxy

    Sub New(ByVal Proxy As AitApplicationProxy)

        _proxy = Proxy
        'Performs a settings upgrade when a new version of the plugin is installed
        General.UpgradeSettings()

        Logs.strLogFileName = "aitextra.log"

        Dim contextMenuArgs As New ContextMenuAddArgs()
        contextMenuArgs.PluginName = "Bulk Variable Assignments..."
        ' The menu item needs at least one selected object, and mixed object types are allowed.
        contextMenuArgs.SelectedObjectsMin = 1
        contextMenuArgs.SelectedObjectsSameType = False
        'Handles the click of this plugin
        contextMenuArgs.OnClick = AddressOf BulkVariableAssignments

        'This plugin will only appear in the context menu for
        'the Objects List in the Library
        _proxy.AddPluginToObjectContextMenu(contextMenuArgs)

        Dim toolbarBulkVariableAddPluginArgs As New ToolbarAddArgs()
        toolbarBulkVariableAddPluginArgs.PluginName = "Bulk Variable Assignments From File"
        toolbarBulkVariableAddPluginArgs.TargetForm = TargetForm.FORM_LIBRARY

        'This plugin will appear in the Variables toolbar group in the author toolbar
        toolbarBulkVariableAddPluginArgs.TargetGroupName = "Variables"
        ' The newline splits the button caption over two lines.
        toolbarBulkVariableAddPluginArgs.TargetButtonName = "Update" & System.Environment.NewLine & "From File"

        'This image will appear on the toolbar as the icon
        toolbarBulkVariableAddPluginArgs.IconImage = My.Resources.variables_bulk_update_via_csv

        'This text will appear as a tooltip
        toolbarBulkVariableAddPluginArgs.Tooltip = "Bulk variable assignments from a CSV file"

        'Handles the button click for this plugin
        toolbarBulkVariableAddPluginArgs.OnClick = AddressOf BulkVariableUpdateViaCSVs

        'Binds the toolbar plugin to the Observer in AuthorIT
        _proxy.AddPluginToToolbar(toolbarBulkVariableAddPluginArgs)

    End Sub

    'The main procedure for updating variables
    '    Allows for removing assignments
    '    Allows for adding assignments
    Private Sub BulkVariableAssignments(ByVal sender As Object, ByVal e As AuthoritEventArgs)

        'Application details
        Dim strLibraryAlias As String = CommonSysVars.LIBRARY_ALIAS

        'Set the configuration details for the context given
        Dim contextConfig As LibraryConfigurationList = New LibraryConfigurationList(CommonAuthorITProcs.CreateLibraryConfig(strLibraryAlias, e))

        'Create a new Application Context object
        Dim context As New AuthorIT.API.ApplicationContext(contextConfig)

        'Get a service instance as usual
        _GLOBAL_AutenticationService = context.GetServiceInstance(Of AuthorIT.API.Services.Authentication)()


        Dim AuthenticationToken As AuthoritAuthentication

        Dim frmMain As New frmVarBulkUpdate

        Try

            ' An empty setting leaves DEBUG_LEVEL at its current value.
            If My.Settings.DebugLevel <> "" Then
                DEBUG_LEVEL = My.Settings.DebugLevel
            End If

            ' Try connecting to the API
            Dim loginStatus As LoginResponse = _GLOBAL_AutenticationService.Login(strLibraryAlias, e.Username, e.Password)

            ' Check the connection
            If loginStatus.Result <> LoginResult.Success Then
                MsgBox("Cannot connect: " & loginStatus.ToString(), MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If

            ' Created only after a successful login, and used after each object to call
            ' ReAuthenitcateIfNessary.
            AuthenticationToken = New AuthoritAuthentication()

            'Get the service instances from the context
            Dim libraryService As Library = context.GetServiceInstance(Of Library)()
            Dim objectService As ObjectCommon = context.GetServiceInstance(Of ObjectCommon)()
            Dim variableService As AuthorIT.API.Services.Variable = context.GetServiceInstance(Of AuthorIT.API.Services.Variable)()
            Dim securityService As Permissions = context.GetServiceInstance(Of Permissions)()

            ProgressForm = New frmProgress
            HelpForm = New frmHelp

            ' The log file is set up before the progress form is shown. If it fails, nothing is
            ' changed, and the session is logged out in Finally.
            If Not SetLogFile("aitextrapi_variables.log", e) Then
                MsgBox("Could not create log file.", MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            Else
                ProgressForm.Show()

                ' Exit Sub inside the Try still runs Finally, so the session is logged out on
                ' every early exit after login.
                Dim pluginInfo As PluginInformationDto = libraryService.GetInformation()
                If Not LogPluginInformation(pluginInfo) Then
                    MsgBox("ERROR: Plug-in checks failed. ", MsgBoxStyle.Exclamation, APP_NAME)
                    ProgressForm.btnClose.Enabled = True
                    Exit Sub
                End If

                'Get the licence
                ApplicationLicence = New Licence(My.Settings.Key, GetLicenceFolder(context))
                'Perform the licence check
                If Not CheckLicence(context, ApplicationLicence) Then
                    WriteLogDebug(1, "ERROR: Invalid Licence")
                    MsgBox("ERROR: Invalid Licence", MsgBoxStyle.Exclamation, APP_NAME)
                    ProgressForm.btnClose.Enabled = True
                    Exit Sub
                End If

                WriteLogDebug(1, "Starting Bulk Variable Assignment...")

                ' The four maps are id to variable, id to name, lower-case name to id, and id to
                ' name without File variables.
                Dim LibraryVariables As New Dictionary(Of Integer, AuthorIT.API.Dto.Variable)
                Dim LibraryVariablesList As New Dictionary(Of Integer, String)
                Dim LibraryVariablesListByName As New Dictionary(Of String, Integer)
                Dim LibraryVariablesExlFileObjectsList As New Dictionary(Of Integer, String)

                GetLibraryVariables(variableService, LibraryVariables, LibraryVariablesList, LibraryVariablesListByName, LibraryVariablesExlFileObjectsList)

                Dim lisSelectedObjects As IList(Of ObjectBrief) = objectService.GetObjectBriefs(e.SelectedObjectIDs)

                frmMain.LibraryVariables = LibraryVariables
                frmMain.LibraryVariablesList = LibraryVariablesList
                frmMain.LibraryVariablesListByName = LibraryVariablesListByName
                frmMain.LibraryVariablesExlFileObjectsList = LibraryVariablesExlFileObjectsList
                frmMain.ListOfValues = New List(Of String)

                ' Maps each variable id chosen for removal to its name.
                Dim objVariablesToRemove As New Dictionary(Of Integer, String)

                'How many topics have been processed - this is expensive on the API
                Dim intProcessedTopics As Integer = 0

                ' Cancelling skips every update, but the log entry and the library refresh below
                ' still run.
                If frmMain.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    If frmMain.rdoRemoveVars.Checked = True Then

                        WriteLogDebug(1, "Removing assignments for the following variables:")
                        For n As Integer = 0 To frmMain.chkListRemoveVariables.CheckedItems.Count - 1
                            ' Keyed by variable id. The same id checked twice would make Add
                            ' throw.
                            objVariablesToRemove.Add(frmMain.chkListRemoveVariables.CheckedItems(n).key, frmMain.chkListRemoveVariables.CheckedItems(n).value)

                            WriteLogDebug(1, "    <" & frmMain.chkListRemoveVariables.CheckedItems(n).value & "> (" & frmMain.chkListRemoveVariables.CheckedItems(n).key & ")")
                        Next

                        WriteLogDebug(1, "Processing objects...")

                        ' One instance is reused for every object and variable. Only ObjectId and
                        ' VariableId are overwritten, and it serves as the key for
                        ' CheckAssignmentExists.
                        Dim objThisVarAssignment As New VariableAssignment

                        For Each objBrief As AuthorIT.API.Dto.ObjectBrief In lisSelectedObjects
                            'If we are trial version, then check the number of topics that have been processed
                            If intProcessedTopics >= TRIAL_LIMIT And ApplicationLicence.IsTrial Then
                                WriteLogDebug(1, "ERROR: Trial Limit of " & TRIAL_LIMIT & " topics exceeded. Finishing.")
                                Exit For
                            End If

                            WriteLogDebug(1, "    Checking Object: " & objBrief.ObjectId)

                            'Only update topic, links, assets and styles
                            'if we can check-out the object
                            If securityService.CheckPermissionsForObject(objBrief.ObjectId, Permission.CheckOutCheckIn) Then

                                objThisVarAssignment.ObjectId = objBrief.ObjectId

                                For Each intVariableID As Integer In objVariablesToRemove.Keys
                                    objThisVarAssignment.VariableId = intVariableID

                                    WriteLogDebug(2, "Variable ID: " & objThisVarAssignment.VariableId)
                                    WriteLogDebug(2, "Object ID: " & objThisVarAssignment.ObjectId)

                                    ' Only assignments that exist are removed. A missing one is
                                    ' logged at level 2 and is not an error.
                                    If variableService.CheckAssignmentExists(objThisVarAssignment) Then
                                        WriteLogDebug(1, "        Removing Variable Assignment for Variable ID: " & intVariableID)
                                        ' A failed removal is logged and the loop carries on with
                                        ' the next variable and object.
                                        If Not GoRemoveVariable(variableService, intVariableID, objBrief.ObjectId) Then
                                            WriteLogDebug(1, "ERROR: Could not remove Variable ID: " & intVariableID & " from Object ID: " & objBrief.ObjectId)
                                        End If
                                    Else
                                        WriteLogDebug(2, "        Variable not assigned.")
                                    End If
                                Next

                                'Issue an update on the object
                                objectService.UpdateObjectBrief(objBrief)

                                'Always Unlock the object just to be sure
                                objectService.Unlock(objBrief.ObjectId)

                                Dim objectRefreshParams As New ObjectRefreshArgs
                                objectRefreshParams.ObjectID = objBrief.ObjectId
                                objectRefreshParams.Reason = RefreshType.RefreshTypeObjectModified
                                _proxy.RefreshObject(objectRefreshParams)


                            Else
                                WriteLogDebug(1, "WARNING: Do not have permissions to update object: " & objBrief.ObjectId)
                            End If

                            ' Counts every selected object, including ones skipped for lack of
                            ' permission, so denied objects use up the trial allowance.
                            intProcessedTopics += 1

                            'should we reauthenticate?
                            AuthenticationToken.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)
                        Next

                    Else

                        WriteLogDebug(1, "Adding assignments for the following variables:")

                        'Find out which variable ID is selected. Get the variable value from the value field.
                        Dim intVarToAddID As Integer
                        Dim strVarToAddName As String
                        Dim strVarToAddValue As String

                        ' LibraryVariables is indexed by this id below. An id missing from it
                        ' throws, and the outer Catch reports it.
                        intVarToAddID = CInt(frmMain.cmbVariableToAdd.SelectedValue)
                        strVarToAddName = frmMain.cmbVariableToAdd.Text

                        'does it have LOV values
                        If frmMain.LibraryVariables.Item(intVarToAddID).VariableType = VariableType.LOV Then
                            strVarToAddValue = frmMain.SelectedLOVVariableVales
                        Else
                            strVarToAddValue = frmMain.txtVariableValueToAdd.Text
                        End If

                        Dim bolAppendMultiSelectVars As Boolean
                        If frmMain.chkAppendMultiSelectVars.Checked Then
                            bolAppendMultiSelectVars = True
                        Else
                            bolAppendMultiSelectVars = False
                        End If

                        WriteLogDebug(1, "Adding variable: <" & strVarToAddName & "> (" & intVarToAddID & ")")
                        WriteLogDebug(1, "Adding value: " & strVarToAddValue)
                        WriteLogDebug(1, "Appending LOV Values: " & bolAppendMultiSelectVars)

                        WriteLogDebug(1, "Assigning to object:")

                        For Each objBrief As AuthorIT.API.Dto.ObjectBrief In lisSelectedObjects
                            'If we are trial version, then check the number of topics that have been processed
                            If intProcessedTopics >= TRIAL_LIMIT And ApplicationLicence.IsTrial Then
                                WriteLogDebug(1, "ERROR: Trial Limit of " & TRIAL_LIMIT & " topics exceeded. Finishing.")
                                Exit For
                            End If

                            'Only update topic, links, assets and styles
                            'if we can check-out the object
                            If securityService.CheckPermissionsForObject(objBrief.ObjectId, Permission.CheckOutCheckIn) Then

                                ' RowCount is 0 because there is no file line, and DoUpdate is
                                ' always True here. The variable is looked up again by its combo
                                ' text, case-insensitively.
                                If UpdateObjectVariable(objectService, variableService, 0, True, LibraryVariables, LibraryVariablesListByName, objBrief.ObjectId, strVarToAddName, strVarToAddValue, bolAppendMultiSelectVars) Then
                                    'Log the object start
                                    WriteLogDebug(1, "Variable Assigned: Object ID: " & objBrief.ObjectId & "; Variable Name: <" & strVarToAddName & ">; Variable Value: '" & strVarToAddValue & "'")
                                End If

                                ' The object view is refreshed whether or not the assignment
                                ' succeeded.
                                Dim objectRefreshParams As New ObjectRefreshArgs
                                objectRefreshParams.ObjectID = objBrief.ObjectId
                                objectRefreshParams.Reason = RefreshType.RefreshTypeObjectModified
                                _proxy.RefreshObject(objectRefreshParams)

                            Else
                                WriteLogDebug(1, "WARNING: Do not have permissions to update object: " & objBrief.ObjectId)
                            End If

                            intProcessedTopics += 1

                            'should we reauthenticate?
                            AuthenticationToken.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)

                        Next
                    End If
                Else

                    WriteLogDebug(1, "No objects updated.")

                End If

                ' The whole library is refreshed once, even when the dialog was cancelled.
                Dim libraryRefreshParams As New LibraryRefreshArgs
                libraryRefreshParams.Type = LibraryRefreshType.RefreshAll
                _proxy.RefreshLibrary(libraryRefreshParams)

                ShowFinishDialog("Finished")

                WriteLogDebug(1, "Finished.")

                ProgressForm.Refresh()
                ProgressForm.btnClose.Enabled = True

            End If

            ProgressForm.btnClose.Enabled = True
        Catch ex As Exception
            ' Any other error is shown to the user, and Finally still logs out.
            MsgBox("Plugin error: " & ex.Message, MsgBoxStyle.Exclamation, APP_NAME)
        Finally
            'Logout of the API session
            _GLOBAL_AutenticationService.Logout()
        End Try
    End Sub


    Private Sub BulkVariableUpdateViaCSVs(ByVal sender As Object, ByVal e As AuthorIT.Extensibility.AuthoritEventArgs)

        'Application details
        Dim strLibraryAlias As String = CommonSysVars.LIBRARY_ALIAS

        'Set the configuration details for the context given
        Dim contextConfig As LibraryConfigurationList = New LibraryConfigurationList(CommonAuthorITProcs.CreateLibraryConfig(strLibraryAlias, e))

        'Create a new Application Context object
        Dim context As New AuthorIT.API.ApplicationContext(contextConfig)

        'Get a service instance as usual
        _GLOBAL_AutenticationService = context.GetServiceInstance(Of AuthorIT.API.Services.Authentication)()

        Dim AuthenticationToken As AuthoritAuthentication

        Try
            If My.Settings.DebugLevel <> "" Then
                DEBUG_LEVEL = My.Settings.DebugLevel
            End If

            ' Try connecting to the API
            Dim loginStatus As LoginResponse = _GLOBAL_AutenticationService.Login(strLibraryAlias, e.Username, e.Password)

            ' Check the connection
            If loginStatus.Result <> LoginResult.Success Then
                MsgBox("Cannot connect: " & loginStatus.ToString(), MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            End If

            AuthenticationToken = New AuthoritAuthentication()

            'Get the service instances from the context
            Dim libraryService As Library = context.GetServiceInstance(Of Library)()
            Dim objectService As ObjectCommon = context.GetServiceInstance(Of ObjectCommon)()
            Dim variableService As AuthorIT.API.Services.Variable = context.GetServiceInstance(Of AuthorIT.API.Services.Variable)()
            Dim securityService As Permissions = context.GetServiceInstance(Of Permissions)()

            ProgressForm = New frmProgress
            HelpForm = New frmHelp

            If Not SetLogFile("aitextrapi_variables.log", e) Then
                MsgBox("Could not create log file.", MsgBoxStyle.Exclamation, "Plugin Error")
                Exit Sub
            Else

                ProgressForm.Show()

                Dim pluginInfo As PluginInformationDto = libraryService.GetInformation()
                If Not LogPluginInformation(pluginInfo) Then
                    MsgBox("ERROR: Plug-in checks failed. ", MsgBoxStyle.Exclamation, APP_NAME)
                    ProgressForm.btnClose.Enabled = True
                    Exit Sub
                End If

                'Get the licence
                ApplicationLicence = New Licence(My.Settings.Key, GetLicenceFolder(context))
                'Perform the licence check
                If Not CheckLicence(context, ApplicationLicence) Then
                    WriteLogDebug(1, "ERROR: Invalid Licence")
                    MsgBox("ERROR: Invalid Licence", MsgBoxStyle.Exclamation, APP_NAME)
                    ProgressForm.btnClose.Enabled = True
                    Exit Sub
                End If

                WriteLogDebug(1, "Starting Bulk Variable Update via CSV...")

                Dim frmMain As New frmVariableUpdateViaCSV

                Dim LibraryVariables As New Dictionary(Of Integer, AuthorIT.API.Dto.Variable)
                Dim LibraryVariablesList As New Dictionary(Of Integer, String)
                Dim LibraryVariablesListByName As New Dictionary(Of String, Integer)
                Dim LibraryVariablesExlFileObjectsList As New Dictionary(Of Integer, String)

                GetLibraryVariables(variableService, LibraryVariables, LibraryVariablesList, LibraryVariablesListByName, LibraryVariablesExlFileObjectsList)

                Dim bolDoUpdate As Boolean
                Dim bolAppendMultiSelectVars As Boolean

                'How many topics have been processed - this is expensive on the API
                Dim intProcessedTopics As Integer = 0

                If frmMain.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    Dim strCSVFilePath As String = frmMain.txtCSVFile.Text
                    WriteLogDebug(1, "Loading values from CSV File: " & strCSVFilePath)

                    'Do Update?
                    If frmMain.chkCheckOnly.Checked Then
                        bolDoUpdate = False
                    Else
                        bolDoUpdate = True
                    End If

                    If frmMain.chkAppendMultiSelectVars.Checked Then
                        bolAppendMultiSelectVars = True
                    Else
                        bolAppendMultiSelectVars = False
                    End If

                    WriteLogDebug(1, "Check file only, do not update objects: " & Not bolDoUpdate)
                    WriteLogDebug(1, "Appending LOV Values: " & bolAppendMultiSelectVars)

                    If Not Exists(strCSVFilePath) Then
                        WriteLogDebug(1, "ERROR: CSV file does not exist: " & strCSVFilePath)
                        MsgBox("ERROR: CSV file does not exist", MsgBoxStyle.Exclamation, APP_NAME)
                    Else
                        Try
                            ' TextFieldParser treats quoted fields as one field by default, so a
                            ' quoted "a, b" in the value column stays whole and can carry several
                            ' LOV values.
                            Using objCSVFileReader As New TextFieldParser(strCSVFilePath)

                                objCSVFileReader.TextFieldType = FieldType.Delimited

                                objCSVFileReader.Delimiters = New String() {","}

                                Dim currentCSVLine As String()

                                ' Counts records read, starting at 1. It is used as the line number in
                                ' logs, and record 1 is treated as the header.
                                Dim intCount As Integer = 1

                                While Not objCSVFileReader.EndOfData
                                    Try
                                        'If we are trial version, then check the number of topics that have been processed
                                        If (intProcessedTopics >= TRIAL_LIMIT And ApplicationLicence.IsTrial) Then
                                            WriteLogDebug(1, "ERROR: Trial Limit of " & TRIAL_LIMIT & " topics exceeded. Finishing.")
                                            Exit While
                                        End If

                                        ' A MalformedLineException from here is logged below, and
                                        ' intCount still advances so later line numbers stay in step.
                                        currentCSVLine = objCSVFileReader.ReadFields()

                                        'Do not try to update the first line
                                        If intCount > 1 Then

                                            Dim intObjectID As Integer
                                            Dim strVariableName As String
                                            Dim strVariableValue As String

                                            ' Rows with fewer than three fields are skipped. Fields
                                            ' after the third are ignored.
                                            If currentCSVLine.Count < 3 Then
                                                WriteLogDebug(1, "ERROR: Line is not in the required format: " & String.Join(",", currentCSVLine))
                                            Else
                                                WriteLogDebug(2, "Object ID: " & currentCSVLine(0) & "; Variable Name: " & currentCSVLine(1) & "; Variable Value: " & currentCSVLine(2))

                                                ' A non-numeric object id is logged with its line
                                                ' number, and the row is skipped.
                                                If Integer.TryParse(currentCSVLine(0), intObjectID) Then

                                                    If Not objectService.CheckExists(intObjectID) Then
                                                        WriteLogDebug(1, "WARNING: Line " & intCount & ": Object does not exist in the library: " & intObjectID)
                                                    Else
                                                        ' Lower-cased for the lookup. The log below shows
                                                        ' the name as written in the file.
                                                        strVariableName = currentCSVLine(1).ToLower
                                                        strVariableValue = currentCSVLine(2)

                                                        WriteLogDebug(2, "Updating the variables...")

                                                        'If this object has a valid id in the library then check
                                                        'for permission to updated it
                                                        If securityService.CheckPermissionsForObject(intObjectID, Permission.CheckOutCheckIn) Then

                                                            If UpdateObjectVariable(objectService, variableService, intCount, bolDoUpdate, LibraryVariables, LibraryVariablesListByName, intObjectID, strVariableName, strVariableValue, bolAppendMultiSelectVars) Then
                                                                WriteLogDebug(1, "Variable Assigned: Object ID: " & currentCSVLine(0) & "; Variable Name: <" & currentCSVLine(1) & ">; Variable Value: '" & currentCSVLine(2) & "'")
                                                            End If

                                                            'increment the number of processed topics
                                                            intProcessedTopics += 1

                                                        Else
                                                            WriteLogDebug(1, "WARNING: Do not have permissions to update object: " & intObjectID)
                                                        End If
                                                    End If

                                                Else
                                                    WriteLogDebug(1, "WARNING: Line " & intCount & ": Object ID is not a number: " & currentCSVLine(0))
                                                End If
                                            End If
                                        End If
                                    Catch ex As MalformedLineException

                                        WriteLogDebug(1, "ERROR: Line " & intCount & ": Unexpected error when reading from file: " & strCSVFilePath & vbCrLf & ex.Message)
                                    End Try

                                    intCount += 1
                                    'reauth if necessary
                                    AuthenticationToken.ReAuthenitcateIfNessary(_GLOBAL_AutenticationService)

                                End While
                            End Using

                            WriteLogDebug(1, intProcessedTopics & " variables assigned.")
                        Catch ex As Exception
                            WriteLogDebug(1, "ERROR: Unexpected error when reading from file: " & strCSVFilePath & vbCrLf & ex.Message)
                        End Try

                    End If

                    ShowFinishDialog("Bulk Variable Update is finished. Check the log file for details.")
                    WriteLogDebug(1, "Finished.")
                Else
                    WriteLogDebug(1, "No variables assigned.")
                End If

                Dim libraryRefreshParams As New LibraryRefreshArgs
                libraryRefreshParams.Type = LibraryRefreshType.RefreshAll
                _proxy.RefreshLibrary(libraryRefreshParams)

                ProgressForm.Refresh()
                ProgressForm.btnClose.Enabled = True

            End If

            ProgressForm.btnClose.Enabled = True
        Catch ex As Exception
            MsgBox("Plugin error: " & ex.Message, MsgBoxStyle.Exclamation, APP_NAME)
        Finally
            'Logout of the API session
            _GLOBAL_AutenticationService.Logout()
        End Try
    End Sub

    ''' <summary>
    ''' Validates VariableName and VariableValue against the library variables, merges LOV values,
    ''' and assigns them when DoUpdate is set. Returns True only if the variable exists and every
    ''' LOV value is valid.
    ''' </summary>
    Function UpdateObjectVariable(ByVal objectService As ObjectCommon, ByVal variableService As AuthorIT.API.Services.Variable, ByVal RowCount As Integer, ByVal DoUpdate As Boolean, ByVal LibraryVariables As Dictionary(Of Integer, AuthorIT.API.Dto.Variable), ByVal LibraryVariablesListByName As Dictionary(Of String, Integer), ByVal ObjectID As Integer, ByVal VariableName As String, ByVal VariableValue As String, ByVal AppendMultiSelectVars As Boolean) As Boolean

        'Initial state is that the topic has not updated
        Dim bolUpdated As Boolean = False

        ' LibraryVariablesListByName keys are lower-cased when loaded, so this lower-casing makes
        ' the name lookup case-insensitive.
        VariableName = VariableName.ToLower

        If LibraryVariablesListByName.ContainsKey(VariableName) Then

            WriteLogDebug(2, "Valid variable: " & VariableName)

            Dim intVariableID As Integer
            intVariableID = LibraryVariablesListByName(VariableName)

            WriteLogDebug(2, "Variable ID: " & LibraryVariablesListByName(VariableName))

            Dim objVariable As AuthorIT.API.Dto.Variable = LibraryVariables(intVariableID)

            ' Text values and any other non-LOV type are assigned exactly as given.
            If objVariable.VariableType = VariableType.Text Then

                WriteLogDebug(2, "Text Variable Value: " & VariableValue)

            ElseIf objVariable.VariableType = VariableType.LOV Then

                ' Splits on commas and trims each part, so "a, b" checks "a" and "b". The first
                ' value not in ListOfValues leaves the function returning False, and nothing is
                ' assigned or written for that object.
                Dim lisLOVValues As List(Of String) = VariableValue.Split(","c).ToList
                Dim AppendList As New List(Of String)

                For Each strValue As String In lisLOVValues
                    strValue = strValue.Trim
                    If Not objVariable.ListOfValues.Contains(strValue) Then
                        WriteLogDebug(1, "WARNING: Line " & RowCount & ": Invalid value ('" & strValue & "') for variable <" & VariableName & ">")
                        Exit Function
                    Else
                        AppendList.Add(strValue)
                    End If
                Next

                'Is it is a multi-select variable, then find out if the value exists,
                'add it, or return
                If AppendMultiSelectVars Then
                    Try
                        Dim existingAssignment As VariableAssignment = variableService.GetAssignment(ObjectID, intVariableID)
                        ' If the object has no assignment for this variable, the call throws and
                        ' the Catch leaves AppendList holding only the new values.
                        Dim MultiVarValues As List(Of String) = General.TrimCVSString(existingAssignment.Value, ",").Split(","c).ToList
                        AppendList.AddRange(MultiVarValues)
                    Catch ex As Exception
                        'Do nothing. This exception will be fired if there is no assignment found.
                    End Try
                End If

                ' Example: a value of "a, b" with existing "b, c" and appending gives [a, b, b,
                ' c], then "a, b, c". New values come first, duplicates are dropped, and the
                ' result is always rejoined with ", ".
                VariableValue = String.Join(", ", AppendList.Distinct.ToList)

            End If

            Dim thisVarAssignment As New VariableAssignment
            With thisVarAssignment
                .ObjectId = ObjectID
                .VariableId = intVariableID
                .Value = VariableValue
            End With

            ' With DoUpdate False this only validates. It still returns True, so callers log a
            ' valid row the same way in check-only mode.
            If DoUpdate Then

                ' A failed Assign is only logged. The return value reports that validation passed,
                ' not that the write succeeded.
                If Not GoAssignVariable(variableService, thisVarAssignment) Then
                    WriteLogDebug(1, "ERROR: Line " & RowCount & ": Could assign Variable ID: " & thisVarAssignment.VariableId & " to Object ID: " & ObjectID)
                End If

                WriteLogDebug(3, "Updating object")
                'THE TRICKS OF THE TRADE
                'Issue an update on the object even though I did not modify anything directly
                Dim objectToBeUpdated As ObjectBrief = objectService.GetObjectBrief(ObjectID)
                ' A fresh brief is fetched and updated after every assignment attempt, including
                ' one whose Assign failed.
                objectService.UpdateObjectBrief(objectToBeUpdated)
            End If

            'This topic passed the tests
            bolUpdated = True
        Else

            WriteLogDebug(1, "WARNING: Line " & RowCount & ": Invalid Variable: <" & VariableName & ">")

        End If

        Return bolUpdated
    End Function

    ''' <summary>
    ''' Returns Nothing on any exception, including when no assignment exists.
    ''' </summary>
    Function GetVariableAssignments(ByRef variableService As AuthorIT.API.Services.Variable, ByVal ObjectID As Integer, ByVal VariableID As Integer) As VariableAssignment
        Try
            Return variableService.GetAssignment(ObjectID, VariableID)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Fills the caller's maps from all library variables. Callers always pass new, empty
    ''' dictionaries.
    ''' </summary>
    Sub GetLibraryVariables(ByRef variableService As AuthorIT.API.Services.Variable, ByRef LibraryVariables As Dictionary(Of Integer, AuthorIT.API.Dto.Variable), ByRef LibraryVariablesList As Dictionary(Of Integer, String), ByRef LibraryVariablesListByName As Dictionary(Of String, Integer), ByRef LibraryVariablesExlFileObjectsList As Dictionary(Of Integer, String))

        WriteLogDebug(2, "Getting all variables...")

        ' Get all variables from the library
        Dim Variables As List(Of AuthorIT.API.Dto.Variable) = variableService.GetAll()

        ' Only LibraryVariables is cleared. The other three dictionaries must be empty on entry or
        ' Add throws on repeated ids or names.
        LibraryVariables.Clear()
        'Add the variables and variable names to the arrays
        For Each Variable As AuthorIT.API.Dto.Variable In Variables

            'Do not add associated variables to the list
            If Not Variable.IsVariantCriteria Then

                WriteLogDebug(2, "Adding variable: " & Variable.Name)

                LibraryVariables.Add(Variable.VariableId, Variable)
                LibraryVariablesList.Add(Variable.VariableId, Variable.Name)
                ' Keys are lower-cased. Two library variables whose names differ only in case make
                ' Add throw, and the whole load fails.
                LibraryVariablesListByName.Add(Variable.Name.ToLower, Variable.VariableId)

                'FILE types cannot have a value assigned via the object context menu
                'if it's a file, then do not put it in the select list for restriction
                If Variable.VariableType <> VariableType.[File] Then
                    LibraryVariablesExlFileObjectsList.Add(Variable.VariableId, Variable.Name)
                End If

            End If

        Next

    End Sub


    ''' <summary>
    ''' Logs the error and returns False, so the caller can log the object and variable ids.
    ''' </summary>
    Function GoRemoveVariable(ByRef variableService As AuthorIT.API.Services.Variable, ByRef ThisVariableID As Integer, ByRef ObjectID As Integer) As Boolean

        Try
            variableService.RemoveAssignment(ThisVariableID, ObjectID)
            Return True
        Catch ex As Exception
            WriteLogDebug(1, "ERROR: Could not remove variable Assignment. " & ex.Message)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Logs the error and returns False instead of throwing, so one failed object does not stop the
    ''' batch.
    ''' </summary>
    Function GoAssignVariable(ByRef variableService As AuthorIT.API.Services.Variable, ByRef thisVariableAssignments As VariableAssignment) As Boolean

        Try
            variableService.Assign(thisVariableAssignments)
            Return True
        Catch ex As Exception
            WriteLogDebug(1, "ERROR: Could not assign variable. " & ex.Message)
            Return False
        End Try

    End Function

End Class
