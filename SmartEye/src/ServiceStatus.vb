' Locates the installed Windows service whose name begins with the archive-service prefix and
' keeps a duplex WCF channel open to it. Status changes, status messages and
' unarchived-transaction counts all reach the rest of the program as shared events. Callbacks from
' the server arrive on a WCFClientOperations instance and are re-raised from here, and status
' messages are also kept newest-first in a capped list. EstablishServiceConnection must run first,
' because every other routine locks on and refreshes the controller it finds. The one-second
' status tick reconnects whenever any channel reference is missing, and a 30-second keep-alive
' ping tears the channel down or rebuilds it.
Imports System.Net.Mail
Imports System.ServiceModel
Imports System.ServiceProcess
Imports Serilog
Imports SmartEyeWCFInterfaces = LorreZo.SmartEye

''' <summary>
''' Shared, process-wide connection state: polls the archive service every second and keeps a duplex
''' TCP channel to it while it is running.
''' </summary>
Public Class ServiceStatus
    ''' <summary>
    ''' Cap on statusMessages: when a 101st entry is inserted at the front, the entry pushed to
    ''' index 100 is removed.
    ''' </summary>
    Public Const MAXIMUM_STATUS_MESSAGES As Integer = 100
    Public Shared serviceController As ServiceController
    Public Shared duplexChannelFactory As DuplexChannelFactory(Of IServerOperations)
    Public Shared serverOperations As IServerOperations
    Public Shared clientOperations As WCFClientOperations
    ''' <summary>
    ''' Holds "date: message" strings with the newest at index 0; callback threads insert into it,
    ''' so readers lock on it too.
    ''' </summary>
    Public Shared statusMessages As New ArrayList
    Private Shared keepAliveTimer As System.Timers.Timer
    Private Shared serviceStatusTimer As System.Timers.Timer
    ''' <summary>
    ''' Starting at Stopped means the first tick raises ServiceStatusChanged only when the service
    ''' is already in some other state.
    ''' </summary>
    Private Shared lastServiceStatus As ServiceControllerStatus = ServiceControllerStatus.Stopped
    Public Shared Event ServiceStatusChanged()
    Public Shared Event StatusUpdated(ByVal Message As String, ByVal MessageDateTime As Date)
    Public Shared Event UnarchivedTransactionCountChanged(ByVal VideoFileCount As Integer)

    Public Structure StatusMessage
        Dim Message As String
        Dim MessageDateTime As Date
    End Structure

    Public Shared Sub EstablishServiceConnection()
        Dim Services() As ServiceController = ServiceController.GetServices()
        Dim sc As ServiceController

        ' Cleared first so that, with no matching service, the field stays Nothing and no status
        ' timer is started.
        serviceController = Nothing
        For Each sc In Services
            If sc.ServiceName.StartsWith("SmartEyeArchiveService") Then
                serviceController = sc
                Exit For
            End If
        Next
        If serviceController IsNot Nothing Then
            RaiseEvent ServiceStatusChanged()
            ' Runs one status check synchronously, so a service that is already running gets its
            ' channel before the timer's first tick; the handler ignores both arguments.
            OnServiceStatusTimerElapsed(Nothing, Nothing)
            serviceStatusTimer = New System.Timers.Timer(1000)
            AddHandler serviceStatusTimer.Elapsed, AddressOf OnServiceStatusTimerElapsed
            serviceStatusTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Does nothing unless the refreshed status is Running. Each call builds a new callback object
    ''' and factory, and SubscribeForEvents registers this client for server callbacks. Handlers are
    ''' attached only after the subscription succeeds, so a failed attempt leaves nothing wired up.
    ''' </summary>
    Public Shared Sub EstablishWCFConnection()
        SyncLock serviceController
            serviceController.Refresh()
            If serviceController.Status <> ServiceControllerStatus.Running Then Exit Sub
            clientOperations = New WCFClientOperations
            duplexChannelFactory = New DuplexChannelFactory(Of IServerOperations)(clientOperations, New NetTcpBinding(SecurityMode.None), New EndpointAddress("net.tcp://localhost:8790/SmartEyeArchiveService"))
            Try
                serverOperations = duplexChannelFactory.CreateChannel
                serverOperations.SubscribeForEvents()
            Catch ex As Exception
                ' Running, but not listening yet: with no channel left, the next status tick tries again.
                duplexChannelFactory.Abort()
                serverOperations = Nothing
                Exit Sub
            End Try
            AddHandler clientOperations.StatusUpdated, AddressOf OnStatusUpdated
            AddHandler clientOperations.UnarchivedTransactionCountChanged, AddressOf OnUnarchivedTransactionCountChanged
            ' Disposing the previous timer keeps a single keep-alive timer pinging after a
            ' reconnect.
            If keepAliveTimer IsNot Nothing Then keepAliveTimer.Dispose()
            keepAliveTimer = New System.Timers.Timer(30000)
            AddHandler keepAliveTimer.Elapsed, AddressOf OnKeepAliveTimerElapsed
            keepAliveTimer.Start()
        End SyncLock
    End Sub

    Public Shared Sub OnStatusUpdated(Message As String, MessageDateTime As Date)
        SyncLock statusMessages
            ' Inserting at index 0 keeps the newest message first, so trimming from index
            ' MAXIMUM_STATUS_MESSAGES drops only the oldest ones.
            statusMessages.Insert(0, MessageDateTime.ToString & ": " & Message)
            If statusMessages.Count > MAXIMUM_STATUS_MESSAGES Then
                statusMessages.RemoveRange(MAXIMUM_STATUS_MESSAGES, statusMessages.Count - MAXIMUM_STATUS_MESSAGES)
            End If
        End SyncLock
        ' Subscribers run once statusMessages is unlocked: their Invoke waits for the UI thread,
        ' which takes the same lock when Service Operations opens.
        RaiseEvent StatusUpdated(Message, MessageDateTime)
    End Sub

    Public Shared Sub OnUnarchivedTransactionCountChanged(VideoFileCount As Integer)
        RaiseEvent UnarchivedTransactionCountChanged(VideoFileCount)
    End Sub

    ''' <summary>
    ''' Runs every 30 seconds. If the service is no longer running, it drops all three references
    ''' and disables this timer; the status tick reconnects later, which creates a new keep-alive
    ''' timer. If the ping throws, the channel is rebuilt straight away.
    ''' </summary>
    Private Shared Sub OnKeepAliveTimerElapsed(sender As Object, e As System.Timers.ElapsedEventArgs)
        SyncLock serviceController
            serviceController.Refresh()
            If serviceController.Status <> ServiceControllerStatus.Running Then
                clientOperations = Nothing
                If duplexChannelFactory IsNot Nothing Then duplexChannelFactory.Abort()
                duplexChannelFactory = Nothing
                serverOperations = Nothing
                keepAliveTimer.Enabled = False
                Exit Sub
            End If
            Try
                serverOperations.KeepAlive()
            Catch ex As Exception
                clientOperations = Nothing
                If duplexChannelFactory IsNot Nothing Then duplexChannelFactory.Abort()
                duplexChannelFactory = Nothing
                serverOperations = Nothing
                ' Runs inside this SyncLock; the nested lock on the same object in
                ' EstablishWCFConnection is reentrant on this thread, so it does not block.
                EstablishWCFConnection()
            End Try
        End SyncLock
    End Sub

    ''' <summary>
    ''' Fires every second on a timer thread and reconnects whenever the service is running but any
    ''' of the three channel references is missing.
    ''' </summary>
    Private Shared Sub OnServiceStatusTimerElapsed(sender As Object, e As System.Timers.ElapsedEventArgs)
        SyncLock serviceController
            If serviceController Is Nothing Then Exit Sub
            serviceController.Refresh()
            If serviceController.Status = ServiceControllerStatus.Running Then
                If clientOperations Is Nothing Or duplexChannelFactory Is Nothing Or serverOperations Is Nothing Then
                    EstablishWCFConnection()
                End If
            End If
            ' Raising only on a change from lastServiceStatus means subscribers see transitions
            ' rather than one event per second.
            If serviceController.Status <> lastServiceStatus Then
                lastServiceStatus = serviceController.Status
                RaiseEvent ServiceStatusChanged()
            End If
        End SyncLock
    End Sub
End Class
