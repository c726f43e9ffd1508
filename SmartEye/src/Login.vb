Imports System.Windows.Forms
Imports LorreZo.SmartEye.API
Imports Serilog
Imports IdentityModel.OidcClient
Imports Serilog.Sinks
Imports SharedUtility


Public Class Login

    Private Sub Login_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Try
            ' Check for another instance of SmartEye
            If IsProcessRunning("SmartEye") Or IsProcessRunning("SmartEye.vshost") Then
                ' End stops the process at once once the message is closed, so nothing after this
                ' point in the handler runs.
                CustomMessageBoxManager.Show("Another instance of SmartEye is already running.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
                End
            End If

            Me.Text = GenerateFormTitle("Log In")

            ' Set wait cursor
            SetWaitCursor()

            ' Load settings
            SharedUtility.LoadSettings()


        Catch ex As Exception
            ' ToString includes the stack trace, unlike the ex.Message used in the sign-in
            ' handler.
            CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.ToString(), CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            ' Restore cursor
            RestoreLastCursor()

        End Try
    End Sub


    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    Private Sub LinkLabelEmailSupport_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabelEmailSupport.LinkClicked
        OpenWithShell("mailto:help@vendor.example?subject=SmartEye login assistance")
    End Sub

    Private Function IsProcessRunning(processName As String) As Boolean
        Dim processlist As Process() = Process.GetProcesses
        ' Ensure that we don't detect the current process as a duplicate
        Dim currentProcessId As Integer = Process.GetCurrentProcess().Id
        For Each theprocess In processlist
            Dim theprocessName As String = ProgramName(theprocess)
            ' The current process is excluded by Id so that this copy is not counted as its own
            ' duplicate. Upper-casing both sides makes the name match case-insensitive.
            If theprocess.Id <> currentProcessId And (theprocessName.ToUpper = processName.ToUpper Or theprocessName.ToUpper + ".EXE" = processName.ToUpper + ".EXE") Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Under Mono every other managed program's ProcessName is the runtime's ("mono-sgen", this
    ''' process's main module), so on Unix a process of that runtime is named by the program it runs:
    ''' the first argument after the runtime's options in /proc/ID/cmdline. A process that has ended
    ''' meanwhile has no name.
    ''' </summary>
    Private Function ProgramName(theprocess As Process) As String
        If Environment.OSVersion.Platform <> PlatformID.Unix Then Return theprocess.ProcessName
        Try
            If theprocess.ProcessName <> IO.Path.GetFileNameWithoutExtension(Process.GetCurrentProcess().MainModule.FileName) Then Return theprocess.ProcessName
            Dim program As String = IO.File.ReadAllText("/proc/" & theprocess.Id & "/cmdline").Split(ChrW(0)).Skip(1).FirstOrDefault(Function(argument) Not argument.StartsWith("-"))
            Return If(IO.Path.GetFileNameWithoutExtension(program), "")
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        ' Settings are reloaded so the folder shown reflects the current settings file.
        LoadSettings()
        MsgBox(SharedSettings.BasePath, vbOKOnly, "Data Folder")
    End Sub

    Private Async Sub AuthenticateButton_Click(sender As Object, e As EventArgs) Handles AuthenticateButton.Click

        Try

            ' Disabled while the Await is pending so that a second click cannot start a second
            ' sign-in. The Finally block re-enables it on every exit path, including each Exit
            ' Sub.
            AuthenticateButton.Enabled = False

            Dim Log = New LoggerConfiguration().MinimumLevel.Debug().WriteTo.Debug().CreateLogger()

            Dim options = New OidcClientOptions With {
                .Authority = System.Configuration.ConfigurationManager.AppSettings("OktaAuthority"),
                .ClientId = System.Configuration.ConfigurationManager.AppSettings("OktaClientID"),
                .ClientSecret = System.Configuration.ConfigurationManager.AppSettings("OktaClientSecret"),
                .Scope = "openid profile email offline_access",
                .RedirectUri = System.Configuration.ConfigurationManager.AppSettings("OktaRedirectUrl"),
                .FilterClaims = False,
                .ClockSkew = TimeSpan.FromMinutes(2),
                .Browser = New WinFormsWebView("Authenticating ...", 1024, 768),
                .LoadProfile = True
            }

            options.Policy.Discovery.ValidateIssuerName = False
            options.Policy.Discovery.ValidateEndpoints = False
            options.LoggerFactory.AddSerilog(Log)

            Dim client = New OidcClient(options)
            Dim result As LoginResult = Await client.LoginAsync()

            If result.IsError Then
                ' "UserCancel" means the user closed the sign-in window. No message is shown, so
                ' they can simply click again.
                If result.Error <> "UserCancel" Then
                    CustomMessageBoxManager.Show("The authentication attempt has failed. Click on 'Authenticate' to retry.  Error: " & result.Error, CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
                End If

                Exit Sub
            End If

            ' Now we can make the actual api calls
            Dim accessToken = result.AccessToken

            SetWaitCursor()

            ' Authenticate the user via the 2nd layer of the security model
            Dim apiClient As New API.SmartEyeAPIClient
            SessionData.LoginID = apiClient.AuthenticateLogin(accessToken)

            ' -1 is the service's rejection value. Nothing has been saved to settings or
            ' SessionData at this point.
            If SessionData.LoginID = -1 Then
                CustomMessageBoxManager.Show("You entered an invalid or inactive login name or password.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
                Exit Sub
            End If

            ' Save the access token to settings
            Dim ConfigFile As SharedSettings = LoadSettings()

            ' The token is saved before locations are checked, so it stays saved even when the
            ' user has no usable location.
            ConfigFile.AccessToken = accessToken
            ConfigFile.Save()

            SessionData.AccessToken = accessToken

            ' Load location security list for the current user
            SessionData.LocationList = apiClient.GetLocations(accessToken)

            ' A Nothing list and an empty list are treated alike. The Login form stays open for
            ' another attempt.
            If (SessionData.LocationList Is Nothing) OrElse (SessionData.LocationList.Count = 0) Then
                CustomMessageBoxManager.Show("Your login does not have access to any active locations.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
                Exit Sub

            ElseIf (SessionData.LocationList.Count = 1) Then
                ' If there's only one location, set the session variable for CurrentLocationID and skip the location selection form

                ' Check if the user has read-only access.
                If SessionData.LocationList.Item(0).ReadOnlyAccess = True Then
                    CustomMessageBoxManager.Show("Your login only has access to a single location, and your location is marked as 'read-only' for that location.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
                    Exit Sub
                End If

                ' Set the LastLocationID in the config file 
                Dim ConfigFile2 As SharedSettings = LoadSettings()

                ConfigFile2.LastLocationID = SessionData.LocationList.Item(0).LocationID
                ConfigFile2.LastOrganizationID = SessionData.LocationList.Item(0).OrganizationID
                ConfigFile2.Save()

                ' Set the CurrentLocation
                SessionData.CurrentLocation = SessionData.LocationList.Item(0)

                SessionData.CurrentDataFields = apiClient.GetLocationDataFields(accessToken, SessionData.CurrentLocation)

                ' Main is shown before Login closes, so an application window is always open.
                Dim MainForm As New Main
                MainForm.Show()
                Me.Close()

            Else
                ' Login is hidden rather than closed, so it can be shown again if no location is
                ' picked.
                Me.Hide()

                Dim Location As New LocationSelection

                Location.ShowDialog()

                ' Reload settings to pick up values set by the Location form
                LoadSettings()

                ' If a location was selected, then open the Main form
                If Not SessionData.CurrentLocation Is Nothing Then
                    Dim MainForm As New Main

                    SetDefaultCursor()    ' Fixed a bug that caused the cursor to appear as the WaitCursor

                    MainForm.Show()
                    Me.Close()

                Else
                    ' Otherwise, show the Login form again
                    Me.Show()
                End If

            End If

        Catch ex As Exception
            ' This branch depends on the exception's exact message text. Any change to the text
            ' where it is thrown sends expired sessions to the generic error branch.
            If ex.Message = "Access token expired" Then
                CustomMessageBoxManager.Show("Your session has expired.  The application will close and you must restart and log in to proceed.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)

                Application.Exit()

            Else
                CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.Message, CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)

            End If

        Finally
            ' Restore cursor
            RestoreLastCursor()
            AuthenticateButton.Enabled = True

        End Try

    End Sub

End Class
