Imports System.IO
Imports System.Net
Imports System.Reflection
Imports LorreZo.SmartEye.API
Imports Xunit

''' <summary>
''' The archive service and the archival it runs, against the vendor stand-in that
''' test.sh starts: archival and throttling, the archive window and the service's start.
''' </summary>
Public Class ArchiveServiceTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets its own base
    ''' path, settings and log, and Dispose releases the path afterwards. Field initialisers run in
    ''' declaration order, so basePath is constructed before the settings are loaded.
    ''' </summary>
    Private ReadOnly basePath As New TemporaryBasePath
    ''' <summary>
    ''' The tests change these settings only in memory (throttling index, today's schedule) and hand
    ''' them straight to the code under test.
    ''' </summary>
    Private ReadOnly settings As SharedSettings = SharedUtility.LoadSettings()
    ''' <summary>
    ''' Archival output builds up here across calls within one test, and the asserts search it with
    ''' Contains.
    ''' </summary>
    Private ReadOnly log As New StringWriter

    Public Sub Dispose() Implements IDisposable.Dispose
        basePath.Dispose()
    End Sub

    ''' <summary>A recording as Capture leaves it: an entry made through the API, its file, its VideoFile in the collection.</summary>
    Private Function AddRecording(size As Integer) As VideoFile
        Dim signIn = CType(WebRequest.Create("http://localhost:8781/oauth2/default/v1/authorize?client_id=smarteye-client&response_type=code&redirect_uri=http://localhost:8781/authorization-code/callback"), HttpWebRequest)
        ' The Location header of the redirect carries the code, so the redirect must not be
        ' followed.
        signIn.AllowAutoRedirect = False
        Dim code As String
        Using answer = signIn.GetResponse()
            code = Text.RegularExpressions.Regex.Match(answer.Headers("Location"), "code=(\w+)").Groups(1).Value
        End Using
        Dim tokens = Text.Encoding.UTF8.GetString(New WebClient().UploadValues("http://localhost:8781/oauth2/default/v1/token", New Specialized.NameValueCollection From {
            {"grant_type", "authorization_code"}, {"code", code}, {"client_id", "smarteye-client"}, {"client_secret", "smarteye-secret"}, {"redirect_uri", "http://localhost:8781/authorization-code/callback"}}))
        ' The token is taken from the JSON text by pattern, so this only matches when there is no
        ' whitespace between the key and its quoted value.
        Dim token = Text.RegularExpressions.Regex.Match(tokens, """access_token"":""([^""]+)""").Groups(1).Value
        Dim api As New SmartEyeAPIClient
        ' First throws if every location is read-only, which fails the test before anything is
        ' written.
        Dim entry = api.CreateEntry(token, api.GetLocations(token).First(Function(l) Not l.ReadOnlyAccess), settings.SystemID, "1.0", "Camera", "Microphone")
        Dim recording As New VideoFile With {.LoginID = api.AuthenticateLogin(token), .EntryID = entry.EntryID, .SystemID = settings.SystemID, .Filename = entry.VidCapFileName & ".wmv"}
        ' A VB array bound is the last index, so AddRecording(20000) gives indices 0 to 19999,
        ' which is exactly 20000 bytes.
        Dim content(size - 1) As Byte
        Call New Random().NextBytes(content)
        Dim collection = SharedUtility.LoadVideoFileCollection(False)
        File.WriteAllBytes(SharedUtility.VideoStorageFolder & recording.Filename, content)
        collection.VideoFiles.Add(recording)
        collection.Save()
        Return recording
    End Function

    ''' <summary>
    ''' Sets all 24 hours of the current weekday only; every other day keeps whatever the loaded
    ''' settings hold.
    ''' </summary>
    Private Sub ScheduleToday(hours As SharedSettings.HourArchiveTypes)
        For hour As Integer = 0 To 23
            settings.ArchivalSchedule(DateTime.Now.DayOfWeek).HourlyArchival(hour) = hours
        Next
    End Sub

    <Fact>
    Public Sub ArchivalUploadsWaitingFileAndKeepsEntryTheServerDoesNotKnow()
        Dim recording = AddRecording(200000)
        Dim collection = SharedUtility.LoadVideoFileCollection(False)
        collection.VideoFiles.Add(New VideoFile With {.LoginID = recording.LoginID, .EntryID = "unknown", .SystemID = settings.SystemID, .Filename = "unknown.wmv"})
        collection.Save()
        ' A recording of over 2 GB (sparse) whose entry the server never made.
        Using unknown As New FileStream(SharedUtility.VideoStorageFolder & "unknown.wmv", FileMode.Create)
            ' The 3L keeps the arithmetic in Long, because 3 × 1024³ = 3,221,225,472 is above
            ' Integer.MaxValue (2,147,483,647).
            unknown.SetLength(3L * 1024 * 1024 * 1024)
        End Using
        ' Index 0 is expected to mean no limit, which the log shows as Integer.MaxValue.
        settings.BandwidthThrottlingIndex = 0

        Assert.True(SharedUtility.LoadVideoFileCollection(True).PerformArchival(settings, log))
        Assert.Contains("Maximum bandwidth: " & Integer.MaxValue, log.ToString())
        Assert.Equal(UploadStatus.UploadComplete, New SmartEyeAPIClient().GetEntryUploadStatus(recording.LoginID, settings.SystemID, recording.EntryID))
        Assert.False(File.Exists(SharedUtility.VideoStorageFolder & recording.Filename))
        Dim left = SharedUtility.LoadVideoFileCollection(True).VideoFiles
        ' Assert.Single checks that exactly one entry remains and returns it, so the known
        ' recording must be gone and the unknown one kept.
        Assert.Equal("unknown", Assert.Single(left.Cast(Of VideoFile)).EntryID)
    End Sub

    <Fact>
    Public Sub ArchivalLeavesARecordingThatAnotherProcessIsWriting()
        Dim recording = AddRecording(20000)
        Dim fileName As String = SharedUtility.VideoStorageFolder & recording.Filename
        ' Starts a separate process that holds the recording's file while archival runs.
        Dim recorder As Process = RecordingProcess.Start(fileName)
        Try
            Assert.True(SharedUtility.LoadVideoFileCollection(True).PerformArchival(settings, log))
            Assert.Contains("Local file is currently open in another process - aborting archival!", log.ToString())
            Assert.Equal(UploadStatus.NoUploadReceived, New SmartEyeAPIClient().GetEntryUploadStatus(recording.LoginID, settings.SystemID, recording.EntryID))
            Assert.False(Directory.Exists(If(Environment.GetEnvironmentVariable("VENDOR_STATE"), "/tmp/vendor-servers") & "/received/" & recording.EntryID))
            Assert.True(File.Exists(fileName))
            Assert.Single(SharedUtility.LoadVideoFileCollection(True).VideoFiles)
        Finally
            ' Runs even when an assertion fails, and waits for the writer to exit so it does not
            ' outlive the test.
            recorder.StandardInput.Close()
            recorder.WaitForExit()
        End Try
    End Sub

    ''' <summary>A subscribed client: it keeps what the service sends, or fails as a channel that is gone.</summary>
    Private Class Subscriber
        Implements IClientOperations
        Public Failure As Exception
        Public ReadOnly Received As New List(Of String)
        Public Sub StatusUpdate(Message As String, MessageDateTime As Date) Implements IClientOperations.StatusUpdate
            If Failure IsNot Nothing Then Throw Failure
            Received.Add(Message)
        End Sub
        Public Sub VideoListChanged(VideoFileCount As Integer) Implements IClientOperations.VideoListChanged
            If Failure IsNot Nothing Then Throw Failure
            Received.Add(VideoFileCount.ToString())
        End Sub
    End Class

    <Fact>
    Public Sub StatusAndUploadNewsReachLiveClientsAndDropThoseThatAreGone()
        ' Reaches the private static subscriber list by reflection. This list is shared by the
        ' whole process, so the test clears it before filling it.
        Dim clients = CType(GetType(WCFServerOperations).GetField("subscribedClients", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), ArrayList)
        Dim live As New Subscriber
        clients.Clear()
        ' Both failing clients come before the live one, so the live client only receives messages
        ' if a failure does not stop delivery to the clients after it.
        clients.AddRange({New Subscriber With {.Failure = New ServiceModel.CommunicationObjectFaultedException()}, New Subscriber With {.Failure = New TimeoutException()}, live})

        WCFServerOperations.UpdateSubscribedClients("Service running, status = IDLE")
        WCFServerOperations.NotifySubscribedClientsOfUpload(3)

        Assert.Equal({"Service running, status = IDLE", "3"}, live.Received)
        ' Both failing clients must have been removed, leaving only the live one.
        Assert.Same(live, Assert.Single(clients.Cast(Of Object)))
    End Sub

    <Fact>
    Public Sub ThrottledHourUploadsAtTheChosenRate()
        AddRecording(20000)
        ' Every hour of today is set to GoodQuality, so the run falls in a scheduled hour whatever
        ' the clock reads.
        ScheduleToday(SharedSettings.HourArchiveTypes.GoodQuality)
        settings.BandwidthThrottlingIndex = Array.IndexOf(SharedSettings.BandwidthThrottlingAmounts, "200KB/s")

        Assert.False(SharedUtility.LoadVideoFileCollection(True).PerformArchival(settings, log))
        ' 200 KB/s comes out as 200 × 1024 = 204800 bytes per second.
        Assert.Contains("Maximum bandwidth: 204800", log.ToString())
        Assert.Empty(SharedUtility.LoadVideoFileCollection(True).VideoFiles)
    End Sub

    <Fact>
    Public Sub ArchiveWindowIsClosedOnlyInNothingHours()
        ' WithinArchiveWindow is private and static, so it is invoked by reflection with no target
        ' and no arguments. It reads sharedSettings, which is assigned on the next line before the
        ' calls.
        Dim withinArchiveWindow = GetType(SharedServiceComponents).GetMethod("WithinArchiveWindow", BindingFlags.NonPublic Or BindingFlags.Static)
        SharedServiceComponents.sharedSettings = settings

        ' Nothing is a VB keyword, so the enum member is written in brackets.
        ScheduleToday(SharedSettings.HourArchiveTypes.[Nothing])
        Assert.False(CBool(withinArchiveWindow.Invoke(Nothing, Nothing)))
        ScheduleToday(SharedSettings.HourArchiveTypes.GoodQuality)
        Assert.True(CBool(withinArchiveWindow.Invoke(Nothing, Nothing)))
    End Sub

    <Fact>
    Public Sub ServiceStartsUnderMonoServiceWritesItsLogAndStops()
        Dim lockFile = basePath.Folder & "service.lock"
        ' The -l option makes mono-service write the service's process id to the lock file, which
        ' is used later to stop it.
        Dim start As New ProcessStartInfo("mono-service", "-l:" & lockFile & " -n:SmartEyeArchiveService " & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SmartEyeArchiveService.exe")) With {.UseShellExecute = False}
        start.EnvironmentVariables("SMARTEYE_DATA") = basePath.Folder
        ' MONO_IOMAP=all lets Mono resolve paths whose case or separators differ from the files on
        ' disk.
        start.EnvironmentVariables("MONO_IOMAP") = "all"
        ' This only waits for the mono-service launcher itself; the service keeps running in the
        ' background until the kill below.
        Process.Start(start).WaitForExit()
        Dim logText = Function() String.Concat(Directory.GetFiles(basePath.Folder & "logs", "*.log").Select(Function(f) File.ReadAllText(f)))
        ' Polls up to 100 times at 200 ms, about 20 seconds, then gives up without failing,
        ' leaving the assertions to report what is missing.
        Dim waitFor = Sub(text As String)
                          For tries = 1 To 100
                              If Directory.Exists(basePath.Folder & "logs") AndAlso logText().Contains(text) Then Exit For
                              Threading.Thread.Sleep(200)
                          Next
                      End Sub

        waitFor("Service started.")
        Process.Start("kill", "-TERM " & File.ReadAllText(lockFile).Trim()).WaitForExit()
        waitFor("Service stopped.")

        ' The banner has to open the joined text, so it must be the first thing in the first log
        ' file read.
        Assert.StartsWith("SmartEye Archive Service - version 1.0.0.0", logText())
        Assert.Contains("Service started.", logText())
        Assert.Contains("Service stopped.", logText())
    End Sub

End Class
