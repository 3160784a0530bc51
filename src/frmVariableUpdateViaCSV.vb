''' <summary>
''' Lets the user pick a CSV file and two options, restores them from user settings on load, and
''' saves them back when OK passes validation. The file dialog writes the chosen path into the text
''' box, and any change to that text ticks check-only again. When validation succeeds, OK shows the
''' shared progress form without making it modal and disables its close button. When validation
''' fails, the form stays open.
''' </summary>
Public Class frmVariableUpdateViaCSV

    Private Sub btnProcessObjectFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcessObjectFromFile.Click

        ' Seeding the dialog with the current text lets browsing start from the last chosen file.
        Me.dlgOpenCSVFile.FileName = Me.txtCSVFile.Text
        Me.dlgOpenCSVFile.ShowDialog()

    End Sub

    Private Sub dlgOpenCSVFile_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgOpenCSVFile.FileOk
        ' Setting the text fires TextChanged, so picking a file always resets check-only to
        ' ticked.
        Me.txtCSVFile.Text = Me.dlgOpenCSVFile.FileName

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If ValidateForm() Then
            ' Save for next time:
            My.Settings.DefVarCSVFileName = txtCSVFile.Text
            My.Settings.DefVarCSVCheckOnly = chkCheckOnly.Checked
            My.Settings.DefAppendMultiSelectVars = chkAppendMultiSelectVars.Checked
            My.Settings.Save()
            ' Disable the close button:
            General.ProgressForm.btnClose.Enabled = False
            ' Display the progress form
            General.ProgressForm.Show() ' NOT modal
            General.ProgressForm.Focus()
        Else
            ' A DialogResult of None stops the form from closing after a failed check.
            Me.DialogResult = Windows.Forms.DialogResult.None
        End If

    End Sub

    Private Function ValidateForm() As Boolean

        ValidateForm = False

        ' Only existence is checked here; the file is not opened or parsed.
        If Not My.Computer.FileSystem.FileExists(Me.txtCSVFile.Text) Then
            MsgBox("The CSV file name does not exist.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, sysvars.APP_NAME)
            Exit Function
        End If

        ' Confirmation is asked only when values will really be assigned, and a No answer fails
        ' validation just as a missing file does.
        If Not chkCheckOnly.Checked Then
            If MsgBox("Continue and assign the variable values?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, sysvars.APP_NAME) = MsgBoxResult.No Then
                Exit Function
            End If
        End If

        ValidateForm = True

    End Function

    Private Sub frmVariableUpdateViaCSV_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.txtCSVFile.Text = My.Settings.DefVarCSVFileName
        Me.chkCheckOnly.Checked = My.Settings.DefVarCSVCheckOnly
        Me.chkAppendMultiSelectVars.Checked = My.Settings.DefAppendMultiSelectVars

    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Help.LaunchHelp(CommonSysVars.HELP_URL & "aitextrapi-variables-from-file", "")
    End Sub

    Private Sub txtCSVFile_TextChanged(sender As Object, e As EventArgs) Handles txtCSVFile.TextChanged
        ' Force a check, as this will always be the ideal case.
        chkCheckOnly.Checked = True
    End Sub
End Class
