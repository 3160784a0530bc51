Module sysvars

    Public APP_ID As Object = "738FC7A5-D1EC-4906-9085-F698FE8AAC81"
    Public PLUGIN_VERSION As Object = "3.7.0.0"
    Public APP_NAME As Object = "Author-it Extras Plug-in - Bulk Variable Assignment"
    Public APP_SHORT_NAME As Object = "aitextrapi_variables"
    Public COPYRIGHT_MESSAGE As Object = ""

    ''' <summary>
    ''' Resets every remembered choice of this plug-in, including the three the CSV form restores on
    ''' load, and saves them at once so the reset persists.
    ''' </summary>
    Public Sub ClearPluginSettingsThisPlugin()

        ' NOTE that this is called AFTER the specific plugin's form settings are called.
        ' Be sure to access these settings correctly - not via the CommonSysVars.xxx options!

        With My.Settings
            .DefAction = ""
            .DefVarCSVCheckOnly = False
            .DefVarCSVFileName = ""
            .DefVariableToAssignIndex = 0
            .DefVariableValueTextToAssign = ""
            .DefVariableLOVToAssign = ""
            .DefVariableValueToAssignIndex = 0
            .DefAppendMultiSelectVars = False
            .Save()
        End With

    End Sub
End Module
