' Stand-in for Windows' shell object, which does not exist under Mono. SoftwareUpdater makes it
' with CreateObject(StringTable.ShellObjectName()) and calls Run with the quoted path of the update
' batch file. CreateObject finds a class of the running program by its ProgId, so this file is
' compiled into the program when it is built for Mono (-p:ForMono=true). Run writes the command it
' was given to the console and returns 0, as a command that ran.
Imports System.Runtime.InteropServices

<ProgId("ShellObjectName")>
Public Class ShellObject

    Public Function Run(ByVal command As String) As Integer
        Console.WriteLine(command)
        Return 0
    End Function

End Class
