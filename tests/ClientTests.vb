Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports IdentityModel.OidcClient.Browser
Imports LorreZo.SmartEye.API
Imports Telerik.WinControls.UI
Imports Xunit

''' <summary>
''' The client: one test a job through its forms, then their rules. Forms need a
''' display (test.sh starts Xvfb when none is set); message boxes are answered by a timer.
''' </summary>
Public Class ClientTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets its own instance of this object, disposed after the test in Dispose; the
    ''' second-instance test writes its recording file inside basePath.Folder.
    ''' </summary>
    Private ReadOnly basePath As New TemporaryBasePath

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this constructor resets the shared static
    ''' state the forms read: a selected location, no service controller, no stored status messages
    ''' and no archive service path. Without it, one test's leftovers would change another test's
    ''' results.
    ''' </summary>
    Public Sub New()
        SessionData.CurrentLocation = New Location With {.LocationID = 1, .LocationName = "North", .OrganizationID = 10, .OrganizationName = "Acme"}
        ServiceStatus.serviceController = Nothing
        ServiceStatus.statusMessages.Clear()
        Environment.SetEnvironmentVariable("SMARTEYE_ARCHIVE_SERVICE", Nothing)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        basePath.Dispose()
    End Sub

    ''' <summary>
    ''' Invokes a method by name whatever its access level, so tests can call form handlers and
    ''' helpers directly without showing the form. Only instance methods are found, and the name
    ''' must not be overloaded. Reflection wraps whatever the method throws in
    ''' TargetInvocationException; rethrowing the inner exception lets assertions and failure
    ''' messages see the method's own exception.
    ''' </summary>
    Private Shared Function CallPrivate(target As Object, name As String, ParamArray args() As Object) As Object
        Try
            Return target.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>
    ''' Calls an event handler as WinForms would, with no sender and empty event arguments, so the
    ''' handler must take the (sender, EventArgs) pair.
    ''' </summary>
    Private Shared Sub Click(form As Form, handler As String)
        CallPrivate(form, handler, Nothing, EventArgs.Empty)
    End Sub

    ''' <summary>Runs the action and answers the first message box it shows; returns that box's text.</summary>
    Private Shared Function Answering(leftButton As Boolean, action As Action) As String
        Dim text As String = Nothing
        ' A Windows Forms timer ticks on this thread's message loop. A message box shown by action
        ' runs its own loop on the same thread, so the tick fires while action is still waiting on
        ' the box and can press its button.
        Using answer As New Timer With {.Interval = 50}
            AddHandler answer.Tick, Sub()
                                        ' Only a visible box counts, so a box that exists but is
                                        ' not yet shown is left for a later tick, 50 ms on.
                                        Dim box As CustomMessageBox = Application.OpenForms.OfType(Of CustomMessageBox).FirstOrDefault(Function(f) f.Visible)
                                        If box Is Nothing Then Return
                                        ' Stopped before the click so only the first box is
                                        ' answered; any later box from the same action gets no
                                        ' answer from this timer.
                                        answer.Stop()
                                        text = box.MessageLabel.Text
                                        ' The left button gives OK or Yes and the right one Cancel
                                        ' or No, as MessageBoxAnswersOkCancelYesAndNo checks.
                                        If leftButton Then box.LeftButton.PerformClick() Else box.RightButton.PerformClick()
                                    End Sub
            answer.Start()
            action()
        End Using
        ' Stays Nothing when the action showed no box, which the preview test checks with
        ' Assert.Null.
        Return text
    End Function

    ''' <summary>
    ''' The label simply repeats the ID; custom fields get numeric IDs such as "12", which later
    ''' come back as integer custom field IDs.
    ''' </summary>
    Private Shared Function Field(id As String, type As DataTypes, required As Boolean, Optional custom As Boolean = False) As DataField
        Return New DataField With {.ID = id, .Label = id, .DataType = type, .IsRequired = required, .IsCustom = custom}
    End Function

    ' The splash screen and the update check
    <Fact>
    Public Sub SplashShowsVersionAndYearAndAltUSkipsTheUpdateCheck()
        ' The load handler builds the version label from this shared string, giving "Version "
        ' followed by it.
        MiscMethods.appVersionString = "1.0.0.0"
        Using splash As New SplashScreen
            CallPrivate(splash, "SplashScreen_Load", Nothing, EventArgs.Empty)
            Assert.Equal("Version 1.0.0.0", splash.Version.Text)
            Assert.Contains("2001-" & Date.Now.Year, splash.Copyright.Text)

            ' Alt+U while the splash is open turns off the update check and says so in the status
            ' label.
            CallPrivate(splash, "SplashScreen_KeyDown", Nothing, New KeyEventArgs(Keys.Alt Or Keys.U))
            Assert.Equal("Skipping auto-update...", splash.StatusLabel.Text)
        End Using
    End Sub

    ' Sign-in
    <Fact>
    Public Sub SignInBrowserHandsBackTheRedirectWithItsCode()
        ' Port 0 makes the operating system pick a free port; the probe is stopped at once so
        ' HttpListener can take that port for the fake sign-in site.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim site As String = "http://localhost:" & port & "/"
        Using signIn As New HttpListener
            signIn.Prefixes.Add(site)
            signIn.Start()
            ' Serves exactly one request: the browser's request for the authorize page gets a
            ' redirect to the callback address with a code and state, as a sign-in server would
            ' give after a login.
            signIn.BeginGetContext(Sub(ar)
                                       Dim request As HttpListenerContext = signIn.EndGetContext(ar)
                                       request.Response.Redirect(site & "callback?code=abc&state=xyz")
                                       request.Response.Close()
                                   End Sub, Nothing)

            Dim result As BrowserResult = Nothing
            ' WinFormsWebView shows a window and needs a running message loop, so it starts from a
            ' timer tick inside Application.Run and ends the loop with ExitThread once the result
            ' arrives.
            Dim messageLoop As New ApplicationContext
            Using start As New Timer With {.Interval = 10}
                AddHandler start.Tick, Async Sub()
                                           start.Stop()
                                           ' InvokeAsync completes when the browser reaches the
                                           ' callback address given in BrowserOptions; its
                                           ' Response is that full address, query string included.
                                           result = Await New WinFormsWebView("Authenticating ...", 1024, 768).InvokeAsync(New BrowserOptions(site & "authorize", site & "callback"))
                                           messageLoop.ExitThread()
                                       End Sub
                start.Start()
                Application.Run(messageLoop)
            End Using

            Assert.Equal(BrowserResultType.Success, result.ResultType)
            Assert.Equal(site & "callback?code=abc&state=xyz", result.Response)
        End Using
    End Sub

    <Fact>
    Public Sub ApiCallsFromAWindowNeitherHangNorLoseItsSynchronizationContext()
        Dim failures As New List(Of String)
        Using form As New Form
            ' The calls run in the Shown handler, on the window's thread with its
            ' SynchronizationContext installed, which is where a form makes its own API calls.
            AddHandler form.Shown, Sub()
                                       Dim windowContext As Threading.SynchronizationContext = Threading.SynchronizationContext.Current
                                       ' Forty attempts make an intermittent hang or context loss
                                       ' likely to show up; the 3-second operation timeout turns a
                                       ' hang into a recorded exception instead of a stuck test.
                                       For attempt As Integer = 1 To 40
                                           Dim api As New SmartEyeAPIClient
                                           api.InnerChannel.OperationTimeout = TimeSpan.FromSeconds(3)
                                           Try
                                               api.GetEntryUploadStatus(attempt, "SYSTEM", "none")
                                           Catch ex As Exception
                                               ' Each exception is kept by type and message, so the
                                               ' final Assert.Empty shows what went wrong.
                                               failures.Add(ex.GetType().Name & ": " & ex.Message)
                                           End Try
                                           ' Abort drops the channel without a closing exchange,
                                           ' so the loop never waits on a close.
                                           api.Abort()
                                           ' Compared by reference: after the call, the current
                                           ' context must be the very object installed before it.
                                           If Threading.SynchronizationContext.Current IsNot windowContext Then failures.Add("context lost")
                                       Next
                                       ' Closing the form ends Application.Run, so the assertion
                                       ' runs only after all forty attempts.
                                       form.Close()
                                   End Sub
            Application.Run(form)
        End Using
        Assert.Empty(failures)
    End Sub

    <Fact>
    Public Sub SecondInstanceCheckFindsAnotherProgramOfTheRuntimeByName()
        Using login As New Login
            ' Before a second process exists, the check answers False.
            Assert.False(CBool(CallPrivate(login, "IsProcessRunning", "SmartEye.Tests")))
            ' Starts another process whose name the check must find, recording into the temporary
            ' folder.
            Dim other As Process = RecordingProcess.Start(basePath.Folder & "other.wmv")
            Try
                Assert.True(CBool(CallPrivate(login, "IsProcessRunning", "SmartEye.Tests")))
            Finally
                ' In Finally so the started process is ended and awaited even when the assertion
                ' fails.
                other.StandardInput.Close()
                other.WaitForExit()
            End Try
        End Using
    End Sub

    ' Location selection
    <Fact>
    Public Sub LocationSelectionFiltersByOrganizationPreselectsTheLastChoiceAndRefusesReadOnly()
        ' Three locations in two organizations; only the third is read-only.
        SessionData.LocationList = New List(Of Location) From {
            New Location With {.LocationID = 1, .LocationName = "North", .OrganizationID = 10, .OrganizationName = "Acme"},
            New Location With {.LocationID = 2, .LocationName = "South", .OrganizationID = 10, .OrganizationName = "Acme"},
            New Location With {.LocationID = 3, .LocationName = "Depot", .OrganizationID = 20, .OrganizationName = "Beta", .ReadOnlyAccess = True}}
        ' The form preselects from the saved last choice, so the settings are written before the
        ' form opens.
        Dim settings As SharedSettings = SharedUtility.LoadSettings()
        settings.LastOrganizationID = 10
        settings.LastLocationID = 2
        settings.Save()

        Using form As New LocationSelection
            CallPrivate(form, "LocationSelection_Shown", Nothing, EventArgs.Empty)
            ' Each organization appears once, and locations are listed only for the preselected
            ' organization 10.
            Assert.Equal({"Acme", "Beta"}, form.OrganizationDropdown.Items.Select(Function(i) i.Text))
            Assert.Equal({"North", "South"}, form.LocationDropdown.Items.Select(Function(i) i.Text))
            ' Saved last location ID 2 selects South.
            Assert.Equal("South", form.LocationDropdown.SelectedItem.Text)

            ' Choosing the second organization refills the location list with its single location.
            form.OrganizationDropdown.SelectedIndex = 1
            Assert.Equal({"Depot"}, form.LocationDropdown.Items.Select(Function(i) i.Text))
            ' Logging in to a read-only location shows a warning, which the timer dismisses with
            ' the left button.
            Dim message As String = Answering(True, Sub() Click(form, "LoginButton_Click"))
            Assert.StartsWith("Your login has 'read-only' access for the selected location.", message)
            ' The constructor set a location, so Nothing here shows the form cleared it and did
            ' not store the read-only one.
            Assert.Null(SessionData.CurrentLocation)
        End Using
    End Sub

    ' The main screen
    <Fact>
    Public Sub MainShowsTheUnarchivedCountAndServiceStateAndReportsAMissingDevice()
        ' One unarchived entry is saved to the shared collection before Main reads its count.
        Dim videoFiles As VideoFileCollection = SharedUtility.LoadVideoFileCollection(False)
        videoFiles.VideoFiles.Add(New VideoFile With {.EntryID = "E1", .Filename = "E1.wmv"})
        videoFiles.Save()

        Using main As New Main
            ' The two change handlers are called directly to refresh the labels without a running
            ' service; with the controller and service path cleared by the constructor, the status
            ' reads NOT FOUND.
            CallPrivate(main, "OnServiceStatusChanged")
            CallPrivate(main, "OnUnarchivedTransactionCountChanged")
            Assert.Equal("NOT FOUND", main.ServiceStatusLabel.Text)
            Assert.Equal("1", main.UnarchivedTransactionsLabel.Text)

            Dim enabled As Boolean
            ' Answering runs EnsureDeviceAvailability on this thread, so enabled is set before the
            ' assertion; with no recording device present it warns and returns False.
            Dim message As String = Answering(True, Sub() enabled = CBool(CallPrivate(main, "EnsureDeviceAvailability")))
            Assert.False(enabled)
            Assert.StartsWith("Your currently selected video recording device was not found.", message)
        End Using
    End Sub

    <Fact>
    Public Sub DetailedStatusWordsComeFromTheServiceMessages()
        Using main As New Main
            ' Each pair is a service message and the status word it should give: an uploading
            ' message gives Uploading, an FTP error gives Error, and other text clears the word.
            For Each pair In {({"Uploading entry 7 after an error", "Uploading"}), ({"FTP error: refused", "Error"}), ({"Archive complete", ""})}
                main.OnServiceDetailedStatusUpdated(pair(0), Date.Now)
                ' The word is kept in a private field, so it is read by reflection.
                Assert.Equal(pair(1), GetType(Main).GetField("serviceDetailedStatus", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(main))
            Next
        End Using
    End Sub

    ' A new recording
    <Fact>
    Public Sub CaptureRefusesEmptyRequiredFieldsAndAShortYearThenSavesTheValues()
        SessionData.CurrentEntry = New Entry With {.EntryID = "E1", .VidCapFileName = "E1.wmv"}
        SessionData.CurrentDataFields = New List(Of DataField) From {
            Field("LastName", DataTypes.TextValue, True), Field("VehicleYear", DataTypes.IntegerValue, True),
            Field("Notes", DataTypes.LongTextValue, False), Field("12", DataTypes.BooleanValue, True, True)}
        ' The capture file must exist in the storage folder for its size to be read; New Byte(99)
        ' has indexes 0 to 99, so it is 100 bytes and the entry's VidCapFileSize becomes "100".
        IO.Directory.CreateDirectory(SharedUtility.VideoStorageFolder)
        IO.File.WriteAllBytes(SharedUtility.VideoStorageFolder & "E1.wmv", New Byte(99) {})

        Using capture As New Capture
            For Each dataField In SessionData.CurrentDataFields
                ' Builds one input control per field, each named by its field ID, which the lines
                ' below use to find it.
                CallPrivate(capture, "AddDealDataInput", dataField)
            Next
            Dim refused As String = "At least one required field is missing a value.  Please enter values for all required fields before attempting to save."
            ' With every required field empty, saving shows this warning and stops.
            Assert.Equal(refused, Answering(True, Sub() Click(capture, "SaveButton_Click")))

            CType(capture.DealDataTableLayout.Controls("LastName"), RadTextBox).Text = " SMITH "
            ' A three-digit year counts as missing, so the same warning comes back although every
            ' other required field now has a value.
            CType(capture.DealDataTableLayout.Controls("VehicleYear"), RadMaskedEditBox).Text = "199"
            ' The Boolean custom field is a container of radio buttons named by the field ID plus
            ' _YES.
            CType(capture.DealDataTableLayout.Controls("12").Controls("12_YES"), RadRadioButton).IsChecked = True
            Assert.Equal(refused, Answering(True, Sub() Click(capture, "SaveButton_Click")))

            CType(capture.DealDataTableLayout.Controls("VehicleYear"), RadMaskedEditBox).Text = "1999"
            ' Nothing answers the API here, so the save ends in an error after the values are set.
            Assert.StartsWith("An error has occurred.", Answering(True, Sub() Click(capture, "SaveButton_Click")))
            ' The surrounding spaces are trimmed, and the masked text becomes the integer 1999.
            Assert.Equal("SMITH", SessionData.CurrentEntry.LastName)
            Assert.Equal(1999, SessionData.CurrentEntry.VehicleYear)
            Assert.Equal("100", SessionData.CurrentEntry.VidCapFileSize)
            ' Only the one custom field is stored, and choosing YES gives True.
            Assert.True(SessionData.CurrentEntry.CustomFields.Single().BooleanValue)
        End Using
    End Sub

    <Fact>
    Public Sub PopulateValueIntoSessionFillsStandardFieldsAndAddsCustomOnes()
        SessionData.CurrentEntry = New Entry With {.CustomFields = New List(Of CustomField)}
        Using capture As New Capture
            ' A standard field ID sets the Entry property of the same name.
            CallPrivate(capture, "PopulateValueIntoSession", Field("DealNumber", DataTypes.TextValue, True), "D-42")
            ' A non-custom ID that matches no property is dropped: no exception, no property set
            ' and no custom field added.
            CallPrivate(capture, "PopulateValueIntoSession", Field("Unknown", DataTypes.TextValue, True), "ignored")
            ' Custom fields are appended in call order, with the string ID read as an integer and
            ' the data type kept; long text goes into TextValue.
            CallPrivate(capture, "PopulateValueIntoSession", Field("7", DataTypes.IntegerValue, False, True), 12)
            CallPrivate(capture, "PopulateValueIntoSession", Field("8", DataTypes.LongTextValue, False, True), "LONG")
        End Using
        Dim entry As Entry = SessionData.CurrentEntry
        Assert.Equal("D-42", entry.DealNumber)
        Assert.Null(entry.FirstName)
        Assert.Equal({7, 8}, entry.CustomFields.Select(Function(c) c.ID))
        Assert.Equal(12, entry.CustomFields(0).IntegerValue)
        Assert.Equal(DataTypes.IntegerValue, entry.CustomFields(0).DataType)
        Assert.Equal("LONG", entry.CustomFields(1).TextValue)
    End Sub

    ' Settings
    <Fact>
    Public Sub SettingsThrottlingRuleAndSaveWriteTheSchedule()
        ' The form loads the saved schedule and throttling, so they are written first.
        Dim saved As SharedSettings = SharedUtility.LoadSettings()
        saved.BandwidthThrottlingIndex = 3
        saved.ArchivalSchedule(1).HourlyArchival(5) = SharedSettings.HourArchiveTypes.GoodQuality
        saved.Save()

        Using settings As New Settings
            ' The form's opening is skipped, so the settings object it would hold is placed in its
            ' private field directly.
            GetType(Settings).GetField("sharedSettings", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(settings, SharedUtility.LoadSettings())
            CallPrivate(settings, "PopulateArchivalPage")
            ' Index 3 is the fourth throttling amount, 200KB/s.
            Assert.Equal("200KB/s", settings.BandwidthThrottlingLabel.Text)
            ' Grid cells sit one column after the hour index: hour 5 of day 1 is row 1, cell 6.
            Assert.Equal(SharedSettings.HourArchiveTypes.GoodQuality, CType(settings.ArchiveScheduleGrid.Rows(1).Cells(6).Value, SharedSettings.HourArchiveTypes))

            ' Unthrottled: GoodQuality is not allowed, so those hours become FullQuality.
            settings.BandwidthThrottlingTrackBar.Value = 9
            ' The scroll handler updates the label and also rewrites any GoodQuality hours in the
            ' grid.
            CallPrivate(settings, "BandwidthThrottling_Scroll", Nothing, EventArgs.Empty)
            Assert.Equal("Unlimited", settings.BandwidthThrottlingLabel.Text)
            Assert.Equal(SharedSettings.HourArchiveTypes.FullQuality, CType(settings.ArchiveScheduleGrid.Rows(1).Cells(6).Value, SharedSettings.HourArchiveTypes))
            ' By the same offset, cell 1 of row 2 is hour 0 of day 2.
            settings.ArchiveScheduleGrid.Rows(2).Cells(1).Value = SharedSettings.HourArchiveTypes.[Nothing]

            ' Saving writes the grid and the trackbar position to the settings file, checked below
            ' by loading it afresh.
            Click(settings, "SaveButton_Click")
        End Using
        Dim reloaded As SharedSettings = SharedUtility.LoadSettings()
        Assert.Equal(9, reloaded.BandwidthThrottlingIndex)
        Assert.Equal(SharedSettings.HourArchiveTypes.FullQuality, reloaded.ArchivalSchedule(1).HourlyArchival(5))
        Assert.Equal(SharedSettings.HourArchiveTypes.[Nothing], reloaded.ArchivalSchedule(2).HourlyArchival(0))
    End Sub

    <Fact>
    Public Sub SettingsStartsThePreviewWhenACameraAndThenAMicrophoneAreChosen()
        ' The variable supplies the devices the grabber reports, one camera and one microphone; it
        ' is cleared in Finally so later tests see no devices.
        Environment.SetEnvironmentVariable("VIDGRAB_DEVICES", "video=Cam Alpha;audio=Mic Solo:Mono")
        Try
            Using settings As New Settings
                CallPrivate(settings, "Settings_Shown", Nothing, EventArgs.Empty)
                For Each device In settings.DevicesList.Items.ToArray()
                    ' Clicking each listed device in turn, camera first, must show no message box.
                    Assert.Null(Answering(True, Sub() CallPrivate(settings, "DevicesList_ItemMouseClick", Nothing, New ListViewItemEventArgs(device))))
                Next
                ' After the microphone, the preview grabber is the last control in the panel,
                ' there is exactly one, and the error label stays beside it.
                Assert.IsType(Of VidGrab.VideoGrabber)(settings.PreviewPanel.Controls(settings.PreviewPanel.Controls.Count - 1))
                Assert.Single(settings.PreviewPanel.Controls.OfType(Of VidGrab.VideoGrabber))
                Assert.Contains(settings.ErrorLabel, settings.PreviewPanel.Controls.Cast(Of Control))
            End Using
        Finally
            Environment.SetEnvironmentVariable("VIDGRAB_DEVICES", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub ScheduleCellsCycleAndOfferGoodQualityOnlyWhenThrottled()
        Using settings As New Settings
            ' Calls the private cycling rule for one cell value; the trackbar position decides
            ' whether GoodQuality is offered.
            Dim nextType = Function(current As SharedSettings.HourArchiveTypes) CType(CallPrivate(settings, "GetNextArchiveType", current), SharedSettings.HourArchiveTypes)
            ' Position 8 is throttled, so an empty hour goes to GoodQuality, then FullQuality,
            ' then back to Nothing.
            settings.BandwidthThrottlingTrackBar.Value = 8
            Assert.Equal(SharedSettings.HourArchiveTypes.GoodQuality, nextType(SharedSettings.HourArchiveTypes.[Nothing]))
            Assert.Equal(SharedSettings.HourArchiveTypes.FullQuality, nextType(SharedSettings.HourArchiveTypes.GoodQuality))
            Assert.Equal(SharedSettings.HourArchiveTypes.[Nothing], nextType(SharedSettings.HourArchiveTypes.FullQuality))
            ' A value cast from an integer also goes back to Nothing.
            Assert.Equal(SharedSettings.HourArchiveTypes.[Nothing], nextType(CType(7, SharedSettings.HourArchiveTypes)))
            ' At position 9, unthrottled, the cycle skips GoodQuality.
            settings.BandwidthThrottlingTrackBar.Value = 9
            Assert.Equal(SharedSettings.HourArchiveTypes.FullQuality, nextType(SharedSettings.HourArchiveTypes.[Nothing]))
        End Using
    End Sub

    ' The archive service status
    <Fact>
    Public Sub ServiceOperationsListsMessagesNewestFirstAndSaysWhenTheServiceIsMissing()
        ' Each message is stored with its time; the list keeps the latest first.
        ServiceStatus.OnStatusUpdated("first", #1/2/2024 10:00:00 AM#)
        ServiceStatus.OnStatusUpdated("second", #1/2/2024 10:01:00 AM#)

        Using operations As New ServiceOperations
            ' Opening the form with no service installed shows a warning, disables both buttons
            ' and still lists the stored messages.
            Dim message As String = Answering(True, Sub() CallPrivate(operations, "ServiceOperations_Shown", Nothing, EventArgs.Empty))
            Assert.StartsWith("The SmartEye Archive Service does not appear to be installed", message)
            Assert.Equal("Service not installed", operations.ServiceStatusLabel.Text)
            Assert.False(operations.StartButton.Enabled Or operations.StopButton.Enabled)
            Assert.EndsWith(": second", operations.RadListControl1.Items(0).Text)
            Assert.EndsWith(": first", operations.RadListControl1.Items(1).Text)
        End Using
    End Sub

    <Fact>
    Public Sub StatusMessageHandlersRunWithTheMessageListFree()
        ' Main's handler waits on the UI thread, where Service Operations opening locks the list.
        Dim listFree As Boolean
        ' The lock is tried from another thread because Monitor lets the thread already holding it
        ' enter again, which would hide a held lock; waiting on Result keeps the handler blocked,
        ' as Main's is, for up to 2 seconds.
        Dim handler As ServiceStatus.StatusUpdatedEventHandler =
            Sub(message, time) listFree = Threading.Tasks.Task.Run(Function()
                                                                        If Not Threading.Monitor.TryEnter(ServiceStatus.statusMessages, 2000) Then Return False
                                                                        Threading.Monitor.Exit(ServiceStatus.statusMessages)
                                                                        Return True
                                                                    End Function).Result
        ' Removed in Finally because the event is shared; a leftover handler would run during
        ' later tests.
        AddHandler ServiceStatus.StatusUpdated, handler
        Try
            ServiceStatus.OnStatusUpdated("Service running, status = IDLE", Date.Now)
        Finally
            RemoveHandler ServiceStatus.StatusUpdated, handler
        End Try
        ' True only if OnStatusUpdated released the list before raising the event.
        Assert.True(listFree)
    End Sub

    <Fact>
    Public Sub StatusConnectsOnceAServiceReportedRunningListens()
        Const lockFile As String = "/tmp/SmartEyeArchiveService.lock"
        ' Points the service path at the executable beside the tests; the constructor clears it
        ' again for the other tests.
        Environment.SetEnvironmentVariable("SMARTEYE_ARCHIVE_SERVICE", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SmartEyeArchiveService.exe"))
        ' A live process in the lock file: the service manager says Running before the service listens.
        IO.File.WriteAllText(lockFile, Process.GetCurrentProcess().Id.ToString())
        ' The host is built but not opened, so the first connection attempt finds no listener.
        Dim host As New ServiceModel.ServiceHost(GetType(WCFServerOperations))
        Try
            ' With the service reported running but not listening, the attempt leaves no server
            ' operations object.
            ServiceStatus.EstablishServiceConnection()
            Assert.Null(ServiceStatus.serverOperations)

            ' Opening the endpoint lets the status logic connect on a later try; the first message
            ' it then gets is the server's subscription reply.
            host.AddServiceEndpoint(GetType(IServerOperations), New ServiceModel.NetTcpBinding(ServiceModel.SecurityMode.None), "net.tcp://localhost:8790/SmartEyeArchiveService")
            host.Open()
            ' Polls for up to 5 seconds: 50 tries of 100 ms.
            For tries = 1 To 50
                If ServiceStatus.statusMessages.Count > 0 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Assert.EndsWith(": Subscription request received from client.", CStr(Assert.Single(ServiceStatus.statusMessages)))
        Finally
            IO.File.Delete(lockFile)
            ' The status timers are shared and would keep reconnecting during later tests, so they
            ' are stopped through reflection; Nothing means that timer was never created.
            For Each timer In {"serviceStatusTimer", "keepAliveTimer"}
                Dim running = CType(GetType(ServiceStatus).GetField(timer, BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), Timers.Timer)
                If running IsNot Nothing Then running.Stop()
            Next
            ' Abort closes the host without waiting on connected clients.
            host.Abort()
        End Try
    End Sub

    <Fact>
    Public Sub StatusMessagesKeepTheNewestHundred()
        For index As Integer = 1 To 105
            ServiceStatus.OnStatusUpdated("message " & index, Date.Now)
        Next
        ' After 105 messages only the newest 100 remain, newest first: index 0 holds message 105
        ' and index 99 holds message 105 minus 99, which is message 6.
        Assert.Equal(100, ServiceStatus.statusMessages.Count)
        Assert.EndsWith(": message 105", CStr(ServiceStatus.statusMessages(0)))
        Assert.EndsWith(": message 6", CStr(ServiceStatus.statusMessages(99)))
    End Sub

    ' The message box
    <Fact>
    Public Sub MessageBoxAnswersOkCancelYesAndNo()
        ' Shows a box with the given buttons and returns the DialogResult that Show gave back once
        ' the timer pressed the left or right button.
        Dim show = Function(buttons As CustomMessageBoxManager.CustomMessageBoxButtons, leftButton As Boolean)
                       Dim result As DialogResult
                       Answering(leftButton, Sub() result = CustomMessageBoxManager.Show("Proceed?", buttons, CustomMessageBoxManager.CustomMessageBoxIcons.Question))
                       Return result
                   End Function
        ' An OK-only box answers OK from its left button.
        Assert.Equal(DialogResult.OK, show(CustomMessageBoxManager.CustomMessageBoxButtons.OK, True))
        Assert.Equal(DialogResult.OK, show(CustomMessageBoxManager.CustomMessageBoxButtons.OKCancel, True))
        Assert.Equal(DialogResult.Cancel, show(CustomMessageBoxManager.CustomMessageBoxButtons.OKCancel, False))
        Assert.Equal(DialogResult.Yes, show(CustomMessageBoxManager.CustomMessageBoxButtons.YesNo, True))
        Assert.Equal(DialogResult.No, show(CustomMessageBoxManager.CustomMessageBoxButtons.YesNo, False))
    End Sub

End Class
