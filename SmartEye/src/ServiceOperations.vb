' Shows a window for starting and stopping the archive service and for watching its progress. When
' the window is shown, it copies the shared status message list into the list control and shows
' the unarchived count. It then connects to the service controller if needed and subscribes to the
' shared service-status and client-status events; closing the window unsubscribes them. Those
' event handlers may run off the UI thread, so every control update goes through a helper that
' re-invokes itself on the UI thread when needed. Which button is enabled follows the service's
' settled state.
Imports Serilog
Imports SharedUtility
Imports LorreZo.SmartEye.VideoFileUtility
Imports Telerik.WinControls.UI
Imports TelerikBubbleBar
Imports LorreZo.SmartEye.SETransactionService

Public Class ServiceOperations
    ''' <summary>
    ''' Delegate types matching the helper methods below, so each helper can pass itself to Invoke
    ''' when it is called from another thread.
    ''' </summary>
    Public Delegate Sub ChangeServiceStatusLabelCallBack(NewText As String)
    Public Delegate Sub ChangeUnarchivedTransactionsLabelCallBack(NewText As String)
    Public Delegate Sub ChangeStartButtonStatusCallBack(Enabled As Boolean)
    Public Delegate Sub ChangeStopButtonStatusCallBack(Enabled As Boolean)
    Public Delegate Sub InsertStatusItemCallBack(NewItem As RadListDataItem)

    Private Sub ServiceOperations_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Try
            Me.Text = GenerateFormTitle("Service Operations")

            SetWaitCursor()

            ' The shared message list is read under its own lock, so the copy is not taken while
            ' another thread holding that lock changes it. Messages keep their stored order here,
            ' while later ones are inserted at the top.
            SyncLock statusMessages
                For Each CurrentMessage As String In statusMessages
                    RadListControl1.Items.Add(CurrentMessage)
                Next
            End SyncLock


            ' The argument plays no part in the count; the label is filled by loading the video
            ' file collection.
            OnUnarchivedTransactionCountChanged(-1)


            ' If no controller exists yet, one connection attempt is made. If it still fails, the
            ' user is warned, both buttons are disabled and the method returns before the event
            ' handlers are attached.
            If serviceController Is Nothing Then
                EstablishServiceConnection()
                OnServiceStatusChanged()
                If serviceController Is Nothing Then
                    CustomMessageBoxManager.Show("The SmartEye Archive Service does not appear to be installed on this machine.  This service is required for proper operation!", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
                    ServiceStatusLabel.Text = "Service not installed"
                    ChangeStartButtonStatus(False)
                    ChangeStopButtonStatus(False)
                    Exit Sub
                End If
            End If

            ' Handlers are added only after the connection check. The status is then refreshed
            ' once more so that a change between the first display and the subscription is still
            ' shown.
            AddHandler ServiceStatusChanged, AddressOf OnServiceStatusChanged
            AddHandler StatusUpdated, AddressOf OnClientStatusUpdated

            OnServiceStatusChanged()


        Catch ex As Exception
            CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.ToString, CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            RestoreLastCursor()
        End Try
    End Sub

    Private Sub StartButton_Click(sender As Object, e As EventArgs) Handles StartButton.Click
        Try
            SetWaitCursor()

            If serviceController IsNot Nothing Then
                ' Refresh comes first because the controller caches the status it last read. Start
                ' returns without waiting for the service to reach Running.
                serviceController.Refresh()
                If serviceController.Status <> ServiceProcess.ServiceControllerStatus.Running Then
                    serviceController.Start()
                End If
            End If
        Catch ex As Exception
            CustomMessageBoxManager.Show("Unable to start the SmartEye Archive Service.  Your login may not have administrator privelages on this computer.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            RestoreLastCursor()
        End Try
    End Sub

    Private Sub StopButton_Click(sender As Object, e As EventArgs) Handles StopButton.Click
        Try
            SetWaitCursor()

            If serviceController IsNot Nothing Then
                ' Same pattern as starting: refresh the cached status, then ask to stop only if
                ' the service is not already stopped.
                serviceController.Refresh()
                If serviceController.Status <> ServiceProcess.ServiceControllerStatus.Stopped Then
                    serviceController.Stop()
                End If
            End If
        Catch ex As Exception
            CustomMessageBoxManager.Show("Unable to stop the SmartEye Archive Service.  Your login may not have administrator privelages on this computer.", CustomMessageBoxManager.CustomMessageBoxButtons.OK, CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            RestoreLastCursor()
        End Try
    End Sub

    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub

    ' A closed form's handlers would otherwise keep running, and under Mono one that fails stops the
    ' handlers of the next window from running.
    Private Sub ServiceOperations_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' RemoveHandler on a delegate that was never added, as after the early exit in Shown, does
        ' nothing.
        RemoveHandler ServiceStatusChanged, AddressOf OnServiceStatusChanged
        RemoveHandler StatusUpdated, AddressOf OnClientStatusUpdated
    End Sub

    Private Sub OnServiceStatusChanged()
        ' Both buttons are disabled first, and only a settled state enables one. Stopped enables
        ' Start, Running or Paused enables Stop, and any pending state leaves both disabled, so no
        ' command can be sent mid-transition.
        ChangeStartButtonStatus(False)
        ChangeStopButtonStatus(False)

        If serviceController Is Nothing Then
            ChangeServiceStatusLabel("NOT FOUND")
        Else
            ' The cached status is re-read before the label is chosen.
            serviceController.Refresh()
            Select Case serviceController.Status
                Case ServiceProcess.ServiceControllerStatus.ContinuePending
                    ChangeServiceStatusLabel("Resuming")
                Case ServiceProcess.ServiceControllerStatus.Paused
                    ChangeServiceStatusLabel("Paused")
                    ChangeStopButtonStatus(True)
                    ChangeStopButtonStatus(True)
                Case ServiceProcess.ServiceControllerStatus.PausePending
                    ChangeServiceStatusLabel("Pausing")
                Case ServiceProcess.ServiceControllerStatus.Running
                    ChangeServiceStatusLabel("Running")
                    ChangeStopButtonStatus(True)
                Case ServiceProcess.ServiceControllerStatus.StartPending
                    ChangeServiceStatusLabel("Starting")
                Case ServiceProcess.ServiceControllerStatus.Stopped
                    ChangeServiceStatusLabel("Stopped")
                    ChangeStartButtonStatus(True)
                Case ServiceProcess.ServiceControllerStatus.StopPending
                    ChangeServiceStatusLabel("Stopping")
            End Select
        End If
    End Sub

    Private Sub ChangeServiceStatusLabel(NewText As String)
        If ServiceStatusLabel.InvokeRequired Then
            Dim CurrentDelegate As New ChangeServiceStatusLabelCallBack(AddressOf ChangeServiceStatusLabel)
            ' Invoke blocks this thread until the UI thread has run this same method, where
            ' InvokeRequired is false and the label is set directly.
            Me.Invoke(CurrentDelegate, {NewText})
        Else
            ServiceStatusLabel.Text = NewText
        End If
    End Sub

    Private Sub OnClientStatusUpdated(Message As String, MessageDateTime As Date)
        ' Each client status message is shown with its timestamp, and the unarchived count is
        ' reloaded on every message.
        InsertStatusItem(New RadListDataItem(MessageDateTime.ToString & ": " & Message))
        OnUnarchivedTransactionCountChanged(-1)
    End Sub

    Private Sub InsertStatusItem(NewItem As RadListDataItem)
        If RadListControl1.InvokeRequired Then
            Dim CurrentDelegate As New InsertStatusItemCallBack(AddressOf InsertStatusItem)
            Me.Invoke(CurrentDelegate, {NewItem})
        Else
            ' Inserting at index 0 keeps the newest message at the top, so trimming from the
            ' bottom drops the oldest. With a limit of 3 and 4 items, the loop runs from index 3
            ' down to 3 and removes only the last item.
            RadListControl1.Items.Insert(0, NewItem)

            If RadListControl1.Items.Count > MAXIMUM_STATUS_MESSAGES Then
                For CurrentIndex As Integer = RadListControl1.Items.Count - 1 To MAXIMUM_STATUS_MESSAGES Step -1
                    RadListControl1.Items.RemoveAt(CurrentIndex)
                Next
            End If
        End If
    End Sub

    Private Sub OnUnarchivedTransactionCountChanged(VideoFileCount As Integer)
        Dim VideoFiles As VideoFileCollection

        ' The count shown is the number of entries in the freshly loaded collection.
        VideoFiles = LoadVideoFileCollection(True)

        ' The integer count is implicitly converted to text for the String parameter.
        ChangeUnarchivedTransactionsLabel(VideoFiles.VideoFiles.Count)
    End Sub

    Private Sub ChangeUnarchivedTransactionsLabel(NewText As String)
        If UnarchivedTransactionsLabel.InvokeRequired Then
            Dim CurrentDelegate As New ChangeUnarchivedTransactionsLabelCallBack(AddressOf ChangeUnarchivedTransactionsLabel)
            Me.Invoke(CurrentDelegate, NewText)
        Else
            UnarchivedTransactionsLabel.Text = NewText
        End If
    End Sub

    Private Sub ChangeStopButtonStatus(Enabled As Boolean)
        ' These helpers check the form rather than the button; either works, since the buttons
        ' live on the form's UI thread.
        If Me.InvokeRequired Then
            Dim CurrentDelegate As New ChangeStopButtonStatusCallBack(AddressOf ChangeStopButtonStatus)
            Me.Invoke(CurrentDelegate, Enabled)
        Else
            Me.StopButton.Enabled = Enabled
        End If
    End Sub

    Private Sub ChangeStartButtonStatus(Enabled As Boolean)
        If Me.InvokeRequired Then
            Dim CurrentDelegate As New ChangeStartButtonStatusCallBack(AddressOf ChangeStartButtonStatus)
            Me.Invoke(CurrentDelegate, Enabled)
        Else
            Me.StartButton.Enabled = Enabled
        End If
    End Sub
End Class
