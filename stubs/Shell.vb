' Stand-in for the one member of Microsoft.VisualBasic that fails here: Mono's Interaction.Shell
' finds no file under a path written with backslashes. Being in the root namespace, this module
' is found before the imported Interaction.Shell; it turns the backslashes into this machine's
' separator and hands on with the same arguments.
Module ShellStandIn

    Function Shell(ByVal PathName As String, Optional ByVal Style As AppWinStyle = AppWinStyle.MinimizedFocus, Optional ByVal Wait As Boolean = False, Optional ByVal Timeout As Integer = -1) As Integer
        Return Interaction.Shell(PathName.Replace("\"c, IO.Path.DirectorySeparatorChar), Style, Wait, Timeout)
    End Function

End Module
