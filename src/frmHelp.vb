''' <summary>
''' The help window that Help.LaunchHelp shows.
''' </summary>
Public Class frmHelp

End Class
