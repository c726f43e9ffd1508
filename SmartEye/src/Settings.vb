' Settings form that loads the stored shared settings, shows them on archival, advanced and device
' pages, and writes the edited values back when Save is clicked. Shown loads sharedSettings, fills
' the pages, preselects capture devices and starts a live preview. Device choices live in
' selectedDevicesList, which every preview rebuild reads through
' CreateSharedSettingsBasedOnSelections. At most one grabber is kept in videoGrabber, so
' DestroyVideoGrabber must run before a new one is created and before the form closes.
Imports VidGrab

Public Class Settings
    ''' <summary>
    ''' Settings copy loaded in Shown and written back by Save; PopulateArchivalPage and
    ''' AddDeviceToList read it, so it must be loaded before they run.
    ''' </summary>
    Private sharedSettings As SharedSettings
    ''' <summary>
    ''' The one live grabber for this form, or Nothing when no preview runs; replace it only after
    ''' calling DestroyVideoGrabber.
    ''' </summary>
    Private videoGrabber As VideoGrabber
    ''' <summary>
    ''' Holds the chosen devices; after a list click it keeps at most one item per group. The list
    ''' view's own selection is always rebuilt from this list.
    ''' </summary>
    Private selectedDevicesList As New List(Of Telerik.WinControls.UI.ListViewDataItem)

    ''' <summary>
    ''' Used only by AddDeviceToList to choose the group and image index of a new item.
    ''' </summary>
    Private Enum DeviceTypes
        VideoCapture
        AudioCapture
    End Enum

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub Settings_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Try
            Me.Text = MiscMethods.GenerateFormTitle("Settings")
            MiscMethods.SetWaitCursor()

            ' Loaded first because PopulateArchivalPage and AddDeviceToList read these values.
            sharedSettings = SharedUtility.LoadSettings()

            'Archival page
            PopulateArchivalPage()

            'Advanced page
            ServiceStatusUpdateIntervalTrackBar.Value = sharedSettings.ServiceStatusUpdateInterval / 1000
            ServiceStatusUpdateIntervalTrackBar_Scroll(Nothing, Nothing)
            VerboseLogging.Checked = sharedSettings.VerboseLogging

            'Device page
            Dim videoDevices() As String = VideoGrabberWrapper.GetAvailableVideoDevices()
            Dim audioDevices() As String = VideoGrabberWrapper.GetAvailableAudioDevices()

            ' Either device array may be Nothing, in which case that group stays empty.
            If Not (videoDevices Is Nothing) Then
                For Each videoDevice In videoDevices
                    AddDeviceToList(videoDevice.Trim(), DeviceTypes.VideoCapture)
                Next
            End If

            If Not (audioDevices Is Nothing) Then
                For Each audioDevice In audioDevices
                    AddDeviceToList(audioDevice.Trim(), DeviceTypes.AudioCapture)
                Next
            End If

            ' Multi-select lets one video item and one audio item show as selected together.
            DevicesList.MultiSelect = True
            DevicesList.SelectedItems.Clear()
            DevicesList.Select(selectedDevicesList.ToArray())

            ' Restored before the preview starts, because CreateSharedSettingsBasedOnSelections
            ' feeds it to the grabber.
            selectedAudioInputLine = sharedSettings.AudioInputLine
            AudioInputLevel.Value = sharedSettings.AudioInputLevel
            FlipVideoImage.Checked = sharedSettings.FlipVideoImage

            'Set video/audio device in settings if not already.  This will happen on first run.
            If sharedSettings.VideoDevice = "" Or sharedSettings.AudioDevice = "" Then
                For Each currentSelection In selectedDevicesList
                    If currentSelection.Group.Text = "Video capture devices" Then
                        sharedSettings.VideoDevice = currentSelection.Text
                    ElseIf currentSelection.Group.Text = "Audio capture devices" Then
                        sharedSettings.AudioDevice = currentSelection.Text
                    End If
                Next

                ' Saved only when both names were found; otherwise nothing is stored and the user
                ' has to pick on the device page.
                If sharedSettings.VideoDevice <> "" And sharedSettings.AudioDevice <> "" Then
                    sharedSettings.Save()
                End If
            End If

            ' Started last because the preview reads the device list, input line, level and flip
            ' values set above.
            StartVideoPreview()
        Catch ex As Exception
            CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.ToString,
                                         CustomMessageBoxManager.CustomMessageBoxButtons.OK,
                                         CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            MiscMethods.RestoreLastCursor()
        End Try
    End Sub

    ''' <summary>
    ''' The grabber is torn down on every page switch and rebuilt only for the device page.
    ''' OnVideoGrabberPreviewStarted enables the dialog buttons again once a preview runs.
    ''' </summary>
    Private Sub RadPageView1_SelectedPageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadPageView1.SelectedPageChanged
        DestroyVideoGrabber()

        If RadPageView1.SelectedPage.Name = "DevicePage" Then
            StartVideoPreview()
        Else
            AudioSettingsButton.Enabled = False
            VideoSettingsButton.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Adds a device to the video or audio group and appends it to selectedDevicesList when it
    ''' should start out selected.
    ''' </summary>
    Private Function AddDeviceToList(ByVal deviceName As String, ByVal deviceType As DeviceTypes) As Telerik.WinControls.UI.ListViewDataItem
        Dim newItem As New Telerik.WinControls.UI.ListViewDataItem
        newItem.Text = deviceName
        If deviceType = DeviceTypes.VideoCapture Then
            ' Groups(0) holds video devices and Groups(1) audio devices; the image index matches
            ' the group.
            newItem.Group = DevicesList.Groups(0)
            newItem.ImageIndex = 0
        ElseIf deviceType = DeviceTypes.AudioCapture Then
            newItem.Group = DevicesList.Groups(1)
            newItem.ImageIndex = 1
        End If
        DevicesList.Items.Add(newItem)

        ' A video item is preselected when it matches the saved name, or, with no saved name, when
        ' its upper-cased name contains any listed substring. Each match is appended, so two
        ' matching cameras both end up selected.
        If deviceType = DeviceTypes.VideoCapture And
                (deviceName = sharedSettings.VideoDevice Or
                (sharedSettings.VideoDevice = "" And (deviceName.ToUpper.Contains("LIFECAM") Or deviceName.ToUpper.Contains("C615") Or deviceName.ToUpper.Contains("C525")))) Then
            selectedDevicesList.Add(DevicesList.Items.Last)
        End If

        ' Same rule for audio, with one substring more than the video check.
        If deviceType = DeviceTypes.AudioCapture And
                (deviceName = sharedSettings.AudioDevice Or
                (sharedSettings.AudioDevice = "" And (deviceName.ToUpper.Contains("LIFECAM") Or deviceName.ToUpper.Contains("C615") Or deviceName.ToUpper.Contains("C525") Or deviceName.ToUpper.Contains("C920")))) Then
            selectedDevicesList.Add(DevicesList.Items.Last)
        End If

        Return newItem
    End Function

    ''' <summary>
    ''' Copies every control back into sharedSettings, saves, notifies the service if one is
    ''' connected, then closes the form.
    ''' </summary>
    Private Sub SaveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Try
            MiscMethods.SetWaitCursor()

            ' The last selected item of each group sets the name; a group with no selection keeps
            ' its old value.
            For Each currentSelection In selectedDevicesList
                If currentSelection.Group.Text = "Video capture devices" Then
                    sharedSettings.VideoDevice = currentSelection.Text
                ElseIf currentSelection.Group.Text = "Audio capture devices" Then
                    sharedSettings.AudioDevice = currentSelection.Text
                End If
            Next

            sharedSettings.AudioInputLine = selectedAudioInputLine
            sharedSettings.AudioInputLevel = AudioInputLevel.Value

            ' Grid rows 0 to 6 are days and column 0 is the Day label, so hour h sits in column h
            ' + 1, e.g. hour 13 reads from cell 14.
            For ArchiveScheduleDayIndex = 0 To 6
                For HourIndex = 0 To 23
                    sharedSettings.ArchivalSchedule(ArchiveScheduleDayIndex).HourlyArchival(HourIndex) = ArchiveScheduleGrid.Rows(ArchiveScheduleDayIndex).Cells(HourIndex + 1).Value
                Next
            Next

            sharedSettings.BandwidthThrottlingIndex = BandwidthThrottlingTrackBar.Value
            ' Track bar seconds are turned back into milliseconds, so 5 is stored as 5000.
            sharedSettings.ServiceStatusUpdateInterval = ServiceStatusUpdateIntervalTrackBar.Value * 1000
            sharedSettings.VerboseLogging = VerboseLogging.Checked
            sharedSettings.FlipVideoImage = FlipVideoImage.Checked

            ' Saved before the service is told, so it reads the new values.
            sharedSettings.Save()

            ' The service is notified only when a controller exists. Any exception from the
            ' notification is swallowed and the form still closes.
            If ServiceStatus.serviceController IsNot Nothing Then
                Try
                    ServiceStatus.serverOperations.SettingsChanged()
                Catch ex As Exception

                End Try
            End If

            DestroyVideoGrabber()
            Me.Close()
        Catch ex As Exception
            CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.ToString,
                                         CustomMessageBoxManager.CustomMessageBoxButtons.OK,
                                         CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            MiscMethods.RestoreLastCursor()
        End Try
    End Sub

    ''' <summary>
    ''' Changes are dropped, since sharedSettings is saved only in SaveButton_Click.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        DestroyVideoGrabber()
        Me.Close()
    End Sub

    '************************************************************************************************************************
    'Video grabber wrapper
    '************************************************************************************************************************
    Private Sub OnVideoGrabberAudioPeak(ByVal sender As Object, ByVal e As TOnAudioPeakEventArgs)
        ' Peak percentages are rounded to integers and clamped to 0 to 100 for the level bars,
        ' e.g. 104.6 becomes 105 and then 100.
        Dim leftLevel As Integer = Convert.ToInt32(e.left_Percent)
        Dim rightLevel As Integer = Convert.ToInt32(e.right_Percent)

        If leftLevel < 0 Then leftLevel = 0
        If rightLevel < 0 Then rightLevel = 0
        If leftLevel > 100 Then leftLevel = 100
        If rightLevel > 100 Then rightLevel = 100

        LeftLevelBar.Value1 = leftLevel
        RightLevelBar.Value1 = rightLevel
    End Sub

    Private Sub OnVideoGrabberLog(ByVal sender As Object, ByVal e As VidGrab.TOnLogEventArgs)

    End Sub

    Private Sub OnVideoGrabberLastCommandCompleted(ByVal sender As Object, ByVal e As VidGrab.TOnProgressEventArgs)

    End Sub

    ''' <summary>
    ''' Dialog buttons are enabled only once a grabber has actually started its preview.
    ''' </summary>
    Private Sub OnVideoGrabberPreviewStarted(ByVal sender As Object, ByVal e As EventArgs)
        AudioSettingsButton.Enabled = True
        VideoSettingsButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Audio input line, set from settings in Shown or from the line picker after an audio device
    ''' click; used for previews and written by Save.
    ''' </summary>
    Private selectedAudioInputLine As String

    ''' <summary>
    ''' Restarting the preview applies the new level; handling only key up and mouse up restarts
    ''' once per adjustment.
    ''' </summary>
    Private Sub AudioInputLevel_KeyUp(sender As Object, e As KeyEventArgs) Handles AudioInputLevel.KeyUp
        StartVideoPreview()
    End Sub

    Private Sub AudioInputLevel_MouseUp(sender As Object, e As MouseEventArgs) Handles AudioInputLevel.MouseUp
        StartVideoPreview()
    End Sub

    ''' <summary>
    ''' The preview is rebuilt so the flip setting takes effect.
    ''' </summary>
    Private Sub FlipVideoImage_ToggleStateChanged(sender As Object, args As Telerik.WinControls.UI.StateChangedEventArgs) Handles FlipVideoImage.ToggleStateChanged
        StartVideoPreview()
    End Sub

    Private Sub DevicesList_ItemMouseClick(sender As Object, e As Telerik.WinControls.UI.ListViewItemEventArgs) Handles DevicesList.ItemMouseClick
        If e Is Nothing Then Return
        If e.Item.Group Is Nothing Then Return

        ' An audio choice is refused until a video device is in selectedDevicesList.
        If e.Item.Group.Text = "Audio capture devices" Then
            Dim foundVideoSelection As Boolean = False

            For Each currentSelection In selectedDevicesList
                If currentSelection.Group.Text = "Video capture devices" Then
                    foundVideoSelection = True
                End If
            Next

            If foundVideoSelection = False Then
                CustomMessageBoxManager.Show("You must select a video device before selecting an audio device.",
                                             CustomMessageBoxManager.CustomMessageBoxButtons.OK,
                                             CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
                ' Only the view's selection is cleared; selectedDevicesList keeps its items.
                DevicesList.SelectedItems.Clear()
                Return
            End If
        End If

        'Remove all other selections of the same type from the selected item list.
        Dim updatedSelectedDevices As New List(Of Telerik.WinControls.UI.ListViewDataItem)

        ' Keeps selections from other groups and drops any from the clicked group or the "Audio
        ' input lines" group, so the click replaces the earlier choice of that kind.
        For Each currentSelection In selectedDevicesList
            If currentSelection.Group.Text <> e.Item.Group.Text And currentSelection.Group.Text <> "Audio input lines" Then
                updatedSelectedDevices.Add(currentSelection)
            End If
        Next

        selectedDevicesList = updatedSelectedDevices

        'Add selection
        selectedDevicesList.Add(e.Item)

        'Update selection
        DevicesList.SelectedItems.Clear()
        DevicesList.Select(selectedDevicesList.ToArray())

        ' Picking an audio device triggers discovery of its input lines before the preview
        ' restarts.
        If e.Item.Group.Text = "Audio capture devices" Then
            Dim selectionSharedSettings As SharedSettings = CreateSharedSettingsBasedOnSelections()

            If selectionSharedSettings.AudioDevice <> "" Then
                'Stop the existing grabber instance so only one instance is active.
                DestroyVideoGrabber()

                'An audio device is selected so start up the audio grabber and figure out what input lines it has.
                videoGrabber = VideoGrabberWrapper.CreateVideoGrabber(selectionSharedSettings, SessionData.CurrentLocation.LocationName)
                ' CRLF is normalised to LF before splitting, e.g. "Mic" & vbCrLf & "Line" gives
                ' {"Mic", "Line"}. A text with no line break gives a single element.
                Dim inputLines() As String = videoGrabber.AudioInputs.Replace(vbCrLf, vbLf).Split(vbLf)

                If inputLines.Length > 1 Then
                    Dim audioInputDialog As New AudioInputSelection
                    audioInputDialog.audioInputLines = inputLines
                    ' The form is hidden while the modal picker is open and shown again once it
                    ' closes.
                    Me.Hide()
                    audioInputDialog.ShowDialog()
                    Me.Show()

                    ' The chosen line is read before the dialog is disposed.
                    selectedAudioInputLine = audioInputDialog.selectedInputLine
                    audioInputDialog.Dispose()
                Else
                    'Only one input line so must select it automatically.
                    selectedAudioInputLine = inputLines(0)
                End If
            End If
        End If

        ' When both devices are chosen, StartVideoPreview destroys the line-listing grabber before
        ' creating the preview one.
        StartVideoPreview()
    End Sub

    ''' <summary>
    ''' Rebuilds the preview grabber from the current selections, or shows the error image when the
    ''' selection is incomplete.
    ''' </summary>
    Private Sub StartVideoPreview()
        Try
            MiscMethods.SetWaitCursor()
            Dim selectionSharedSettings As SharedSettings = CreateSharedSettingsBasedOnSelections()

            ' A preview needs both a video and an audio device; with either missing no grabber is
            ' created.
            If selectionSharedSettings.VideoDevice = "" Or selectionSharedSettings.AudioDevice = "" Then
                AudioSettingsButton.Enabled = False
                VideoSettingsButton.Enabled = False
                ErrorImage.Visible = True
                ErrorLabel.Visible = True
                videoGrabber = Nothing
            Else
                ' The old grabber is destroyed first so only one instance runs.
                DestroyVideoGrabber()
                ErrorImage.Visible = False
                ErrorLabel.Visible = False
                videoGrabber = VideoGrabberWrapper.CreateVideoGrabber(selectionSharedSettings, SessionData.CurrentLocation.LocationName)

                ' A one-pixel inset inside the panel, e.g. a 320 by 240 panel gives a 318 by 238
                ' grabber at (1, 1).
                videoGrabber.Parent = PreviewPanel
                videoGrabber.Left = 1
                videoGrabber.Width = PreviewPanel.Width - 2
                videoGrabber.Top = 1
                videoGrabber.Height = PreviewPanel.Height - 2

                ' Handlers are attached to each new instance because the previous one was
                ' disposed.
                AddHandler videoGrabber.OnAudioPeak, AddressOf OnVideoGrabberAudioPeak
                AddHandler videoGrabber.OnPreviewStarted, AddressOf OnVideoGrabberPreviewStarted
                AddHandler videoGrabber.OnLog, AddressOf OnVideoGrabberLog
                AddHandler videoGrabber.OnLastCommandCompleted, AddressOf OnVideoGrabberLastCommandCompleted

                videoGrabber.StartPreview()
            End If
        Catch ex As Exception
            CustomMessageBoxManager.Show("An error has occurred.  Error details: " & ex.ToString,
                                             CustomMessageBoxManager.CustomMessageBoxButtons.OK,
                                             CustomMessageBoxManager.CustomMessageBoxIcons.Critical)
        Finally
            MiscMethods.RestoreLastCursor()
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fresh copy from stored settings and applies the form's selections to it, so
    ''' previews never change sharedSettings.
    ''' </summary>
    Private Function CreateSharedSettingsBasedOnSelections() As SharedSettings
        Dim currentSharedSettings As SharedSettings = SharedUtility.LoadSettings()

        ' Names are blanked first, so a group with no selection yields an empty name, which
        ' StartVideoPreview treats as incomplete.
        currentSharedSettings.VideoDevice = ""
        currentSharedSettings.AudioDevice = ""

        For Each currentSelection In selectedDevicesList
            If currentSelection.Group.Text = "Video capture devices" Then
                currentSharedSettings.VideoDevice = currentSelection.Text
            ElseIf currentSelection.Group.Text = "Audio capture devices" Then
                currentSharedSettings.AudioDevice = currentSelection.Text
            End If
        Next

        currentSharedSettings.AudioInputLine = selectedAudioInputLine
        currentSharedSettings.AudioInputLevel = AudioInputLevel.Value
        currentSharedSettings.FlipVideoImage = FlipVideoImage.Checked

        Return currentSharedSettings
    End Function

    ''' <summary>
    ''' Opens the video device's own properties dialog and restarts the preview so its changes
    ''' apply.
    ''' </summary>
    Private Sub VideoSettingsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles VideoSettingsButton.Click
        Dim currentSharedSettings As SharedSettings = CreateSharedSettingsBasedOnSelections()

        If currentSharedSettings.VideoDevice <> "" Then
            ' Check to see if a video source dialog exists
            If videoGrabber.IsDialogAvailable(VidGrab.TDialog.dlg_VideoDevice) Then
                ' The form is disabled while the device dialog is up.
                Me.Enabled = False
                If videoGrabber.IsDialogAvailable(VidGrab.TDialog.dlg_VideoDevice) Then videoGrabber.ShowDialog(VidGrab.TDialog.dlg_VideoDevice)
                videoGrabber.StartPreview()
                Me.Enabled = True
            Else
                CustomMessageBoxManager.Show("The selected video device does not have a properties dialog to show.",
                                             CustomMessageBoxManager.CustomMessageBoxButtons.OK,
                                             CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Audio counterpart of VideoSettingsButton_Click, using the audio device dialog.
    ''' </summary>
    Private Sub AudioSettingsButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AudioSettingsButton.Click
        Dim currentSharedSettings As SharedSettings = CreateSharedSettingsBasedOnSelections()

        If currentSharedSettings.AudioDevice <> "" Then
            ' Check to see if an audio source dialog exists
            If videoGrabber.IsDialogAvailable(VidGrab.TDialog.dlg_AudioDevice) Then
                Me.Enabled = False
                If videoGrabber.IsDialogAvailable(VidGrab.TDialog.dlg_AudioDevice) Then videoGrabber.ShowDialog(VidGrab.TDialog.dlg_AudioDevice)
                videoGrabber.StartPreview()
                Me.Enabled = True
            Else
                CustomMessageBoxManager.Show("The selected audio device does not have a properties dialog to show.",
                                             CustomMessageBoxManager.CustomMessageBoxButtons.OK,
                                             CustomMessageBoxManager.CustomMessageBoxIcons.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops, removes and disposes the current grabber; does nothing when there is none.
    ''' </summary>
    Public Sub DestroyVideoGrabber()
        If Not (videoGrabber Is Nothing) Then
            videoGrabber.StopPreview()
            ' The grabber itself is removed: one made only to list input lines was never parented.
            PreviewPanel.Controls.Remove(videoGrabber)
            videoGrabber.Dispose()
            videoGrabber = Nothing
        End If
    End Sub

    '************************************************************************************************************************
    'Archiving Schedule
    '************************************************************************************************************************
    Private Sub PopulateArchivalPage()
        ' Rebuilds the grid: a Day text column, then 24 hour columns, then one row per day.
        With ArchiveScheduleGrid
            .Rows.Clear()
            .Columns.Clear()
            .MasterTemplate.AllowAddNewRow = False

            Dim dayColumn As New Telerik.WinControls.UI.GridViewTextBoxColumn("Day")
            dayColumn.HeaderText = ""
            dayColumn.Width = 35
            .Columns.Add(dayColumn)

            'Add hour header columns
            For hour As Integer = 0 To 23
                Dim headerText As String
                ' Header labels in 12-hour form: 0 gives "12am", 5 gives "5", 12 gives "12pm", 15
                ' gives "3".
                If hour = 0 Then
                    headerText = "12am"
                ElseIf hour <= 11 Then
                    headerText = hour.ToString
                ElseIf hour = 12 Then
                    headerText = "12pm"
                Else
                    headerText = (hour - 12).ToString
                End If
                Dim newColumn As New Telerik.WinControls.UI.GridViewDecimalColumn(headerText)
                newColumn.Width = 32
                .Columns.Add(newColumn)
            Next

            'Add schedule rows
            For dayIndex = 0 To 6
                ' Row i comes from ArchivalSchedule(i) for i from 0 to 6.
                .Rows.Add(GetDayScheduleAsParamArray(sharedSettings.ArchivalSchedule(dayIndex)))
            Next

            ' The first row is made neither current nor selected, so no highlight hides its
            ' colours.
            .CurrentRow.IsSelected = False
            .CurrentRow.IsCurrent = False
        End With

        ' The scroll handler is called after the rows exist, because it walks rows 0 to 6 to
        ' update the label and schedule cells.
        BandwidthThrottlingTrackBar.Value = sharedSettings.BandwidthThrottlingIndex
        BandwidthThrottling_Scroll(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' VB's upper bound of 24 gives 25 slots: slot 0 holds the day and slots 1 to 24 hold the
    ''' hours.
    ''' </summary>
    Private Function GetDayScheduleAsParamArray(ByVal daySchedule As SharedSettings.DayScheduleType) As Object()
        Dim scheduleRowData(24) As Object

        scheduleRowData(0) = daySchedule.Day

        For hourIndex = 0 To 23
            scheduleRowData(hourIndex + 1) = daySchedule.HourlyArchival(hourIndex)
        Next

        Return scheduleRowData
    End Function

    ''' <summary>
    ''' Day cells get a grey gradient. Hour cells hide their number and are coloured by archive
    ''' type.
    ''' </summary>
    Private Sub ArchiveScheduleGrid_CellFormatting(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.CellFormattingEventArgs) Handles ArchiveScheduleGrid.CellFormatting
        If e.CellElement.ColumnInfo.FieldName = "Day" Then
            e.CellElement.DrawFill = True
            e.CellElement.NumberOfColors = 2
            e.CellElement.BackColor = Color.FromArgb(93, 93, 93)
            e.CellElement.BackColor2 = Color.FromArgb(110, 110, 110)
            e.CellElement.ForeColor = Color.FromArgb(233, 233, 233)
        Else
            ' Cell values are enum integers, read through ToString and CInt.
            Dim cellValue As String = e.CellElement.Value.ToString
            e.CellElement.DrawFill = True
            e.CellElement.Text = ""

            Select Case CInt(cellValue)
                Case SharedSettings.HourArchiveTypes.[Nothing]
                    e.CellElement.BackColor = Color.Transparent
                    e.CellElement.NumberOfColors = 1
                Case SharedSettings.HourArchiveTypes.GoodQuality
                    '251, 147, 34
                    e.CellElement.NumberOfColors = 3
                    ' Good quality fades a linear gradient at 60 degrees from opaque to
                    ' transparent, unlike the solid fill used for full quality.
                    e.CellElement.BackColor = Color.FromArgb(255, 251, 147, 34)
                    e.CellElement.BackColor2 = Color.FromArgb(32, 251, 147, 34)
                    e.CellElement.BackColor3 = Color.FromArgb(0, 251, 147, 34)
                    e.CellElement.GradientStyle = Telerik.WinControls.GradientStyles.Linear
                    e.CellElement.GradientAngle = 60
                Case SharedSettings.HourArchiveTypes.FullQuality
                    e.CellElement.BackColor = Color.FromArgb(251, 147, 34)
                    e.CellElement.NumberOfColors = 1
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Set on MouseDown and read on MouseUp to apply one archive type to a dragged range of cells.
    ''' </summary>
    Private goodMultiselectStartingCell As Boolean = False
    Private newArchiveTypeFromMultiselect As SharedSettings.HourArchiveTypes = SharedSettings.HourArchiveTypes.[Nothing]

    ''' <summary>
    ''' A drag counts only when it starts on an hour cell; the type it applies is the next one after
    ''' the starting cell's value.
    ''' </summary>
    Private Sub ArchiveScheduleGrid_MouseDown(sender As Object, e As MouseEventArgs) Handles ArchiveScheduleGrid.MouseDown
        goodMultiselectStartingCell = False

        Dim elementAtPoint As Telerik.WinControls.RadElement = ArchiveScheduleGrid.ElementTree.GetElementAtPoint(e.Location)

        If Not (elementAtPoint Is Nothing) Then
            Dim cellAtPoint As Telerik.WinControls.UI.GridCellElement = TryCast(elementAtPoint, Telerik.WinControls.UI.GridCellElement)

            If Not (cellAtPoint Is Nothing) Then
                If cellAtPoint.ColumnInfo.FieldName <> "Day" Then
                    ' For example, a starting cell of Nothing with throttling on applies
                    ' GoodQuality to every selected hour cell.
                    newArchiveTypeFromMultiselect = GetNextArchiveType(cellAtPoint.Value)
                    goodMultiselectStartingCell = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decides on release whether a click changes a whole row, one cell, or a dragged range.
    ''' </summary>
    Private Sub ArchiveScheduleGrid_MouseUp(sender As Object, e As MouseEventArgs) Handles ArchiveScheduleGrid.MouseUp
        If ArchiveScheduleGrid.SelectedCells.Count <> 0 Then
            'If only one row selected then change the entire row.
            If ArchiveScheduleGrid.SelectedCells.Count = 1 And ArchiveScheduleGrid.SelectedCells(0).ColumnInfo.FieldName = "Day" Then
                Dim selectedRowIndex As Integer = ArchiveScheduleGrid.SelectedCells(0).RowInfo.Index
                Dim selectedRowFirstHourOldArchiveValue As SharedSettings.HourArchiveTypes = ArchiveScheduleGrid.Rows(selectedRowIndex).Cells(1).Value
                Dim newArchiveType As SharedSettings.HourArchiveTypes = GetNextArchiveType(selectedRowFirstHourOldArchiveValue)
                Dim hourIndex As Integer

                For hourIndex = 1 To 24
                    ArchiveScheduleGrid.Rows(selectedRowIndex).Cells(hourIndex).Value = newArchiveType
                Next
            ElseIf ArchiveScheduleGrid.SelectedCells.Count = 1 And ArchiveScheduleGrid.SelectedCells(0).ColumnInfo.FieldName <> "Day" Then
                'Change cell if only one cell selected
                ArchiveScheduleGrid.SelectedCells(0).Value = GetNextArchiveType(ArchiveScheduleGrid.SelectedCells(0).Value)
            ElseIf goodMultiselectStartingCell = True Then
                'Change multiple cells if starting cell was a hour cell.
                For cellIndex = 0 To ArchiveScheduleGrid.SelectedCells.Count - 1
                    If ArchiveScheduleGrid.SelectedCells(cellIndex).ColumnInfo.FieldName <> "Day" Then
                        ArchiveScheduleGrid.SelectedCells(cellIndex).Value = newArchiveTypeFromMultiselect
                    End If
                Next

                goodMultiselectStartingCell = False
            End If

            ' Selection and current rows are cleared after each edit, so the next click starts
            ' fresh and the cells show their colours.
            ArchiveScheduleGrid.ClearSelection()

            For rowIndex = 0 To ArchiveScheduleGrid.Rows.Count - 1
                ArchiveScheduleGrid.Rows(rowIndex).IsCurrent = False
                ArchiveScheduleGrid.Rows(rowIndex).IsSelected = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Cycles Nothing to GoodQuality (only while throttling is on, else FullQuality), GoodQuality
    ''' to FullQuality, FullQuality to Nothing; unknown values go to Nothing.
    ''' </summary>
    Private Function GetNextArchiveType(ByVal currentArchiveType As SharedSettings.HourArchiveTypes) As SharedSettings.HourArchiveTypes
        Select Case currentArchiveType
            Case SharedSettings.HourArchiveTypes.[Nothing]
                If IsBandwidthThrottlingEnabled() Then
                    Return SharedSettings.HourArchiveTypes.GoodQuality
                Else
                    Return SharedSettings.HourArchiveTypes.FullQuality
                End If
            Case SharedSettings.HourArchiveTypes.GoodQuality
                Return SharedSettings.HourArchiveTypes.FullQuality
            Case SharedSettings.HourArchiveTypes.FullQuality
                Return SharedSettings.HourArchiveTypes.[Nothing]
            Case Else
                Return SharedSettings.HourArchiveTypes.[Nothing]
        End Select
    End Function

    Private Sub BandwidthThrottling_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles BandwidthThrottlingTrackBar.Scroll
        ' The label text is BandwidthThrottlingAmounts indexed by the track bar position.
        BandwidthThrottlingLabel.Text = SharedSettings.BandwidthThrottlingAmounts(BandwidthThrottlingTrackBar.Value)

        ' With throttling off, every GoodQuality hour becomes FullQuality, so no unavailable type
        ' stays in the grid.
        If IsBandwidthThrottlingEnabled() = False Then
            'remove any existing good quality archiving as it is not allowed.
            For DayIndex = 0 To 6
                For HourIndex = 1 To 24
                    If CInt(ArchiveScheduleGrid.Rows(DayIndex).Cells(HourIndex).Value) = SharedSettings.HourArchiveTypes.GoodQuality Then
                        ArchiveScheduleGrid.Rows(DayIndex).Cells(HourIndex).Value = SharedSettings.HourArchiveTypes.FullQuality
                    End If
                Next
            Next
        End If
    End Sub

    Private Function IsBandwidthThrottlingEnabled() As Boolean
        ' Positions below 9 mean throttling is on, e.g. 8 is on and 9 is off.
        Return BandwidthThrottlingTrackBar.Value < 9
    End Function

    Private Sub ServiceStatusUpdateIntervalTrackBar_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles ServiceStatusUpdateIntervalTrackBar.Scroll
        ServiceStatusUpdateIntervalLabel.Text = ServiceStatusUpdateIntervalTrackBar.Value.ToString & " seconds"
    End Sub

    Private Sub TestSoundButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TestSoundButton.Click
        ' Trimming any trailing backslash before adding "\testtone.wav" leaves exactly one
        ' separator. SoundPlayer.Play plays the file asynchronously.
        Dim soundFile As String = System.AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c) & "\testtone.wav"

        Dim soundPlayer As New System.Media.SoundPlayer(soundFile)
        soundPlayer.Play()
    End Sub
End Class
