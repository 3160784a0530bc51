Imports System.IO
Imports aitextraspi_variables
Imports PluginSettings = aitextraspi_variables.My.MySettings

Public Class DialogTests
    Inherits LibraryTest

    Sub New()
        ' Gives WriteLogDebug an open progress window to add its lines to, as a click would have.
        ProgressForm = New frmProgress
    End Sub

    ''' <summary>
    ''' The bulk dialog given the sample library's variables, as the context-menu click hands them on.
    ''' </summary>
    Private Function NewBulkDialog() As frmVarBulkUpdate
        ' Each call builds a new dialog from the dictionaries that the LibraryTest constructor
        ' filled, with an empty ListOfValues. What the dialog shows on load can then come only
        ' from those dictionaries and the settings that the test sets beforehand.
        Return New frmVarBulkUpdate With {.LibraryVariables = LibraryVariables, .LibraryVariablesList = VariablesList,
            .LibraryVariablesListByName = VariablesByName, .LibraryVariablesExlFileObjectsList = VariablesExlFile, .ListOfValues = New List(Of String)}
    End Function

    <Fact>
    Public Sub CsvDialogRestoresItsChoicesAndGoSavesThem()
        ' PluginSettings.Default is shared by every test; the assembly-wide setting in LibraryTest
        ' keeps tests from running in parallel, so these writes cannot race with another test.
        With PluginSettings.Default
            ' LibraryFile serves only as a path for the dialog to echo back in txtCSVFile.
            .DefVarCSVFileName = LibraryFile
            .DefVarCSVCheckOnly = False
            .DefAppendMultiSelectVars = True
            Using dialog As New frmVariableUpdateViaCSV
                ' The settings are set before Show so that loading the dialog can restore them
                ' into its controls.
                dialog.Show()
                Assert.Equal(LibraryFile, dialog.txtCSVFile.Text)
                Assert.False(dialog.chkCheckOnly.Checked)
                Assert.True(dialog.chkAppendMultiSelectVars.Checked)

                dialog.chkCheckOnly.Checked = True
                dialog.chkAppendMultiSelectVars.Checked = False
                dialog.btnOK.PerformClick()
                Assert.Equal(DialogResult.OK, dialog.DialogResult)
            End Using
            ' These are checked after the dialog is disposed, so the choices made before OK must
            ' have reached the settings.
            Assert.True(.DefVarCSVCheckOnly)
            Assert.False(.DefAppendMultiSelectVars)
        End With
    End Sub

    <Fact>
    Public Sub BulkDialogRestoresItsChoicesTogglesTheRemoveListAndGoSavesThem()
        With PluginSettings.Default
            .DefAction = "ADD"
            ' Index 1 is expected to select "Audience". Its values are Admin, Author and Reviewer,
            ' and the saved "Author,Reviewer" (comma with no space) should check exactly those
            ' two.
            .DefVariableToAssignIndex = 1
            .DefVariableLOVToAssign = "Author,Reviewer"
            .DefVariableValueTextToAssign = "text"
            Using dialog = NewBulkDialog()
                dialog.Show()
                Assert.True(dialog.rdoAddVars.Checked)
                Assert.True(dialog.grpAddVars.Visible)
                Assert.False(dialog.grpRemoveVars.Visible)
                Assert.Equal("Audience", dialog.cmbVariableToAdd.Text)
                Assert.Equal({"Admin", "Author", "Reviewer"}, dialog.chkListSelectToAdd.Items.Cast(Of String))
                Assert.Equal({"Author", "Reviewer"}, dialog.chkListSelectToAdd.CheckedItems.Cast(Of String))
                Assert.True(dialog.chkAppendMultiSelectVars.Visible)
                Assert.Equal("text", dialog.txtVariableValueToAdd.Text)

                ' Switching to remove shows the remove group. The button then toggles: the first
                ' click checks all 4 variables of the sample library and the second clears them.
                dialog.rdoRemoveVars.Checked = True
                Assert.True(dialog.grpRemoveVars.Visible)
                dialog.btnSelectClearAll.PerformClick()
                Assert.Equal(4, dialog.chkListRemoveVariables.CheckedItems.Count)
                dialog.btnSelectClearAll.PerformClick()
                Assert.Equal(0, dialog.chkListRemoveVariables.CheckedItems.Count)
                dialog.rdoAddVars.Checked = True

                ' Unchecking item 1 ("Author") leaves only "Reviewer". After OK, that is both the
                ' dialog's SelectedLOVVariableVales and the saved DefVariableLOVToAssign.
                dialog.chkListSelectToAdd.SetItemChecked(1, False)
                dialog.btnOK.PerformClick()
                Assert.Equal(DialogResult.OK, dialog.DialogResult)
                Assert.Equal("Reviewer", dialog.SelectedLOVVariableVales)
            End Using
            Assert.Equal("ADD", .DefAction)
            Assert.Equal("Reviewer", .DefVariableLOVToAssign)

            ' An index saved in a library with more variables than this one.
            .DefVariableToAssignIndex = VariablesExlFile.Count
            ' With that index out of range, the dialog must still open in add mode and keep the
            ' saved text "text", which the first dialog did not change.
            Using dialog = NewBulkDialog()
                dialog.Show()
                Assert.True(dialog.grpAddVars.Visible)
                Assert.Equal("text", dialog.txtVariableValueToAdd.Text)
            End Using
        End With
    End Sub
End Class
