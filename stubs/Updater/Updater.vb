' Stand-in for updater.exe, the auto-updater that the client's splash screen runs beside SmartEye.exe.
' It appends each call with its arguments to ${SMARTEYE_UPDATER_LOG:-/tmp/smarteye-updater.txt}.
' /justcheck exits with the code the environment variable UPDATER_EXIT_CODE gives (default 1: no
' update); any other call exits with 0.
Imports System.IO

Module Updater

    Function Main(args As String()) As Integer
        Dim log As String = If(Environment.GetEnvironmentVariable("SMARTEYE_UPDATER_LOG"), "/tmp/smarteye-updater.txt")
        File.AppendAllText(log, DateTime.Now.ToString("s") & " updater.exe " & String.Join(" ", args) & vbLf)
        If Array.IndexOf(args, "/justcheck") < 0 Then Return 0
        Dim exitCode As Integer
        Return If(Integer.TryParse(Environment.GetEnvironmentVariable("UPDATER_EXIT_CODE"), exitCode), exitCode, 1)
    End Function

End Module
