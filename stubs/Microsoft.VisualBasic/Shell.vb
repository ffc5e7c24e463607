' Stand-in for one member of Visual Basic's run-time library, compiled into JalnoVan:
' Interaction.Shell. Mono's Shell looks a program given by a relative path up on PATH alone and
' fails to find it, where Windows starts it from the current folder, as frmInit.correrCompilado
' expects. This one makes the path full and hands on to Mono's Shell.
Imports System.IO

Module VisualBasicShell
    Function Shell(pathName As String, Optional style As AppWinStyle = AppWinStyle.MinimizedFocus, Optional wait As Boolean = False, Optional timeout As Integer = -1) As Integer
        Return Interaction.Shell(Path.GetFullPath(pathName), style, wait, timeout)
    End Function
End Module
