' Stand-in for the host program's start: it loads a plug-in DLL, creates each IPlugin class with an
' AitApplicationProxy, clicks the entry named on the command line, and keeps running while a window
' of the plug-in is open. It does the host's part and no more.
Imports System.IO
Imports System.Reflection
Imports AuthorIT.Extensibility

Module Start

    <STAThread()>
    Function Main(ByVal args() As String) As Integer
        If args.Length < 5 Then
            Console.Error.WriteLine("Usage: HostStandIn.exe PLUGIN.dll ""ENTRY NAME"" USER PASSWORD LIBRARY.xml [OBJECT ID ...]")
            Return 2
        End If

        Dim proxy As New AitApplicationProxy
        For Each pluginType As Type In Assembly.LoadFrom(args(0)).GetTypes().Where(Function(t) GetType(IPlugin).IsAssignableFrom(t))
            Activator.CreateInstance(pluginType, proxy)
        Next

        Dim onClick As EventHandler(Of AuthoritEventArgs) = proxy.ContextMenuItems.Where(Function(m) m.PluginName = args(1)).Select(Function(m) m.OnClick).Concat(
            proxy.ToolbarButtons.Where(Function(b) b.PluginName = args(1)).Select(Function(b) b.OnClick)).FirstOrDefault()
        If onClick Is Nothing Then
            Console.Error.WriteLine("No plug-in registered an entry named '" & args(1) & "'.")
            Return 2
        End If

        onClick(proxy, New AuthoritEventArgs With {
            .Username = args(2),
            .Password = args(3),
            .LibraryFile = Path.GetFullPath(args(4)),
            .LocalFolder = Path.GetTempPath(),
            .SelectedObjectIDs = args.Skip(5).Select(Function(id) CInt(id)).ToList()})

        If Application.OpenForms.Count > 0 Then
            Dim watch As New Timer With {.Interval = 200}
            AddHandler watch.Tick, Sub() If Application.OpenForms.Count = 0 Then Application.ExitThread()
            watch.Start()
            Application.Run()
        End If
        Return 0
    End Function

End Module
