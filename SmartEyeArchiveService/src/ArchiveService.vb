Imports System.ServiceModel
Imports System.ServiceProcess

''' <summary>
''' The archive service's start: the log, the settings and timers, and the WCF host for the
''' client's duplex channel (net.tcp: Mono has no duplex channel over named pipes).
''' </summary>
Public Class ArchiveService
    Inherits ServiceBase

    Private host As ServiceHost

    Public Shared Sub Main()
        ServiceBase.Run(New ArchiveService With {.ServiceName = "SmartEyeArchiveService"})
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        SharedServiceComponents.CreateLogFile()
        SharedServiceComponents.DeleteOldLogFiles()
        SharedServiceComponents.OnSettingsChangeReceived()
        host = New ServiceHost(GetType(WCFServerOperations))
        host.AddServiceEndpoint(GetType(IServerOperations), New NetTcpBinding(SecurityMode.None), "net.tcp://localhost:8790/SmartEyeArchiveService")
        host.Open()
        SharedServiceComponents.startupComplete = True
        SharedServiceComponents.InsertLogText("Service started.", False)
    End Sub

    Protected Overrides Sub OnStop()
        host.Close()
        SharedServiceComponents.statusTimer.Stop()
        SharedServiceComponents.archiveTimer.Stop()
        SharedServiceComponents.InsertLogText("Service stopped.", False)
        SharedServiceComponents.logFileStream.Close()
    End Sub

End Class
