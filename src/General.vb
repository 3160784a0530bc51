Module General

    ''' <summary>
    ''' The progress window of the current click; it shows each log line.
    ''' </summary>
    Public ProgressForm As frmProgress
    Public HelpForm As frmHelp

    ''' <summary>
    ''' Carries the remembered choices over from the previous version, once after an install.
    ''' </summary>
    Public Sub UpgradeSettings()
        If My.Settings.UpgradeRequired Then
            My.Settings.Upgrade()
            My.Settings.UpgradeRequired = False
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Drops the spaces around each delimiter and at the ends: "b, c" gives "b,c".
    ''' </summary>
    Public Function TrimCVSString(ByVal Value As String, ByVal Delimiter As String) As String
        Return String.Join(Delimiter, Value.Split(New String() {Delimiter}, StringSplitOptions.None).Select(Function(s) s.Trim()))
    End Function

    Public Sub ShowFinishDialog(ByVal Message As String)
        MsgBox(Message, MsgBoxStyle.Information, APP_NAME)
    End Sub

End Module
