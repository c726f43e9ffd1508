Imports System.IO
Imports System.ServiceModel
Imports LorreZo.SmartEye.API
Imports System.Timers

''' <summary>
''' Shared state and timers that drive the archive service. System.Timers.Timer raises Elapsed
''' on thread-pool threads, so both timer handlers can run at the same time and both read and
''' write these shared fields.
''' </summary>
Public Class SharedServiceComponents
    Public Enum ArchivalStatus
        Idle = 1
        Uploading = 2
        RetrievingSettings = 3
        RetrievingVideoList = 4
        ErrorCondition = 5
    End Enum

    Public Shared currentStatus As ArchivalStatus = ArchivalStatus.Idle

    Public Shared logFileStream As TextWriter
    Public Shared startupComplete As Boolean = False
    Public Shared sharedSettings As SharedSettings
    Public Shared statusTimer As Timer
    Public Shared archiveTimer As Timer

    Public Shared videoFileCollection As VideoFileCollection
    ''' <summary>
    ''' DateTime.MinValue means no delay is pending. Any later value holds archival off until
    ''' that moment passes.
    ''' </summary>
    Public Shared archiveTimerRestartTime As DateTime
    ' Held by a settings change, and by an archive tick until it has set Uploading or left, so
    ' neither acts on Idle while the other is between its check and its change.
    Private Shared ReadOnly archivalLock As New Object

    Public Shared Sub CreateLogFile()
        ' BasePath is joined directly to "logs", so it must end with a path separator.
        If Not Directory.Exists(SharedSettings.BasePath & "logs") Then
            Directory.CreateDirectory(SharedSettings.BasePath & "logs")
        End If
        ' The name parts are not zero-padded, so names do not sort by time as text. For
        ' example, month 10 sorts before month 9. File.CreateText overwrites any file of the
        ' same name.
        Dim logFile As StreamWriter = File.CreateText(
                SharedSettings.BasePath & "logs\" & DateTime.Now.Year.ToString() & "-" & DateTime.Now.Month.ToString() &
                "-" & DateTime.Now.Day.ToString() & "-" & DateTime.Now.Hour.ToString() & "-" & DateTime.Now.Minute.ToString() &
                "-" & DateTime.Now.Second.ToString() & "-" & DateTime.Now.Millisecond.ToString() & ".log")
        ' Each line reaches disk as it is written, so the log stays complete if the service
        ' stops without closing the stream.
        logFile.AutoFlush = True
        ' The status timer, the archive timer and service calls write from their own threads.
        logFileStream = TextWriter.Synchronized(logFile)
        logFileStream.WriteLine("SmartEye Archive Service - version " & My.Application.Info.Version.Major.ToString() & "." &
                                My.Application.Info.Version.Minor.ToString() & "." & My.Application.Info.Version.Build.ToString() & "." &
                                My.Application.Info.Version.MinorRevision.ToString())
        logFileStream.WriteLine()
    End Sub

    Public Shared Sub DeleteOldLogFiles()
        If Directory.Exists(SharedSettings.BasePath & "logs") Then
            Dim logFiles() As String = Directory.GetFiles(SharedSettings.BasePath & "logs", "*.log")
            For Each thisFile As String In logFiles
                Try
                    ' A file is removed once its last write is more than 7 days old. For
                    ' example, a log last written on day 1 at 10:00 goes on the first run
                    ' after day 8 at 10:00.
                    If File.GetLastWriteTime(thisFile).AddDays(7D) < DateTime.Now() Then
                        File.Delete(thisFile)
                    End If
                Catch ex As Exception
                End Try
            Next
        End If
    End Sub

    Public Shared Sub InsertLogText(ByVal insertText As String, ByVal verboseOnly As Boolean)
        ' Lines not marked verbose are always written. Verbose lines are written only once
        ' settings are loaded and VerboseLogging is on. AndAlso keeps VerboseLogging from
        ' being read while sharedSettings is Nothing. CreateLogFile must have run first.
        If (Not verboseOnly) Or (verboseOnly And sharedSettings IsNot Nothing AndAlso sharedSettings.VerboseLogging) Then
            logFileStream.WriteLine("[" & DateTime.Now.ToString() & "] " & insertText)
        End If
    End Sub

    Public Shared Sub OnSettingsChangeReceived()
        ' A settings change is applied only while Idle. During any other status it is not
        ' applied, and the old timers and settings stay in use until a call arrives while
        ' idle.
        SyncLock archivalLock
            If currentStatus = ArchivalStatus.Idle Then
                OnSettingsChangeReceived_INTERNAL()
            End If
        End SyncLock
    End Sub

    Private Shared Sub OnSettingsChangeReceived_INTERNAL()
        'load shared settings
        sharedSettings = SharedUtility.LoadSettings()

        'if there is a running status timer or archive timer, stop and then dispose them before
        'setting them both to nothing
        If statusTimer IsNot Nothing Then
            statusTimer.Stop()
            statusTimer.Dispose()
        End If
        If archiveTimer IsNot Nothing Then
            archiveTimer.Stop()
            archiveTimer.Dispose()
        End If
        statusTimer = Nothing
        archiveTimer = Nothing

        InsertLogText("OnSettingsChangeReceived_INTERNAL - creating status timer...", True)
        'create (and start) the status timer
        statusTimer = New Timer(sharedSettings.ServiceStatusUpdateInterval)
        AddHandler statusTimer.Elapsed, AddressOf statusTimer_Elapsed
        statusTimer.Start()

        InsertLogText("OnSettingsChangeReceived_INTERNAL - creating archive timer...", True)
        'create (and start) the archive timer
        archiveTimer = New Timer(30000D)
        AddHandler archiveTimer.Elapsed, AddressOf archiveTimer_Elapsed
        archiveTimer.Start()
    End Sub

    ''' <summary>
    ''' Runs on each status tick and is also called directly, with Nothing arguments, to push a
    ''' status at once. In the Idle and ErrorCondition states it also restarts archival after a
    ''' failure delay. That delay can therefore run up to one status interval past
    ''' archiveTimerRestartTime.
    ''' </summary>
    Private Shared Sub statusTimer_Elapsed(sender As Object, e As ElapsedEventArgs)
        Dim statusString As String
        Select Case currentStatus
            Case ArchivalStatus.Idle

                statusString = "IDLE"

                'check restart time, set if necessary and possible
                If archiveTimerRestartTime <> DateTime.MinValue Then
                    InsertLogText("statusTimer_Elapsed - Status=IDLE, restart time=" & archiveTimerRestartTime.ToString(), True)
                    If DateTime.Now.CompareTo(archiveTimerRestartTime) >= 0 Then
                        InsertLogText("statusTimer_Elapsed - restarting archive timer after delay due to failure...", False)
                        archiveTimer.Enabled = True
                        archiveTimerRestartTime = DateTime.MinValue
                    End If
                End If

            Case ArchivalStatus.Uploading
                statusString = "UPLOADING"

            Case ArchivalStatus.RetrievingSettings
                statusString = "RETRIEVING SETTINGS"

            Case ArchivalStatus.RetrievingVideoList
                statusString = "RETRIEVING VIDEO LIST"

            Case ArchivalStatus.ErrorCondition
                statusString = "ERROR"

                'check restart time, set if necessary and possible
                If archiveTimerRestartTime <> DateTime.MinValue Then
                    InsertLogText("statusTimer_Elapsed - Status=ERROR, restart time=" & archiveTimerRestartTime.ToString(), True)
                    If DateTime.Now.CompareTo(archiveTimerRestartTime) >= 0 Then
                        InsertLogText("statusTimer_Elapsed - restarting archive timer after delay due to failure...", False)
                        'update status to IDLE to allow the system to correct itself
                        currentStatus = ArchivalStatus.Idle
                        statusString = "IDLE"

                        'enable the archive timer 
                        archiveTimer.Enabled = True

                        'reset restart time
                        archiveTimerRestartTime = DateTime.MinValue
                    End If
                End If
            Case Else
                statusString = "UNKNOWN"
        End Select
        WCFServerOperations.UpdateSubscribedClients("Service running, status = " & statusString)
        logFileStream.Flush()
    End Sub

    ''' <summary>
    ''' Each step returns early unless startup is complete, any delay has passed, the status is
    ''' Idle, files are waiting and the current hour is scheduled. The status changes only once
    ''' all of these hold.
    ''' </summary>
    Private Shared Sub archiveTimer_Elapsed(sender As Object, e As ElapsedEventArgs)
        Try
            SyncLock archivalLock
                InsertLogText("", True)
                InsertLogText("archiveTimer_Elapsed - startup complete flag: " & startupComplete.ToString(), True)

                'no archival if startup is not complete
                If startupComplete = False Then
                    InsertLogText("archiveTimer_Elapsed - service startup not complete, exiting.", True)
                    Return
                End If

                'no archival if current time is before archive timer restart time
                If DateTime.Now.CompareTo(archiveTimerRestartTime) < 0 Then
                    InsertLogText("archiveTimer_Elapsed - archive timer restart time has not passed, exiting.", True)
                    ' Keeps the timer polling every 30 seconds until the restart time passes.
                    archiveTimer.Enabled = True
                    Exit Sub
                End If

                InsertLogText("archiveTimer_Elapsed - current archival status: " & currentStatus.ToString(), True)
                'if a video archival process is currently happening, exit
                If currentStatus <> ArchivalStatus.Idle Then
                    InsertLogText("archiveTimer_Elapsed - status is not IDLE, exiting.", True)
                    Exit Sub
                End If

                InsertLogText("archiveTimer_Elapsed - opening video file collection...", True)
                'retrieve the video file collection (or create a new collection)
                videoFileCollection = SharedUtility.LoadVideoFileCollection(True)
                InsertLogText("archiveTimer_Elapsed - video file collection count: " & videoFileCollection.VideoFiles.Count.ToString(), True)

                'if the video file collection contains no entries, exit
                If videoFileCollection.VideoFiles.Count <= 0 Then
                    InsertLogText("archiveTimer_Elapsed - no videos to upload, exiting.", True)
                    Exit Sub
                End If

                'get the withinArchiveWindow flag
                Dim isWithinArchiveWindow As Boolean = SharedServiceComponents.WithinArchiveWindow()
                InsertLogText("archiveTimer_Elapsed - within archive window flag: " & isWithinArchiveWindow.ToString(), True)

                'if we are not within an archive window, exit
                If Not isWithinArchiveWindow Then
                    InsertLogText("archiveTimer_Elapsed - not within archive window, exiting.", True)
                    Exit Sub
                End If

                InsertLogText("archiveTimer_Elapsed - starting archival process...", False)

                'update status to reflect that the archival process is running
                SharedServiceComponents.currentStatus = ArchivalStatus.Uploading
            End SyncLock
            statusTimer_Elapsed(Nothing, Nothing)

            ' Disabling the timer stops further ticks during an upload that runs longer than
            ' 30 seconds.
            Try
                'disable the archive timer before actually performing the archival
                archiveTimer.Enabled = False

                'perform the archival process
                Dim archivalFailed As Boolean = videoFileCollection.PerformArchival(sharedSettings, logFileStream)

                'update status to IDLE
                currentStatus = ArchivalStatus.Idle

                If archivalFailed Then
                    'if PerformArchival returns true, the entire process did not complete successfully. There is the chance
                    'that files failed to upload or there was a communication failure with one or both of the Smart Eye
                    'video servers. When this happens, we won't try to upload files to that server again for a minimum
                    'of 5 minutes

                    archiveTimerRestartTime = DateTime.Now.AddMinutes(5D)

                    InsertLogText("archiveTimer_Elapsed - Non-critical error(s) encountered during archival, disabling archive timer until " & archiveTimerRestartTime.ToString() & ".", False)
                Else
                    'if no errors were encountered during the archival process, then reenable the archive timer to begin monitoring immediately
                    archiveTimer.Enabled = True
                End If

                'Notify subscribed clients of the new count of files to upload after archival
                WCFServerOperations.NotifySubscribedClientsOfUpload(videoFileCollection.VideoFiles.Count)
                statusTimer_Elapsed(Nothing, Nothing)
            Catch ex As Exception
                archiveTimer.Enabled = False

                ' An exception thrown out of the archival call holds archival off for 10
                ' minutes, twice the delay used for reported failures.
                archiveTimerRestartTime = DateTime.Now.AddMinutes(10D)

                InsertLogText("archiveTimer_Elapsed - Critical error/exception caught during archival call: " & ex.Message, False)
                InsertLogText("archiveTimer_Elapsed - Delaying archive timer until " & archiveTimerRestartTime.ToString(), False)
                InsertLogText("", False)
                InsertLogText(New String("="c, 80), False)
                InsertLogText("", False)

                'update status to error condition
                currentStatus = ArchivalStatus.ErrorCondition

                'Notify subscribed clients of the new count of files to upload after archival
                WCFServerOperations.NotifySubscribedClientsOfUpload(videoFileCollection.VideoFiles.Count)
                statusTimer_Elapsed(Nothing, Nothing)
            End Try
        Catch ex As Exception
            archiveTimer.Enabled = False

            archiveTimerRestartTime = DateTime.Now.AddMinutes(10D)

            InsertLogText("archiveTimer_Elapsed - Critical error/exception caught outside of archival call: " & ex.ToString(), False)
            InsertLogText("archiveTimer_Elapsed - Delaying archive timer until " & archiveTimerRestartTime.ToString(), False)

            'update status to error condition
            currentStatus = ArchivalStatus.ErrorCondition

            'Notify subscribed clients of the new count of files to upload after archival
            If videoFileCollection IsNot Nothing Then WCFServerOperations.NotifySubscribedClientsOfUpload(videoFileCollection.VideoFiles.Count)
            statusTimer_Elapsed(Nothing, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' DayOfWeek runs from Sunday = 0 to Saturday = 6 and indexes ArchivalSchedule. Hour runs
    ''' from 0 to 23 and indexes HourlyArchival. Any option other than NONE counts as inside the
    ''' window.
    ''' </summary>
    Private Shared Function WithinArchiveWindow() As Boolean
        Dim thisWeekday As Integer = DateTime.Now.DayOfWeek
        Dim thisHour As Integer = DateTime.Now.Hour
        If sharedSettings.ArchivalSchedule(thisWeekday).HourlyArchival(thisHour) = SharedSettings.HourArchiveTypes.[Nothing] Then
            Return False
        Else
            Return True
        End If
    End Function

End Class

Public Class WCFServerOperations
    Implements IServerOperations

    ''' <summary>
    ''' Shared across every service instance, so all callers see one list of callback channels.
    ''' </summary>
    Private Shared subscribedClients As ArrayList = ArrayList.Synchronized(New ArrayList())
    ' One instance serves each session. Mono hands out a new callback proxy on every call, and its
    ' proxies never Equal anything, even themselves; the session's one holder keeps Contains and Remove working.
    Private ReadOnly sessionClient As IClientOperations = New SessionClientHolder

    Private Class SessionClientHolder
        Implements IClientOperations
        Private ReadOnly channel As IClientOperations = OperationContext.Current.GetCallbackChannel(Of IClientOperations)()
        Public Sub StatusUpdate(Message As String, MessageDateTime As Date) Implements IClientOperations.StatusUpdate
            channel.StatusUpdate(Message, MessageDateTime)
        End Sub
        Public Sub VideoListChanged(VideoFileCount As Integer) Implements IClientOperations.VideoListChanged
            channel.VideoListChanged(VideoFileCount)
        End Sub
    End Class

    Public Sub SubscribeForEvents() Implements IServerOperations.SubscribeForEvents
        'this method is called from the client when attempting to subscribe for change events. We therefore
        'retrieve the client callback channel for the calling client and add it to the list of subscribed
        'client objects held on the server.

        Dim thisClient As IClientOperations = sessionClient

        'add client to subscribed clients array list
        subscribedClients.Add(thisClient)
        UpdateSubscribedClients("Subscription request received from client.")
    End Sub

    Public Sub UnsubscribeFromEvents() Implements IServerOperations.UnsubscribeFromEvents
        'this method is called from the client when attempting to unsubscribe from change events.
        'We therefore retrieve the client callback channel for the calling client and remove it from 
        'the list of subscribed client objects held on the server.

        Dim thisClient As IClientOperations = sessionClient

        'remove client from subscribed clients array list
        subscribedClients.Remove(thisClient)
        UpdateSubscribedClients("Unsubscription request received from client.")
    End Sub

    Public Sub KeepAlive() Implements IServerOperations.KeepAlive
        'this method is called from the client to inform the server to keep it's client callback channels valid.
        'it's main purpose is to allow communicate servers to be shutdown and restarted without impacting the client. When the
        'server shuts down and is restarted, the connection between it and the client remains intact but the callback
        'channel is broken and must be re-established by the client.

        Dim thisClient As IClientOperations = sessionClient
        'if callback client is not present in list of clients awaiting updates, add it back into the list
        If Not subscribedClients.Contains(thisClient) Then subscribedClients.Add(thisClient)
    End Sub

    Public Sub SettingsChanged() Implements IServerOperations.SettingsChanged
        'this method is called from the client when it updates the shared settings file. The primary purpose behind this
        'callback is to notify the archive service of an update to shared settings and to load server-relevant settings
        'into the archive service memory.

        UpdateSubscribedClients("Call to 'SettingsChanged' received.")
        SharedServiceComponents.OnSettingsChangeReceived()
    End Sub

    Public Shared Sub UpdateSubscribedClients(ByVal Message As String)
        'this is where we update the clients with major events that occur on the server. The client uses the main window
        'status bar to display updates as they come from the server.

        Dim disconnectedClients As ArrayList = New ArrayList()

        ' A client that is gone (its channel aborted, faulted or timing out) is dropped, and the
        ' others are still notified. The loop runs over a copy, so a client may subscribe meanwhile.
        For Each thisClient As IClientOperations In subscribedClients.ToArray()
            Try
                thisClient.StatusUpdate(Message, DateTime.Now)
            Catch ex As Exception When TypeOf ex Is CommunicationException OrElse TypeOf ex Is TimeoutException OrElse TypeOf ex Is ObjectDisposedException ' Mono: a closed channel
                'this should never happen (because we would have removed any aborted client from the list), but just in case a 'CommunicationObjectAbortedException' 
                'exception is thrown, we'll remove the client from the list of subscribed clients.
                disconnectedClients.Add(thisClient)
            End Try
        Next
        ' Removal waits until the loop ends, because changing an ArrayList while For Each
        ' enumerates it throws.
        For Each thisClient As IClientOperations In disconnectedClients
            subscribedClients.Remove(thisClient)
        Next
    End Sub

    Public Shared Sub NotifySubscribedClientsOfUpload(ByVal VideoFileCount As Integer)
        'This is a static method that can be called within this solution. When called, this method notifies all
        'subscribed clients by calling a method on the client to indicate that the Video File Collection has
        'been updated on the server

        Dim disconnectedClients As ArrayList = New ArrayList()

        For Each thisClient As IClientOperations In subscribedClients.ToArray()
            Try
                ' Sends the count of files still waiting to upload, read from the collection
                ' after the archival run.
                thisClient.VideoListChanged(VideoFileCount)
            Catch ex As Exception When TypeOf ex Is CommunicationException OrElse TypeOf ex Is TimeoutException OrElse TypeOf ex Is ObjectDisposedException ' Mono: a closed channel
                'this should never happen (because we would have removed any aborted client from the list), but just in case a 'CommunicationObjectAbortedException' 
                'exception is thrown, we'll remove the client from the list of subscribed clients.
                disconnectedClients.Add(thisClient)
            End Try
        Next
        For Each thisClient As IClientOperations In disconnectedClients
            subscribedClients.Remove(thisClient)
        Next
    End Sub

End Class
