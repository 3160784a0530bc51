Imports System.IO
Imports AuthorIT.Extensibility
Imports aitextraspi_variables
Imports PluginSettings = aitextraspi_variables.My.MySettings

Public Class PluginTests
    Inherits LibraryTest

    <Fact>
    Public Sub LoadRegistersTheContextMenuItemAndTheToolbarButton()
        ' Assert.Single also fails the test if Load registered more than one context menu item or
        ' toolbar button.
        Dim item = Assert.Single(Proxy.ContextMenuItems)
        Assert.Equal("Bulk Variable Assignments...", item.PluginName)
        ' The menu item needs at least one selected object, and the selection may mix object
        ' types.
        Assert.Equal(1, item.SelectedObjectsMin)
        Assert.False(item.SelectedObjectsSameType)
        Assert.NotNull(item.OnClick)

        Dim button = Assert.Single(Proxy.ToolbarButtons)
        Assert.Equal("Bulk Variable Assignments From File", button.PluginName)
        Assert.Equal(TargetForm.FORM_LIBRARY, button.TargetForm)
        Assert.Equal("Variables", button.TargetGroupName)
        ' The button caption is split over two lines by the embedded newline.
        Assert.Equal("Update" & Environment.NewLine & "From File", button.TargetButtonName)
        Assert.Equal("Bulk variable assignments from a CSV file", button.Tooltip)
        Assert.NotNull(button.IconImage)
        Assert.NotNull(button.OnClick)
    End Sub

    <Fact>
    Public Sub GetLibraryVariablesLeavesOutVariantCriteriaAndKeepsFilesOutOfTheAddList()
        ' Variable 4, Logo, appears in the full list but not in VariablesExlFile.
        Assert.Equal({1, 2, 3, 4}, LibraryVariables.Keys)
        Assert.Equal("Logo", VariablesList(4))
        Assert.Equal({1, 2, 3}, VariablesExlFile.Keys)
        ' Name lookup is keyed on lower-case names, so a mixed-case key such as "Audience" is
        ' absent and callers must lower-case first.
        Assert.Equal(2, VariablesByName("audience"))
        Assert.False(VariablesByName.ContainsKey("Audience"))
    End Sub

    <Fact>
    Public Sub RemoveDeletesAnExistingAssignmentAndReportsAMissingOne()
        ' Removing the same pair twice returns True and then False, and object 1001's assignment
        ' for variable 2 stays intact.
        Assert.True(Plugin.GoRemoveVariable(Variables, 1, 1001))
        Assert.Null(Assigned(1001, 1))
        Assert.False(Plugin.GoRemoveVariable(Variables, 1, 1001))
        Assert.Equal("Author, Reviewer", Assigned(1001, 2))
    End Sub

    <Fact>
    Public Sub UpdateAssignsTextByNameInAnyCase()
        ' "PRODUCT" matches variable 1, and an unknown name returns False rather than throwing.
        Assert.True(Update(1002, "PRODUCT", "Gadget"))
        Assert.Equal("Gadget", Assigned(1002, 1))
        Assert.False(Update(1002, "Nothing such", "Gadget"))
    End Sub

    <Fact>
    Public Sub UpdateChecksListValuesAndAssignsNothingForAnInvalidOne()
        ' One invalid entry fails the whole list and leaves nothing assigned.
        Assert.False(Update(1002, "Audience", "Admin, Nobody"))
        Assert.Null(Assigned(1002, 2))
        ' "Reviewer,Admin" is stored as "Reviewer, Admin", so separators are normalised and input
        ' order is kept.
        Assert.True(Update(1002, "Audience", "Reviewer,Admin"))
        Assert.Equal("Reviewer, Admin", Assigned(1002, 2))
    End Sub

    <Fact>
    Public Sub UpdateAppendsNewValuesFirstWithoutRepeats()
        ' The existing "Author, Reviewer" plus "Admin, Author" gives "Admin, Author, Reviewer":
        ' the new Admin comes first and Author is not repeated.
        Assert.True(Update(1001, "audience", "Admin, Author", append:=True))
        Assert.Equal("Admin, Author, Reviewer", Assigned(1001, 2))
        ' With no earlier assignment, appending gives just the new value.
        Assert.True(Update(1002, "audience", "Admin", append:=True))
        Assert.Equal("Admin", Assigned(1002, 2))
    End Sub

    <Fact>
    Public Sub UpdateInCheckOnlyModeValidatesAndAssignsNothing()
        ' With doUpdate False, a valid value returns True but nothing is written.
        Assert.True(Update(1002, "Edition", "Pro", doUpdate:=False))
        Assert.Null(Assigned(1002, 3))
    End Sub

    <Fact>
    Public Sub CheckLicenceRefusesAKeyAndAnEmptyKey()
        Assert.False(CheckLicence(Context, New Licence("ABCD-1234-EFGH", GetLicenceFolder(Context))))
        Assert.False(CheckLicence(Context, New Licence("", GetLicenceFolder(Context))))
    End Sub

    <Fact>
    Public Sub ClearPluginSettingsLeavesNoRememberedChoice()
        With PluginSettings.Default
            .DefAction = "ADD"
            .DefVarCSVCheckOnly = True
            .DefVarCSVFileName = "a.csv"
            .DefVariableToAssignIndex = 2
            .DefVariableValueTextToAssign = "text"
            .DefVariableLOVToAssign = "Admin"
            .DefVariableValueToAssignIndex = 1
            .DefAppendMultiSelectVars = True
            ' Clearing sets strings to empty, indexes to 0 and flags to False.
            ClearPluginSettingsThisPlugin()
            Assert.Equal({"", "", "", ""}, {.DefAction, .DefVarCSVFileName, .DefVariableValueTextToAssign, .DefVariableLOVToAssign})
            Assert.Equal({0, 0}, {.DefVariableToAssignIndex, .DefVariableValueToAssignIndex})
            Assert.False(.DefVarCSVCheckOnly Or .DefAppendMultiSelectVars)
        End With
    End Sub

    <Fact>
    Public Sub LogWritesOnlyLinesUpToTheDebugLevelToTheFileAndTheProgressWindow()
        Dim e As New AuthoritEventArgs With {.LocalFolder = Path.GetTempPath()}
        Assert.True(SetLogFile("aitextrapi_variables.tests.log", e))
        ' Deleting the log first means only this test's lines are read back.
        File.Delete(strLogFileName)
        ProgressForm = New frmProgress
        ' At level 1, a level 1 message is written and a level 2 message is dropped.
        DEBUG_LEVEL = 1
        WriteLogDebug(1, "shown")
        WriteLogDebug(2, "hidden")
        ' The same line reaches both the file and the progress list, with a prefix before "
        ' shown".
        Assert.EndsWith(" shown", Assert.Single(File.ReadAllLines(strLogFileName)))
        Assert.EndsWith(" shown", Assert.Single(ProgressForm.lstLog.Items.Cast(Of String)))
        ' A LocalFolder that is the library file, not a folder, makes SetLogFile return False.
        Assert.False(SetLogFile("log", New AuthoritEventArgs With {.LocalFolder = LibraryFile}))
    End Sub
End Class
