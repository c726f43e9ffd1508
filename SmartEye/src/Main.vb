' Main form of the app: when first shown it saves settings, displays the unarchived transaction
' count, makes sure the video storage folder exists, connects to the archive service and checks
' the recording devices. After that it stays current by handling the ServiceStatusChanged,
' StatusUpdated and UnarchivedTransactionCountChanged events, which are subscribed only when a
' service controller was found. OnServiceDetailedStatusUpdated records a coarse state in
' serviceDetailedStatus, and OnServiceStatusChanged reads it to label a running service. Label
' writes go through Invoke-aware helpers so handlers can run off the UI thread.
Imports ServiceControllerStatus = System.ServiceProcess.ServiceControllerStatus
Imports SharedUtility

Public Class Main
    ''' <summary>
    ''' Holds "Uploading", "Error" or "" once a status message arrives; the initial "N/A" matches
    ''' neither branch, so a running service shows as Idle until then.
    ''' </summary>
    Private serviceDetailedStatus As String = "N/A"

    Private Sub Main_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Me.Text = GenerateFormTitle("")
            SetWaitCursor()
            LoadSettings.Save()

            ' This count is read once here; later changes arrive through
            ' OnUnarchivedTransactionCountChanged.
            Dim UnarchivedTransactionsList As VideoFileCollection = SharedUtility.LoadVideoFileCollection(True)

            UnarchivedTransactionsLabel.Text = UnarchivedTransactionsList.VideoFiles.Count.ToString

            If Not IO.Directory.Exists(VideoStorageFolder) Then
                IO.Directory.CreateDirectory(VideoStorageFolder)
            End If

            ' The connection must be made before the status refresh below, so that a missing
            ' controller shows "NOT FOUND" instead of a stale label.
            EstablishServiceConnection()
            OnServiceStatusChanged()

            If serviceController Is Nothing Then
                CustomMessageBoxManager.Show("The SmartEye Archive Service does not appear to be installed.  This service is required in order to upload captured transactions.  Please contact technical support for assistance.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
            Else
                ' Handlers are attached only when a controller exists, so with no service the
                ' labels are set once at startup and never updated.
                AddHandler ServiceStatusChanged, AddressOf OnServiceStatusChanged
                AddHandler StatusUpdated, AddressOf OnServiceDetailedStatusUpdated
                AddHandler UnarchivedTransactionCountChanged, AddressOf OnUnarchivedTransactionCountChanged

                ' The status read here is current, because OnServiceStatusChanged just called
                ' Refresh on this controller.
                If serviceController.Status <> ServiceControllerStatus.Running Then
                    CustomMessageBoxManager.Show("The SmartEye Archive Service does not appear to be running.  This service is required in order to upload captured transactions.  Please contact technical support for assistance.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
                End If
            End If

            ' If any device or compressor is missing, the Settings dialog opens once and the check
            ' runs again. A second failure shows its message again and leaves NewTransaction
            ' disabled, with no further retry.
            NewTransaction.Enabled = EnsureDeviceAvailability()

            If NewTransaction.Enabled = False Then
                Dim SettingsForm As New Settings
                SettingsForm.ShowDialog()
            End If

            NewTransaction.Enabled = EnsureDeviceAvailability()

        Catch ex As Exception
            ' Any startup failure is reported with the full exception text; Finally still restores
            ' the cursor.
            CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.ToString, CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            RestoreLastCursor()
        End Try
    End Sub

    ''' <summary>
    ''' ServiceController caches Status, so Refresh is needed before the Select. All seven
    ''' controller states are mapped, and Running is split by the last detailed message. The method
    ''' ends by reloading the count, so every status event also refreshes the unarchived label.
    ''' </summary>
    Private Sub OnServiceStatusChanged()
        If serviceController Is Nothing Then
            ChangeServiceStatusLabel("NOT FOUND")
            Exit Sub
        End If
        serviceController.Refresh()
        Select Case serviceController.Status
            Case ServiceControllerStatus.ContinuePending
                ChangeServiceStatusLabel("Resuming")
            Case ServiceControllerStatus.Paused
                ChangeServiceStatusLabel("Paused")
            Case ServiceControllerStatus.PausePending
                ChangeServiceStatusLabel("Pausing")
            Case ServiceControllerStatus.Running
                If serviceDetailedStatus = "Uploading" Then
                    ChangeServiceStatusLabel("Uploading")
                ElseIf serviceDetailedStatus = "Error" Then
                    ChangeServiceStatusLabel("Error")
                Else
                    ChangeServiceStatusLabel("Idle")
                End If
            Case ServiceControllerStatus.StartPending
                ChangeServiceStatusLabel("Starting")
            Case ServiceControllerStatus.Stopped
                ChangeServiceStatusLabel("Stopped")
            Case ServiceControllerStatus.StopPending
                ChangeServiceStatusLabel("Stopping")
        End Select

        OnUnarchivedTransactionCountChanged()

    End Sub

    Delegate Sub ChangeServiceStatusLabelCallBack(ByVal NewText As String)

    ''' <summary>
    ''' When called from a non-UI thread, Invoke runs this same method on the UI thread and blocks
    ''' until the label is set; that second call takes the Else branch.
    ''' </summary>
    Private Sub ChangeServiceStatusLabel(ByVal NewText As String)
        If ServiceStatusLabel.InvokeRequired Then
            Dim ThisCallBack As New ChangeServiceStatusLabelCallBack(AddressOf ChangeServiceStatusLabel)
            Me.Invoke(ThisCallBack, New Object() {NewText})
        Else
            ServiceStatusLabel.Text = NewText
        End If
    End Sub

    ''' <summary>
    ''' The whole collection is reloaded just to count it. The Integer count is implicitly converted
    ''' to its decimal text for the String parameter.
    ''' </summary>
    Private Sub OnUnarchivedTransactionCountChanged()
        Dim UnarchivedTransactionsList As VideoFileCollection = SharedUtility.LoadVideoFileCollection(True)
        ChangeUnarchivedTransactionsLabel(UnarchivedTransactionsList.VideoFiles.Count)
    End Sub

    Delegate Sub ChangeUnarchivedTransactionsLabelCallBack(ByVal NewText As String)

    Private Sub ChangeUnarchivedTransactionsLabel(ByVal NewText As String)
        If UnarchivedTransactionsLabel.InvokeRequired Then
            Dim ThisCallBack As New ChangeUnarchivedTransactionsLabelCallBack(AddressOf ChangeUnarchivedTransactionsLabel)
            Me.Invoke(ThisCallBack, New Object() {NewText})
        Else
            UnarchivedTransactionsLabel.Text = NewText
        End If
    End Sub

    ''' <summary>
    ''' The match ignores case because both sides are upper-cased. "UPLOADING" is tested first, so
    ''' "Error while uploading" becomes Uploading. Any other message clears the state, which the
    ''' Running branch shows as Idle.
    ''' </summary>
    Public Sub OnServiceDetailedStatusUpdated(ByVal Message As String, MessageDateTime As DateTime)
        If Message.ToUpper.Contains("UPLOADING") Then
            serviceDetailedStatus = "Uploading"
        ElseIf Message.ToUpper.Contains("ERROR") Then
            serviceDetailedStatus = "Error"
        Else
            serviceDetailedStatus = ""
        End If

        OnServiceStatusChanged()

    End Sub

    ''' <summary>
    ''' Checks run in order: video device, audio device, video compressor, audio compressor. Only
    ''' the first missing item is reported, and the result is True only when all four exist.
    ''' </summary>
    Private Function EnsureDeviceAvailability() As Boolean
        Dim ConfirmationResult As VideoGrabberWrapper.ConfirmDeviceCompressorExistenceReturnType

        ConfirmationResult = VideoGrabberWrapper.ConfirmDeviceCompressorExistence(LoadSettings)

        If ConfirmationResult.VideoDeviceExists = False Then
            CustomMessageBoxManager.Show("Your currently selected video recording device was not found. A settings window will appear when you click 'Ok' below. In that window, choose the appropriate device and save your changes to proceed.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
            Return False
        ElseIf ConfirmationResult.AudioDeviceExists = False Then
            CustomMessageBoxManager.Show("Your currently selected audio recording device was not found. A settings window will appear when you click 'Ok' below. In that window, choose the appropriate device and save your changes to proceed.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
            Return False
        ElseIf ConfirmationResult.VideoCompressorExists = False Then
            CustomMessageBoxManager.Show("Your currently selected video compressor was not found. Until a suitable video compressor is located, recording will not be available.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
            Return False
        ElseIf ConfirmationResult.AudioCompressorExists = False Then
            CustomMessageBoxManager.Show("Your currently selected audio compressor was not found. Until a suitable audio compressor is located, recording will not be available.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub NewTransaction_Click(sender As Object, e As EventArgs) Handles NewTransaction.Click
        ' A read-only location stops here, before the form is hidden, so no capture dialog opens.
        If SessionData.CurrentLocation.ReadOnlyAccess Then
            CustomMessageBoxManager.Show("Your login has read-only access to the selected location. For assistance, please contact LorreZo technical support.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
            Exit Sub
        End If
        ' The main form is hidden while the modal capture dialog is open. Afterwards the count is
        ' reloaded so the label reflects any change made while the dialog was up.
        Me.Hide()
        Dim Record As New Capture
        Record.ShowDialog()
        OnUnarchivedTransactionCountChanged()
        Me.Show()
    End Sub

    Private Sub TransactionSearch_Click(sender As Object, e As EventArgs) Handles TransactionSearch.Click
        OpenWithShell("https://www.transaction-portal.example/Search.aspx")
    End Sub

    Private Sub ArchiveServiceStatus_Click(sender As Object, e As EventArgs) Handles ArchiveServiceStatus.Click
        ' The form is hidden for the length of the modal service dialog and shown again when it
        ' closes.
        Me.Hide()
        Dim ServiceOperations As New ServiceOperations
        ServiceOperations.ShowDialog()
        Me.Show()
    End Sub

    Private Sub Settings_Click(sender As Object, e As EventArgs) Handles Settings.Click
        Me.Hide()
        Dim Settings As New Settings
        Settings.ShowDialog()
        ' Settings may have changed the selected devices, so availability is re-checked and the
        ' button state follows the result.
        NewTransaction.Enabled = EnsureDeviceAvailability()
        Me.Show()
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

End Class
