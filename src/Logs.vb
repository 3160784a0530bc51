Imports AuthorIT.API.Dto
Imports AuthorIT.Extensibility

Module Logs

    Public strLogFileName As String

    ''' <summary>
    ''' Lines above this level are not written. The DebugLevel setting changes it on each click.
    ''' </summary>
    Public DEBUG_LEVEL As Integer = 1

    ''' <summary>
    ''' Writes the message to the log file and the progress window when its level is at most
    ''' DEBUG_LEVEL.
    ''' </summary>
    Public Sub WriteLogDebug(ByVal Level As Integer, ByVal Message As String)
        If Level > DEBUG_LEVEL Then Exit Sub

        Dim strLine As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & Message
        System.IO.File.AppendAllText(strLogFileName, strLine & vbCrLf)

        If ProgressForm IsNot Nothing AndAlso Not ProgressForm.IsDisposed Then
            ProgressForm.lstLog.Items.Add(strLine)
            ProgressForm.lstLog.TopIndex = ProgressForm.lstLog.Items.Count - 1
            ProgressForm.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Points the log at the host's folder for plug-ins. False where the file cannot be made.
    ''' </summary>
    Public Function SetLogFile(ByVal FileName As String, ByVal e As AuthoritEventArgs) As Boolean
        Try
            strLogFileName = System.IO.Path.Combine(e.LocalFolder, FileName)
            System.IO.File.AppendAllText(strLogFileName, "")
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Logs the plug-in's name and version and the library's information. False where the library
    ''' gave none.
    ''' </summary>
    Public Function LogPluginInformation(ByVal Info As PluginInformationDto) As Boolean
        WriteLogDebug(1, APP_NAME & " " & PLUGIN_VERSION)
        If Info Is Nothing Then
            WriteLogDebug(1, "ERROR: The library gave no information.")
            Return False
        End If
        WriteLogDebug(1, "Library: " & Info.LibraryName & " (version " & Info.Version & ")")
        Return True
    End Function

End Module
