' Lets the user pick a bulk variable change, either adding a value for one variable or removing
' checked variables, and keeps the last choice in My.Settings. The caller must fill
' LibraryVariables, LibraryVariablesList, LibraryVariablesExlFileObjectsList and ListOfValues
' before the form loads, because Load binds the two lists and the combo handler reads the others.
' Choosing a variable in the combo sets SelectedVariableToAdd and rebuilds the value checklist,
' and ValidateForm then relies on that variable. On OK the checked values are joined into
' SelectedLOVVariableVales for the caller to read, and the settings are saved so the next Load can
' restore them.
Imports AuthorIT.API.Dto
Public Class frmVarBulkUpdate

    ''' <summary>
    ''' Full variable records keyed by id. The combo's selected key is looked up here to learn the
    ''' variable's type, multi-select flag and values.
    ''' </summary>
    Public LibraryVariables As System.Collections.Generic.Dictionary(Of Integer, AuthorIT.API.Dto.Variable)
    Public LibraryVariablesList As System.Collections.Generic.Dictionary(Of Integer, String)
    Public LibraryVariablesListByName As System.Collections.Generic.Dictionary(Of String, Integer)

    ''' <summary>
    ''' Id-to-name pairs that fill the add combo. Each key is expected to match an entry in
    ''' LibraryVariables, or choosing it changes nothing.
    ''' </summary>
    Public LibraryVariablesExlFileObjectsList As System.Collections.Generic.Dictionary(Of Integer, String)
    Public ListOfValues As List(Of String)
    ''' <summary>
    ''' Checked list values joined with commas when OK passes validation, for example "A,B" when A
    ''' and B are checked.
    ''' </summary>
    Public SelectedLOVVariableVales As String = ""
    Private SelectedVariableToAdd As Variable

    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub dlgOpen_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgOpen.FileOk

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub dlgSave_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dlgSave.FileOk

    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' When validation fails, setting DialogResult back to None keeps the dialog open so the
        ' user can correct the choice.
        If ValidateForm() = True Then
            Dim listOfvar As New List(Of String)

            For Each lovValue As String In chkListSelectToAdd.CheckedItems
                listOfvar.Add(lovValue)
            Next
            SelectedLOVVariableVales = String.Join(",", listOfvar)

            General.ProgressForm.btnClose.Enabled = False
            General.ProgressForm.Show()
            General.ProgressForm.Focus()

            If rdoAddVars.Checked = True Then
                My.Settings.DefAction = "ADD"
            Else
                My.Settings.DefAction = "REMOVE"
            End If
            ' The combo index is stored rather than the variable id, so Load range-checks it
            ' before restoring it.
            My.Settings.DefVariableToAssignIndex = cmbVariableToAdd.SelectedIndex
            ' This comma-joined string is split again by the combo handler to re-check the same
            ' values on the next load.
            My.Settings.DefVariableLOVToAssign = SelectedLOVVariableVales
            My.Settings.DefVariableValueTextToAssign = txtVariableValueToAdd.Text
            My.Settings.DefAppendMultiSelectVars = chkAppendMultiSelectVars.Checked
            My.Settings.Save()

        Else
            DialogResult = DialogResult.None
        End If

    End Sub

    Private Function ValidateForm() As Boolean
        ' Text variables pass with no checks, and the list-of-values check depends on
        ' SelectedVariableToAdd having been set by the combo handler.
        ValidateForm = False
        If rdoAddVars.Checked = True Then
            If SelectedVariableToAdd.VariableType = VariableType.ListOfValues Then
                ' A single-select variable needs exactly one checked value. A multi-select
                ' variable only needs at least one, which the next branch enforces.
                If SelectedVariableToAdd.IsMultiSelect = False AndAlso chkListSelectToAdd.CheckedItems.Count <> 1 Then
                    MsgBox("This is not a multi-select variable. You can only select one value.", MsgBoxStyle.Exclamation, APP_NAME)
                    Return False
                ElseIf chkListSelectToAdd.CheckedItems.Count < 1 Then
                    MsgBox("You must select a variable value to add.", MsgBoxStyle.Exclamation, APP_NAME)
                    Return False
                End If
            End If
        Else
            If chkListRemoveVariables.CheckedItems.Count < 1 Then
                MsgBox("You must select at least one variable to remove.", MsgBoxStyle.Exclamation, APP_NAME)
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub frmVarBulkUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each change to the radio buttons raises CheckedChanged, which calls SetFormElements to
        ' show the matching group. The saved action below then decides the final state.
        rdoRemoveVars.Checked = True
        With chkListRemoveVariables
            ' Binding a BindingSource over a dictionary gives KeyValuePair items, which is why Key
            ' and Value serve as the value and display members.
            .DataSource = New BindingSource(LibraryVariablesList, Nothing)
            .ValueMember = "Key"
            .DisplayMember = "Value"
        End With

        With cmbVariableToAdd
            .DataSource = New BindingSource(LibraryVariablesExlFileObjectsList, Nothing)
            .ValueMember = "Key"
            .DisplayMember = "Value"

        End With
        If My.Settings.DefAction = "ADD" Then
            rdoAddVars.Checked = True
        Else
            rdoRemoveVars.Checked = True
        End If
        ' Setting the index raises SelectedIndexChanged, which fills the value list and re-applies
        ' the saved checked values. It must run after the DataSource is bound. An index saved with
        ' a longer variable list, such as another library's, is left unset.
        If My.Settings.DefVariableToAssignIndex < cmbVariableToAdd.Items.Count Then
            cmbVariableToAdd.SelectedIndex = My.Settings.DefVariableToAssignIndex
        End If
        txtVariableValueToAdd.Text = My.Settings.DefVariableValueTextToAssign
        chkAppendMultiSelectVars.Checked = My.Settings.DefAppendMultiSelectVars
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Hiding instead of closing leaves the form instance and its fields in place for the
        ' caller.
        Me.Hide()

    End Sub

    ''' <summary>
    ''' Only one group is visible at a time. BringToFront covers the case where the two groups
    ''' overlap.
    ''' </summary>
    Private Sub SetFormElements()
        If rdoAddVars.Checked = True Then
            grpAddVars.Show()
            grpAddVars.BringToFront()
            grpRemoveVars.Hide()
        Else
            grpAddVars.Hide()
            grpRemoveVars.Show()
            grpRemoveVars.BringToFront()
        End If
    End Sub

    Private Sub btnAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAbout.Click
        Dim frmAboutDlg As New frmAbout
        frmAboutDlg.ShowDialog()
    End Sub

    Private Sub rdoRemoveVars_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoRemoveVars.CheckedChanged
        SetFormElements()
    End Sub

    Private Sub rdoAddVars_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoAddVars.CheckedChanged
        SetFormElements()
    End Sub

    Private Sub cmbVariableToAdd_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVariableToAdd.SelectedIndexChanged
        ' The selected item is a KeyValuePair bound from LibraryVariablesExlFileObjectsList, and
        ' its Key is the variable id.
        Dim AITVariableId As Integer = cmbVariableToAdd.SelectedItem.key
        If LibraryVariables.ContainsKey(AITVariableId) Then
            SelectedVariableToAdd = LibraryVariables(AITVariableId)
            ' A text variable's value is entered in the text box.
            If LibraryVariables(AITVariableId).VariableType = VariableType.Text Then
                txtVariableValueToAdd.Show()
                chkListSelectToAdd.Hide()
                chkAppendMultiSelectVars.Hide()
            ElseIf LibraryVariables(AITVariableId).VariableType = VariableType.ListOfValues Then
                ListOfValues.Clear()
                ' The variable's values are copied into the shared ListOfValues list, which is
                ' then bound to the checklist.
                For i = 0 To SelectedVariableToAdd.ListOfValues.Count - 1
                    ListOfValues.Add(SelectedVariableToAdd.ListOfValues(i))
                Next
                With chkListSelectToAdd
                    .DataSource = New BindingSource(ListOfValues, Nothing)
                    .Show()
                End With

                txtVariableValueToAdd.Hide()
                If LibraryVariables(AITVariableId).IsMultiSelect = True Then
                    chkAppendMultiSelectVars.Show()
                Else
                    chkAppendMultiSelectVars.Hide()
                End If
                Try
                    ' Restores earlier choices by checking each item whose text appears in the
                    ' saved comma-separated string. For example, "A,B" checks A and B and clears
                    ' every other item. An empty saved string leaves nothing checked unless a
                    ' value is itself empty.
                    Dim listOfvar As List(Of String) = My.Settings.DefVariableLOVToAssign.Split(",").ToList
                    For i As Integer = 0 To chkListSelectToAdd.Items.Count - 1

                        chkListSelectToAdd.SetItemChecked(i, listOfvar.Contains(chkListSelectToAdd.Items(i)))
                    Next
                Catch ex As Exception
                    ' A failure while restoring the checks is only logged, so the checklist stays
                    ' usable.
                    Logs.WriteLogDebug(1, "ERROR: " & ex.Message)
                    Logs.WriteLogDebug(1, "ERROR: " & ex.StackTrace)
                End Try
            End If
        End If

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Help.LaunchHelp(HELP_URL & "aitextrapi-variables", "")
    End Sub

    Private Sub btnSelectClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectClearAll.Click
        Dim bSetToTrue As Boolean = True
        ' The button toggles: if every item is checked it clears them all, otherwise it checks
        ' them all. With no items the counts are both zero, so the loop simply does nothing.
        If chkListRemoveVariables.CheckedItems.Count = chkListRemoveVariables.Items.Count Then
            bSetToTrue = False
        End If
        For i As Integer = 0 To chkListRemoveVariables.Items.Count - 1

            chkListRemoveVariables.SetItemChecked(i, bSetToTrue)
        Next
    End Sub
End Class
