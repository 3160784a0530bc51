''' <summary>
''' Shows the plug-in's name, version and copyright, and resets its remembered choices.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblName.Text = APP_NAME
        lblVersion.Text = "Version " & PLUGIN_VERSION
        lblCopyright.Text = COPYRIGHT_MESSAGE
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        ClearPluginSettingsThisPlugin()
        btnReset.Enabled = False
    End Sub

End Class
