' Stand-in for the host program's extension points (AuthorIT.Extensibility). The host cannot be
' had here; these are the members that the plug-in calls, and the proxy prints what it is asked.
Namespace AuthorIT.Extensibility

    ''' <summary>
    ''' A class that the host creates with its application proxy when it loads the plug-in.
    ''' </summary>
    Public Interface IPlugin
    End Interface

    Public Enum TargetForm
        FORM_LIBRARY
    End Enum

    Public Enum RefreshType
        RefreshTypeObjectModified
    End Enum

    Public Enum LibraryRefreshType
        RefreshAll
    End Enum

    ''' <summary>
    ''' What the host hands to a click: the user, the open library and the selected objects.
    ''' </summary>
    Public Class AuthoritEventArgs
        Inherits EventArgs
        Public Property Username As String
        Public Property Password As String
        Public Property SelectedObjectIDs As New List(Of Integer)
        ''' <summary>The library file that the host has open.</summary>
        Public Property LibraryFile As String
        ''' <summary>The folder where plug-ins keep their own files, such as logs.</summary>
        Public Property LocalFolder As String
    End Class

    Public Class ContextMenuAddArgs
        Public Property PluginName As String
        Public Property SelectedObjectsMin As Integer
        Public Property SelectedObjectsSameType As Boolean
        Public Property OnClick As EventHandler(Of AuthoritEventArgs)
    End Class

    Public Class ToolbarAddArgs
        Public Property PluginName As String
        Public Property TargetForm As TargetForm
        Public Property TargetGroupName As String
        Public Property TargetButtonName As String
        Public Property IconImage As Image
        Public Property Tooltip As String
        Public Property OnClick As EventHandler(Of AuthoritEventArgs)
    End Class

    Public Class ObjectRefreshArgs
        Public Property ObjectID As Integer
        Public Property Reason As RefreshType
    End Class

    Public Class LibraryRefreshArgs
        Public Property Type As LibraryRefreshType
    End Class

    ''' <summary>
    ''' Keeps the entries that plug-ins register, and prints each registration and refresh.
    ''' </summary>
    Public Class AitApplicationProxy
        Public ReadOnly ContextMenuItems As New List(Of ContextMenuAddArgs)
        Public ReadOnly ToolbarButtons As New List(Of ToolbarAddArgs)

        Public Sub AddPluginToObjectContextMenu(ByVal args As ContextMenuAddArgs)
            ContextMenuItems.Add(args)
            Console.WriteLine("Context menu item: '{0}' ({1} or more objects, same type only: {2})", args.PluginName, args.SelectedObjectsMin, args.SelectedObjectsSameType)
        End Sub

        Public Sub AddPluginToToolbar(ByVal args As ToolbarAddArgs)
            ToolbarButtons.Add(args)
            Console.WriteLine("Toolbar button: '{0}' on {1}, group '{2}', button '{3}', tooltip '{4}', icon {5}", args.PluginName, args.TargetForm, args.TargetGroupName, args.TargetButtonName.Replace(Environment.NewLine, " / "), args.Tooltip, If(args.IconImage Is Nothing, "none", args.IconImage.Width & "x" & args.IconImage.Height))
        End Sub

        Public Sub RefreshObject(ByVal args As ObjectRefreshArgs)
            Console.WriteLine("Refresh object {0}: {1}", args.ObjectID, args.Reason)
        End Sub

        Public Sub RefreshLibrary(ByVal args As LibraryRefreshArgs)
            Console.WriteLine("Refresh library: {0}", args.Type)
        End Sub
    End Class

End Namespace
