' Stand-in for the Windows service manager's System.ServiceProcess.ServiceController (Mono's throws
' NotImplementedException: the Windows service manager is a host this machine lacks). It has only
' what the client calls, over the archive service run by mono-service: the service is installed
' when the environment variable SMARTEYE_ARCHIVE_SERVICE names its executable, and it runs while
' mono-service's lock file holds the PID of a live process.
Imports System.Diagnostics
Imports System.IO

Public Enum ServiceControllerStatus
    Stopped = 1
    StartPending = 2
    StopPending = 3
    Running = 4
    ContinuePending = 5
    PausePending = 6
    Paused = 7
End Enum

Public Class ServiceController

    Private Const ArchiveServiceName As String = "SmartEyeArchiveService"
    Private Const LockFile As String = "/tmp/SmartEyeArchiveService.lock"

    Private ReadOnly executable As String
    Private runningPid As Integer

    Private Sub New(executable As String)
        Me.executable = executable
        Refresh()
    End Sub

    ''' <summary>The archive service when SMARTEYE_ARCHIVE_SERVICE names an existing executable, else none.</summary>
    Public Shared Function GetServices() As ServiceController()
        Dim executable As String = Environment.GetEnvironmentVariable("SMARTEYE_ARCHIVE_SERVICE")
        If String.IsNullOrEmpty(executable) OrElse Not File.Exists(executable) Then Return New ServiceController() {}
        Return {New ServiceController(executable)}
    End Function

    Public ReadOnly Property ServiceName As String
        Get
            Return ArchiveServiceName
        End Get
    End Property

    ''' <summary>As of the last Refresh.</summary>
    Public ReadOnly Property Status As ServiceControllerStatus

    ''' <summary>Running when the lock file holds the PID of a live process, else Stopped.</summary>
    Public Sub Refresh()
        runningPid = 0
        Dim pid As Integer
        If File.Exists(LockFile) AndAlso Integer.TryParse(File.ReadAllText(LockFile).Trim(), pid) AndAlso Directory.Exists("/proc/" & pid) Then runningPid = pid
        _Status = If(runningPid > 0, ServiceControllerStatus.Running, ServiceControllerStatus.Stopped)
    End Sub

    ''' <summary>Runs the service under mono-service; does not wait for it to run.</summary>
    Public Sub Start()
        Dim startInfo As New ProcessStartInfo("mono-service", String.Format("-l:{0} -n:{1} ""{2}""", LockFile, ArchiveServiceName, executable)) With {
            .UseShellExecute = False,
            .WorkingDirectory = Path.GetDirectoryName(executable)
        }
        startInfo.EnvironmentVariables("MONO_IOMAP") = "all"
        Process.Start(startInfo)
    End Sub

    ''' <summary>Sends SIGTERM to the running service; does not wait for it to stop.</summary>
    Public Sub [Stop]()
        Refresh()
        If runningPid = 0 Then Throw New InvalidOperationException("Service " & ArchiveServiceName & " is not running.")
        Process.Start(New ProcessStartInfo("kill", "-TERM " & runningPid) With {.UseShellExecute = False}).WaitForExit()
    End Sub

End Class
