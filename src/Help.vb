Module Help

    ''' <summary>
    ''' Shows the page in the help window, which is made when missing.
    ''' </summary>
    Public Sub LaunchHelp(ByVal Url As String, ByVal Anchor As String)
        If Anchor <> "" Then Url &= "#" & Anchor
        If HelpForm Is Nothing OrElse HelpForm.IsDisposed Then HelpForm = New frmHelp
        HelpForm.Text = "Help - " & Url
        HelpForm.brwHelp.Navigate(Url)
        HelpForm.Show()
        HelpForm.Activate()
    End Sub

End Module
