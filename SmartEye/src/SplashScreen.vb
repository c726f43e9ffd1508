' Startup splash form that can run an external updater before closing so that the login screen can
' follow. The Shown handler waits five seconds while pumping messages, which lets an Alt+U key
' press set skipAutoUpdate. If no skip is requested and updater.exe is present, it runs the
' updater with /justcheck. An exit code of 0 starts the updater again with /checknow and ends the
' application.
Imports System.Diagnostics.Process
Imports System.IO
Imports System.Net.Mail
Imports System.Threading
Imports SharedUtility

Public NotInheritable Class SplashScreen

    Dim skipAutoUpdate As Boolean = False

    Private Sub SplashScreen_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Version.Text = "Version " & appVersionString
        Refresh()
        Copyright.Text = $"Copyright 2001-{Date.Now.Year} zaltaRex.  All rights reserved."
        Refresh()
        StatusLabel.Text = "Initializing SmartEye, please wait..."
        Refresh()
        Me.Focus()
    End Sub

    Private Sub SplashScreen_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Only the first Alt+U press acts; later presses leave the label alone.
        If Not skipAutoUpdate And e.Alt And e.KeyCode = Keys.U Then
            skipAutoUpdate = True
            StatusLabel.Text = "Skipping auto-update..."
            Me.Refresh
        End If
    End Sub

    Private Sub SplashScreen_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.Refresh()
        Telerik.WinControls.ThemeResolutionService.ApplicationThemeName = "Office2010Black"
        If skipAutoUpdate = False Then
            StatusLabel.Text = "Checking for application updates..."
            Me.Refresh()

            Dim waitTime As Date = DateTime.Now
            ' DoEvents lets KeyDown run during the five-second wait, and the loop ends early once
            ' skipAutoUpdate turns true.
            While DateDiff(DateInterval.Second, waitTime, DateTime.Now) < 5 And Not skipAutoUpdate
                Application.DoEvents()
            End While
            If Not skipAutoUpdate Then
                If File.Exists(Path.Combine(Application.StartupPath, "updater.exe")) Then
                    Dim proc = Start(Path.Combine(Application.StartupPath, "updater.exe"), "/justcheck")
                    proc.WaitForExit()
                    ' With exit code 0, the updater is relaunched with /checknow and the process
                    ' ends after two seconds; any other code falls through to close the splash.
                    If proc.ExitCode = 0 Then
                        Start((Path.Combine(Application.StartupPath, "updater.exe")), "/checknow")
                        Thread.Sleep(2000)
                        End
                    End If
                End If
            End If
        End If
        StatusLabel.Text = "Showing login screen..."
        Me.Refresh()
        Me.Close()
    End Sub
End Class
